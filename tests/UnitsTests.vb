Imports CadScene
Imports ZenraRa

''' <summary>
''' Opens the dialog under given cultures and unit choices, reading lists, labels and number text
''' inside Driver steps, then checks the stored bolt data and how thread figures are formatted
''' across tabs, units and later openings.
''' </summary>
Public Class UnitsTests
    <Fact>
    Public Sub MetricSwitchesTheListsAndTheFastenerIsStoredWithItsUnits()
        Dim label As String = Nothing, firstSize As Double
        Scenes.Create(0, Sub(f)
                             f.optMetric.Checked = True
                             label = f.lblBParamThreads.Text
                             ' Items(0) is read after the metric switch, so 1.6 is the first entry
                             ' of the metric size list.
                             firstSize = f.cboBParamNSize.Items(0)
                             Driver.Type(f.cboBParamNSize, "10")
                             Driver.Type(f.cboBParamLength, "40")
                         End Sub)
        Assert.Equal(Global.ZenraRa.My.Resources.IDS_DG_LBL_PITCH, label)
        Assert.Equal(1.6, firstSize)
        Dim bolt As Shape = Scenes.Created()
        Assert.Equal("Hex Bolt M10 x 40", bolt.Name)
        Assert.Equal(2, Scenes.Data(bolt, 10))
        ' The 10 mm size is stored in inches, as 10 / 25.4, and compared to 6 places.
        Assert.Equal(10 / 25.4, Scenes.Data(bolt, 6), 6)
        Assert.Equal("M10x1.5", Scenes.Data(bolt, 14, 2))

        ' The next opening in inches shows the inch thread count, not one converted from a pitch.
        Dim threads As String = Nothing
        Scenes.Create(0, Sub(f) threads = f.cboBParamThreads.Text)
        ' Converting the 1.5 mm pitch would give about 16.933 threads per inch, so 20.000 is the
        ' inch list's own count.
        Assert.Equal("20.000", threads)
    End Sub

    <Fact>
    Public Sub ThreadFiguresStayAsShownWhenTabsAndUnitsChange()
        Dim seen As New List(Of String)
        Dim d As New Driver("de-DE")
        Host.NewScene()
        ' The pitches of the screw and nut pages, when first shown and when shown again.
        For Each tabIndex As Integer In {1, 2, 1, 2}
            d.Then_(Sub(f) f.ctlTabs.SelectedIndex = tabIndex)
            ' Steps run only inside Run, so each lambda keeps the tabIndex of its own loop pass.
            d.Then_(Sub(f) seen.Add(If(tabIndex = 1, f.cboSParamThreads, f.cboNSizeThreads).Text))
        Next
        ' The bolt was left in millimetres; back in inches it shows the inch default.
        d.Then_(Sub(f)
                    f.optEnglish.Checked = True
                    f.ctlTabs.SelectedIndex = 0
                End Sub)
        d.Then_(Sub(f) seen.Add(f.cboBParamThreads.Text)).Then_(AddressOf Driver.Cancel).Run(Sub() Host.Drop(Host.DropOnFace(1, 1, 0)))
        ' de-DE prints a decimal comma, and the pitch stays 0,800 on both visits to both pages.
        Assert.Equal({"0,800", "0,800", "0,800", "0,800", "20,000"}, seen)
    End Sub

    <Fact>
    Public Sub TheFirstOpeningFollowsTheSystemLocale()
        Dim metric As New List(Of Boolean)
        For Each culture In {"en-US", "de-DE"}
            Host.NewScene()
            Call New Driver(culture).Then_(Sub(f) metric.Add(f.optMetric.Checked)).Then_(AddressOf Driver.Cancel).Run(Sub() Host.Drop(Host.DropOnFace(1, 1, 0)))
        Next
        ' Each pass starts a new scene, so both are first openings: en-US opens in inches, de-DE
        ' in metric.
        Assert.Equal({False, True}, metric)
    End Sub
End Class
