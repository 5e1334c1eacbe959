' Builds a parametric nut as geometry inside a scene shape, stores its parameters on that shape,
' restores them for editing, and answers projected-thread queries for drawings. Create adds a new
' shape under a parent, places it from the public position fields, and then calls CreateInPart.
' CreateInPart picks a FastenerStandards dimension table from the nut type, relative size and unit
' system, converts those inch dimensions to page units, and passes them to the builder for that
' nut type. SetNutData then writes the parameters into a variable component on the shape, and
' GetNutData reads them back together with the shape's position, gated by the stored version
' number. The projected-thread overrides load that record through Initialize, so a shape without
' it makes them return False.
Option Explicit On

Imports ICAOCommon
Imports ICAOStandard

''' <summary>
''' ClassInterfaceType.None stops COM interop from generating a class interface, so COM clients
''' reach the class only through the interfaces it exposes; ProgId and Guid fix its COM identity.
''' </summary>
<Runtime.InteropServices.ProgId("ZenraRa.Nut"), Runtime.InteropServices.Guid("952CDFC8-B41D-4341-B7E8-E5675F0952FA"), Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.None)> Public Class Nut
    Inherits ICAOCommon.IC2DProjectedThreads

    ''' <summary>
    ''' Only the shape reference and transfer flags are reset here; every other field keeps its
    ''' declared initializer.
    ''' </summary>
    Sub New()
        MyBase.New()
        objNut = Nothing
        m_lDwgTransferFlags = 0
    End Sub

#Region "Member Variables"

    ''' <summary>
    ''' Defaults describe a 0.25 in nut at 18 threads per inch, which gives a thread height of 1/18
    ''' ≈ 0.0556 in and a minor diameter of about 0.1944 in.
    ''' </summary>
    Private dblNominalSize As Double = 0.25
    Private dblThreadsPerInch As Double = 18
    Private lngNutType As Integer = Fastener.NutTypes.Standard
    Private lngNutSize As Integer = Fastener.NutSizes.Standard
    ''' <summary>
    ''' Orientation handed to every Create* builder; it is filled from the public Pos/Rot fields by
    ''' SetPositionInfo or zeroed by ResetPositionInfo.
    ''' </summary>
    Private tNutPosition As typShapeOrientation
    ''' <summary>
    ''' The shape this object acts on; set by CreateInPart, GetNutData or ICNut, used by SetNutData
    ''' and Delete, and cleared at the end of DblClick.
    ''' </summary>
    Private objNut As Object
    ''' <summary>
    ''' Thickness of the last nut built, in page units; SetAtTopPosition adds it to the shape's Z
    ''' position.
    ''' </summary>
    Private dblPositionHeight As Double = 0
    Private blnPositionAtTop As Boolean = False
    ''' <summary>
    ''' The material name is stored with the nut and also picks the surface finish passed to each
    ''' geometry builder.
    ''' </summary>
    Private strMaterialName As String = My.Resources.IDS_DG_CBO_MATERIAL_STAINLESS_STEEL
    ''' <summary>
    ''' Drawing transfer bits, stored in variable (1,6) and turned into projection flags by
    ''' MapProjectionFlags.
    ''' </summary>
    Private m_lDwgTransferFlags As Integer
    ''' <summary>
    ''' Thread callout text, stored in variable (2,7); it is restored only from records whose
    ''' version is at least VERSION_NUT_CALLOUT.
    ''' </summary>
    Private m_szThreadDesignation As String
#End Region

