Public Class DefaultsTests
    <Fact>
    Public Sub ReadDefaultsFile_SectionsReplaceTheirListsAndAMissingFileGivesTheBuiltInLists()
        Dim file As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "//NominalSizesEnglish" & vbCrLf & "0.5" & vbTab & "0.75" & vbCrLf & "//Material" & vbCrLf & "Titanium" & vbTab & "Brass" & vbCrLf)
        Defaults.ReadDefaultsFile(file)
        Assert.Equal(New Double() {0, 0.5, 0.75}, Defaults.dblNominalSizesEnglish)
        Assert.Equal(New String() {Nothing, "Titanium", "Brass"}, Defaults.strMaterials)

        IO.File.Delete(file)
        Defaults.ReadDefaultsFile(file)
        Assert.Equal(23, UBound(Defaults.dblNominalSizesEnglish))
        Assert.Equal(Global.ZenraRa.My.Resources.IDS_DG_CBO_MATERIAL_STAINLESS_STEEL, Defaults.strMaterials(3))
    End Sub
End Class
