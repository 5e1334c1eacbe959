' Builds a retaining-ring solid on the active page, stores its settings in a fastener data
' component on the shape, and reads them back later. Create picks the size basis from the ring
' type and opens the inch or metric dimension table. It then adds and positions an empty shape,
' builds the type-specific geometry, and writes the ring data and behavior onto the shape.
' GetRingData reverses the storage step, filling the fields and the Pos/Rot fields from an
' existing shape. DblClick hands the shape to the shared edit dispatcher and then drops the held
' reference.
Option Strict Off
Option Explicit On
Imports ICAOCommon.Constants
Imports ICAOStandard.Globals_Renamed

<System.Runtime.InteropServices.Guid("98B133CB-9F8D-445E-99E2-2CEF1A8E29CB")> <System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> <System.Runtime.InteropServices.ProgId("ZenraRa.Ring")> Public Class Ring

    ''' <summary>
    ''' Default nominal size, used by Create when no shape data has been loaded and the caller sets
    ''' no ShaftDiameter.
    ''' </summary>
    Private dblShaftDiameter As Double = 0.25 'Holds the shaft diameter
    Private dblHousingDiameter As Double 'Holds the housing (attach) diameter
    Private lngRingType As Integer = 1 'Holds the ring type
    ''' <summary>
    ''' Orientation record filled from the public Pos/Rot fields by SetPositionInfo and zeroed again
    ''' by ResetPositionInfo; Create and GetRingData both rely on this pair.
    ''' </summary>
    Private tRingPosition As ICAOCommon.Globals_Renamed.typShapeOrientation
    ''' <summary>
    ''' Shape created by Create or loaded by GetRingData; SetRingData writes into it and DblClick
    ''' sets it to Nothing.
    ''' </summary>
    Private objRing As Object
    Private strMaterialName As String = My.Resources.IDS_DG_CBO_MATERIAL_STAINLESS_STEEL 'Holds the fastener's material name

    Public PosX As Double 'Holds the ring's X location
    Public PosY As Double 'Holds the ring's Y location
    Public PosZ As Double 'Holds the ring's Z location
    Public RotX As Double 'Holds the ring's X rotation
    Public RotY As Double 'Holds the ring's Y rotation
    Public RotZ As Double 'Holds the ring's Z rotation
    Public RotAngle As Double 'Holds the ring's rotation angle
    Public Metric As Boolean = False 'Holds the standard type (true = Metric, false = English)

    Public Property Material As String
        Get
            Material = strMaterialName
        End Get
        Set(value As String)
            strMaterialName = value
        End Set
    End Property


    ''' <summary>
    ''' Backed by an Integer field, so any value of the enum round-trips through the stored RingCode
    ''' variable unchanged.
    ''' </summary>
    Public Property RingType As Fastener.RingTypes
        Get
            RingType = lngRingType
        End Get
        Set(ByVal Value As Fastener.RingTypes)
            lngRingType = Value
        End Set
    End Property

    Public Property ShaftDiameter As Double
        Get
            ShaftDiameter = dblShaftDiameter
        End Get
        Set(ByVal Value As Double)
            dblShaftDiameter = Value
        End Set
    End Property

    Public Property HousingDiameter As Double
        Get
            HousingDiameter = dblHousingDiameter
        End Get
        Set(ByVal Value As Double)
            dblHousingDiameter = Value
        End Set
    End Property

    Public Property ICRing As Object
        Get
            ICRing = objRing
        End Get
        Set(value As Object)
            objRing = value
        End Set
    End Property

    ReadOnly Property ClassID As String
        Get
            ClassID = GetClassID(FASTENER_RING)
        End Get
    End Property

    'Purpose: Try not to be so redundant and let the new shape helper functions handle it.
    Private Sub SetPositionInfo()

        ' Copies the seven public placement fields into tRingPosition so they can be passed to
        ' SetPosition as one record.
        tRingPosition.dblXPos = PosX
        tRingPosition.dblYPos = PosY
        tRingPosition.dblZpos = PosZ
        tRingPosition.dblXRot = RotX
        tRingPosition.dblYRot = RotY
        tRingPosition.dblZRot = RotZ
        tRingPosition.dblRotAngle = RotAngle

    End Sub

    Private Sub ResetPositionInfo()

        ' Zeroes every field of tRingPosition after placement.
        tRingPosition.dblXPos = 0
        tRingPosition.dblYPos = 0
        tRingPosition.dblZpos = 0
        tRingPosition.dblXRot = 0
        tRingPosition.dblYRot = 0
        tRingPosition.dblZRot = 0
        tRingPosition.dblRotAngle = 0

    End Sub
 
    ''' <summary>
    ''' Returns the new shape, which is also kept in the objRing field so SetRingData can store data
    ''' on it.
    ''' </summary>
    Public Function Create(ByVal objParent As Object) As Object

        'Purpose: To create a ring based on the user's input.

        Dim odStandard As New ICAOStandard.FastenerStandards
        Dim dblFastenerSize As Double
        Dim dblRingID As Double
        Dim dblRingThick As Double, dblRingOD As Double, dblPageRingOD As Double
        Dim dblShoulderThick As Double
        Dim objRing As Object
        Dim objSceneUtils As New ICAOCommon.SceneUtils
        Dim lngSurface As Short

        'Set standard type first.
        If Metric = False Then
            ' The English or metric system decides which dimension table SetDimensionsTable opens
            ' in each case below.
            odStandard.StandardType = ICAOStandard.FastenerStandards.StandardSystem.EnglishSystem
        Else
            odStandard.StandardType = ICAOStandard.FastenerStandards.StandardSystem.MetricSystem
        End If

        'Class ID of fastener
        odStandard.FastenerObject = ICAOStandard.FastenerClassIDs.RING

        ' Only InternalSelfLock is sized by the housing diameter; every other style, including
        ' Internal, is sized by the shaft diameter. An unmatched ring type leaves the size at 0.
        Select Case lngRingType
            Case Fastener.RingTypes.External, Fastener.RingTypes.LugExternal, Fastener.RingTypes.Internal, Fastener.RingTypes.ERing, Fastener.RingTypes.ExternalSelfLock
                dblFastenerSize = dblShaftDiameter
            Case Fastener.RingTypes.InternalSelfLock
                dblFastenerSize = dblHousingDiameter
        End Select
        ' NominalSize takes the inch value, while dblRingID holds the same size in page units for
        ' the self-locking builders.
        odStandard.NominalSize = dblFastenerSize 'icao always uses inches
        dblRingID = InchesToPageUnits(dblFastenerSize)
        objPage = objParent.Application.ActivePage
        SetDisplayText(My.Resources.IDS_SB_CREATING_RING)
        ' SetPosition places the new shape at the caller's Pos/Rot values. The record is then
        ' zeroed, so every Rings builder below receives an all-zero orientation.
        SetPositionInfo()
        objRing = objSceneUtils.GetShapeHistory(objParent).Shapes(CType(3, IronCADCOMInterop.EyeShapeTypes)).Add
        objRing.Name = My.Resources.IDS_SN_RING
        ' The local objRing shadows the field, so this copy is what SetRingData and the return
        ' value use.
        Me.objRing = objRing
        SetPosition(objRing, tRingPosition)
        ResetPositionInfo()
        lngSurface = GetSurfaceFinishFromMaterialName(Me.Material)
        Select Case lngRingType

            Case Fastener.RingTypes.External
                odStandard.ObjectType = ICAOStandard.FastenerObjectTypes.EXTERNAL
                odStandard.SetDimensionsTable()
                ' Column 1 of the table is the thickness and column 2 the outside diameter, both
                ' in inches until converted.
                dblRingThick = odStandard.GetDimension(1)
                dblRingOD = odStandard.GetDimension(2)
                dblRingThick = InchesToPageUnits(dblRingThick)
                dblPageRingOD = InchesToPageUnits(dblRingOD)
                ' The name is built from the unconverted inch OD and nominal size, not the
                ' page-unit values.
                SetNamingConvention(objRing, dblRingOD, dblFastenerSize, My.Resources.IDS_SN_RING_EXTERNAL, Metric)
                ' Groove values derive from thickness; for a page-unit thickness of 0.04 the
                ' builder gets 0.04, 0.046 and an edge value of 0.002.
                Rings.CreateExternal(objRing, dblRingThick, 1.15 * dblRingThick, dblPageRingOD, 0.05 * dblRingThick, tRingPosition)
                SetSurfaceFinish(objRing, lngSurface)

            Case Fastener.RingTypes.LugExternal
                odStandard.ObjectType = ICAOStandard.FastenerObjectTypes.LUG_EXTERNAL
                odStandard.SetDimensionsTable()
                dblRingThick = odStandard.GetDimension(1)
                dblRingOD = odStandard.GetDimension(2)
                dblRingThick = InchesToPageUnits(dblRingThick)
                dblPageRingOD = InchesToPageUnits(dblRingOD)
                SetNamingConvention(objRing, dblRingOD, dblFastenerSize, My.Resources.IDS_SN_RING_LUG_EXTERNAL, Metric)
                Rings.CreateLugExternal(objRing, dblRingThick, 1.15 * dblRingThick, dblPageRingOD, 0.05 * dblRingThick, tRingPosition)
                SetSurfaceFinish(objRing, lngSurface)

            Case Fastener.RingTypes.Internal
                odStandard.ObjectType = ICAOStandard.FastenerObjectTypes.INTERNAL
                odStandard.SetDimensionsTable()
                dblRingThick = odStandard.GetDimension(1)
                dblRingOD = odStandard.GetDimension(2)
                dblRingThick = InchesToPageUnits(dblRingThick)
                dblPageRingOD = InchesToPageUnits(dblRingOD)
                SetNamingConvention(objRing, dblRingOD, dblFastenerSize, My.Resources.IDS_SN_RING_INTERNAL, Metric)
                ' Internal rings scale the other way; thickness 0.04 gives 0.0344, 0.04 and
                ' 0.00125.
                Rings.CreateInternal(objRing, 0.86 * dblRingThick, dblRingThick, dblPageRingOD, 0.03125 * dblRingThick, tRingPosition)
                SetSurfaceFinish(objRing, lngSurface)

            Case Fastener.RingTypes.ERing
                odStandard.ObjectType = ICAOStandard.FastenerObjectTypes.E_RING
                odStandard.SetDimensionsTable()
                dblRingThick = odStandard.GetDimension(1)
                dblRingOD = odStandard.GetDimension(2)
                ' E-rings also read column 3 as the shoulder thickness, passed to CreateERing in
                ' place of the scaled groove values.
                dblShoulderThick = odStandard.GetDimension(3)
                dblRingThick = InchesToPageUnits(dblRingThick)
                dblPageRingOD = InchesToPageUnits(dblRingOD)
                dblShoulderThick = InchesToPageUnits(dblShoulderThick)
                SetNamingConvention(objRing, dblRingOD, dblFastenerSize, My.Resources.IDS_SN_RING_ERING, Metric)
                Rings.CreateERing(objRing, dblRingThick, dblShoulderThick, dblPageRingOD, tRingPosition)
                SetSurfaceFinish(objRing, lngSurface)

            Case Fastener.RingTypes.ExternalSelfLock
                odStandard.ObjectType = ICAOStandard.FastenerObjectTypes.EXTERNAL_SHEET_LOCK
                odStandard.SetDimensionsTable()
                ' Columns 3 and 2 only; the builder takes the ring ID derived from the shaft size
                ' instead of a table thickness.
                dblShoulderThick = odStandard.GetDimension(3)
                dblRingOD = odStandard.GetDimension(2)
                dblShoulderThick = InchesToPageUnits(dblShoulderThick)
                dblPageRingOD = InchesToPageUnits(dblRingOD)
                SetNamingConvention(objRing, dblRingOD, dblFastenerSize, My.Resources.IDS_SN_RING_ESL, Metric)
                Rings.CreateExternalSL(objRing, dblRingID, dblShoulderThick, dblPageRingOD, tRingPosition)
                SetSurfaceFinish(objRing, lngSurface)

            Case Fastener.RingTypes.InternalSelfLock
                odStandard.ObjectType = ICAOStandard.FastenerObjectTypes.INTERNAL_SHEET_LOCK
                odStandard.SetDimensionsTable()
                ' InternalSelfLock takes its thickness from column 4.
                dblRingThick = odStandard.GetDimension(4)
                dblRingOD = odStandard.GetDimension(2)
                dblRingThick = InchesToPageUnits(dblRingThick)
                dblPageRingOD = InchesToPageUnits(dblRingOD)
                SetNamingConvention(objRing, dblRingOD, dblFastenerSize, My.Resources.IDS_SN_RING_ISL, Metric)
                ' Here the ring ID comes from the housing diameter, because InternalSelfLock is
                ' sized by it above.
                Rings.CreateInternalSL(objRing, dblRingThick, dblRingID, dblPageRingOD, tRingPosition)
                SetSurfaceFinish(objRing, lngSurface)
        End Select
        ' Update and ResetSizeBox run after the geometry is built, and they run even when no case
        ' matched and the shape is left empty.
        objRing.Update()
        objRing.ResetSizeBox()
        ' Data is written only after the geometry exists, so it describes the finished ring.
        SetRingData()
        SetBehavior(objRing, ClassID)
        odStandard = Nothing
        ' Returns the field, which holds the same shape as the local variable.
        Create = Me.objRing
    End Function

    ''' <summary>
    ''' Reuses the first fastener component if one exists, so calling Create again on a shape does
    ''' not add a second component.
    ''' </summary>
    Private Sub SetRingData()

        Dim eyeRing As Object

        If objRing.Components(eyeFastenerModelComponent).Count = 0 Then
            eyeRing = objRing.Components(eyeFastenerModelComponent).Add
        Else
            eyeRing = objRing.Components(eyeFastenerModelComponent).Item(1)
        End If

        'Specify the ICAO Ring attributes for storage.
        eyeRing.Variable(FastenerHeader, eyeClassID).Value = VERSION_RING_CURRENT
        eyeRing.Variable(FastenerHeader, RingCode).Value = lngRingType
        ' Housing goes to ExtDiam and shaft to IntDiam; GetRingData reads them back with the same
        ' pairing.
        eyeRing.Variable(FastenerHeader, ExtDiam).Value = dblHousingDiameter
        eyeRing.Variable(FastenerHeader, IntDiam).Value = dblShaftDiameter
        eyeRing.Variable(TypeHardware, Materials).Value = strMaterialName

        ' Standard code 2 marks metric and 1 English; GetRingData maps only these two values back.
        Select Case Metric
            Case True
                eyeRing.Variable(FastenerHeader, eyeStandard).Value = CType(2, Short)
            Case Else
                eyeRing.Variable(FastenerHeader, eyeStandard).Value = CType(1, Short)
        End Select

    End Sub

    ''' <summary>
    ''' Loads the fields from a shape's first fastener component, leaving every field unchanged when
    ''' the component is absent or its version is too old.
    ''' </summary>
    Public Sub GetRingData(ByVal objShape As Object)

        'Check if shape has ring data.
        If objShape.Components(eyeFastenerModelComponent).Count = 0 Then Exit Sub

        Dim eyeRing As Object

        eyeRing = objShape.Components(eyeFastenerModelComponent).Item(1)

        ' The stored version is converted to Integer before comparing, so both older and current
        ' stamps pass when at least the original version.
        If CType(eyeRing.Variable(FastenerHeader, eyeClassID).Value, Integer) < VERSION_RING_ORIGINAL Then
            Exit Sub
        End If

        ' Must be set before the position component is read, because that read goes through
        ' objRing rather than objShape.
        Me.objRing = objShape

        'Get the ring type
        lngRingType = eyeRing.Variable(FastenerHeader, RingCode).Value
        dblShaftDiameter = eyeRing.Variable(FastenerHeader, IntDiam).Value
        dblHousingDiameter = eyeRing.Variable(FastenerHeader, ExtDiam).Value
        strMaterialName = eyeRing.Variable(TypeHardware, Materials).Value

        'Get stardard
        Dim lngStandard As Object = eyeRing.Variable(FastenerHeader, eyeStandard).Value
        ' Any code other than 1 or 2 leaves Metric at its previous value.
        Select Case lngStandard
            Case CType(2, Short)
                Metric = True
            Case CType(1, Short)
                Metric = False
        End Select

        'Get positional information
        Dim positionComponent As Object = objRing.Components(eyePositionAndAnchorComponent).Item(1)

        ' Placement is read from the shape's first position-and-anchor component, so a later
        ' Create reproduces the same location.
        Me.PosX = positionComponent.Variable(eyePositionComponentXPosition).Value
        Me.PosY = positionComponent.Variable(eyePositionComponentYPosition).Value
        Me.PosZ = positionComponent.Variable(eyePositionComponentZPosition).Value
        Me.RotX = positionComponent.Variable(eyePositionComponentXRotationAxis).Value
        Me.RotY = positionComponent.Variable(eyePositionComponentYRotationAxis).Value
        Me.RotZ = positionComponent.Variable(eyePositionComponentZRotationAxis).Value
        Me.RotAngle = positionComponent.Variable(eyePositionComponentRotationAngle).Value

        ' Mirrors the stored placement into tRingPosition.
        SetPositionInfo()

    End Sub

    ''' <summary>
    ''' Wraps the edit dispatch in the global object count increment and decrement, and sets the
    ''' shared application and page first.
    ''' </summary>
    Public Sub DblClick(ByRef CShape As Object, ByRef X As Integer, ByRef Y As Integer)

        'Purpose: To fire up the edit dialog when the shape is double clicked.

        IncrementGlobalObjectCount()
        objApp = CShape.Application
        objPage = CShape.Page
        ' Clears the shared Diameter before dispatching the edit.
        Diameter = 0
        DispatchEditProcess(FASTENER_RING, CShape)
        DecrementGlobalObjectCount()
        ' Drops the shape reference before CleanupObjects runs.
        objRing = Nothing
        CleanupObjects()
    End Sub

End Class