#Region "Public Interface - Properties"

    ''' <summary>
    ''' The same text is returned to drawings by IC2DProjectedThreads_Callout.
    ''' </summary>
    Public Property ThreadCallout As String
        Get
            ThreadCallout = m_szThreadDesignation
        End Get
        Set(value As String)
            m_szThreadDesignation = value
        End Set
    End Property

    Public Property TransferToDrawingFlags() As Integer
        Get
            TransferToDrawingFlags = m_lDwgTransferFlags
        End Get
        Set(ByVal Value As Integer)
            m_lDwgTransferFlags = Value
        End Set
    End Property

    Public Property Material() As String
        Get
            Material = strMaterialName
        End Get
        Set(ByVal Value As String)
            strMaterialName = Value
        End Set
    End Property

    Public Property NominalSize() As Double
        Get
            NominalSize = dblNominalSize
        End Get
        Set(ByVal Value As Double)
            dblNominalSize = Value
        End Set
    End Property

    Public Property ThreadsPerInch() As Double
        Get
            ThreadsPerInch = dblThreadsPerInch
        End Get
        Set(ByVal Value As Double)
            dblThreadsPerInch = Value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer and cast on read; a value that matches no case in CreateInPart builds no
    ''' geometry and returns a height of 0.
    ''' </summary>
    Public Property NutType() As Fastener.NutTypes
        Get
            NutType = CType(lngNutType, Fastener.NutTypes)
        End Get
        Set(ByVal Value As Fastener.NutTypes)
            lngNutType = Value
        End Set
    End Property

    ''' <summary>
    ''' CreateInPart maps Reduced, Standard and High to a RelativeSize of 1, 2 and 3 in the
    ''' standards table.
    ''' </summary>
    Public Property NutSize() As Fastener.NutSizes
        Get
            NutSize = CType(lngNutSize, Fastener.NutSizes)
        End Get
        Set(ByVal Value As Fastener.NutSizes)
            lngNutSize = Value
        End Set
    End Property

    ''' <summary>
    ''' GetValueInSystemUnits reads this object's Page, so it must be set, directly or by
    ''' GetNutData, before diameters are requested.
    ''' </summary>
    Public Property ICNut() As Object
        Get
            ICNut = objNut
        End Get
        Set(ByVal Value As Object)
            objNut = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, SetAtTopPosition lifts the finished shape by the nut's thickness.
    ''' </summary>
    Public Property PositionAtTop() As Boolean
        Get
            PositionAtTop = blnPositionAtTop
        End Get
        Set(ByVal Value As Boolean)
            blnPositionAtTop = Value
        End Set
    End Property

    Public ReadOnly Property ClassID() As String
        Get
            'Returns the class id of this class
            ClassID = GetClassID(FASTENER_NUT)
        End Get
    End Property

    ''' <summary>
    ''' Thread pitch in inches, taken as the reciprocal of threads per inch; 18 TPI gives 0.0556. A
    ''' ThreadsPerInch of 0 yields positive infinity under Double division, not an exception.
    ''' </summary>
    Public ReadOnly Property ThreadHeight() As Double
        Get
            ThreadHeight = 1.0# / dblThreadsPerInch
        End Get
    End Property

    'position variables
    Public PosX As Double
    ''' <summary>
    ''' Pos/Rot fields reach the geometry only after SetPositionInfo copies them into tNutPosition;
    ''' GetNutData fills them from a shape's position component.
    ''' </summary>
    Public PosY As Double
    Public PosZ As Double

    Public RotX As Double
    Public RotY As Double
    Public RotZ As Double
    Public RotAngle As Double

    ''' <summary>
    ''' Chooses the ISO rather than the Aerospace dimension table and is stored as unit flag 2
    ''' (True) or 1 (False).
    ''' </summary>
    Public Metric As Boolean = False

#End Region

