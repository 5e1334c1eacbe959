' Stand-in for the host's fastener library (ICAOStandard, and the parts of ICAOCommon that build
' shapes): the standards tables, the thread designations and the shape builders the add-in calls.
' Not the host's library; the builders add shapes to the scene stand-in (CadScene).
Namespace ICAOCommon

    ''' <summary>The base of fasteners that a drawing view asks for their projected threads.</summary>
    Public Class IC2DProjectedThreads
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
            Return False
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

        Public Overridable Function IC2DProjectedThreads_Initialize(ByRef Shape As Object) As Boolean
            Return False
        End Function
    End Class

    ''' <summary>Makes, places and names the shapes of a fastener.</summary>
    Public Class Shapes
        ''' <summary>Adds a spin (a profile turned about its axis) to the part.</summary>
        Public Shared Function Spin(ByVal parent As Object) As Object
            Return Nothing
        End Function

        Public Shared Sub SetPosition(ByVal shape As Object, ByVal pos As Globals_Renamed.typShapeOrientation)
        End Sub

        Public Shared Function GetPositionFromShape(ByVal shape As Object) As Globals_Renamed.typShapeOrientation
        End Function

        ''' <summary>Names the part from its base name, nominal size and length (inches), in its units.</summary>
        Public Shared Sub SetNamingConvention(ByVal shape As Object, ByVal length As Double, ByVal nominalSize As Double, ByVal baseName As String, ByVal metric As Boolean)
        End Sub
    End Class

End Namespace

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
    Public Module Heads
        Public Function CreateHex(parent As Object, flatToFlat As Double, height As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, flag As Boolean) As typHeadData
        End Function
        Public Sub CreateHexStruct(parent As Object, flatToFlat As Double, height As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Sub CreateSquare(parent As Object, flatToFlat As Double, height As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Sub CreateTHead(parent As Object, upperHeight As Double, lowerHeight As Double, height As Double, length As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Function CreateRound(parent As Object, headDiameter As Double, height As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
        End Function
        Public Sub CreateRoundSquare(parent As Object, height As Double, headLength As Double, length As Double, diameter As Double, flatToFlat As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Function CreateCountersunk(parent As Object, height As Double, diameter As Double, angle As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
        End Function
        Public Sub CreateFinBolt(parent As Object, height As Double, headLength As Double, height2 As Double, finLength As Double, lowerHeight As Double, flatToFlat As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Function CreateHexWasher(parent As Object, across As Double, thick As Double, washerDiameter As Double, washerThick As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
        End Function
        Public Function CreateHexFlange(parent As Object, across As Double, thick As Double, flangeDiameter As Double, flangeThick As Double, fillet As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
        End Function
        Public Function CreateCheese(parent As Object, headDiameter As Double, headThick As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
        End Function
        Public Function CreateFillister(parent As Object, headDiameter As Double, headThick As Double, span As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
        End Function
        Public Function CreatePan(parent As Object, headDiameter As Double, headThick As Double, span As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
        End Function
        Public Function CreateSocket(parent As Object, headDiameter As Double, headThick As Double, span As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
        End Function
        Public Function CreateOval(parent As Object, headDiameter As Double, headThick As Double, span As Double, bodyDiameter As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
        End Function
        Public Function CreateWing(parent As Object, wingWidth As Double, wingHeight As Double, wingHeightX As Double, headThick As Double, radiusHead As Double, radiusBody As Double, nominalSize As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
        End Function
        Public Function CreateThumb(parent As Object, crownRadius As Double, crownWidth As Double, crownHeight As Double, footWidth As Double, footHeight As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation) As typHeadData
        End Function

        Public Sub CreateStandard(part As Object, width As Double, faceWidth As Double, threadHeight As Double, tpi As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
        End Sub
        Public Sub CreateWasherFace(part As Object, width As Double, faceWidth As Double, threadHeight As Double, tpi As Double, insertHeight As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
        End Sub
        Public Sub CreateInsertLocking(part As Object, width As Double, faceWidth As Double, threadHeight As Double, tpi As Double, insertHeight As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
        End Sub
        Public Sub CreateSelfLocking(part As Object, width As Double, faceWidth As Double, threadHeight As Double, tpi As Double, flare As Double, flareRadius As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
        End Sub
        Public Sub CreateSquare(part As Object, width As Double, faceWidth As Double, threadHeight As Double, tpi As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
        End Sub
        Public Sub CreateSlottedCastle(part As Object, width As Double, faceWidth As Double, threadHeight As Double, tpi As Double, acrossCorners As Double, castleHeight As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
        End Sub
        Public Sub CreateDome(part As Object, width As Double, thickness As Double, faceWidth As Double, threadHeight As Double, tpi As Double, centreLayer As Double, legHeight As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
        End Sub
        Public Sub CreateWing(part As Object, mouseLength As Double, faceWidth As Double, mouseWidth As Double, legSpacing As Double, mouseThick As Double, nutThick As Double, threadHeight As Double, tpi As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation, finish As Short)
        End Sub
    End Module

    ''' <summary>Recesses cut into a screw head (sizes in page units).</summary>
    Public Module Recesses
        Public Sub CreateSlot(parent As Object, width As Double, depth As Double, diameter As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Sub CreateTypeI(parent As Object, width As Double, depth As Double, diameter As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Sub CreateTypeIA(parent As Object, width As Double, depth As Double, diameter As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Sub CreateTypeII(parent As Object, width As Double, depth As Double, diameter As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Sub CreateTypeIII(parent As Object, diameter As Double, depth As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Sub CreateHex(parent As Object, diameter As Double, depth As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
    End Module

    ''' <summary>Washers added to a part (sizes in page units).</summary>
    Public Class Washers
        Public Shared Sub CreatePlain(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateChamfered(s As Object, od As Double, id As Double, t As Double, angle As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateSingleCoil(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateDoubleCoil(s As Object, od As Double, id As Double, t As Double, aux As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateRoundTaper(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateExternalTeeth(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateInternalTeeth(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateCrinkle(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateSquare(s As Object, od As Double, id As Double, t As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
    End Class

End Namespace

Namespace IronCADCOMInterop
    ''' <summary>Pins added to a part (sizes in page units).</summary>
    Public Class Pins
        Public Shared Sub CreateParallel(s As Object, d As Double, l As Double, d2 As Double, angle As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateCotter(s As Object, d As Double, cotterDiameter As Double, l As Double, cotterLength As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateTaper(s As Object, d As Double, l As Double, taperDiameter1 As Double, taperDiameter2 As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateSpring(s As Object, d As Double, springLength As Double, d2 As Double, l2 As Double, l As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateGrooved(s As Object, d As Double, lengthSubHead As Double, d2 As Double, diameterSubHead As Double, l As Double, ByRef pos As ICAOCommon.Globals_Renamed.typShapeOrientation)
        End Sub
    End Class
End Namespace

Namespace ICAOCommon.Constants
    ''' <summary>Retaining rings added to a part (sizes in page units).</summary>
    Public Class Rings
        Public Shared Sub CreateExternal(s As Object, t As Double, t2 As Double, od As Double, gap As Double, ByRef pos As Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateLugExternal(s As Object, t As Double, t2 As Double, od As Double, gap As Double, ByRef pos As Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateInternal(s As Object, t As Double, t2 As Double, od As Double, gap As Double, ByRef pos As Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateERing(s As Object, t As Double, shoulder As Double, od As Double, ByRef pos As Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateExternalSL(s As Object, id As Double, shoulder As Double, od As Double, ByRef pos As Globals_Renamed.typShapeOrientation)
        End Sub
        Public Shared Sub CreateInternalSL(s As Object, t As Double, id As Double, od As Double, ByRef pos As Globals_Renamed.typShapeOrientation)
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
        Public Function GetEllipticalRatio(ByVal offset As Double, ByVal radius As Double) As Double
        End Function
    End Module
End Namespace
