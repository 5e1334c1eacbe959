Imports CadScene
Imports ZenraRa

Public Class EditTests
    ''' <summary>
    ''' Creates a bolt with the first nut and the first washer in their lists; the result is an
    ''' assembly with the bolt, nut and washer as children 0, 1 and 2.
    ''' </summary>
    Private Shared Sub BoltWithNutAndWasher()
        Scenes.Create(0, Sub(f)
                             f.chkBParamAddNut.Checked = True
                             f.cboBParamAddNut.SelectedIndex = 0
                             f.chkBParamAddWasher.Checked = True
                             f.cboBParamAddWasher.SelectedIndex = 0
                         End Sub)
    End Sub

    <Fact>
    Public Sub EditingABoltShowsItsValuesAndRebuildsItWithNutAndWasherMoved()
        BoltWithNutAndWasher()
        Dim assembly As Shape = Scenes.Created()
        Dim bolt As Shape = assembly.Children(0), nut As Shape = assembly.Children(1), washer As Shape = assembly.Children(2)
        ' Keeps the nut's and washer's z from before the edit, to measure how far they move.
        Dim nutZ As Double = nut.Position(3), washerZ As Double = washer.Position(3)
        Dim tabs As New List(Of String), length As String = Nothing
        Call New Driver().Then_(Sub(f)
                                    tabs.AddRange(f.ctlTabs.TabPages.Cast(Of TabPage)().Select(Function(t) t.Text))
                                    length = f.cboBParamLength.Text
                                    ' The steps read the tab captions and the length shown, then
                                    ' type 6. Driver.Type leaves the field so the value is taken
                                    ' before OK.
                                    Driver.Type(f.cboBParamLength, "6")
                                End Sub).Then_(AddressOf Driver.OK).Run(Sub() Host.Edit(bolt))
        Assert.Equal({"Bolts"}, tabs)
        ' The stored length 4 is shown with three decimals.
        Assert.Equal("4.000", length)
        Assert.Equal("Hex Bolt 0.25 x 6", bolt.Name)
        Assert.Equal(6, Scenes.Data(bolt, 7))
        ' Lengthening from 4 to 6 moves the nut and the washer down by 2. Both sides are rounded
        ' to 6 places because Assert.Equal on arrays takes no precision.
        Assert.Equal({Math.Round(nutZ - 2, 6), Math.Round(washerZ - 2, 6)}, {Math.Round(nut.Position(3), 6), Math.Round(washer.Position(3), 6)})
        ' The bolt is rebuilt in place and stays a child of the same assembly object.
        Assert.Same(assembly, bolt.Parent)
    End Sub

    <Fact>
    Public Sub EditsAddAndRemoveTheBoltsNutAndWasher()
        Scenes.Create(0, Sub(f)
                             f.chkBParamAddNut.Checked = True
                             f.cboBParamAddNut.SelectedIndex = 0
                         End Sub)
        Dim assembly As Shape = Scenes.Created(), bolt As Shape = assembly.Children(0)
        Dim parts As New List(Of String)
        ' The three edits run in turn on the same bolt, each starting from what the one before
        ' left. The expected list shows that a nut added again comes after the washer.
        For Each change As Action(Of UIForm) In {Sub(f As UIForm)
                                                    f.chkBParamAddWasher.Checked = True
                                                    f.cboBParamAddWasher.SelectedIndex = 0
                                                End Sub,
                                                Sub(f As UIForm) f.chkBParamAddNut.Checked = False,
                                                Sub(f As UIForm)
                                                    f.chkBParamAddNut.Checked = True
                                                    f.cboBParamAddNut.SelectedIndex = 7
                                                End Sub}
            Call New Driver().Then_(change).Then_(AddressOf Driver.OK).Run(Sub() Host.Edit(bolt))
            ' Records each assembly child's first child name.
            parts.Add(String.Join(", ", assembly.Children.Select(Function(c) c.Children(0).Name)))
        Next
        Assert.Equal({"Bolt body, Hex nut, Plain washer", "Bolt body, Plain washer", "Bolt body, Plain washer, Wing nut"}, parts)
    End Sub

    <Fact>
    Public Sub OKWithNoChangeKeepsTheBoltAndAnOlderBoltIsEditedInPlace()
        Scenes.Create(0, Sub(f) f.optBHeadSquare.Checked = True)
        Dim bolt As Shape = Scenes.Created(), head As Shape = Scenes.Child(bolt, "extrusion")
        Call New Driver().Then_(AddressOf Driver.OK).Run(Sub() Host.Edit(bolt))
        ' Assert.Same shows that OK with nothing changed keeps the very head shape, so the bolt
        ' was not rebuilt.
        Assert.Same(head, Scenes.Child(bolt, "extrusion"))

        ' Data from before version 112: the dialog starts from the defaults and OK rebuilds the bolt clicked.
        bolt.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeUserDefinedComponent).Item(1).Variable(1, 0).Value = 111
        Call New Driver().Then_(Sub(f) Driver.Type(f.cboBParamLength, "6")).Then_(AddressOf Driver.OK).Run(Sub() Host.Edit(bolt))
        ' The length typed before OK lands in data slot 7.
        Assert.Equal(6, Scenes.Data(bolt, 7))
    End Sub

    <Fact>
    Public Sub CancelLeavesTheFastenerAsItWas()
        Scenes.Create(4, Sub(f) f.optPTypesTaper.Checked = True)
        Dim before As String = Host.List()
        ' The pin's length is typed as 3 but Cancel is clicked, so the listing must match the one
        ' taken before.
        Call New Driver().Then_(Sub(f) Driver.Type(f.cboPSizeLength, "3")).Then_(AddressOf Driver.Cancel).Run(Sub() Host.Edit(Scenes.Created()))
        Assert.Equal(before, Host.List())
    End Sub

    <Fact>
    Public Sub AnAssemblyWhoseBoltIsGoneWarnsAndCloses()
        BoltWithNutAndWasher()
        Dim assembly As Shape = Scenes.Created()
        ' Removing the bolt from the history leaves the assembly with only its nut and washer.
        assembly.History.Shapes.Remove(assembly.Children(0))
        Dim d As New Driver
        ' No steps are queued. Driver's timer closes the message box and keeps its text, and Run
        ' returns once Host.Edit does.
        d.Run(Sub() Host.Edit(assembly))
        ' Carriage returns are dropped so the box's text compares with the three resource lines
        ' joined by line feeds.
        Assert.Equal({Global.ZenraRa.My.Resources.IDS_MB_WARNING_1 & vbLf & Global.ZenraRa.My.Resources.IDS_MB_WARNING_2 & vbLf & Global.ZenraRa.My.Resources.IDS_MB_WARNING_3}, d.Messages.Select(Function(m) m.Replace(vbCr, "")))
    End Sub
End Class