#Region "Public Interface - Methods"

    ''' <summary>
    ''' Must run after the public Pos/Rot fields are set, because the builders read only
    ''' tNutPosition.
    ''' </summary>
    Private Sub SetPositionInfo()

        'sets the global position variable given the endpoint variables
        tNutPosition.dblXPos = PosX
        tNutPosition.dblYPos = PosY
        tNutPosition.dblZpos = PosZ
        tNutPosition.dblXRot = RotX
        tNutPosition.dblYRot = RotY
        tNutPosition.dblZRot = RotZ
        tNutPosition.dblRotAngle = RotAngle

    End Sub

    ''' <summary>
    ''' Used when the part has already been placed, so the geometry is built at the shape's own
    ''' origin.
    ''' </summary>
    Private Sub ResetPositionInfo()

        tNutPosition.dblXPos = 0.0#
        tNutPosition.dblYPos = 0.0#
        tNutPosition.dblZpos = 0.0#
        tNutPosition.dblXRot = 0.0#
        tNutPosition.dblYRot = 0.0#
        tNutPosition.dblZRot = 0.0#
        tNutPosition.dblRotAngle = 0.0#

    End Sub

    ''' <summary>
    ''' Loads dimensions for the current type and size, builds the geometry in pPart, optionally
    ''' lifts it, and then stores the parameters on the part; dNutHeight receives the nut's
    ''' thickness in page units.
    ''' </summary>
    Public Sub CreateInPart(ByVal pPart As Object, ByRef dNutHeight As Double, ByVal bUsePosition As Boolean)

        Dim dblMinorDiameter As Double
        Dim dblTempCenterLayer As Double
        Dim dblCenterLayer As Double
        Dim oStandard As FastenerStandards
        Dim dNutWidth As Double
        Dim dNutFaceWidth As Double
        Dim dblThicknessOfNut As Double
        Dim dblHeightOfInsert As Double
        Dim dblBaseFlareAgainstStrut As Double
        Dim dblBaseRadiusFlare As Double
        Dim dblWidthAcrossCorners As Double
        Dim dblHeightOfCastleExtension As Double
        Dim dblHeightFromBottomWindForLegs As Double
        Dim dblSpacingBetweenCenterAndLegs As Double
        Dim dblWingLength As Double
        Dim dblWingWidth As Double
        Dim dblWingThickness As Double

        'set the global position
        If bUsePosition Then
            'if using xyz position or normal don't set it to global variable
            SetPositionInfo()
        Else
            ' With bUsePosition False the position is zeroed, which is how Create, having already
            ' placed the shape, avoids applying the offset twice.
            ResetPositionInfo()
        End If

        ' Recorded before building so that SetNutData later writes its record onto this part.
        objNut = pPart

        'set the drawing standard based on the Metric flag
        oStandard = New FastenerStandards
        ' Object class and nominal size are set before any branch calls SetDimensionsTable, which
        ' reads the table for them.
        oStandard.FastenerObject = ICAOStandard.FastenerClassIDs.NUT
        oStandard.NominalSize = dblNominalSize

        If Not Metric Then
            oStandard.StandardType = FastenerStandards.StandardSystem.Aerospace
        Else
            oStandard.StandardType = FastenerStandards.StandardSystem.ISO
        End If

        'use the standard nut size to get accurate dimension information
        'based on the size radio button selected
        Select Case lngNutSize
            Case Fastener.NutSizes.Standard
                oStandard.RelativeSize = 2
            Case Fastener.NutSizes.Reduced
                oStandard.RelativeSize = 1
            Case Fastener.NutSizes.High
                oStandard.RelativeSize = 3
        End Select

        'define the thread height
        dblMinorDiameter = dblNominalSize - ThreadHeight
        ' The minor diameter is worked out in inches and only then converted; for example, 0.25 −
        ' 1/18 ≈ 0.1944 in before conversion.
        dblMinorDiameter = InchesToPageUnits(dblMinorDiameter)

        ' objPage, declared outside this class, is taken from the part being built.
        objPage = pPart.Page
        Call SetDisplayText(My.Resources.IDS_SB_CREATING_NUT)  'Creating nut

        Dim intSurfaceFinish As Short
        ' The finish is derived once from the material name and shared by every nut-type branch.
        intSurfaceFinish = GetSurfaceFinishFromMaterialName(Material)

        Select Case lngNutType
            ' Each branch selects a table row by ObjectType, reads its dimensions, converts them
            ' to page units, names the part, builds it and sets dblThicknessOfNut. For a standard
            ' nut, the thickness equals dimension 2.
            Case Fastener.NutTypes.Standard    'Standard
                oStandard.ObjectType = 1
                oStandard.SetDimensionsTable()
                dNutWidth = oStandard.GetDimension(1)
                dNutFaceWidth = oStandard.GetDimension(2)

                dNutWidth = InchesToPageUnits(dNutWidth)
                dNutFaceWidth = InchesToPageUnits(dNutFaceWidth)

                dblThicknessOfNut = dNutFaceWidth
                ' Set naming convention.
                SetNamingConvention(pPart, dNutFaceWidth, dblNominalSize, My.Resources.IDS_SN_NUT_STANDARD, Metric)

                CreateStandard(pPart, dNutWidth, dNutFaceWidth, dblMinorDiameter, dblThreadsPerInch, tNutPosition, intSurfaceFinish)
            Case Fastener.NutTypes.WasherFace  'Washer Face
                oStandard.ObjectType = 2                            'fastener is a washer face Nut
                oStandard.SetDimensionsTable()
                dNutWidth = oStandard.GetDimension(1)
                dNutFaceWidth = oStandard.GetDimension(2)

                dNutWidth = InchesToPageUnits(dNutWidth)
                dNutFaceWidth = InchesToPageUnits(dNutFaceWidth)

                ' The insert adds an eighth of the face width; a face width of 0.25 gives an
                ' insert of 0.03125 and a thickness of 0.28125.
                dblHeightOfInsert = 0.125 * dNutFaceWidth
                dblThicknessOfNut = dNutFaceWidth + dblHeightOfInsert

                ' Set naming convention.
                SetNamingConvention(pPart, dNutFaceWidth, dblNominalSize, My.Resources.IDS_SN_NUT_WASHER_FACE, Metric)

                CreateWasherFace(pPart, dNutWidth, dNutFaceWidth, dblMinorDiameter, dblThreadsPerInch, dblHeightOfInsert, tNutPosition, intSurfaceFinish)
            Case Fastener.NutTypes.InsertLocking   'Insert Locking - with washer face
                oStandard.ObjectType = 3                            'fastener is a insert locking nut
                oStandard.SetDimensionsTable()
                dNutWidth = oStandard.GetDimension(1)
                dNutFaceWidth = oStandard.GetDimension(2)

                dNutWidth = InchesToPageUnits(dNutWidth)
                dNutFaceWidth = InchesToPageUnits(dNutFaceWidth)

                ' This insert is 0.1875 of the face width; 0.25 gives 0.046875 and a thickness of
                ' 0.296875.
                dblHeightOfInsert = 0.1875 * dNutFaceWidth
                dblThicknessOfNut = dNutFaceWidth + dblHeightOfInsert

                ' Set naming convention.
                SetNamingConvention(pPart, dNutFaceWidth, dblNominalSize, My.Resources.IDS_SN_NUT_INSERT_LOCKING, Metric)

                CreateInsertLocking(pPart, dNutWidth, dNutFaceWidth, dblMinorDiameter, dblThreadsPerInch, _
                                  dblHeightOfInsert, tNutPosition, intSurfaceFinish)
            Case Fastener.NutTypes.SelfLocking    'Self Locking
                oStandard.ObjectType = 4                            'fastener is a self locking Nut
                oStandard.SetDimensionsTable()
                dNutWidth = oStandard.GetDimension(1)
                dNutFaceWidth = oStandard.GetDimension(2)

                dNutWidth = InchesToPageUnits(dNutWidth)
                dNutFaceWidth = InchesToPageUnits(dNutFaceWidth)

                ' The flare is an eighth of the face width and its radius is three quarters of the
                ' flare; 0.25 gives 0.03125 and 0.0234375, for a thickness of 0.28125.
                dblBaseFlareAgainstStrut = 0.125 * dNutFaceWidth
                dblBaseRadiusFlare = 0.75 * dblBaseFlareAgainstStrut

                dblThicknessOfNut = dNutFaceWidth + dblBaseFlareAgainstStrut

                ' Set naming convention.
                SetNamingConvention(pPart, dNutFaceWidth, dblNominalSize, My.Resources.IDS_SN_NUT_SELF_LOCKING, Metric)

                CreateSelfLocking(pPart, dNutWidth, dNutFaceWidth, dblMinorDiameter, dblThreadsPerInch, _
                                dblBaseFlareAgainstStrut, dblBaseRadiusFlare, tNutPosition, intSurfaceFinish)
            Case Fastener.NutTypes.SQRNut  'Square
                oStandard.ObjectType = 5                            'fastener is a square Nut
                oStandard.SetDimensionsTable()
                dNutWidth = oStandard.GetDimension(1)
                dNutFaceWidth = oStandard.GetDimension(2)

                dNutWidth = InchesToPageUnits(dNutWidth)
                dNutFaceWidth = InchesToPageUnits(dNutFaceWidth)

                dblThicknessOfNut = dNutFaceWidth
                ' Set naming convention.
                SetNamingConvention(pPart, dNutFaceWidth, dblNominalSize, My.Resources.IDS_SN_NUT_SQUARE, Metric)

                CreateSquare(pPart, dNutWidth, dNutFaceWidth, dblMinorDiameter, dblThreadsPerInch, tNutPosition, intSurfaceFinish)

            ' The castle nut also uses dimension 3 (corners) and dimension 4 (extension height);
            ' its thickness still equals dimension 2.
            Case Fastener.NutTypes.SlottedCastle 'Slotted Castle
                oStandard.ObjectType = 6                            'fastener is a castle Nut
                oStandard.SetDimensionsTable()
                dNutWidth = oStandard.GetDimension(1)
                dblHeightOfCastleExtension = oStandard.GetDimension(4)
                dNutFaceWidth = oStandard.GetDimension(2)
                dblWidthAcrossCorners = oStandard.GetDimension(3)

                dNutWidth = InchesToPageUnits(dNutWidth)
                dblHeightOfCastleExtension = InchesToPageUnits(dblHeightOfCastleExtension)
                dNutFaceWidth = InchesToPageUnits(dNutFaceWidth)
                dblWidthAcrossCorners = InchesToPageUnits(dblWidthAcrossCorners)

                dblThicknessOfNut = dNutFaceWidth
                ' Set naming convention.
                SetNamingConvention(pPart, dNutFaceWidth, dblNominalSize, My.Resources.IDS_SN_NUT_SLOTTED_CASTLE, Metric)

                CreateSlottedCastle(pPart, dNutWidth, dNutFaceWidth, dblMinorDiameter, dblThreadsPerInch, _
                                                dblWidthAcrossCorners, dblHeightOfCastleExtension, tNutPosition, intSurfaceFinish)

            ' Dome dimensions come from entries 5 to 8. The thickness and the naming size both use
            ' dimension 7, and CreateDome receives dimension 7 before dimension 6.
            Case Fastener.NutTypes.DomeNut   'Dome
                oStandard.ObjectType = 7                            'fastener is a dome Nut
                oStandard.SetDimensionsTable()
                dNutWidth = oStandard.GetDimension(1)
                dblCenterLayer = oStandard.GetDimension(5)
                dNutFaceWidth = oStandard.GetDimension(6)
                dblTempCenterLayer = oStandard.GetDimension(7)
                dblHeightFromBottomWindForLegs = oStandard.GetDimension(8)

                dNutWidth = InchesToPageUnits(dNutWidth)
                dblCenterLayer = InchesToPageUnits(dblCenterLayer)
                dNutFaceWidth = InchesToPageUnits(dNutFaceWidth)
                dblTempCenterLayer = InchesToPageUnits(dblTempCenterLayer)
                dblHeightFromBottomWindForLegs = InchesToPageUnits(dblHeightFromBottomWindForLegs)
                dblThicknessOfNut = dblTempCenterLayer

                'switch dblTempCenterLayer and dNutFaceWidth
                ' Set naming convention.
                SetNamingConvention(pPart, dblTempCenterLayer, dblNominalSize, My.Resources.IDS_SN_NUT_DOME, Metric)

                CreateDome(pPart, dNutWidth, dblTempCenterLayer, dNutFaceWidth, dblMinorDiameter, _
                    dblThreadsPerInch, dblCenterLayer, dblHeightFromBottomWindForLegs, tNutPosition, intSurfaceFinish)

            ' The wing nut reads only entries 9 to 14, takes no width from dimension 1, and gets
            ' its thickness directly from entry 14.
            Case Fastener.NutTypes.Wing  'Wing
                oStandard.ObjectType = 8                            'fastener is a wing Nut
                oStandard.SetDimensionsTable()
                dblWingLength = oStandard.GetDimension(9)
                dNutFaceWidth = oStandard.GetDimension(10)
                dblWingWidth = oStandard.GetDimension(11)
                dblSpacingBetweenCenterAndLegs = oStandard.GetDimension(12)
                dblWingThickness = oStandard.GetDimension(13)
                dblThicknessOfNut = oStandard.GetDimension(14)

                dblWingLength = InchesToPageUnits(dblWingLength)
                dNutFaceWidth = InchesToPageUnits(dNutFaceWidth)
                dblWingWidth = InchesToPageUnits(dblWingWidth)
                dblSpacingBetweenCenterAndLegs = InchesToPageUnits(dblSpacingBetweenCenterAndLegs)
                dblWingThickness = InchesToPageUnits(dblWingThickness)
                dblThicknessOfNut = InchesToPageUnits(dblThicknessOfNut)
                ' Set naming convention.
                SetNamingConvention(pPart, dNutFaceWidth, dblNominalSize, My.Resources.IDS_SN_NUT_WING, Metric)

                CreateWing(pPart, dblWingLength, dNutFaceWidth, dblWingWidth, dblSpacingBetweenCenterAndLegs, _
                            dblWingThickness, dblThicknessOfNut, dblMinorDiameter, dblThreadsPerInch, tNutPosition, intSurfaceFinish)

        End Select

        ' Must be set before SetAtTopPosition, which offsets the shape by this value.
        dblPositionHeight = dblThicknessOfNut
        SetAtTopPosition(pPart)

        ' Writes to objNut, which was set to pPart above, so the record lands on the part just
        ' built.
        Call SetNutData()           'this is just used to store the data in the part file
        Call SetBehavior(pPart, ClassID)

        'set the return values
        dNutHeight = dblThicknessOfNut
        ' The standards object is released here; the dimensions it returned were already copied
        ' into locals.
        oStandard = Nothing
    End Sub

    ''' <summary>
    ''' Adds a new shape of component type 3 to the parent's history, places it from the public
    ''' position fields, and then builds the nut inside it without a further offset. Returns the
    ''' shape, and the height comes back through dblNutHeight.
    ''' </summary>
    Public Function Create(ByVal objParent As Object, ByRef dblNutHeight As Double) As Object
        'this is called from the dialog

        Dim objTempNut As Object

        objTempNut = New SceneUtils().GetShapeHistory(objParent).Shapes(CType(3, IronCADCOMInterop.EyeShapeTypes)).Add
        objTempNut.Name = My.Resources.IDS_SN_NUT

        ' Copies the public Pos/Rot fields first, because SetPosition reads tNutPosition.
        Call SetPositionInfo()

        Call SetPosition(objTempNut, tNutPosition)                      'set the initial position of the nut

        ' False makes CreateInPart zero tNutPosition, so the geometry sits at the shape's local
        ' origin.
        Call CreateInPart(objTempNut, dblNutHeight, False)   'create the geometry given the current parameters

        Create = objTempNut

    End Function

    ''' <summary>
    ''' Reads the shape's current position and raises Z by the nut thickness, for example from 1.0
    ''' to 1.28 for a 0.28 thick nut. The result is applied only when PositionAtTop is set.
    ''' </summary>
    Private Sub SetAtTopPosition(ByVal objParent As Object)
        Dim tPosition As typShapeOrientation

        tPosition = GetPositionFromShape(objParent)

        tPosition.dblZpos = tPosition.dblZpos + dblPositionHeight

        If blnPositionAtTop Then
            SetPosition(objParent, tPosition)
        End If

    End Sub

    ''' <summary>
    ''' Removes objNut from its parent's shape history; it depends on objNut still being set, and
    ''' DblClick clears it.
    ''' </summary>
    Public Sub Delete()
        Dim oSceneUtils As New SceneUtils
        Dim pParent As Object
        Dim pShapes As Object

        pParent = oSceneUtils.GetShapeParent(objNut)
        pShapes = oSceneUtils.GetShapeHistory(pParent).Shapes

        pShapes.Remove(objNut)
    End Sub

    ''' <summary>
    ''' Points the shared application, page and diameter at the clicked shape, runs the nut edit
    ''' process, and then releases this object's shape reference.
    ''' </summary>
    Public Sub DblClick(ByRef CShape As Object, ByRef X As Integer, ByRef Y As Integer)

        ' The global object count is raised around the edit and lowered after it.
        Initialize.IncrementGlobalObjectCount()

        objApp = CShape.Application
        objPage = CShape.Page
        Diameter = 0

        DispatchEditProcess(FASTENER_NUT, CShape)

        Initialize.DecrementGlobalObjectCount()

        objNut = Nothing
        CleanupObjects()

    End Sub

    ''' <summary>
    ''' Reuses the first component of type 34 if one exists and adds one otherwise, so repeated
    ''' builds overwrite a single record. Group 1 holds the version and numbers at indexes 0 to 6;
    ''' group 2 holds the callout at index 7 and the material at index 12. GetNutData reads the same
    ''' slots.
    ''' </summary>
    Private Sub SetNutData()
        'used to restore the fastener to the dialog should it be edited

        Dim objCompVars As Object


        'make sure the global nut variable has been set
        'if not add it, if it has add values

        If objNut.Components(CType(34, IronCADCOMInterop.EyeShapeComponentTypes)).Count = 0 Then

            objCompVars = objNut.Components(CType(34, IronCADCOMInterop.EyeShapeComponentTypes)).Add

        Else

            objCompVars = objNut.Components(CType(34, IronCADCOMInterop.EyeShapeComponentTypes)).Item(1)

        End If

        ' The version is written so that GetNutData knows which later fields the record contains.
        objCompVars.Variable(1, 0S).Value = VERSION_NUT_CURRENT
        objCompVars.Variable(1, 1S).Value = lngNutType
        objCompVars.Variable(1, 2S).Value = lngNutSize
        objCompVars.Variable(1, 3S).Value = dblNominalSize
        objCompVars.Variable(1, 4S).Value = dblThreadsPerInch
        objCompVars.Variable(2, 12S).Value = strMaterialName

        Select Case Metric
            Case True
                ' Unit flag 2 marks metric and 1 marks non-metric; GetNutData decodes the same two
                ' values.
                objCompVars.Variable(1, 5S).Value = 2S
            Case False
                objCompVars.Variable(1, 5S).Value = 1S
        End Select

        objCompVars.Variable(1, 6S).Value = m_lDwgTransferFlags
        objCompVars.Variable(2, 7S).Value = m_szThreadDesignation

    End Sub

    ''' <summary>
    ''' Returns False, leaving the fields as they were, when the shape has no type-34 component or
    ''' its version is below VERSION_NUT_ORIGINAL. Otherwise it adopts the shape as objNut, restores
    ''' the parameters, and copies the shape's position into the Pos/Rot fields and tNutPosition.
    ''' </summary>
    Public Function GetNutData(ByVal objShape As Object) As Boolean
        Dim intVersion As Integer = 0
        Dim varUnitFlags As Object
        Dim objCompVars As Object
        Dim objCompPosVars As Object


        ' Starts as True; each failure path below resets it.
        GetNutData = True

        'check to make sure shape is a nut
        'get data from the shape

        If objShape.Components(CType(34, IronCADCOMInterop.EyeShapeComponentTypes)).Count <> 0 Then
            objCompVars = objShape.Components(CType(34, IronCADCOMInterop.EyeShapeComponentTypes)).Item(1)

            'to determine the version
            intVersion = CInt(objCompVars.Variable(1, 0S).Value)

            If intVersion >= VERSION_NUT_ORIGINAL Then

                objNut = objShape

                lngNutType = objCompVars.Variable(1, 1S).Value
                lngNutSize = objCompVars.Variable(1, 2S).Value
                dblNominalSize = objCompVars.Variable(1, 3S).Value
                dblThreadsPerInch = objCompVars.Variable(1, 4S).Value
                strMaterialName = objCompVars.Variable(2, 12S).Value

                varUnitFlags = objCompVars.Variable(1, 5S).Value

                ' A stored flag other than 1 or 2 leaves Metric at its current value.
                If varUnitFlags = 2S Then
                    Metric = True
                ElseIf varUnitFlags = 1S Then
                    Metric = False
                End If

                'get the current position
                'set the global position variables from the nut shape

                objCompPosVars = objNut.Components(CType(4, IronCADCOMInterop.EyeShapeComponentTypes)).Item(1)

                ' Position component type 4, variables 1 to 7, give the translation, rotation axis
                ' and angle in the order SetPositionInfo expects.
                PosX = objCompPosVars.Variable(CType(1, IronCADCOMInterop.EyePositionAndAnchorComponentVariables)).Value
                PosY = objCompPosVars.Variable(CType(2, IronCADCOMInterop.EyePositionAndAnchorComponentVariables)).Value
                PosZ = objCompPosVars.Variable(CType(3, IronCADCOMInterop.EyePositionAndAnchorComponentVariables)).Value
                RotX = objCompPosVars.Variable(CType(4, IronCADCOMInterop.EyePositionAndAnchorComponentVariables)).Value
                RotY = objCompPosVars.Variable(CType(5, IronCADCOMInterop.EyePositionAndAnchorComponentVariables)).Value
                RotZ = objCompPosVars.Variable(CType(6, IronCADCOMInterop.EyePositionAndAnchorComponentVariables)).Value
                RotAngle = objCompPosVars.Variable(CType(7, IronCADCOMInterop.EyePositionAndAnchorComponentVariables)).Value

                Call SetPositionInfo()

            Else

                GetNutData = False

            End If

            ' Older records lack these slots, so the flags keep their current value unless the
            ' version shows they were written.
            If GetNutData And intVersion >= VERSION_NUT_TRANSFER_BITS Then

                m_lDwgTransferFlags = objCompVars.Variable(1, 6S).Value

            End If

            ' Likewise, the callout is read only from records new enough to contain it.
            If GetNutData And intVersion >= VERSION_NUT_CALLOUT Then

                m_szThreadDesignation = objCompVars.Variable(2, 7S).Value

            End If
        Else
            GetNutData = False
        End If
    End Function

    ''' <summary>
    ''' Converts inches to the page's system units through ICNut's Page, so ICNut must already refer
    ''' to a shape.
    ''' </summary>
    Private Function GetValueInSystemUnits(ByVal Value As Double) As Double
        'the value is a size of the nut's stored record, in inches
        'get the value in the system units

        GetValueInSystemUnits = New UnitUtils().ConvertUnits(ICNut.Page, Value, UnitUtils.ICUnit.ICInch, UnitUtils.ICUnit.enSystemUnits)

    End Function


#End Region

#Region "IC2DProjectedThreads Implementation"

    ''' <summary>
    ''' Zero flags match GetHoleInformation returning False, since a nut has no hole depth or
    ''' counterbore data.
    ''' </summary>
    Public Overrides ReadOnly Property IC2DProjectedThreads_HoleInformationFlags As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property IC2DProjectedThreads_ProjectionFlags As Integer
        Get
            ' Drawing projection flags are derived from the stored transfer bits, not stored
            ' separately.
            Return MapProjectionFlags(m_lDwgTransferFlags)
        End Get
    End Property

    Public Overrides ReadOnly Property IC2DProjectedThreads_Callout As String

        Get
            Return m_szThreadDesignation
        End Get
    End Property

    ''' <summary>
    ''' The outer diameter is the nominal size and the inner diameter is the nominal size minus one
    ''' pitch, the same minor diameter used for the geometry; 0.25 in at 18 TPI gives 0.25 and
    ''' 0.1944 before conversion.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetDiameters(ByRef InnerDiameter As Double, ByRef OuterDiameter As Double) As Boolean
        OuterDiameter = GetValueInSystemUnits(NominalSize)
        InnerDiameter = GetValueInSystemUnits(NominalSize - ThreadHeight)
        Return True
    End Function

    ''' <summary>
    ''' Returns False without setting any output.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetHoleInformation(bWantAnglesInDegrees As Boolean, ByRef bHoleDepthIsFinite As Boolean, ByRef dHoleDepth As Double, ByRef dCounterboreDepth As Double, ByRef dCounterboreDiameter As Double, ByRef dCountersinkDiameter As Double, ByRef dCountersinkAngle As Double, ByRef dBottomAngle As Double) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' A nut's thread is internal, so it is always reported as a hole.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetIsHole(ByRef IsHole As Boolean) As Boolean
        IsHole = True
        Return True
    End Function

    Public Overrides Function IC2DProjectedThreads_GetProjectedThreadInformation(ByRef Shape As Object, ByRef InnerDiameter As Double, ByRef OuterDiameter As Double, ByRef TaperAngle As Double, ByRef ThreadLength As Double, ByRef OffsetDistance As Double, ByRef VecX As Double, ByRef VecY As Double, ByRef vecZ As Double, ByRef IsHole As Boolean, ByRef TaperProjection As Boolean) As Boolean
        'Set the shape reference in the base class

        Dim bReturn As Boolean = True

        ' Each step runs only if the previous one returned True. On the first failure the
        ' remaining ByRef outputs are left untouched and False is returned.
        ' The base class keeps the shape for the thread's position, which this class leaves to it;
        ' this class's own steps answer the rest from the nut's stored record.
        If (bReturn) Then bReturn = MyBase.IC2DProjectedThreads_Initialize(Shape)
        ' This class's Initialize calls GetNutData, which sets objNut; the following GetDiameters
        ' call needs that because it converts through ICNut.Page.
        If (bReturn) Then bReturn = IC2DProjectedThreads_Initialize(Shape)
        If (bReturn) Then bReturn = IC2DProjectedThreads_GetDiameters(InnerDiameter, OuterDiameter)
        If (bReturn) Then bReturn = IC2DProjectedThreads_GetTaperFromMajorDiameter(TaperAngle)
        If (bReturn) Then bReturn = MyBase.IC2DProjectedThreads_GetPositionInformation(ThreadLength, OffsetDistance)
        If (bReturn) Then bReturn = IC2DProjectedThreads_GetThreadDirection(VecX, VecY, vecZ)
        If (bReturn) Then bReturn = IC2DProjectedThreads_GetIsHole(IsHole)
        If (bReturn) Then bReturn = IC2DProjectedThreads_GetTaperProjection(TaperProjection)

        Return bReturn
    End Function

    ''' <summary>
    ''' The thread is reported as straight, with no taper.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetTaperFromMajorDiameter(ByRef angle As Double) As Boolean
        angle = 0
        Return True
    End Function

    Public Overrides Function IC2DProjectedThreads_GetTaperProjection(ByRef TaperProjection As Boolean) As Boolean
        TaperProjection = False
        Return True
    End Function

    ''' <summary>
    ''' The thread runs along the shape's local +Z axis.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetThreadDirection(ByRef VecX As Double, ByRef VecY As Double, ByRef vecZ As Double) As Boolean
        VecX = 0
        VecY = 0
        vecZ = 1
        Return True
    End Function

    ''' <summary>
    ''' Success depends entirely on the shape carrying a readable nut record.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_Initialize(ByRef Shape As Object) As Boolean
        Return GetNutData(Shape)
    End Function

#End Region


End Class
