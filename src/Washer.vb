' Builds a washer solid in a 3D scene from a fastener standard, and records its settings on the
' shape so they can be read back later. Callers set the public type, size, material, Metric and
' position members, then call Create. Create looks up the outer diameter, inner diameter and
' thickness from FastenerStandards (plus an auxiliary value for the double coil), converts them to
' page units and adds and places a new shape. It then passes the geometry to the matching Washers
' builder, lifts the shape by its height if asked, and stores the settings in a data component.
' GetWasherData reverses that storage step, loading fields and position from an existing shape,
' while Delete and DblClick act on the shape the instance already holds.
Option Strict Off
Option Explicit On


Imports System.Runtime.InteropServices
Imports ICAOCommon
Imports ICAOStandard

''' <summary>
''' Exposed to COM under a fixed GUID and ProgId, with no class interface generated, so scripting
''' callers reach it only through these public members and the identifiers must stay stable.
''' </summary>
<Guid("C59A7337-E7BA-4021-99A5-E8C4B53A3862"), ClassInterface(ClassInterfaceType.None), ProgId("ZenraRa.Washer")> _
Public Class Washer

    ''' <summary>
    ''' Washer kind that Create switches on; a value matching none of its cases still yields a
    ''' named, positioned shape but no washer geometry.
    ''' </summary>
    Private lngWasherType As Integer = Globals.ICAOWasherPlain
    ''' <summary>
    ''' Nominal size handed to the standards lookup and to the shape name, and saved in the data
    ''' component.
    ''' </summary>
    Private dblNominalSize As Double = 0.25
    ''' <summary>
    ''' Size selector: Create maps 1, 2 and 3 to minimum, nominal and maximum relative size, and any
    ''' other value leaves RelativeSize as the standards object already holds it.
    ''' </summary>
    Private lngSizeType As Integer = Globals.ICAONominal
    ''' <summary>
    ''' Placement orientation; it holds the public position values only between SetPositionInfo and
    ''' ResetPositionInfo, and GetWasherData also fills it.
    ''' </summary>
    Private tWasherPosition As Globals.typShapeOrientation
    ''' <summary>
    ''' Shape this instance works on, set by Create, GetWasherData or ICWasher; Delete and
    ''' SetWasherData use it and DblClick clears it.
    ''' </summary>
    Private objWasher As Object
    ''' <summary>
    ''' Washer height in page units, set by each Create case and added to Z by SetAtTopPosition.
    ''' Because it is a field, a washer type that matches no case reuses the height from an earlier
    ''' Create on this instance, or 0.
    ''' </summary>
    Private dblPositionHeight As Double = 0
    ''' <summary>
    ''' When True, Create raises the finished shape by dblPositionHeight along Z.
    ''' </summary>
    Private blnPositionAtTop As Boolean = False
    ''' <summary>
    ''' Material name, mapped to a surface finish in Create and stored as text in the data
    ''' component.
    ''' </summary>
    Private strMaterialName As String = My.Resources.IDS_DG_CBO_MATERIAL_STAINLESS_STEEL


    '=======================================================================
    '
    'Purpose - define all washer properties and methods
    '
    '
    '=======================================================================

    'Public Metric as a boolean set to false for inches
    Public Metric As Boolean = False

    'Public variables to pass from web Interop
    Public PosX As Double
    ''' <summary>
    ''' Together with PosX, these position and rotation members are copied into tWasherPosition by
    ''' SetPositionInfo just before placement, and GetWasherData refills them from an existing
    ''' shape.
    ''' </summary>
    Public PosY As Double
    Public PosZ As Double
    Public RotX As Double
    Public RotY As Double
    Public RotZ As Double
    Public RotAngle As Double

    ''' <summary>
    ''' Read by Create to pick the surface finish, and written into the second row of the data
    ''' component.
    ''' </summary>
    Public Property Material() As String
        Get
            Material = strMaterialName
        End Get
        Set(ByVal Value As String)
            strMaterialName = Value
        End Set
    End Property


    '
    '   PURPOSE: DEFINE THE WASHER NOMINAL SIZE
    '
    Public Property NominalSize() As Double
        Get
            NominalSize = dblNominalSize
        End Get

        Set(ByVal Value As Double)
            ' The setter only stores the value; it takes effect at the next Create, and an
            ' existing shape is not changed.
            dblNominalSize = Value
        End Set
    End Property


    ''' <summary>
    ''' Stored as Integer. The enum values must equal the Globals.ICAOWasher* constants that
    ''' Create selects on.
    ''' </summary>
    Public Property WasherType() As Fastener.WasherTypes
        Get
            ' Returned through an implicit Integer-to-enum conversion, which Option Strict Off
            ' permits.
            WasherType = lngWasherType
        End Get

        Set(ByVal Value As Fastener.WasherTypes)
            lngWasherType = Value
        End Set
    End Property


    ''' <summary>
    ''' Exposed as an enum, but Create interprets the stored value through the literal cases 1, 2
    ''' and 3 rather than through enum names.
    ''' </summary>
    Public Property WasherSize() As Fastener.WasherSizes
        Get
            WasherSize = lngSizeType
        End Get

        Set(ByVal Value As Fastener.WasherSizes)
            lngSizeType = Value
        End Set
    End Property


    Public Property PositionAtTop() As Boolean
        Get
            PositionAtTop = blnPositionAtTop
        End Get
        Set(ByVal Value As Boolean)
            ' Only read by SetAtTopPosition near the end of Create; changing it afterwards does
            ' not move an existing shape.
            blnPositionAtTop = Value
        End Set
    End Property
    '======

    Public Property ICWasher() As Object
        Get
            ' Setting this lets Delete or SetWasherData act on a shape that this instance did not
            ' create.
            ICWasher = objWasher
        End Get

        Set(ByVal Value As Object)
            objWasher = Value
        End Set
    End Property


    '======
    '
    '   reference to the clsid of the class for the insert behavior DLL
    '
    '======
    Public ReadOnly Property ClassID() As String

        Get
            ' Resolved on every read; Create passes it to Utils.SetBehavior so the new shape
            ' carries the washer behavior.
            ClassID = Utils.GetClassID(Globals.BEHAVIOR_FASTENER_WASHER)
        End Get

    End Property

    ''' <summary>
    ''' Returns the new shape, which is also kept in objWasher. The order of steps matters: the
    ''' standards object is configured before any case sets ObjectType and loads its table. The
    ''' shape is placed with the public position values before the orientation is zeroed and the
    ''' geometry builders run. SetAtTopPosition needs the height set by the chosen case, and
    ''' SetWasherData needs objWasher to be assigned.
    ''' </summary>
    Public Function Create(ByVal objParent As Object) As Object

        ' Once the shape is added, objShape and objWasher refer to the same shape; the return
        ' value is read from objWasher.
        Dim objShape As Object

        'instantiate sceneutils object
        Dim objSceneUtils As New ICAOCommon.SceneUtils

        'declare inch values
        Dim dblOuterDiameter As Double
        Dim dblThickness As Double
        Dim dblAuxValue As Double
        Dim dblInnerDiameter As Double

        'declare metric values
        Dim dblPageOuterDiameter As Double
        Dim dblPageThickness As Double
        Dim dblPageInnerDiameter As Double
        Dim dblPageAuxValue As Double

        'define an Instance of the fastener standard class
        Dim fsWashers As New ICAOStandard.FastenerStandards
        ' Class, nominal size, unit system and relative size are all set on the standards object
        ' before any case picks a table, so every lookup sees the current settings.
        fsWashers.FastenerObject = ICAOStandard.FastenerClassIDs.WASHER

        '
        '   define the size needed for the fastener
        '
        fsWashers.NominalSize = dblNominalSize

        ' Metric chooses only the standard system here and the unit code that SetWasherData saves;
        ' the dimensions read later are still converted with InchesToPageUnits.
        If Metric = False Then
            fsWashers.StandardType = ICAOStandard.FastenerStandards.StandardSystem.SYSTEM_INCH
        Else
            fsWashers.StandardType = ICAOStandard.FastenerStandards.StandardSystem.SYSTEM_METRIC
        End If

        '
        '   establish the nominal, min or max size for later use
        '
        Select Case Me.lngSizeType
            ' Relative size comes from the stored size selector, so a size type of 3 looks up the
            ' maximum dimensions from the same table.
            Case 1
                fsWashers.RelativeSize = Globals.ICAOMinSize
            Case 2
                fsWashers.RelativeSize = Globals.ICAONominal
            Case 3
                fsWashers.RelativeSize = Globals.ICAOMaxSize
        End Select

        ' Status text shown while the shape is built.
        UIHelper.SetDisplayText(My.Resources.IDS_SB_CREATING_WASHER) '"Creating washer..."

        'create a shape
        objPage = objParent.Application.ActivePage

        'insert object in shape history
        SetPositionInfo()
        ' The shape is added to the parent's shape history and given its generic name before it is
        ' placed or given geometry.
        objShape = objSceneUtils.GetShapeHistory(objParent).Shapes(CType(3, IronCADCOMInterop.EyeShapeTypes)).Add()
        objShape.Name = My.Resources.IDS_SN_WASHER     ' "Washer"
        'make washer accessible so we can set camera location

        objWasher = objShape
        'set the washer position
        Shapes.SetPosition(objShape, tWasherPosition)
        ' From here on tWasherPosition is all zeros, so every Washers builder below receives a
        ' zero orientation, while the shape itself keeps the placement just applied.
        ResetPositionInfo()

        Dim intWasherSurfaceFinish As Short
        ' The finish is derived from the Material property and is applied only inside a case that
        ' builds geometry.
        intWasherSurfaceFinish = Utils.GetSurfaceFinishFromMaterialName(Me.Material)

        'retrieve values
        '
        'set the fastener object
        '
        Select Case lngWasherType

            '
            '   PLAIN WASHER
            '
            Case Globals.ICAOWasherPlain
                ' The dblPage* variables hold the inch sizes in page units. ObjectType must be set
                ' before SetDimensionsTable, and the table must be set before GetDimension.
                fsWashers.ObjectType = Globals.PLAIN_WASHER

                'set the table for a plain washer
                fsWashers.SetDimensionsTable()

                'get values in inches
                dblOuterDiameter = fsWashers.GetDimension(Globals.OUTER_DIA)
                ' Every case follows the same order: set ObjectType, load the table, read the
                ' dimensions, convert them to page units, name the shape, build it, apply the
                ' finish and record the height.
                dblInnerDiameter = fsWashers.GetDimension(Globals.INNER_DIA)
                dblThickness = fsWashers.GetDimension(Globals.THICKNESS)

                'convert to page units
                dblPageOuterDiameter = Utils.InchesToPageUnits(dblOuterDiameter)
                dblPageInnerDiameter = Utils.InchesToPageUnits(dblInnerDiameter)
                dblPageThickness = Utils.InchesToPageUnits(dblThickness)
                ' The name is built from the thickness as read, before conversion, together with
                ' the nominal size and the Metric flag.
                ICAOCommon.Shapes.SetNamingConvention(objShape, dblThickness, dblNominalSize, My.Resources.IDS_SN_WASHER_PLAIN, Metric)
                Washers.CreatePlain(objShape, dblPageOuterDiameter, dblPageInnerDiameter, dblPageThickness, tWasherPosition)
                Utils.SetSurfaceFinish(objShape, intWasherSurfaceFinish)
                ' A plain washer's height is its thickness, so with PositionAtTop a washer whose
                ' thickness converts to 0.1 and that sits at Z = 2 ends at Z = 2.1.
                dblPositionHeight = dblPageThickness

                '
                '   FLAT COUNTERSUNK WASHER
                '
            Case Globals.ICAOWasherChamfered
                fsWashers.ObjectType = Globals.CHAMFERED_WASHER

                'set the table for a chamfered washer
                fsWashers.SetDimensionsTable()

                'get values in inches
                dblOuterDiameter = fsWashers.GetDimension(Globals.OUTER_DIA)
                dblInnerDiameter = fsWashers.GetDimension(Globals.INNER_DIA)
                dblThickness = fsWashers.GetDimension(Globals.THICKNESS)

                'convert to page units
                dblPageOuterDiameter = Utils.InchesToPageUnits(dblOuterDiameter)
                dblPageInnerDiameter = Utils.InchesToPageUnits(dblInnerDiameter)
                dblPageThickness = Utils.InchesToPageUnits(dblThickness)
                ICAOCommon.Shapes.SetNamingConvention(objShape, dblThickness, dblNominalSize, My.Resources.IDS_SN_WASHER_CHAMFERED, Metric)
                ' The chamfered builder takes an extra fixed argument of 30.0 that no property
                ' exposes.
                Washers.CreateChamfered(objShape, dblPageOuterDiameter, dblPageInnerDiameter, dblPageThickness, 30.0, tWasherPosition)
                Utils.SetSurfaceFinish(objShape, intWasherSurfaceFinish)
                dblPositionHeight = dblPageThickness

                '
                '   SINGLE COIL WASHER
                '
            Case Globals.ICAOWasherSingleCoil
                fsWashers.ObjectType = Globals.SINGLECOIL_WASHER

                'set the table for a single coil washer
                fsWashers.SetDimensionsTable()

                'get values in inches
                dblOuterDiameter = fsWashers.GetDimension(Globals.OUTER_DIA)
                dblInnerDiameter = fsWashers.GetDimension(Globals.INNER_DIA)
                dblThickness = fsWashers.GetDimension(Globals.THICKNESS)

                'convert to page units
                dblPageOuterDiameter = Utils.InchesToPageUnits(dblOuterDiameter)
                dblPageInnerDiameter = Utils.InchesToPageUnits(dblInnerDiameter)
                dblPageThickness = Utils.InchesToPageUnits(dblThickness)

                ' A single coil washer is named and stacked as two thicknesses: a table thickness
                ' of 0.05 passes 0.1 to the name, and twice the converted thickness becomes
                ' dblPositionHeight.
                ICAOCommon.Shapes.SetNamingConvention(objShape, dblThickness * 2, dblNominalSize, My.Resources.IDS_SN_WASHER_SINGLE_COIL, Metric)
                Washers.CreateSingleCoil(objShape, dblPageOuterDiameter, dblPageInnerDiameter, dblPageThickness, tWasherPosition)
                Utils.SetSurfaceFinish(objShape, intWasherSurfaceFinish)
                dblPositionHeight = dblPageThickness * 2

                '
                '   DOUBLE COIL WASHER
                '
            Case Globals.ICAOWasherDoubleCoil
                fsWashers.ObjectType = Globals.DOUBLECOIL_WASHER

                'set the table for a double coil washer
                fsWashers.SetDimensionsTable()

                'get values in inches
                dblOuterDiameter = fsWashers.GetDimension(Globals.OUTER_DIA)
                dblInnerDiameter = fsWashers.GetDimension(Globals.INNER_DIA)
                dblThickness = fsWashers.GetDimension(Globals.THICKNESS)
                ' Only the double coil case reads AUX_VALUE; it replaces thickness both in the
                ' name and as the stacking height.
                dblAuxValue = fsWashers.GetDimension(Globals.AUX_VALUE)

                'convert to page units
                dblPageOuterDiameter = Utils.InchesToPageUnits(dblOuterDiameter)
                dblPageInnerDiameter = Utils.InchesToPageUnits(dblInnerDiameter)
                dblPageThickness = Utils.InchesToPageUnits(dblThickness)
                dblPageAuxValue = Utils.InchesToPageUnits(dblAuxValue)

                ICAOCommon.Shapes.SetNamingConvention(objShape, dblAuxValue, dblNominalSize, _
                    My.Resources.IDS_SN_WASHER_DOUBLE_COIL, Metric)
                Washers.CreateDoubleCoil(objShape, dblPageOuterDiameter, dblPageInnerDiameter, _
                dblPageThickness, dblPageAuxValue, tWasherPosition)
                Utils.SetSurfaceFinish(objShape, intWasherSurfaceFinish)
                ' Same value as dblPageAuxValue, converted a second time from the unconverted
                ' auxiliary value.
                dblPositionHeight = Utils.InchesToPageUnits(dblAuxValue)

                '
                '   ROUND TAPER WASHER
                '
            Case Globals.ICAOWasherRoundTaper
                fsWashers.ObjectType = Globals.ROUNDTAPER_WASHER

                'set the table for a round taper washer
                fsWashers.SetDimensionsTable()

                'get values in inches
                dblOuterDiameter = fsWashers.GetDimension(Globals.OUTER_DIA)
                dblInnerDiameter = fsWashers.GetDimension(Globals.INNER_DIA)
                dblThickness = fsWashers.GetDimension(Globals.THICKNESS)

                'convert to page units
                dblPageOuterDiameter = Utils.InchesToPageUnits(dblOuterDiameter)
                dblPageInnerDiameter = Utils.InchesToPageUnits(dblInnerDiameter)
                dblPageThickness = Utils.InchesToPageUnits(dblThickness)

                ICAOCommon.Shapes.SetNamingConvention(objShape, dblThickness, dblNominalSize, My.Resources.IDS_SN_WASHER_ROUND_TAPER, Metric)
                Washers.CreateRoundTaper(objShape, dblPageOuterDiameter, dblPageInnerDiameter, dblPageThickness, tWasherPosition)
                Utils.SetSurfaceFinish(objShape, intWasherSurfaceFinish)
                dblPositionHeight = dblPageThickness

                '
                '   EXTERNAL TEETH WASHER
                '
            Case Globals.ICAOWasherExternalTeeth
                fsWashers.ObjectType = Globals.EXTERNALTEETH_WASHER

                'set the table for an external teeth washer
                fsWashers.SetDimensionsTable()

                'get values in inches
                dblOuterDiameter = fsWashers.GetDimension(Globals.OUTER_DIA)
                dblInnerDiameter = fsWashers.GetDimension(Globals.INNER_DIA)
                dblThickness = fsWashers.GetDimension(Globals.THICKNESS)

                'convert to page units
                dblPageOuterDiameter = Utils.InchesToPageUnits(dblOuterDiameter)
                dblPageInnerDiameter = Utils.InchesToPageUnits(dblInnerDiameter)
                dblPageThickness = Utils.InchesToPageUnits(dblThickness)

                ICAOCommon.Shapes.SetNamingConvention(objShape, dblThickness, dblNominalSize, My.Resources.IDS_SN_WASHER_EXTERNAL_TEETH, Metric)
                Washers.CreateExternalTeeth(objShape, dblPageOuterDiameter, dblPageInnerDiameter, dblPageThickness, tWasherPosition)
                Utils.SetSurfaceFinish(objShape, intWasherSurfaceFinish)
                dblPositionHeight = dblPageThickness

                '
                '   INTERNAL TEETH WASHER
                '
            Case Globals.ICAOWasherInternalTeeth
                fsWashers.ObjectType = Globals.INTERNALTEETH_WASHER

                'set the table for an internal teeth washer
                fsWashers.SetDimensionsTable()

                'get values in inches
                dblOuterDiameter = fsWashers.GetDimension(Globals.OUTER_DIA)
                dblInnerDiameter = fsWashers.GetDimension(Globals.INNER_DIA)
                dblThickness = fsWashers.GetDimension(Globals.THICKNESS)

                'convert to page units
                dblPageOuterDiameter = Utils.InchesToPageUnits(dblOuterDiameter)
                dblPageInnerDiameter = Utils.InchesToPageUnits(dblInnerDiameter)
                dblPageThickness = Utils.InchesToPageUnits(dblThickness)

                ICAOCommon.Shapes.SetNamingConvention(objShape, dblThickness, dblNominalSize, My.Resources.IDS_SN_WASHER_INTERANL_TEETH, Metric)
                Washers.CreateInternalTeeth(objShape, dblPageOuterDiameter, dblPageInnerDiameter, dblPageThickness, tWasherPosition)
                Utils.SetSurfaceFinish(objShape, intWasherSurfaceFinish)
                dblPositionHeight = dblPageThickness

                '
                '   CRINKLE WASHER
                '
            Case Globals.ICAOWasherCrinkle
                fsWashers.ObjectType = Globals.CRINKLE_WASHER

                'set the table for a crinkle washer
                fsWashers.SetDimensionsTable()

                'get values in inches
                dblOuterDiameter = fsWashers.GetDimension(Globals.OUTER_DIA)
                dblInnerDiameter = fsWashers.GetDimension(Globals.INNER_DIA)
                dblThickness = fsWashers.GetDimension(Globals.THICKNESS)

                'convert to page units
                dblPageOuterDiameter = Utils.InchesToPageUnits(dblOuterDiameter)
                dblPageInnerDiameter = Utils.InchesToPageUnits(dblInnerDiameter)
                dblPageThickness = Utils.InchesToPageUnits(dblThickness)

                ICAOCommon.Shapes.SetNamingConvention(objShape, dblThickness, dblNominalSize, _
                    My.Resources.IDS_SN_WASHER_CRINKLE2, Metric)
                Washers.CreateCrinkle(objShape, dblPageOuterDiameter, dblPageInnerDiameter, dblPageThickness, tWasherPosition)
                Utils.SetSurfaceFinish(objShape, intWasherSurfaceFinish)
                dblPositionHeight = dblPageThickness
                '
                '   SQUARE WASHER
                '
            Case Globals.ICAOWasherSquare
                fsWashers.ObjectType = Globals.SQUARE_WASHER

                'set the table for a square washer
                fsWashers.SetDimensionsTable()

                'get values in inches
                dblOuterDiameter = fsWashers.GetDimension(Globals.OUTER_DIA)
                dblInnerDiameter = fsWashers.GetDimension(Globals.INNER_DIA)
                dblThickness = fsWashers.GetDimension(Globals.THICKNESS)

                'convert to page units
                dblPageOuterDiameter = Utils.InchesToPageUnits(dblOuterDiameter)
                dblPageInnerDiameter = Utils.InchesToPageUnits(dblInnerDiameter)
                dblPageThickness = Utils.InchesToPageUnits(dblThickness)

                ICAOCommon.Shapes.SetNamingConvention(objShape, dblThickness, dblNominalSize, My.Resources.IDS_SN_WASHER_SQUARE, Metric)

                Washers.CreateSquare(objShape, dblPageOuterDiameter, dblPageInnerDiameter, dblPageThickness, tWasherPosition)
                Utils.SetSurfaceFinish(objShape, intWasherSurfaceFinish)
                dblPositionHeight = dblPageThickness
        End Select
        ' Runs after the Select so that it sees the height set by the case just taken.
        SetAtTopPosition(objShape)

        ' Saved after the geometry is built, so the data component is written to the finished
        ' shape.
        SetWasherData()
        'set the behavior

        Utils.SetBehavior(objShape, ClassID)

        'destroy instance of fastener standard object
        fsWashers = Nothing


        '
        '   RETURN THE SHAPE VARIANT
        '
        Create = objWasher

    End Function

    ''' <summary>
    ''' Reads the shape's current orientation and adds dblPositionHeight to Z; the sum is always
    ''' computed but is written back only when blnPositionAtTop is True.
    ''' </summary>
    Private Sub SetAtTopPosition(ByVal objParent As Object)

        Dim tTempPosition As Globals.typShapeOrientation

        tTempPosition = Shapes.GetPositionFromShape(objParent)
        tTempPosition.dblZpos = tTempPosition.dblZpos + dblPositionHeight
        If blnPositionAtTop = True Then
            Shapes.SetPosition(objParent, tTempPosition)
        End If
    End Sub

    ''' <summary>
    ''' Copies the public position members into tWasherPosition; ResetPositionInfo undoes this, so
    ''' the two are called as a pair around placement.
    ''' </summary>
    Private Sub SetPositionInfo()

        tWasherPosition.dblXPos = PosX
        tWasherPosition.dblYPos = PosY
        tWasherPosition.dblZpos = PosZ

        tWasherPosition.dblXRot = RotX
        tWasherPosition.dblYRot = RotY
        tWasherPosition.dblZRot = RotZ
        tWasherPosition.dblRotAngle = RotAngle

    End Sub

    ''' <summary>
    ''' Zeroes every member of the orientation, so the geometry builders in Create are not given the
    ''' placement a second time.
    ''' </summary>
    Private Sub ResetPositionInfo()
        tWasherPosition.dblXPos = 0
        tWasherPosition.dblYPos = 0
        tWasherPosition.dblZpos = 0

        tWasherPosition.dblXRot = 0
        tWasherPosition.dblYRot = 0
        tWasherPosition.dblZRot = 0
        tWasherPosition.dblRotAngle = 0
    End Sub
    '
    '   PURPOSE: DELETE A WASHER SHAPE
    '
    Public Sub Delete()

        'instantiate sceneutils object
        Dim objSceneUtils As New ICAOCommon.SceneUtils
        Dim objParent As Object

        ' Needs objWasher to hold a shape; the parent is found from that shape, and the shape is
        ' then removed from the parent's shape history.
        objParent = objSceneUtils.GetShapeParent(objWasher)

        objSceneUtils.GetShapeHistory(objParent).Shapes.Remove(objWasher)

    End Sub

    ''' <summary>
    ''' Brackets the edit dispatch with the global object count increment and decrement, then clears
    ''' objWasher so this instance holds no shape afterwards, and finally runs CleanupObjects.
    ''' </summary>
    Public Sub DblClick(ByRef CShape As Object, ByRef X As Integer, ByRef Y As Integer)

        'increment global object count
        IncrementGlobalObjectCount()

        ' Application and page are taken from the clicked shape, and Diameter is reset to 0,
        ' before the edit is dispatched.
        objApp = CShape.Application
        objPage = CShape.Page
        Diameter = 0

        'call the edit dispatch routine
        DispatchEditProcess(Globals.EDIT_WASHER, CShape)

        'decrement global object count
        DecrementGlobalObjectCount()
        objWasher = Nothing

        'cleanup objects
        CleanupObjects()

    End Sub

    ''' <summary>
    ''' Writes the settings into the first data component, adding one if the shape has none. Row 1
    ''' holds a marker, then type, size selector, nominal size and unit code in the next four
    ''' columns; row 2 holds the material text. GetWasherData reads the same cells, so both layouts
    ''' must change together.
    ''' </summary>
    Private Sub SetWasherData()

        'create the hidden data variables

        Dim objData As Object
        'check if the data exist or not
        If objWasher.Components(Globals.eyComponentData).Count = 0 Then

            objData = objWasher.Components(Globals.eyComponentData).Add()

        Else

            'Get the existing one
            objData = objWasher.Components(Globals.eyComponentData).Item(1)

        End If


        ' Marker that GetWasherData checks before it trusts the other cells.
        objData.Variable(1, Globals.eyValueName).Value = Globals.ICAO_FASTENER_WASHER_DATA
        objData.Variable(1, Globals.eyValueName + 1S).Value = lngWasherType
        objData.Variable(1, Globals.eyValueName + 2S).Value = lngSizeType
        objData.Variable(1, Globals.eyValueName + 3S).Value = dblNominalSize
        objData.Variable(2, Globals.eyValueText).Value = strMaterialName

        '
        ' SET UNITS TO INCHES OR MM
        '
        If Metric = True Then
            ' The unit code records which standard system Create used for the lookup, so
            ' GetWasherData can restore Metric.
            objData.Variable(1, Globals.eyValueName + 4S).Value = Globals.UNIT_SYSTEM_METRIC
        Else
            objData.Variable(1, Globals.eyValueName + 4S).Value = Globals.UNIT_SYSTEM_INCH
        End If

    End Sub
    ''' <summary>
    ''' Loads settings and position from a shape that Create built. It does nothing if the shape has
    ''' no data component or if its marker is below ICAO_FASTENER_WASHER_DATA; otherwise it
    ''' overwrites the fields and keeps the shape in objWasher.
    ''' </summary>
    Public Sub GetWasherData(ByVal objShape As Object)
        'check the data exist or nothing
        If objShape.Components(Globals.eyComponentData).Count <> 0 Then

            'retrieve the data

            Dim objData As Object
            objData = objShape.Components(Globals.eyComponentData).Item(1)

            ' The comparison is >=, so any marker at or above the washer value is accepted.
            If CInt(objData.Variable(1, Globals.eyValueName).Value) >= Globals.ICAO_FASTENER_WASHER_DATA Then

                'set the object reference
                objWasher = objShape

                'retrieve values
                lngWasherType = objData.Variable(1, Globals.eyValueName + 1S).Value
                lngSizeType = objData.Variable(1, Globals.eyValueName + 2S).Value
                dblNominalSize = objData.Variable(1, Globals.eyValueName + 3S).Value
                strMaterialName = objData.Variable(2, Globals.eyValueText).Value

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ' GET UNITS SYSTEM WAS INCH OR MM
                Select Case objData.Variable(1, Globals.eyValueName + 4S).Value
                    ' A unit code matching neither value leaves Metric as it was.
                    Case Globals.UNIT_SYSTEM_METRIC
                        Metric = True
                    Case Globals.UNIT_SYSTEM_INCH
                        Metric = False
                End Select

                Dim objPosition As Object
                ' Position comes from the first position-and-anchor component; unlike the data
                ' component, its presence is not checked first.
                objPosition = objWasher.Components(Globals.eyComponentPositionAndAnchor).Item(1)

                PosX = objPosition.Variable(Globals.eyValueXpos).Value
                PosY = objPosition.Variable(Globals.eyValueYpos).Value
                PosZ = objPosition.Variable(Globals.eyValueZpos).Value
                RotX = objPosition.Variable(Globals.eyValueXRot).Value
                RotY = objPosition.Variable(Globals.eyValueYRot).Value
                RotZ = objPosition.Variable(Globals.eyValueZRot).Value
                RotAngle = objPosition.Variable(Globals.eyValueRotAngle).Value

                ' Copies the loaded position into tWasherPosition. Create repeats this copy
                ' itself, so the values last only until the next ResetPositionInfo.
                SetPositionInfo()

            End If
        End If
    End Sub

End Class
