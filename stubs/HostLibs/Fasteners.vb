' Stand-in for the host's fastener library (ICAOStandard, and the parts of ICAOCommon that build
' shapes): the shape builders the add-in calls and the base class of threaded fasteners.
' Not the host's library; the builders add shapes to the scene stand-in (CadScene), recording what
' they were asked to build (kind, name, sizes, position), not real solids.
Namespace ICAOCommon

    ''' <summary>The base of fasteners that a drawing view asks for their projected threads.</summary>
    ''' <remarks>The add-in's classes answer for themselves; the base keeps the shape and answers the thread's
    ''' position from the nut thread the builders recorded in it, as the scene holds it.</remarks>
    Public Class IC2DProjectedThreads
        Private m_Shape As Object

        Private ReadOnly Property Thread As CadScene.Shape
            Get
                Return Builder.FindThread(m_Shape)
            End Get
        End Property

        Public Overridable ReadOnly Property IC2DProjectedThreads_HoleInformationFlags As Integer
        Public Overridable ReadOnly Property IC2DProjectedThreads_ProjectionFlags As Integer
        Public Overridable ReadOnly Property IC2DProjectedThreads_Callout As String

        Public Overridable Function IC2DProjectedThreads_GetHoleInformation(ByVal bWantAnglesInDegrees As Boolean, ByRef bHoleDepthIsFinite As Boolean, ByRef dHoleDepth As Double, ByRef dCounterboreDepth As Double, ByRef dCounterboreDiameter As Double, ByRef dCountersinkDiameter As Double, ByRef dCountersinkAngle As Double, ByRef dBottomAngle As Double) As Boolean
            Return False
        End Function

        Public Overridable Function IC2DProjectedThreads_GetProjectedThreadInformation(ByRef Shape As Object, ByRef InnerDiameter As Double, ByRef OuterDiameter As Double, ByRef TaperAngle As Double, ByRef ThreadLength As Double, ByRef OffsetDistance As Double, ByRef VecX As Double, ByRef VecY As Double, ByRef vecZ As Double, ByRef IsHole As Boolean, ByRef TaperProjection As Boolean) As Boolean
            Return False
        End Function

        Public Overridable Function IC2DProjectedThreads_GetIsHole(ByRef IsHole As Boolean) As Boolean
            Return False
        End Function

        Public Overridable Function IC2DProjectedThreads_GetDiameters(ByRef InnerDiameter As Double, ByRef OuterDiameter As Double) As Boolean
            Return False
        End Function

        Public Overridable Function IC2DProjectedThreads_GetPositionInformation(ByRef Length As Double, ByRef OffsetDistance As Double) As Boolean
            ' The thread runs through the whole nut.
            Length = Builder.Dimension(Thread, "Thickness")
            OffsetDistance = 0
            Return True
        End Function

        Public Overridable Function IC2DProjectedThreads_GetTaperFromMajorDiameter(ByRef angle As Double) As Boolean
            Return False
        End Function

        Public Overridable Function IC2DProjectedThreads_GetTaperProjection(ByRef TaperProjection As Boolean) As Boolean
            Return False
        End Function

        Public Overridable Function IC2DProjectedThreads_GetThreadDirection(ByRef VecX As Double, ByRef VecY As Double, ByRef vecZ As Double) As Boolean
            Return False
        End Function

        ''' <summary>Keeps the shape; True when it holds a thread.</summary>
        Public Overridable Function IC2DProjectedThreads_Initialize(ByRef Shape As Object) As Boolean
            m_Shape = Shape
            Return Thread IsNot Nothing
        End Function
    End Class

    ''' <summary>Makes, places and names the shapes of a fastener.</summary>
    Public Class Shapes
        ''' <summary>Adds a spin (a profile turned about its axis) to the part.</summary>
        Public Shared Function Spin(ByVal parent As Object) As Object
            Return CType(parent, CadScene.Shape).History.Shapes.Add("spin")
        End Function

        Public Shared Sub SetPosition(ByVal shape As Object, ByVal pos As Globals_Renamed.typShapeOrientation)
            Dim s As CadScene.Shape = shape
            s.Position(1) = pos.dblXPos
            s.Position(2) = pos.dblYPos
            s.Position(3) = pos.dblZpos
            s.Position(4) = pos.dblXRot
            s.Position(5) = pos.dblYRot
            s.Position(6) = pos.dblZRot
            s.Position(7) = pos.dblRotAngle
        End Sub

        Public Shared Function GetPositionFromShape(ByVal shape As Object) As Globals_Renamed.typShapeOrientation
            Dim s As CadScene.Shape = shape
            Return New Globals_Renamed.typShapeOrientation With {.dblXPos = s.Position(1), .dblYPos = s.Position(2), .dblZpos = s.Position(3), .dblXRot = s.Position(4), .dblYRot = s.Position(5), .dblZRot = s.Position(6), .dblRotAngle = s.Position(7)}
        End Function

        ''' <summary>Names the part from its base name, nominal size and length (inches), in its units:
        ''' "Hex Bolt 0.25 x 2" in inches, "Hex Bolt M6 x 30" in millimetres.</summary>
        Public Shared Sub SetNamingConvention(ByVal shape As Object, ByVal length As Double, ByVal nominalSize As Double, ByVal baseName As String, ByVal metric As Boolean)
            Dim s As CadScene.Shape = shape
            If metric Then
                s.Name = baseName & " M" & CadScene.Scene.Format(nominalSize * dblMetricConversion) & " x " & CadScene.Scene.Format(length * dblMetricConversion)
            Else
                s.Name = baseName & " " & CadScene.Scene.Format(nominalSize) & " x " & CadScene.Scene.Format(length)
            End If
        End Sub
    End Class

End Namespace

''' <summary>What every builder does: add a named, sized and placed shape to the part.</summary>
Friend Module Builder
    ''' <summary>Adds a shape of the kind to the part; dims are name, value pairs (page units, degrees).</summary>
    Function AddShape(parent As Object, kind As String, name As String, pos As ICAOCommon.Globals_Renamed.typShapeOrientation, ParamArray dims() As Object) As CadScene.Shape
        Dim s As CadScene.Shape = CType(parent, CadScene.Shape).History.Shapes.Add(kind)
        s.Name = name
        For i As Integer = 0 To dims.Length - 1 Step 2
            s.AddDimension(dims(i), dims(i + 1))
        Next
        ICAOCommon.Shapes.SetPosition(s, pos)
        Return s
    End Function

    ''' <summary>Adds a head that sits on pos and rises height along its axis; returns its top and diameter.</summary>
    Function AddHead(parent As Object, kind As String, name As String, pos As ICAOCommon.Globals_Renamed.typShapeOrientation, height As Double, diameter As Double, ParamArray dims() As Object) As ICAOStandard.typHeadData
        AddShape(parent, kind, name, pos, dims)
        Dim m As New ICAOCommon.ICMatrix4d
        m.SetAxisAndAngle(pos.dblXRot, pos.dblYRot, pos.dblZRot, pos.dblRotAngle)
        Dim v As New ICAOCommon.ICVector4d
        v.SetPosition(0, 0, height)
        Dim x, y, z As Double
        m.MultiplyByVector(v).GetPosition(x, y, z)
        pos.dblXPos += x
        pos.dblYPos += y
        pos.dblZpos += z
        Return New ICAOStandard.typHeadData With {.tPositionAtTop = pos, .dblHeadDiameter = diameter}
    End Function

    ''' <summary>Adds a nut with the thread it cuts through its thickness, and its surface finish code.</summary>
    Sub AddNut(part As Object, name As String, thickness As Double, minorDiameter As Double, tpi As Double, pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short, ParamArray dims() As Object)
        Dim s As CadScene.Shape = AddShape(part, "extrusion", name, pos, dims)
        s.AddDimension("Thickness", thickness)
        s.AddDimension("Minor diameter", minorDiameter)
        s.AddDimension("Threads per inch", tpi)
        s.Finish = "code " & finish
    End Sub

    ''' <summary>The nut thread recorded in the shape or in a shape inside it, or Nothing.</summary>
    Function FindThread(shape As CadScene.Shape) As CadScene.Shape
        If shape.Dimensions.Exists(Function(d) d.Key = "Threads per inch") Then Return shape
        For Each child As CadScene.Shape In shape.Children
            FindThread = FindThread(child)
            If FindThread IsNot Nothing Then Return FindThread
        Next
        Return Nothing
    End Function

    Function Dimension(shape As CadScene.Shape, name As String) As Double
        Return shape.Dimensions.Find(Function(d) d.Key = name).Value
    End Function
End Module

Namespace ICAOStandard

    ''' <summary>What the head builders leave for the recess: the head's top and its diameter.</summary>
    Public Structure typHeadData
        Dim tPositionAtTop As ICAOCommon.Globals_Renamed.typShapeOrientation
        Dim dblHeadDiameter As Double
    End Structure

    Public Enum FastenerClassIDs
        BOLT = 1
        NUT = 2
        WASHER = 3
        PIN = 4
        RING = 5
        SCREW = 6
    End Enum

    Public Enum FastenerObjectTypes
        EXTERNAL = 1
        LUG_EXTERNAL = 2
        INTERNAL = 3
        E_RING = 4
        INTERNAL_SHEET_LOCK = 5
        EXTERNAL_SHEET_LOCK = 6
    End Enum

    ''' <summary>Heads of bolts and screws, and nuts, added to a part (sizes in page units).</summary>
    ''' <remarks>A head sits on its position and rises along its axis; the head functions return its top.</remarks>
    Public Module Heads
        Public Function CreateHex(parent As Object, flatToFlat As Double, height As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, flag As Boolean) As typHeadData
            Return AddHead(parent, "extrusion", "Hex head", pos, height, flatToFlat, "Across flats", flatToFlat, "Height", height)
        End Function
        Public Sub CreateHexStruct(parent As Object, flatToFlat As Double, height As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(parent, "extrusion", "Hex structural head", pos, "Across flats", flatToFlat, "Height", height)
        End Sub
        Public Sub CreateSquare(parent As Object, flatToFlat As Double, height As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(parent, "extrusion", "Square head", pos, "Across flats", flatToFlat, "Height", height)
        End Sub
        Public Sub CreateTHead(parent As Object, upperHeight As Double, lowerHeight As Double, height As Double, length As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(parent, "extrusion", "T-head", pos, "Upper height", upperHeight, "Lower height", lowerHeight, "Height", height, "Length", length)
        End Sub
        Public Function CreateRound(parent As Object, headDiameter As Double, height As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
            Return AddHead(parent, "spin", "Round head", pos, height, headDiameter, "Head diameter", headDiameter, "Height", height)
        End Function
        Public Sub CreateRoundSquare(parent As Object, height As Double, headLength As Double, length As Double, diameter As Double, flatToFlat As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(parent, "spin", "Round head square neck", pos, "Height", height, "Head length", headLength, "Length", length, "Diameter", diameter, "Across flats", flatToFlat)
        End Sub
        ''' <summary>A cone from the body diameter at its foot out to the head diameter at its top (angle in degrees).</summary>
        Public Function CreateCountersunk(parent As Object, height As Double, diameter As Double, angle As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
            Return AddHead(parent, "spin", "Countersunk head", pos, height, diameter + 2 * height * Math.Tan(angle * Math.PI / 360), "Height", height, "Diameter", diameter, "Angle", angle)
        End Function
        Public Sub CreateFinBolt(parent As Object, height As Double, headLength As Double, height2 As Double, finLength As Double, lowerHeight As Double, flatToFlat As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(parent, "spin", "Round head fin neck", pos, "Height", height, "Head length", headLength, "Height 2", height2, "Fin length", finLength, "Lower height", lowerHeight, "Across flats", flatToFlat)
        End Sub
        Public Function CreateHexWasher(parent As Object, across As Double, thick As Double, washerDiameter As Double, washerThick As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
            Return AddHead(parent, "extrusion", "Hex washer head", pos, thick, across, "Across flats", across, "Height", thick, "Washer diameter", washerDiameter, "Washer thickness", washerThick)
        End Function
        Public Function CreateHexFlange(parent As Object, across As Double, thick As Double, flangeDiameter As Double, flangeThick As Double, fillet As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
            Return AddHead(parent, "extrusion", "Hex flange head", pos, thick, across, "Across flats", across, "Height", thick, "Flange diameter", flangeDiameter, "Flange thickness", flangeThick, "Fillet", fillet)
        End Function
        Public Function CreateCheese(parent As Object, headDiameter As Double, headThick As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
            Return AddHead(parent, "spin", "Cheese head", pos, headThick, headDiameter, "Head diameter", headDiameter, "Height", headThick)
        End Function
        Public Function CreateFillister(parent As Object, headDiameter As Double, headThick As Double, span As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
            Return AddHead(parent, "spin", "Fillister head", pos, headThick, headDiameter, "Head diameter", headDiameter, "Height", headThick, "Span", span)
        End Function
        Public Function CreatePan(parent As Object, headDiameter As Double, headThick As Double, span As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
            Return AddHead(parent, "spin", "Pan head", pos, headThick, headDiameter, "Head diameter", headDiameter, "Height", headThick, "Span", span)
        End Function
        Public Function CreateSocket(parent As Object, headDiameter As Double, headThick As Double, span As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
            Return AddHead(parent, "spin", "Socket head", pos, headThick, headDiameter, "Head diameter", headDiameter, "Height", headThick, "Span", span)
        End Function
        Public Function CreateOval(parent As Object, headDiameter As Double, headThick As Double, span As Double, bodyDiameter As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
            Return AddHead(parent, "spin", "Oval head", pos, headThick, headDiameter, "Head diameter", headDiameter, "Height", headThick, "Span", span, "Body diameter", bodyDiameter)
        End Function
        Public Function CreateWing(parent As Object, wingWidth As Double, wingHeight As Double, wingHeightX As Double, headThick As Double, radiusHead As Double, radiusBody As Double, nominalSize As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
            Return AddHead(parent, "extrusion", "Wing head", pos, wingHeight, wingWidth, "Wing width", wingWidth, "Wing height", wingHeight, "Wing height x", wingHeightX, "Height", headThick, "Head radius", radiusHead, "Body radius", radiusBody, "Nominal size", nominalSize)
        End Function
        Public Function CreateThumb(parent As Object, crownRadius As Double, crownWidth As Double, crownHeight As Double, footWidth As Double, footHeight As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
            Return AddHead(parent, "extrusion", "Thumb head", pos, crownHeight + footHeight, crownWidth, "Crown radius", crownRadius, "Crown width", crownWidth, "Crown height", crownHeight, "Foot width", footWidth, "Foot height", footHeight)
        End Function

        ' Nuts: threadHeight is the minor diameter of the thread cut through them, tpi its threads per
        ' inch, faceWidth (or the thickness) how thick the nut is, finish its surface finish code.
        Public Sub CreateStandard(part As Object, width As Double, faceWidth As Double, threadHeight As Double, tpi As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
            AddNut(part, "Hex nut", faceWidth, threadHeight, tpi, pos, finish, "Width", width)
        End Sub
        Public Sub CreateWasherFace(part As Object, width As Double, faceWidth As Double, threadHeight As Double, tpi As Double, insertHeight As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
            AddNut(part, "Washer face nut", faceWidth, threadHeight, tpi, pos, finish, "Width", width, "Insert height", insertHeight)
        End Sub
        Public Sub CreateInsertLocking(part As Object, width As Double, faceWidth As Double, threadHeight As Double, tpi As Double, insertHeight As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
            AddNut(part, "Insert locking nut", faceWidth, threadHeight, tpi, pos, finish, "Width", width, "Insert height", insertHeight)
        End Sub
        Public Sub CreateSelfLocking(part As Object, width As Double, faceWidth As Double, threadHeight As Double, tpi As Double, flare As Double, flareRadius As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
            AddNut(part, "Self locking nut", faceWidth, threadHeight, tpi, pos, finish, "Width", width, "Flare", flare, "Flare radius", flareRadius)
        End Sub
        Public Sub CreateSquare(part As Object, width As Double, faceWidth As Double, threadHeight As Double, tpi As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
            AddNut(part, "Square nut", faceWidth, threadHeight, tpi, pos, finish, "Width", width)
        End Sub
        Public Sub CreateSlottedCastle(part As Object, width As Double, faceWidth As Double, threadHeight As Double, tpi As Double, acrossCorners As Double, castleHeight As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
            AddNut(part, "Slotted castle nut", faceWidth, threadHeight, tpi, pos, finish, "Width", width, "Across corners", acrossCorners, "Castle height", castleHeight)
        End Sub
        Public Sub CreateDome(part As Object, width As Double, thickness As Double, faceWidth As Double, threadHeight As Double, tpi As Double, centreLayer As Double, legHeight As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
            AddNut(part, "Dome nut", thickness, threadHeight, tpi, pos, finish, "Width", width, "Face width", faceWidth, "Centre layer", centreLayer, "Leg height", legHeight)
        End Sub
        Public Sub CreateWing(part As Object, mouseLength As Double, faceWidth As Double, mouseWidth As Double, legSpacing As Double, mouseThick As Double, nutThick As Double, threadHeight As Double, tpi As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
            AddNut(part, "Wing nut", nutThick, threadHeight, tpi, pos, finish, "Face width", faceWidth, "Wing length", mouseLength, "Wing width", mouseWidth, "Leg spacing", legSpacing, "Wing thickness", mouseThick)
        End Sub
    End Module

    ''' <summary>Recesses cut into a screw head from its top (sizes in page units).</summary>
    Public Module Recesses
        Public Sub CreateSlot(parent As Object, width As Double, depth As Double, diameter As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(parent, "cut", "Slot", pos, "Width", width, "Depth", depth, "Diameter", diameter)
        End Sub
        Public Sub CreateTypeI(parent As Object, width As Double, depth As Double, diameter As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(parent, "cut", "Type I recess", pos, "Width", width, "Depth", depth, "Diameter", diameter)
        End Sub
        Public Sub CreateTypeIA(parent As Object, width As Double, depth As Double, diameter As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(parent, "cut", "Type IA recess", pos, "Width", width, "Depth", depth, "Diameter", diameter)
        End Sub
        Public Sub CreateTypeII(parent As Object, width As Double, depth As Double, diameter As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(parent, "cut", "Type II recess", pos, "Width", width, "Depth", depth, "Diameter", diameter)
        End Sub
        Public Sub CreateTypeIII(parent As Object, diameter As Double, depth As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(parent, "cut", "Type III recess", pos, "Diameter", diameter, "Depth", depth)
        End Sub
        Public Sub CreateHex(parent As Object, diameter As Double, depth As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(parent, "cut", "Hex socket", pos, "Diameter", diameter, "Depth", depth)
        End Sub
    End Module

    ''' <summary>Washers added to a part (sizes in page units).</summary>
    Public Class Washers
        Public Shared Sub CreatePlain(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "spin", "Plain washer", pos, "Outer diameter", od, "Inner diameter", id, "Thickness", t)
        End Sub
        Public Shared Sub CreateChamfered(s As Object, od As Double, id As Double, t As Double, angle As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "spin", "Chamfered washer", pos, "Outer diameter", od, "Inner diameter", id, "Thickness", t, "Chamfer angle", angle)
        End Sub
        Public Shared Sub CreateSingleCoil(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "extrusion", "Single coil washer", pos, "Outer diameter", od, "Inner diameter", id, "Thickness", t)
        End Sub
        Public Shared Sub CreateDoubleCoil(s As Object, od As Double, id As Double, t As Double, aux As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "extrusion", "Double coil washer", pos, "Outer diameter", od, "Inner diameter", id, "Thickness", t, "Height", aux)
        End Sub
        Public Shared Sub CreateRoundTaper(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "spin", "Round taper washer", pos, "Outer diameter", od, "Inner diameter", id, "Thickness", t)
        End Sub
        Public Shared Sub CreateExternalTeeth(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "extrusion", "External teeth washer", pos, "Outer diameter", od, "Inner diameter", id, "Thickness", t)
        End Sub
        Public Shared Sub CreateInternalTeeth(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "extrusion", "Internal teeth washer", pos, "Outer diameter", od, "Inner diameter", id, "Thickness", t)
        End Sub
        Public Shared Sub CreateCrinkle(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "spin", "Crinkle washer", pos, "Outer diameter", od, "Inner diameter", id, "Thickness", t)
        End Sub
        Public Shared Sub CreateSquare(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "extrusion", "Square washer", pos, "Outer diameter", od, "Inner diameter", id, "Thickness", t)
        End Sub
    End Class

End Namespace

Namespace IronCADCOMInterop
    ''' <summary>Pins added to a part (sizes in page units).</summary>
    Public Class Pins
        Public Shared Sub CreateParallel(s As Object, d As Double, l As Double, d2 As Double, angle As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "spin", "Parallel pin", pos, "Diameter", d, "Length", l, "Diameter 2", d2, "Angle", angle)
        End Sub
        Public Shared Sub CreateCotter(s As Object, d As Double, cotterDiameter As Double, l As Double, cotterLength As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "sweep", "Cotter pin", pos, "Diameter", d, "Cotter diameter", cotterDiameter, "Length", l, "Cotter length", cotterLength)
        End Sub
        Public Shared Sub CreateTaper(s As Object, d As Double, l As Double, taperDiameter1 As Double, taperDiameter2 As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "spin", "Taper pin", pos, "Diameter", d, "Length", l, "Taper diameter 1", taperDiameter1, "Taper diameter 2", taperDiameter2)
        End Sub
        Public Shared Sub CreateSpring(s As Object, d As Double, springLength As Double, d2 As Double, l2 As Double, l As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "extrusion", "Spring pin", pos, "Diameter", d, "Spring length", springLength, "Diameter 2", d2, "Length 2", l2, "Length", l)
        End Sub
        Public Shared Sub CreateGrooved(s As Object, d As Double, lengthSubHead As Double, d2 As Double, diameterSubHead As Double, l As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
            AddShape(s, "spin", "Grooved pin", pos, "Diameter", d, "Length sub head", lengthSubHead, "Diameter 2", d2, "Diameter sub head", diameterSubHead, "Length", l)
        End Sub
    End Class
End Namespace

Namespace ICAOCommon.Constants
    ''' <summary>Retaining rings added to a part (sizes in page units).</summary>
    Public Class Rings
        Public Shared Sub CreateExternal(s As Object, t As Double, t2 As Double, od As Double, gap As Double, ByRef pos As Globals_Renamed.typShapeOrientation)
            AddShape(s, "extrusion", "External ring", pos, "Thickness", t, "Thickness 2", t2, "Outer diameter", od, "Gap", gap)
        End Sub
        Public Shared Sub CreateLugExternal(s As Object, t As Double, t2 As Double, od As Double, gap As Double, ByRef pos As Globals_Renamed.typShapeOrientation)
            AddShape(s, "extrusion", "Lug external ring", pos, "Thickness", t, "Thickness 2", t2, "Outer diameter", od, "Gap", gap)
        End Sub
        Public Shared Sub CreateInternal(s As Object, t As Double, t2 As Double, od As Double, gap As Double, ByRef pos As Globals_Renamed.typShapeOrientation)
            AddShape(s, "extrusion", "Internal ring", pos, "Thickness", t, "Thickness 2", t2, "Outer diameter", od, "Gap", gap)
        End Sub
        Public Shared Sub CreateERing(s As Object, t As Double, shoulder As Double, od As Double, ByRef pos As Globals_Renamed.typShapeOrientation)
            AddShape(s, "extrusion", "E-ring", pos, "Thickness", t, "Shoulder", shoulder, "Outer diameter", od)
        End Sub
        Public Shared Sub CreateExternalSL(s As Object, id As Double, shoulder As Double, od As Double, ByRef pos As Globals_Renamed.typShapeOrientation)
            AddShape(s, "extrusion", "External self-locking ring", pos, "Inner diameter", id, "Shoulder", shoulder, "Outer diameter", od)
        End Sub
        Public Shared Sub CreateInternalSL(s As Object, t As Double, id As Double, od As Double, ByRef pos As Globals_Renamed.typShapeOrientation)
            AddShape(s, "extrusion", "Internal self-locking ring", pos, "Thickness", t, "Inner diameter", id, "Outer diameter", od)
        End Sub
    End Class

    ''' <summary>Where a retaining ring keeps its data and its placement.</summary>
    Public Module RingConstants
        Public Const eyeFastenerModelComponent As Integer = 34
        Public Const FastenerHeader As Integer = 1
        Public Const TypeHardware As Integer = 2
        Public Const eyeClassID As Integer = 0
        Public Const RingCode As Integer = 1
        Public Const ExtDiam As Integer = 2
        Public Const IntDiam As Integer = 3
        Public Const eyeStandard As Integer = 4
        Public Const eyePositionAndAnchorComponent As Integer = 4
        Public Const eyePositionComponentXPosition As Integer = 1
        Public Const eyePositionComponentYPosition As Integer = 2
        Public Const eyePositionComponentZPosition As Integer = 3
        Public Const eyePositionComponentXRotationAxis As Integer = 4
        Public Const eyePositionComponentYRotationAxis As Integer = 5
        Public Const eyePositionComponentZRotationAxis As Integer = 6
        Public Const eyePositionComponentRotationAngle As Integer = 7
    End Module
End Namespace

Namespace ICAOCommon.Early
    ''' <summary>Where a screw keeps its data, and helpers of the screw builders.</summary>
    Public Module ScrewConstants
        Public Const EyeShapeComponentProfileSet As Integer = 15
        Public Const EyeProfileCompHotSpotArc As Integer = 3
        Public Const EyeShapeComponentTexturing As Integer = 27
        Public Const EyeShapeComponentUserDefinedData As Integer = 34
        Public Const EyeShapeCompLocalCoord As Integer = 4
        Public Const EyePositionAndAnchorComponentVariablePositionX As Integer = 1
        Public Const EyePositionAndAnchorComponentVariablePositionY As Integer = 2
        Public Const EyePositionAndAnchorComponentVariablePositionZ As Integer = 3
        Public Const EyePositionAndAnchorComponentVariableRotationX As Integer = 4
        Public Const EyePositionAndAnchorComponentVariableRotationY As Integer = 5
        Public Const EyePositionAndAnchorComponentVariableRotationZ As Integer = 6
        Public Const EyePositionAndAnchorComponentVariableAngleRotation As Integer = 7
        Public Const EyeTexProjExtCylinder As Integer = 3
        Public Const Wrapped As Integer = 1
        Public Const UDScrewVersion As Integer = 0
        Public Const UDScrewHeadType As Integer = 1
        Public Const UDScrewBodyType As Integer = 2
        Public Const UDScrewRecessType As Integer = 3
        Public Const UDScrewPointType As Integer = 4
        Public Const UDScrewBodyDiameter As Integer = 5
        Public Const UDScrewHeadSize As Integer = 6
        Public Const UDScrewLength As Integer = 7
        Public Const UDScrewThreadsPerInch As Integer = 8
        Public Const UDScrewUnits As Integer = 9
        Public Const UDScrewTransferFlags As Integer = 10
        Public Const UDScrewMaterialBlock As Integer = 12
        Public Const UDScrewThreadCallout As Integer = 13
        Public Const UDOverrideThreadLength As Integer = 14
        Public Const HoldingVersionNumber As Integer = 216
        Public Const IS_IMPERIAL As Integer = 1
        Public Const IS_METRIC As Integer = 2

        Public Sub SetPositionsEqual(ByRef dest As Globals_Renamed.typShapeOrientation, ByVal src As Globals_Renamed.typShapeOrientation)
            dest = src
        End Sub

        ''' <summary>The ratio of an elliptical arc's axes for an arc that rises offset over radius.</summary>
        ''' <remarks>The screw's round point is a quarter ellipse from the thread's edge, offset above
        ''' the tip, to the tip on the axis: its axes are the radius across and the offset along.</remarks>
        Public Function GetEllipticalRatio(ByVal offset As Double, ByVal radius As Double) As Double
            Return offset / radius
        End Function
    End Module
End Namespace
