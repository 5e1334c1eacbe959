Imports CadScene
Imports Microsoft.Win32
Imports ZenraRa

''' <summary>
''' The dialog's lists come from a defaults file or the user's fastener file. The transfer boxes and
''' thread texture folder come from the host's registry preferences, and the dialog's position
''' carries over between sessions.
''' </summary>
Public Class DefaultsTests
    <Fact>
    Public Sub ReadDefaultsFile_SectionsReplaceTheirListsAndAMissingFileGivesTheBuiltInLists()
        Dim file As String = IO.Path.GetTempFileName()
        ' Each section is a line "//Name" followed by one line of tab-separated values.
        IO.File.WriteAllText(file, "//NominalSizesEnglish" & vbCrLf & "0.5" & vbTab & "0.75" & vbCrLf & "//Material" & vbCrLf & "Titanium" & vbTab & "Brass" & vbCrLf)
        Defaults.ReadDefaultsFile(file)
        ' Index 0 of each list stays empty (0, or Nothing for strings), and the file's values fill
        ' indexes 1 and up, so two values give {0, 0.5, 0.75}.
        Assert.Equal(New Double() {0, 0.5, 0.75}, Defaults.dblNominalSizesEnglish)
        Assert.Equal(New String() {Nothing, "Titanium", "Brass"}, Defaults.strMaterials)

        IO.File.Delete(file)
        ' The same path now no longer exists, and reading it restores the built-in lists: 24
        ' English sizes, UBound 23.
        Defaults.ReadDefaultsFile(file)
        Assert.Equal(23, UBound(Defaults.dblNominalSizesEnglish))
        Assert.Equal(Global.ZenraRa.My.Resources.IDS_DG_CBO_MATERIAL_STAINLESS_STEEL, Defaults.strMaterials(3))
    End Sub

    <Fact>
    Public Sub TheDialogTakesItsListsFromTheUsersFastenerFile()
        Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "FastenerData")
        IO.Directory.CreateDirectory(folder)
        ' Every section is written, so the file alone supplies all the lists the dialog fills.
        IO.File.WriteAllText(IO.Path.Combine(folder, "fastener.txt"), String.Join(vbCrLf, "//NominalSizesEnglish", "0.5" & vbTab & "0.625", "//NominalSizesMetric", "6", "//ThreadsPerInch", "13", "//Pitch", "1", "//LengthsEnglish", "2", "//LengthsMetric", "40", "//Material", "Titanium" & vbTab & "Brass" & vbTab & "Steel"))
        Dim sizes As New List(Of Object)
        Try
            Host.NewScene()
            ' The first step copies the nut size list before Cancel, so the list is seen as the
            ' dialog fills it.
            Call New Driver().Then_(Sub(f) sizes.AddRange(f.cboBParamNSize.Items.Cast(Of Object)())).Then_(AddressOf Driver.Cancel).Run(Sub() Host.Drop(Host.DropOnFace(1, 1, 0)))
        Finally
            ' Deleting the folder in Finally keeps the user file from changing the lists that
            ' later tests see.
            IO.Directory.Delete(folder, True)
        End Try
        ' The list holds the file's two sizes as Doubles, without the empty entry at index 0.
        Assert.Equal(New Object() {0.5, 0.625}, sizes)
    End Sub

    Private Shared Sub SetPreferences(transferFlags As Integer, threadFolder As String)
        Using annotations = Registry.CurrentUser.CreateSubKey("Software\CadHost\Preferences\Annotations"), directories = Registry.CurrentUser.CreateSubKey("Software\CadHost\Preferences\Directories")
            annotations.SetValue("DefaultTransferFlags", transferFlags)
            directories.SetValue("ThreadFile", threadFolder)
        End Using
    End Sub

    <Fact>
    Public Sub TheHostsPreferencesSetTheTransferBoxesAndTheThreadTextureFolder()
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim checks As New List(Of Boolean), textures As New List(Of Integer)
        Try
            SetPreferences(ICAOCommon.ICAO_Enum.HOLD_POINT_ANNOTATION_TYPES.Callout, folder)
            Scenes.Create(0, Sub(f) checks.AddRange({f.chkBTransferThread.Checked, f.chkBTransferCallout.Checked}))
            ' With no texture file in the folder yet, the first bolt's spin has no texturing
            ' component.
            textures.Add(Scenes.Child(Scenes.Created(), "spin").Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeTexturingComponent).Count)
            IO.File.WriteAllBytes(IO.Path.Combine(folder, "3iaoftt.jpg"), {})
            ' A single-line Sub lambda needs a statement, hence Return. The dialog's settings are
            ' left as they open.
            Scenes.Create(0, Sub(f) Return)
        Finally
            SetPreferences(0, "")
        End Try
        Assert.Equal({False, True}, checks)
        Assert.Equal({0}, textures)
        Dim texture As Texture = Scenes.Child(Scenes.Created(), "spin").Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeTexturingComponent).Item(1).Texture
        Assert.Equal(folder & "\3iaoftt.jpg", texture.TextureFile)
    End Sub

    <Fact>
    Public Sub TheDialogReopensWhereItWasClosed()
        Dim place As Drawing.Point
        Host.NewScene()
        ' The first session moves the dialog and then cancels, so the position is kept even when
        ' nothing is built.
        Call New Driver().Then_(Sub(f) f.Location = New Drawing.Point(123, 45)).Then_(AddressOf Driver.Cancel).Run(Sub() Host.Drop(Host.DropOnFace(1, 1, 0)))
        ' The second session reads the location in its first step, before anything could move it.
        Call New Driver().Then_(Sub(f) place = f.Location).Then_(AddressOf Driver.Cancel).Run(Sub() Host.Drop(Host.DropOnFace(1, 1, 0)))
        Assert.Equal(New Drawing.Point(123, 45), place)
    End Sub
End Class
