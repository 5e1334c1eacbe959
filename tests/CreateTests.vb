Imports CadScene
Imports ZenraRa

''' <summary>
''' Each test drives the dialog through Scenes.Create, passing a number and a step that sets
''' controls. It then checks the shape built and reads it back with the matching reader: 0 with
''' Bolt, 1 with Screw, 2 with Nut, 3 with Washer, 4 with Pin and 5 with Ring.
''' </summary>
Public Class CreateTests
    <Fact>
    Public Sub CancelLeavesTheSceneAsItWas()
        ' Starts from an empty scene, so the listing taken next holds nothing left over from
        ' another test.
        Host.NewScene()
        Dim before As String = Host.List()
        ' A VB statement cannot begin with New, hence Call. The only queued step clicks Cancel,
        ' and Run wraps the drop at (1, 1, 0) so that Driver's timer can play that step once the
        ' dialog shows.
        Call New Driver().Then_(AddressOf Driver.Cancel).Run(Sub() Host.Drop(Host.DropOnFace(1, 1, 0)))
        Assert.Equal(before, Host.List())
    End Sub

    <Fact>
    Public Sub ABoltWithNutAndWasherIsAnAssemblyOfThreePartsSharingOneId()
        Scenes.Create(0, Sub(f)
                             f.optBHeadSquare.Checked = True
                             f.chkBParamAddNut.Checked = True
                             f.cboBParamAddNut.SelectedIndex = 0
                             f.chkBParamAddWasher.Checked = True
                             f.cboBParamAddWasher.SelectedIndex = 0
                             f.cboMaterial.Text = f.cboMaterial.Items(0)
                             f.chkBTransferCallout.Checked = True
                         End Sub)
        ' The bolt with its nut and washer comes back as one assembly, with the bolt, the nut and
        ' the washer as children 0, 1 and 2.
        Dim assembly As Shape = Scenes.Created()
        Assert.Equal("assembly", assembly.Kind)
        Assert.Equal({1.0, 1.0, 0.0}, {assembly.Position(1), assembly.Position(2), assembly.Position(3)})
        Dim bolt As Shape = assembly.Children(0), nut As Shape = assembly.Children(1), washer As Shape = assembly.Children(2)
        ' Data slot 0 differs between the assembly and its bolt, while the checks below show slot
        ' 11 is the same on all three children and the assembly.
        Assert.Equal(1116, Scenes.Data(assembly, 0))
        Assert.Equal(116, Scenes.Data(bolt, 0))
        Assert.All({bolt, nut, washer}, Sub(s) Assert.Equal(Scenes.Data(assembly, 11), Scenes.Data(s, 11)))
        Assert.Equal("{84A3A529-532E-4a96-AA5B-DD95115A5783}", Host.ClassId(assembly))
        Assert.Equal("Square head", Scenes.Child(bolt, "extrusion").Name)
        ' The nut ends at the bolt's end, upside down; the washer sits on it.
        Dim nutThickness As Double = Scenes.Size(nut.Children(0), "Thickness")
        Assert.Equal(-4, nut.Position(3) - nutThickness, 6)
        Assert.Equal(Math.PI, nut.Position(7), 6)
        ' The washer's position minus its own thickness lands exactly on the nut's position, to 6
        ' places.
        Assert.Equal(nut.Position(3), washer.Position(3) - Scenes.Size(washer.Children(0), "Thickness"), 6)
        Assert.Equal("custom 2", bolt.Finish)

        Dim read As New Bolt
        ' GetBoltData returns True when it can read the bolt's data back, so the values below are
        ' the ones the dialog stored.
        Assert.True(read.GetBoltData(bolt))
        Assert.Equal({Fastener.HeadTypes.Square, Fastener.NutTypes.Standard, Fastener.WasherTypes.Plain}, {read.HeadType, read.Nut, read.Washer})
        Assert.Equal({0.25, 20, 4}, {read.NominalSize, read.ThreadsPerInch, read.Length})
        Assert.Equal(Fastener.TransferToDrawingFlags.TransferCallout, read.TransferToDrawingFlags)
        ' The callout is built from the size and threads read back: 1/4 in with 20 threads per
        ' inch gives the coarse-series callout 1/4-20 UNC.
        Assert.Equal("1/4-20 UNC", read.ThreadCallout)
    End Sub

    <Fact>
    Public Sub AScrewHasItsHeadRecessAndPoint()
        ' The third argument runs the dialog under German culture, where the decimal separator is
        ' a comma; the name asserted next must still read M1.6 with a point.
        Scenes.Create(1, Sub(f)
                             f.optSHeadPan.Checked = True
                             f.optSCrossType1.Checked = True
                             f.cboSParamPointTypes.SelectedIndex = 3
                         End Sub, "de-DE")
        Dim screw As Shape = Scenes.Created()
        Assert.Equal("Pan Screw M1.6 x 50", screw.Name)
        Dim head As Shape = screw.Children.First(Function(c) c.Name = "Pan head")
        Dim recess As Shape = Scenes.Child(screw, "cut")
        Assert.Equal("Type I recess", recess.Name)
        ' The recess's z position equals the pan head's height, so the cross recess starts at the
        ' top of the head.
        Assert.Equal(Scenes.Size(head, "Height"), recess.Position(3), 6)
        Assert.Equal(216, Scenes.Data(screw, 0))

        Dim read As New Screw
        Assert.True(read.GetScrewData(screw))
        Assert.Equal({Fastener.HeadTypes.Pan, Fastener.CrossRecesses.Type1, Fastener.PointTypes.Cone}, {read.HeadType, read.CrossRecess, read.Point})
        Assert.True(read.Metric)
        ' The screw's 50 mm length is stored in inches: 50 / 25.4 is about 1.9685.
        Assert.Equal(50 / 25.4, read.Length, 6)
    End Sub

    <Fact>
    Public Sub OnAMillimetrePageTheScrewsHeadAndPointAreInMillimetres()
        Scenes.Create(1, Sub(f)
                             ' The page unit is switched inside the dialog step, while the dialog
                             ' is open and before OK.
                             Host.Page.Unit = ICAOCommon.UnitUtils.ICUnit.Millimeters
                             f.optSHeadPan.Checked = True
                             f.cboSParamPointTypes.SelectedIndex = 1
                         End Sub)
        Dim screw As Shape = Scenes.Created()
        ' A 1/4-20 pan head spans 0.075 in, and the chamfer at its point is a quarter of a pitch wide.
        Assert.Equal(0.075 * 25.4, Scenes.Size(screw.Children.First(Function(c) c.Name = "Pan head"), "Span"), 6)
        Dim body As Shape = screw.Children.First(Function(c) c.Name = "Screw body")
        ' Takes the wire from the body's profile; its points are strings of space-separated
        ' coordinates.
        Dim points As List(Of String) = CType(body.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeProfileSetComponent).Item(1).Profile.Components(3).Item(1), Wire).Points
        ' Parses the second coordinate of the fourth- and third-last points. Val always reads a
        ' point as the decimal mark, whatever the culture.
        Dim x As Double() = points.Skip(points.Count - 4).Take(2).Select(Function(p) Val(p.Split(" "c)(1))).ToArray()
        ' The 1/4-20 pitch is 1/20 = 0.05 in, a quarter of it is 0.0125 in, and 0.0125 × 25.4 =
        ' 0.3175 mm. Only 2 places are compared.
        Assert.Equal(0.05 / 4 * 25.4, x(0) - x(1), 2)
    End Sub

    <Fact>
    Public Sub ANutHasItsTypeAndSize()
        Scenes.Create(2, Sub(f)
                             f.optNTypesCastle.Checked = True
                             f.optNSizeHeavy.Checked = True
                         End Sub)
        Dim nut As Shape = Scenes.Created()
        Assert.Equal("Slotted castle nut", nut.Children(0).Name)
        Assert.Equal(316, Scenes.Data(nut, 0))

        Dim read As New Nut
        Assert.True(read.GetNutData(nut))
        Assert.Equal(Fastener.NutTypes.SlottedCastle, read.NutType)
        Assert.Equal(Fastener.NutSizes.Heavy, read.NutSize)
    End Sub

    <Fact>
    Public Sub AWasherHasItsTypeAndSize()
        Scenes.Create(3, Sub(f)
                             f.optWTypesDoubleCoil.Checked = True
                             f.optWSizeWide.Checked = True
                         End Sub)
        Dim washer As Shape = Scenes.Created()
        Assert.Equal("Double coil washer", washer.Children(0).Name)

        Dim read As New Washer
        ' The result of GetWasherData is not checked here, unlike the bolt, screw and nut readers.
        read.GetWasherData(washer)
        Assert.Equal(Fastener.WasherTypes.DoubleCoil, read.WasherType)
        Assert.Equal(Fastener.WasherSizes.Wide, read.WasherSize)
        ' The size was never set, so it keeps the starting 0.25.
        Assert.Equal(0.25, read.NominalSize)
    End Sub

    <Fact>
    Public Sub APinHasItsTypeDiameterAndLength()
        Scenes.Create(4, Sub(f)
                             f.optPTypesCotter.Checked = True
                             ' Driver.Type focuses the field, sets the text and moves the focus
                             ' on, so the length is taken as if the user had left the field.
                             Driver.Type(f.cboPSizeLength, "2")
                         End Sub)
        Dim pin As Shape = Scenes.Created()
        Assert.Equal(2, Scenes.Size(pin.Children(0), "Length"))

        Dim read As New Pin
        read.GetPinData(pin)
        Assert.Equal(Fastener.PinTypes.Cotter, read.PinType)
        Assert.Equal({0.25, 2}, {read.NominalSize, read.Length})
    End Sub

    <Fact>
    Public Sub ARingFitsItsShaft()
        Scenes.Create(5, Sub(f)
                             f.optRTypesERing.Checked = True
                             Driver.Type(f.cboRSizeShaftDiameter, "0.5")
                         End Sub)
        Dim ring As Shape = Scenes.Created()
        Assert.Equal("E-ring", ring.Children(0).Name)
        ' The E-ring's outer diameter must be larger than the 0.5 shaft it was typed for.
        Assert.True(Scenes.Size(ring.Children(0), "Outer diameter") > 0.5)

        Dim read As New Ring
        read.GetRingData(ring)
        Assert.Equal(Fastener.RingTypes.ERing, read.RingType)
        Assert.Equal(0.5, read.ShaftDiameter)
    End Sub
End Class
