Imports CadScene
Imports ZenraRa

''' <summary>
''' Queues form steps on a Driver with Then_, and Run plays them while Host.Drop performs the drop;
''' the steps copy control text into locals, so the asserts after Run can check it along with the
''' shape the drop created.
''' </summary>
Public Class PlacementTests
    <Fact>
    Public Sub ADropOnTheHoleSitsOnItsAxisWithSizesSnappedToTheLists()
        Host.NewScene()
        Dim sizes As New List(Of String)
        Call New Driver().Then_(Sub(f)
                                    ' Pages 2, 4 and 5 are each shown before their size boxes are
                                    ' read, and the steps return to page 0 before OK, the same
                                    ' order Scenes.Create uses for a bolt.
                                    For Each tabIndex As Integer In {2, 4, 5}
                                        f.ctlTabs.SelectedIndex = tabIndex
                                    Next
                                    sizes.AddRange({f.cboBParamNSize.Text, f.cboNSizeNSize.Text, f.cboPSizeNSize.Text, f.cboRSizeShaftDiameter.Text})
                                    f.ctlTabs.SelectedIndex = 0
                                End Sub).Then_(AddressOf Driver.OK).Run(Sub() Host.Drop(Host.DropOnHole()))
        ' The hole is 0.4 in: bolts and pins take the largest size not over it, nuts and rings the smallest not under.
        Assert.Equal({"0.375", "0.438", "0.375", "0.438"}, sizes)
        Dim bolt As Shape = Scenes.Created()
        Assert.Equal({Host.HoleX, Host.HoleY, 0, 1}, {bolt.Position(1), bolt.Position(2), bolt.Position(3), bolt.Position(6)})
    End Sub

    <Fact>
    Public Sub ADropOnABoltOpensTheNutsPageForItsSize()
        Scenes.Create(0, Sub(f) Driver.Type(f.cboBParamNSize, "0.5"))
        Dim page As Integer, size As String = Nothing
        Call New Driver().Then_(Sub(f)
                                    page = f.ctlTabs.SelectedIndex
                                    size = f.cboNSizeNSize.Text
                                End Sub).Then_(AddressOf Driver.Cancel).Run(Sub() Host.Drop(Host.DropOnFastener(Scenes.Created())))
        ' Dropping onto the 0.5 bolt opens page 2, the nut page, which shows its nut size to three
        ' decimals.
        Assert.Equal(2, page)
        Assert.Equal("0.500", size)
    End Sub
End Class
