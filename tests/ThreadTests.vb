Imports CadScene
Imports ZenraRa

''' <summary>
''' Builds each fastener with Scenes.Create, then Query creates the add-in for the shape's class id,
''' initialises it on the shape and reads the projected-thread data, checking it against values in
''' the page unit set at that point.
''' </summary>
Public Class ThreadTests
    Private Shared Function Query(shape As Shape) As Object()
        Dim inner, outer, taper, length, offset, x, y, z As Double, isHole, taperProjection As Boolean
        Dim addIn As Object = Host.CreateAddIn(Host.ClassId(shape))
        addIn.IC2DProjectedThreads_Initialize(shape)
        ' The query must return True; diameters, length and offset are rounded to 4 places so
        ' millimetre conversions compare exactly.
        Assert.True(addIn.IC2DProjectedThreads_GetProjectedThreadInformation(shape, inner, outer, taper, length, offset, x, y, z, isHole, taperProjection))
        Return {Math.Round(inner, 4), Math.Round(outer, 4), Math.Round(length, 4), Math.Round(offset, 4), z, isHole, addIn.IC2DProjectedThreads_Callout, addIn.IC2DProjectedThreads_ProjectionFlags}
    End Function

    <Fact>
    Public Sub ABoltScrewAndNutReportTheirThreadsInPageUnits()
        Scenes.Create(0, Sub(f) f.chkBTransferThread.Checked = True)
        Host.Page.Unit = ICAOCommon.UnitUtils.ICUnit.Millimeters
        ' A 1/4-20 bolt 4 in long threads its last 2 x 0.25 + 0.25 in.
        Assert.Equal(New Object() {5.08, 6.35, 19.05, 82.55, -1.0, False, "1/4-20 UNC", 1}, Query(Scenes.Created()))

        Scenes.Create(1, Sub(f) Driver.Type(f.cboSParamLength, "0.5"))
        ' Scenes.Create starts a new scene, so the screw reads in inches: the 0.5 long screw is
        ' threaded over its whole length from offset 0.
        Assert.Equal(New Object() {0.2, 0.25, 0.5, 0.0, -1.0, False, "1/4-20 UNC", 0}, Query(Scenes.Created()))

        Scenes.Create(2, Sub(f) f.chkNTransferCallout.Checked = True)
        ' The nut's length is 0.2188 in, its z is 1 where the others give -1, it reports a hole,
        ' and its flags are 2 from the callout box where the bolt's thread box gave 1.
        Assert.Equal(New Object() {0.2, 0.25, 0.2188, 0.0, 1.0, True, "1/4-20 UNC", 2}, Query(Scenes.Created()))
        ' The nut's diameters come from its own stored sizes, in inches.
        Host.Page.Unit = ICAOCommon.UnitUtils.ICUnit.Millimeters
        Assert.Equal(New Object() {5.08, 6.35}, Query(Scenes.Created()).Take(2))
    End Sub

    <Fact>
    Public Sub AnOverrideThreadLengthIsTheThreadThatIsProjected()
        Scenes.Create(0, Sub(f) Driver.Type(f.txtBOverrideThreadLength, "2"))
        Assert.Equal(New Object() {2.0, 2.0}, Query(Scenes.Created()).Skip(2).Take(2))

        Scenes.Create(1, Sub(f)
                             f.optSBodyShoulder.Checked = True
                             Driver.Type(f.txtSOverrideThreadLength, "2")
                         End Sub)
        Assert.Equal(New Object() {2.0, 2.0}, Query(Scenes.Created()).Skip(2).Take(2))
    End Sub
End Class
