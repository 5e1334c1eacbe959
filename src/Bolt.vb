' Builds a bolt as shapes in a CAD scene, with an optional nut and washer, and reads a bolt's
' settings back from a stored shape. Create calls CreateParent to pick the parent, which is a new
' assembly only when a nut or washer is requested. It then adds a part and calls CreateInPart,
' which draws the spun body, then the head chosen by HeadType, then writes the settings onto the
' part. The shared record tBoltPosition is filled from the Pos/Rot fields by SetPositionInfo and
' zeroed by ResetPositionInfo, so the first shape placed gets the requested position and later
' children sit at its origin. GetBoltData restores the stored settings from a shape, and the
' IC2DProjectedThreads overrides use it to report thread diameters, length, offset and direction.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports ICAOStandard
Imports IronCADCOMInterop
Imports ZenraRa.Fastener

''' <summary>
''' ProgId and Guid register the class for COM creation. ClassInterfaceType.None means no class
''' interface is generated, so COM clients reach it through the interfaces it implements, such as
''' the inherited IC2DProjectedThreads members overridden below.
''' </summary>
<System.Runtime.InteropServices.ProgId("ZenraRa.Bolt"), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None), System.Runtime.InteropServices.Guid("84A3A529-532E-4a96-AA5B-DD95115A5783")> Public Class Bolt
    Inherits ICAOCommon.IC2DProjectedThreads

    'local variable(s) to hold property value(s)
    Private dblNominalSize As Double 'Local copy of nominal size in inches
    ''' <summary>
    ''' Only read for non-Standard bodies. CreateBody overwrites it with the nominal size for a
    ''' Standard body, and that value is then saved by SetBoltData.
    ''' </summary>
    Private dblBodyDiameter As Double 'Local copy of body diameter in inches
    Private dblThreadsPerInch As Double 'Local copy of threads per inch
    Private dblBoltLength As Double 'Local copy of bolt length in inches
    ''' <summary>
    ''' Holds HeadTypes and BoltBodyTypes values as plain integers. The typed properties convert on
    ''' the way in and out, and SetBoltData stores the integers.
    ''' </summary>
    Private lngHeadType As Integer 'Local copy of the bolt's head type
    Private lngBodyType As Integer 'Local copy of the body shaft type
    ''' <summary>
    ''' Set by CreateBody to the new spun body, or by GetBoltData to the shape it read.
    ''' SetSurfaceFinish, GetValueInSystemUnits and Delete all act on whatever it currently holds.
    ''' </summary>
    Private objBolt As Object 'Local copy of the bolt object
    Private blnHeavy As Boolean 'Local copy of a flag indicating whether it is heavy or not
    Private lngNut As Integer 'Local copy of the Nut type
    Private lngWasher As Integer 'Local copy of the washer type
    ''' <summary>
    ''' Set by CreateParent. Create reads it to decide whether the part or the assembly takes the
    ''' requested position, and whether to update the assembly.
    ''' </summary>
    Private blnAssemblyCreated As Boolean
    Private strMaterialName As String
    ''' <summary>
    ''' A bit set that is stored with the bolt and passed through MapProjectionFlags for the
    ''' projected-thread interface.
    ''' </summary>
    Private m_lDwgTransferFlags As Integer
    Private m_szThreadDesignation As String
    ''' <summary>
    ''' A value at or below 0.000001 means "use the standard thread length from GetThreadLength". A
    ''' larger value replaces that length in CreateBody and in the thread reports.
    ''' </summary>
    Private dblOverrideThreadLength As Double
    ''' <summary>
    ''' These fields are copied into tBoltPosition by SetPositionInfo. RotX/RotY/RotZ give the
    ''' rotation axis and RotAngle the angle, and GetBoltData refills all of them from the shape.
    ''' </summary>
    Public PosX As Double
    Public PosY As Double
    Public PosZ As Double
    Public RotX As Double
    Public RotY As Double
    Public RotZ As Double
    Public RotAngle As Double
    ''' <summary>
    ''' Chooses the inch or millimetre standards system in CreateHead and is passed on to the nut,
    ''' washer and thread-length lookup. It is stored as 1 for False and 2 for True.
    ''' </summary>
    Public Metric As Boolean

    ''' <summary>
    ''' The defaults describe a 1/4 inch, 18 TPI, 4 inch stainless hex bolt with a Standard body and
    ''' no nut or washer. The body diameter stays 0 until CreateBody or GetBoltData sets it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        dblNominalSize = 0.25
        dblThreadsPerInch = 18
        dblBoltLength = 4
        dblOverrideThreadLength = 0.0
        lngBodyType = BoltBodyTypes.Standard
        lngHeadType = HeadTypes.Hex
        lngWasher = WasherTypes.NoWasher
        lngNut = NutTypes.NoNut
        strMaterialName = My.Resources.IDS_DG_CBO_MATERIAL_STAINLESS_STEEL
        blnHeavy = False
        Metric = False
        m_lDwgTransferFlags = 0
    End Sub
    Public Property ThreadCallout() As String
        Get
            ThreadCallout = m_szThreadDesignation
        End Get
        Set(ByVal value As String)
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
    Public Property Length() As Double
        Get
            Length = dblBoltLength
        End Get
        Set(ByVal Value As Double)
            dblBoltLength = Value
        End Set
    End Property
    Public Property OverrideThreadLength() As Double
        Get
            OverrideThreadLength = dblOverrideThreadLength
        End Get
        Set(ByVal Value As Double)
            dblOverrideThreadLength = Value
        End Set
    End Property
    Public Property HeadType() As HeadTypes
        Get
            HeadType = lngHeadType
        End Get
        Set(ByVal Value As HeadTypes)
            lngHeadType = Value
        End Set
    End Property
    Public Property BodyType() As BoltBodyTypes
        Get
            BodyType = lngBodyType
        End Get
        Set(ByVal Value As BoltBodyTypes)
            lngBodyType = Value
        End Set
    End Property
    Public Property BodyDiameter() As Double
        Get
            BodyDiameter = dblBodyDiameter
        End Get
        Set(ByVal Value As Double)
            dblBodyDiameter = Value
        End Set
    End Property
    Public Property ICBolt() As Object
        Get
            ICBolt = objBolt
        End Get
        Set(ByVal Value As Object)
            objBolt = Value
        End Set
    End Property
    Public Property Heavy() As Boolean
        Get
            Heavy = blnHeavy
        End Get
        Set(ByVal Value As Boolean)
            blnHeavy = Value
        End Set
    End Property
    Public Property Washer() As WasherTypes
        Get
            Washer = lngWasher
        End Get
        Set(ByVal Value As WasherTypes)
            lngWasher = Value
        End Set
    End Property
    Public Property Nut() As NutTypes
        Get
            Nut = lngNut
        End Get
        Set(ByVal Value As NutTypes)
            lngNut = Value
        End Set
    End Property
    ''' <summary>
    ''' This is the thread pitch in inches: at 18 TPI it is 1/18, about 0.0556. A ThreadsPerInch of
    ''' 0 gives positive infinity under Double division rather than an error.
    ''' </summary>
    Public ReadOnly Property ThreadHeight() As Double
        Get
            ThreadHeight = 1 / dblThreadsPerInch
        End Get
    End Property
    Public ReadOnly Property ClassID() As String
        Get
            ClassID = GetClassID(FASTENER_BOLT)
        End Get
    End Property
    ''' <summary>
    ''' Order matters here. The position record must be set or zeroed before the body and head read
    ''' it. The body must exist before the head, because several head types size themselves from
    ''' dblBodyDiameter, which CreateBody sets. SetBoltData is called with False, so the part gets
    ''' the non-parent version number.
    ''' </summary>
    Public Sub CreateInPart(pPart As Object, bUsePosition As Boolean)
        If bUsePosition Then
            SetPositionInfo()
        Else
            ResetPositionInfo()
        End If
        CreateBody(pPart, tBoltPosition)
        CreateHead(pPart, tBoltPosition)
        SetBoltData(pPart, False)
    End Sub
    ''' <summary>
    ''' Returns the bolt part, not the assembly, even when an assembly with a nut or washer was
    ''' built around it.
    ''' </summary>
    Public Function Create(objParent As Object) As Object
        Dim lngUniqueID As Integer
        Dim objTopBolt As Object
        Dim dblNutHeight As Double
        Dim objBoltPart As Object
        ' objPage is shared state. CreateNut and CreateWasher pass it to ConvertUnits when they
        ' turn 180 degrees into radians.
        objPage = objParent.Page

        ' The position is loaded before CreateParent so that a new assembly can take it.
        ' CreateParent then zeroes it.
        SetPositionInfo()
        UIHelper.SetDisplayText(My.Resources.IDS_SB_GENERATING_PARENT_INFO)

        objTopBolt = CreateParent(objParent)

        ' The part is added to the history of the chosen parent: the new assembly, or the caller's
        ' parent when no nut or washer is requested.
        objBoltPart = (New ICAOCommon.SceneUtils).GetShapeHistory(objTopBolt).Shapes(CType(3, EyeShapeTypes)).Add
        objBoltPart.Name = My.Resources.IDS_SN_BOLT

        ' With no assembly, the part takes the requested position and the record is then zeroed
        ' for the body and head. With an assembly, CreateParent has already placed it and zeroed
        ' the record, so the part stays at the assembly origin.
        If Not blnAssemblyCreated Then
            SetPosition(objBoltPart, tBoltPosition)

            ResetPositionInfo()
        End If

        ' False because positioning was already handled above. The body and head are placed at the
        ' part's origin.
        CreateInPart(objBoltPart, False)
        ' Stays 0 when there is no nut, so CreateWasher puts the washer at the bolt tip instead of
        ' on top of a nut.
        dblNutHeight = 0.0
        ' One id is written to the assembly, the part, the nut and the washer so they can be
        ' matched to each other later.
        lngUniqueID = GetUniqueID()

        ' The nut must be built before the washer, because the washer's Z offset uses the nut
        ' height returned here.
        If NutTypes.NoNut <> lngNut Then
            dblNutHeight = CreateNut(objTopBolt, lngUniqueID)
        End If

        If WasherTypes.NoWasher <> lngWasher Then
            CreateWasher(objTopBolt, dblNutHeight, lngUniqueID)
        End If

        ' Only an assembly gets this Update and the fixed component variable values. A lone part
        ' is left as built.
        If blnAssemblyCreated Then
            objTopBolt.Update()
            objTopBolt.Components(CType(1, EyeShapeComponentTypes)).Item(1).Variable(CType(4, EyeSizeboxComponentVariables)).Value = 1
            objTopBolt.Components(CType(1, EyeShapeComponentTypes)).Item(1).Variable(CType(5, EyeSizeboxComponentVariables)).Value = 1
            objTopBolt.Components(CType(1, EyeShapeComponentTypes)).Item(1).Variable(CType(6, EyeSizeboxComponentVariables)).Value = 1
            objTopBolt.Components(CType(1, EyeShapeComponentTypes)).Item(1).Variable(CType(14, EyeSizeboxComponentVariables)).Value = 3
        End If

        ' Parent data and behaviour go on the assembly only when one exists. A lone bolt part
        ' stores "0" as its id instead.
        If NutTypes.NoNut <> lngNut Or WasherTypes.NoWasher <> lngWasher Then
            StoreVariable(objTopBolt, VAR_UNIQUE_ID, Str(lngUniqueID))
            StoreVariable(objBoltPart, VAR_UNIQUE_ID, Str(lngUniqueID))

            SetBoltData(objTopBolt, True)
            SetBehavior(objTopBolt, ClassID)
        Else
            StoreVariable(objBoltPart, VAR_UNIQUE_ID, "0")
        End If

        ' Both paths attach the bolt's ClassID behaviour to the part itself.
        SetBehavior(objBoltPart, ClassID)

        Create = objBoltPart

    End Function
    ''' <summary>
    ''' Removes objBolt from its parent's shape history. objBolt must have been set first by
    ''' CreateBody or GetBoltData, and it is cleared afterwards so it is not reused.
    ''' </summary>
    Public Sub Delete()
        Dim objParent As Object
        Dim objShapes As Object
        Dim cls As New ICAOCommon.SceneUtils

        objParent = cls.GetShapeParent(objBolt)
        objShapes = cls.GetShapeHistory(objParent).Shapes
        objShapes.Remove(objBolt)
        objBolt = Nothing
    End Sub
    ''' <summary>
    ''' Returns the nut's height in page units through dblNutHeight. Create then passes this on to
    ''' stack the washer.
    ''' </summary>
    Private Function CreateNut(objParent As Object, lngUniqueID As Integer) As Double
        ' This local hides the field of the same name. Me.dblBoltLength reads the field in inches,
        ' while the local holds the page-unit value.
        Dim dblBoltLength As Double
        Dim objNut As New Nut
        Dim dblNutHeight As Double
        Dim Convert As New ICAOCommon.UnitUtils


        dblBoltLength = InchesToPageUnits(Me.dblBoltLength)

        objNut.NominalSize = dblNominalSize
        objNut.ThreadsPerInch = dblThreadsPerInch
        objNut.PosX = 0.0#
        objNut.PosY = 0.0#
        ' The body is drawn from 0 down to minus its length, so the nut sits at the tip. With the
        ' default 4 inch bolt this is the page-unit equivalent of -4 inches.
        objNut.PosZ = -dblBoltLength
        ' A 180 degree turn about the X axis flips the nut so that it faces back toward the head.
        objNut.RotX = 1.0#
        objNut.RotY = 0.0#
        objNut.RotZ = 0.0#
        objNut.RotAngle = Convert.ConvertUnits(objPage, 180, ICDEGREES, ICRADIANS)
        objNut.NutSize = NutSizes.Standard
        objNut.PositionAtTop = True
        objNut.NutType = lngNut
        objNut.Metric = Metric
        objNut.Material = strMaterialName
        objNut.TransferToDrawingFlags = TransferToDrawingFlags
        objNut.ThreadCallout = ThreadCallout

        ' The id is stored on the shape that the nut's Create returns, matching the id used on the
        ' bolt part and the assembly.
        StoreVariable(objNut.Create(objParent, dblNutHeight), VAR_UNIQUE_ID, Str(lngUniqueID))
        CreateNut = dblNutHeight
    End Function
    Private Sub CreateWasher(ByVal objParent As Object, ByVal dblNutHeight As Double, ByVal lngUniqueID As Integer)
        Dim dblBoltLength As Double
        Dim objWasher As New Washer
        Dim Convert As New ICAOCommon.UnitUtils


        ' Converted the same way as in CreateNut, so the nut and washer offsets share one
        ' reference point at the bolt tip.
        dblBoltLength = InchesToPageUnits(Me.dblBoltLength)

        objWasher.NominalSize = dblNominalSize
        objWasher.WasherSize = WasherSizes.Regular
        objWasher.PosX = 0.0#
        objWasher.PosY = 0.0#
        ' The washer sits one nut height above the tip. For example, length 4 and nut height 0.25
        ' (in page units) give -3.75. With no nut the height is 0 and the washer sits at -4.
        objWasher.PosZ = dblNutHeight - dblBoltLength
        objWasher.RotX = 1.0#
        objWasher.RotY = 0.0#
        objWasher.RotZ = 0.0#
        ' The same 180 degree flip about X as the nut, so both face the head.
        objWasher.RotAngle = Convert.ConvertUnits(objPage, 180, ICDEGREES, ICRADIANS)
        objWasher.PositionAtTop = True
        objWasher.WasherType = lngWasher
        objWasher.Metric = Metric
        objWasher.Material = strMaterialName

        StoreVariable(objWasher.Create(objParent), VAR_UNIQUE_ID, Str(lngUniqueID))
    End Sub
    Private Sub CreateBody(objParent As Object, ByRef tOrigin As typShapeOrientation)
        Dim dblThreadLength As Double

        UIHelper.SetDisplayText(My.Resources.IDS_SB_CREATING_BOLT_BODY)

        ' The small tolerance means a zero or near-zero override falls back to the standard thread
        ' length.
        If dblOverrideThreadLength > 0.000001 Then
            dblThreadLength = dblOverrideThreadLength
        Else
            dblThreadLength = GetThreadLength(dblNominalSize, dblBoltLength, Metric)
        End If

        ' Converted only after the choice is made, so the comparison with dblPageLength below is
        ' done in page units on both sides.
        dblThreadLength = InchesToPageUnits(dblThreadLength)

        ' objBolt is replaced by the new spin shape. SetSurfaceFinish and GetValueInSystemUnits
        ' later rely on this reference.
        objBolt = Shapes.Spin(objParent)
        objBolt.Name = My.Resources.IDS_SN_BOLT_BODY

        Dim pProfile As Object, pLine As Object

        ' Reuses the first existing component of this kind, or adds one when there is none, so the
        ' profile is drawn into exactly one component.
        If objBolt.Components(CType(15, EyeShapeComponentTypes)).Count = 0 Then
            pProfile = objBolt.Components(CType(15, EyeShapeComponentTypes)).Add()
        Else
            pProfile = objBolt.Components(CType(15, EyeShapeComponentTypes)).Item(1)
        End If

        Dim pEdge As Object
        pEdge = pProfile.Profile
        ' The position from the caller's record is applied before the profile is drawn. It is the
        ' zeroed record when called from Create.
        Shapes.SetPosition((objBolt), tOrigin)

        pLine = pEdge.Components(CType(3, EyeShapeComponentTypes)).Add
        Dim dblRadius As Double, dblNominalDiameter As Double
        Dim dblPageLength As Double
        Dim NewSurface As Short
        ' A Standard body always uses the nominal diameter, so BodyDiameter only has an effect on
        ' other body types.
        If (lngBodyType = BoltBodyTypes.Standard) Then
            dblBodyDiameter = dblNominalSize
        End If

        dblRadius = dblBodyDiameter / 2
        dblRadius = InchesToPageUnits(dblRadius)
        dblPageLength = InchesToPageUnits(dblBoltLength)
        dblNominalDiameter = InchesToPageUnits(dblNominalSize)

        NewSurface = GetSurfaceFinishFromMaterialName(Material)

        'Draw specific shaft shape.  Diameter is already selected by the radio button.

        If dblThreadLength < dblPageLength Then
            ' The profile is a closed outline whose first coordinate is the radius and whose
            ' second runs along the bolt from 0 at the head to minus the length. An unthreaded
            ' shank of body radius runs down to threadLength minus length, then the outline steps
            ' to the nominal radius. For example, length 4 and thread 1.5 give a shank from 0 to
            ' -2.5 and thread from -2.5 to -4.
            pLine.SetStartPoint(0, 0)
            pLine.AddLineTo(dblRadius, 0)
            pLine.AddLineTo(dblRadius, dblThreadLength - dblPageLength)
            pLine.AddLineTo(dblNominalDiameter / 2, dblThreadLength - dblPageLength)
            ' Only non-Standard bodies keep a straight threaded section. A Standard body narrows
            ' toward the tip by THREAD_SURFACE_TAPER.
            If BodyType <> BoltBodyTypes.Standard Then
                pLine.AddLineTo(dblNominalDiameter / 2, -dblPageLength)
            Else
                pLine.AddLineTo((dblNominalDiameter / 2) * THREAD_SURFACE_TAPER, -dblPageLength) 'Slight angle to faciltate final assembly assignment
            End If
            pLine.AddLineTo(0, -dblPageLength)
            pLine.AddLineTo(0, 0)
        Else
            ' The thread covers the whole length, so the outline goes straight out to the nominal
            ' radius with no shank step.
            pLine.SetStartPoint(0, 0)
            pLine.AddLineTo(dblNominalDiameter / 2, 0)
            If BodyType <> BoltBodyTypes.Standard Then
                pLine.AddLineTo(dblNominalDiameter / 2, -dblPageLength)
            Else
                pLine.AddLineTo((dblNominalDiameter / 2) * THREAD_SURFACE_TAPER, -dblPageLength) 'Slight angle to faciltate final assembly assignment
            End If
            pLine.AddLineTo(0, -dblPageLength)
            pLine.AddLineTo(0, 0)
        End If
        Dim dblCylinderRadius As Double
        Dim RadiusSurfaceMargin As Double
        Dim LengthSurfaceMargin As Double

        ' These values become the point passed to SetSurfaceFinish: the nominal radius for the
        ' first two coordinates, and the middle of the threaded section for the third. With length
        ' 4 and thread 1.5 that is 1.5/2 - 4 = -3.25, halfway between -2.5 and -4.
        dblCylinderRadius = PageUnitsToCent(dblNominalDiameter / 2)
        RadiusSurfaceMargin = dblCylinderRadius
        LengthSurfaceMargin = PageUnitsToCent(dblThreadLength / 2 - dblPageLength)
        ' Utils.SetSurfaceFinish sets the material finish on the parent. The class's own
        ' SetSurfaceFinish on the next line applies the thread texture to objBolt.
        Utils.SetSurfaceFinish(objParent, NewSurface)
        SetSurfaceFinish(dblCylinderRadius, RadiusSurfaceMargin, LengthSurfaceMargin)
        objBolt.Update            'Regenerate the shape as the design layer might bring the rotation point
        ' The size box is reset after the regenerate so that it fits the finished body.
        objBolt.ResetSizeBox

    End Sub
    Private Sub CreateHead(objParent As Object, ByRef tPosition As typShapeOrientation)
        Dim dblFlatToFlat As Double 'Distance across the flats on the head
        Dim dblHeight As Double 'Head height
        Dim dblLength As Double 'Head length
        Dim dblHeadLength As Double
        Dim dblUpperHeight As Double
        Dim dblLowerHeight As Double
        Dim dblHeight2 As Double
        Dim dblFinLength As Double
        Dim dblDiameter As Double
        Dim Standards As New ICAOStandard.FastenerStandards


        ' The standards object is keyed by fastener class, nominal size, unit system and relative
        ' size. ObjectType must be set and SetDimensionsTable called before any GetDimension call.
        Standards.FastenerObject = ICAOStandard.FastenerClassIDs.BOLT
        Standards.NominalSize = dblNominalSize

        If Metric = False Then
            Standards.StandardType = FastenerStandards.StandardSystem.Inches
        Else
            Standards.StandardType = FastenerStandards.StandardSystem.Millimeters
        End If

        ' The heavy flag selects relative size 2 and the regular flag selects 1.
        Select Case blnHeavy
            Case False
                Standards.RelativeSize = 1
            Case True
                Standards.RelativeSize = 2
            Case Else
        End Select

        UIHelper.SetDisplayText(My.Resources.IDS_SB_CREATING_BOLT_HEAD)

        ' Each head type follows the same steps: choose its ObjectType, load the table, read
        ' dimensions by index, convert them from inches to page units, name the parent, then build
        ' the head. The dimension indexes used differ per type.
        Select Case lngHeadType
            Case HeadTypes.Hex
                Standards.ObjectType = 1
                Standards.SetDimensionsTable()

                dblFlatToFlat = Standards.GetDimension(1)
                dblHeight = Standards.GetDimension(2)

                dblFlatToFlat = InchesToPageUnits(dblFlatToFlat)
                dblHeight = InchesToPageUnits(dblHeight)

                ' The naming call gets the length and nominal size in inches, not the converted
                ' page values.
                SetNamingConvention(objParent, dblBoltLength, dblNominalSize, My.Resources.IDS_SN_BOLT_HEX, Metric)
                Heads.CreateHex(objParent, dblFlatToFlat, dblHeight, tPosition, False)
            Case HeadTypes.HexStruct
                Standards.ObjectType = 2
                Standards.SetDimensionsTable()

                dblFlatToFlat = Standards.GetDimension(1)
                dblHeight = Standards.GetDimension(2)

                dblFlatToFlat = InchesToPageUnits(dblFlatToFlat)
                dblHeight = InchesToPageUnits(dblHeight)
                SetNamingConvention(objParent, dblBoltLength, dblNominalSize, My.Resources.IDS_SN_BOLT_HEX_STRUCT, Metric)
                Heads.CreateHexStruct(objParent, dblFlatToFlat, dblHeight, tPosition)
            Case HeadTypes.Square
                Standards.ObjectType = 3
                Standards.SetDimensionsTable()

                dblFlatToFlat = Standards.GetDimension(1)
                dblHeight = Standards.GetDimension(2)

                dblFlatToFlat = InchesToPageUnits(dblFlatToFlat)
                dblHeight = InchesToPageUnits(dblHeight)
                SetNamingConvention(objParent, dblBoltLength, dblNominalSize, My.Resources.IDS_SN_BOLT_SQUARE, Metric)
                Heads.CreateSquare(objParent, dblFlatToFlat, dblHeight, tPosition)
            Case HeadTypes.THead
                Standards.ObjectType = 4
                Standards.SetDimensionsTable()

                dblUpperHeight = Standards.GetDimension(3)
                dblLowerHeight = Standards.GetDimension(4)
                dblHeight = Standards.GetDimension(5)
                dblLength = Standards.GetDimension(6)

                dblUpperHeight = InchesToPageUnits(dblUpperHeight)
                dblLowerHeight = InchesToPageUnits(dblLowerHeight)
                dblHeight = InchesToPageUnits(dblHeight)
                dblLength = InchesToPageUnits(dblLength)
                SetNamingConvention(objParent, dblBoltLength, dblNominalSize, My.Resources.IDS_SN_BOLT_THEAD, Metric)
                Heads.CreateTHead(objParent, dblUpperHeight, dblLowerHeight, dblHeight, dblLength, tPosition)
            Case HeadTypes.Round
                Standards.ObjectType = 5
                Standards.SetDimensionsTable()

                dblHeadLength = Standards.GetDimension(7)
                dblHeight = Standards.GetDimension(8)

                dblHeadLength = InchesToPageUnits(dblHeadLength)
                dblHeight = InchesToPageUnits(dblHeight)
                SetNamingConvention(objParent, dblBoltLength, dblNominalSize, My.Resources.IDS_SN_BOLT_ROUND, Metric)
                Heads.CreateRound(objParent, dblHeadLength, dblHeight, tPosition)
            Case HeadTypes.RoundSquare
                Standards.ObjectType = 6
                Standards.SetDimensionsTable()

                dblHeadLength = Standards.GetDimension(7)
                dblHeight = Standards.GetDimension(8)
                dblLength = Standards.GetDimension(10)
                dblDiameter = Standards.GetDimension(11)

                dblHeadLength = InchesToPageUnits(dblHeadLength)
                dblHeight = InchesToPageUnits(dblHeight)
                dblLength = InchesToPageUnits(dblLength)
                dblDiameter = InchesToPageUnits(dblDiameter)
                ' Round-square, countersunk and round-fin heads use the body diameter as their
                ' across-flats value. This relies on CreateBody having run first, which sets it to
                ' the nominal size for a Standard body.
                dblFlatToFlat = InchesToPageUnits(dblBodyDiameter)
                SetNamingConvention(objParent, dblBoltLength, dblNominalSize, My.Resources.IDS_SN_BOLT_ROUND_SQUARE, Metric)
                Heads.CreateRoundSquare(objParent, dblHeight, dblHeadLength, dblLength, dblDiameter, dblFlatToFlat, tPosition)
            Case HeadTypes.Countersunk
                Standards.ObjectType = 7
                Standards.SetDimensionsTable()

                dblHeight = Standards.GetDimension(2)

                Dim CountersunkAngle As Double
                ' The angle is passed to the head builder as returned, without conversion to page
                ' units.
                CountersunkAngle = GetCountersunkAngle(Metric)
                dblHeight = InchesToPageUnits(dblHeight)
                dblFlatToFlat = InchesToPageUnits(dblBodyDiameter)
                SetNamingConvention(objParent, dblBoltLength, dblNominalSize, My.Resources.IDS_SN_BOLT_COUNTERSUNK, Metric)
                Heads.CreateCountersunk(objParent, dblHeight, dblFlatToFlat, CountersunkAngle, tPosition)
            Case HeadTypes.RoundFin
                Standards.ObjectType = 8
                Standards.SetDimensionsTable()

                dblHeadLength = Standards.GetDimension(7)
                dblHeight = Standards.GetDimension(2)
                dblHeight2 = Standards.GetDimension(12)
                dblLowerHeight = Standards.GetDimension(13)
                dblFinLength = Standards.GetDimension(14)

                dblHeadLength = InchesToPageUnits(dblHeadLength)
                dblHeight = InchesToPageUnits(dblHeight)
                dblHeight2 = InchesToPageUnits(dblHeight2)
                dblLowerHeight = InchesToPageUnits(dblLowerHeight)
                dblFinLength = InchesToPageUnits(dblFinLength)
                dblFlatToFlat = InchesToPageUnits(dblBodyDiameter)
                SetNamingConvention(objParent, dblBoltLength, dblNominalSize, My.Resources.IDS_SN_BOLT_ROUND_FIN, Metric)
                Heads.CreateFinBolt(objParent, dblHeight, dblHeadLength, dblHeight2, dblFinLength, dblLowerHeight, dblFlatToFlat, tPosition)
            Case Else
                ' An unknown head type only shows a message. No head is drawn and no name is set,
                ' but CreateInPart still goes on to store the bolt data.
                MessageBox.Show(My.Resources.IDS_MB_UNIMPLEMENTED_FUNCTIONALITY, My.Resources.IDS_MB_UNIMPLEMENTED_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select

        Standards = Nothing
    End Sub
    ''' <summary>
    ''' The three arguments are a point on the threaded surface where the texture is anchored.
    ''' Nothing happens when no thread texture is available.
    ''' </summary>
    Private Sub SetSurfaceFinish(ByVal dblXPoint As Double, ByVal dblYPoint As Double, ByVal dblZPoint As Double)

        Dim pImagePoint As Object
        Dim pImages As Object
        Dim dNormaldirX As Double, dNormaldirY As Double, dNormaldirZ As Double
        Dim dPointX As Double, dPointY As Double, dPointZ As Double

        If IsThreadTextureThere() Then

            ' Reuses the first existing component of this kind, or adds one, as CreateBody does
            ' for the profile.
            If objBolt.Components(CType(27, EyeShapeComponentTypes)).Count = 0 Then
                pImagePoint = objBolt.Components(CType(27, EyeShapeComponentTypes)).Add()
            Else
                pImagePoint = objBolt.Components(CType(27, EyeShapeComponentTypes)).Item(1)
            End If

            ' GetNormal fills the six variables by reference. The point values are later passed to
            ' SetUpDirection to orient the texture.
            objBolt.GetNormal(dPointX, dPointY, dPointZ, dNormaldirX, dNormaldirY, dNormaldirZ)
            objBolt.Update()


            ' Errors are suppressed only around the texture call. A failure leaves Err.Number
            ' non-zero, which skips the texture settings, and On Error GoTo 0 then restores normal
            ' error handling.
            On Error Resume Next
            pImages = pImagePoint.SurfaceFinish(dblXPoint, dblYPoint, dblZPoint, 1, 1, 0)

            If Err.Number = 0 Then
                pImages.TextureFile = GetThreadPath() & "\" & FILE_THREAD_TEXTURE
                pImages.ProjectionType(1) = CType(3, EyeTextureProjectionTypes)
                pImages.VerticalRatio(1) = 1
                pImages.HorizontalRatio(1) = 1
                ' The width is the circumference pi times the diameter, so the texture wraps once
                ' around the bolt. At 0.25 inch this is about 0.785 inch before conversion.
                pImages.ProjectionWidth(1) = PI * InchesToPageUnits(dblNominalSize)
                ' The height is 6.25 times the pitch 1/TPI. At 18 TPI that is about 0.347 inch
                ' before conversion.
                pImages.ProjectionHeight(1) = InchesToPageUnits(6.25 / dblThreadsPerInch)
                pImages.SetUpDirection(1, dPointX, dPointY, dPointZ)
                pImages.Flip(1) = True
            End If
            On Error GoTo 0

        End If

    End Sub
    ''' <summary>
    ''' Returns the new assembly when a nut or washer is requested, otherwise the caller's parent.
    ''' It also sets blnAssemblyCreated, which Create reads afterwards.
    ''' </summary>
    Private Function CreateParent(ByVal objParent As Object) As Object

        Dim cls As New ICAOCommon.SceneUtils
        Dim objTop As Object

        If lngNut <> NutTypes.NoNut Or lngWasher <> WasherTypes.NoWasher Then
            objTop = cls.GetShapeHistory(objParent).Shapes(CType(1, EyeShapeTypes)).Add


            objTop.Name = My.Resources.IDS_SN_BOLT_ASSEMBLY
            ' The assembly takes the requested position, and the record is then zeroed so that
            ' everything built inside it sits at its origin.
            SetPosition(objTop, tBoltPosition)

            ResetPositionInfo()

            blnAssemblyCreated = True
        Else
            objTop = objParent
            blnAssemblyCreated = False
        End If

        CreateParent = objTop

    End Function
    ''' <summary>
    ''' Copies the public position fields into tBoltPosition, the record read by SetPosition,
    ''' CreateBody and CreateHead.
    ''' </summary>
    Private Sub SetPositionInfo()
        tBoltPosition.dblXPos = PosX
        tBoltPosition.dblYPos = PosY
        tBoltPosition.dblZpos = PosZ
        tBoltPosition.dblXRot = RotX
        tBoltPosition.dblYRot = RotY
        tBoltPosition.dblZRot = RotZ
        tBoltPosition.dblRotAngle = RotAngle
    End Sub
    ''' <summary>
    ''' Zeroing the record places the next shape at the origin of whatever parent it is added to.
    ''' </summary>
    Private Sub ResetPositionInfo()

        tBoltPosition.dblXPos = 0.0#
        tBoltPosition.dblYPos = 0.0#
        tBoltPosition.dblZpos = 0.0#
        tBoltPosition.dblXRot = 0.0#
        tBoltPosition.dblYRot = 0.0#
        tBoltPosition.dblZRot = 0.0#
        tBoltPosition.dblRotAngle = 0.0#

    End Sub
    Public Sub DblClick(ByRef CShape As Object, ByRef X As Integer, ByRef Y As Integer)

        'This is called when the application detects a double click on this object


        'Initialize some variables used by the program
        Initialize.IncrementGlobalObjectCount()
        ' objApp and objPage are taken from the clicked shape before the edit runs, since
        ' page-unit conversions read objPage.
        objApp = CShape.Application
        objPage = CShape.Page
        ' Resets Diameter to 0 before the edit starts.
        Diameter = 0

        Edit.DispatchEditProcess(FASTENER_BOLT, CShape)

        Initialize.DecrementGlobalObjectCount()
        ' After the edit, the bolt reference is dropped and the shared objects are cleaned up, so
        ' this instance no longer points at a shape.
        objBolt = Nothing
        CleanupObjects()

    End Sub
    Public Sub SaveBoltData(pShape As Object, bAssembly As Boolean)
        SetBoltData(pShape, bAssembly)
    End Sub
    ''' <summary>
    ''' Writes one data set per shape, reusing an existing one. Numeric values go to Variable(1, n)
    ''' and strings to Variable(2, n). Slot 0 holds the version, slots 1 to 8 the types and sizes,
    ''' slot 9 the heavy flag as 0/1, slot 10 the metric flag as 1/2, slot 12 the material, slot 13
    ''' the transfer flags, slot 14 the callout and slot 15 the override length. GetBoltData reads
    ''' the same slots, so a change here must be matched there.
    ''' </summary>
    Private Sub SetBoltData(ByVal objShape As Object, ByVal blnParent As Boolean)

        Dim pSet As Object

        If objShape.Components(CType(34, EyeShapeComponentTypes)).Count = 0 Then
            pSet = objShape.Components(CType(34, EyeShapeComponentTypes)).Add
        Else
            pSet = objShape.Components(CType(34, EyeShapeComponentTypes)).Item(1)
        End If

        ' The assembly and the part carry different version constants. GetBoltData accepts either.
        If blnParent Then
            pSet.Variable(1, 0S).Value = VERSION_BOLT_PARENT_CURRENT
        Else
            pSet.Variable(1, 0S).Value = VERSION_BOLT_CURRENT
        End If

        pSet.Variable(1, 1S).Value = lngHeadType
        pSet.Variable(1, 2S).Value = lngBodyType
        pSet.Variable(1, 3S).Value = lngNut
        pSet.Variable(1, 4S).Value = lngWasher
        pSet.Variable(1, 5S).Value = dblBodyDiameter
        pSet.Variable(1, 6S).Value = dblNominalSize
        pSet.Variable(1, 7S).Value = dblBoltLength
        pSet.Variable(1, 8S).Value = dblThreadsPerInch
        pSet.Variable(2, 12S).Value = strMaterialName

        Select Case blnHeavy
            Case False
                pSet.Variable(1, 9S).Value = 0
            Case True
                pSet.Variable(1, 9S).Value = 1
            Case Else
        End Select

        Select Case Metric
            Case False
                pSet.Variable(1, 10S).Value = 1S
            Case True
                pSet.Variable(1, 10S).Value = 2S
            Case Else
        End Select

        pSet.Variable(1, 13S).Value = m_lDwgTransferFlags
        pSet.Variable(2, 14S).Value = m_szThreadDesignation
        pSet.Variable(1, 15S).Value = dblOverrideThreadLength

    End Sub
    ''' <summary>
    ''' Returns False, leaving the fields untouched, when the shape has no data set or its version
    ''' fails the check below. Otherwise it loads the stored settings and the shape's position.
    ''' </summary>
    Public Function GetBoltData(ByVal objShape As Object) As Boolean
        Dim objPosition As Object
        Dim pSet As Object
        Dim blnReturn As Boolean
        Dim lngVersion As Integer

        blnReturn = True
        lngVersion = 0

        If objShape.Components(CType(34, EyeShapeComponentTypes)).Count <> 0 Then
            pSet = objShape.Components(CType(34, EyeShapeComponentTypes)).Item(1)

            lngVersion = pSet.Variable(1, 0S).Value

            If lngVersion >= VERSION_BOLT_ORIGINAL Or lngVersion >= VERSION_BOLT_PARENT_ORIGINAL Then
                ' objBolt now points at the shape that was read, so later unit conversions and
                ' Delete act on it.
                objBolt = objShape
                lngHeadType = pSet.Variable(1, 1S).Value
                lngBodyType = pSet.Variable(1, 2S).Value
                lngWasher = pSet.Variable(1, 4S).Value
                lngNut = pSet.Variable(1, 3S).Value
                dblBodyDiameter = pSet.Variable(1, 5S).Value
                dblNominalSize = pSet.Variable(1, 6S).Value
                dblBoltLength = pSet.Variable(1, 7S).Value
                dblThreadsPerInch = pSet.Variable(1, 8S).Value
                strMaterialName = pSet.Variable(2, 12S).Value

                ' A stored value other than 0 or 1 leaves the current heavy setting unchanged. The
                ' metric check below does the same for values other than 1 or 2.
                Select Case pSet.Variable(1, 9S).Value
                    Case 0
                        blnHeavy = False
                    Case 1
                        blnHeavy = True
                    Case Else
                End Select

                Select Case pSet.Variable(1, 10S).Value
                    Case 2S
                        Metric = True
                    Case 1S
                        Metric = False
                    Case Else
                End Select

                'Get body position
                objPosition = objBolt.Components(CType(4, EyeShapeComponentTypes)).Item(1)

                ' Position variables 1 to 7 are copied into the public Pos/Rot fields.
                ' SetPositionInfo then loads them into the record, so a rebuild that uses the
                ' position puts the bolt back where it was.
                PosX = objPosition.Variable(CType(1, EyePositionAndAnchorComponentVariables)).Value
                PosY = objPosition.Variable(CType(2, EyePositionAndAnchorComponentVariables)).Value
                PosZ = objPosition.Variable(CType(3, EyePositionAndAnchorComponentVariables)).Value
                RotX = objPosition.Variable(CType(4, EyePositionAndAnchorComponentVariables)).Value
                RotY = objPosition.Variable(CType(5, EyePositionAndAnchorComponentVariables)).Value
                RotZ = objPosition.Variable(CType(6, EyePositionAndAnchorComponentVariables)).Value
                RotAngle = objPosition.Variable(CType(7, EyePositionAndAnchorComponentVariables)).Value

                SetPositionInfo()
            Else
                blnReturn = False
            End If

            ' Shapes saved before the cosmetic-thread version that have a Standard body are
            ' switched to Shoulder. CreateBody then draws them with a straight threaded section
            ' and the stored body diameter, instead of the tapered tip.
            If blnReturn And lngVersion < VERSION_BOLT_COSMETIC_THREAD Then
                If BodyType = BoltBodyTypes.Standard Then
                    BodyType = BoltBodyTypes.Shoulder
                End If
            End If

            ' Each later field is read only when the saved version is new enough to contain it.
            ' For older shapes the field keeps its current value.
            If blnReturn And lngVersion >= VERSION_BOLT_TRANSFER_BITS Then
                m_lDwgTransferFlags = pSet.Variable(1, 13S).Value
            End If

            If blnReturn And lngVersion >= VERSION_BOLT_CALLOUT Then
                m_szThreadDesignation = pSet.Variable(2, 14S).Value
            End If

            If blnReturn And lngVersion >= VERSION_BOLT_THREAD_LENGTH Then
                dblOverrideThreadLength = pSet.Variable(1, 15S).Value
            End If
        Else
            blnReturn = False
        End If

        GetBoltData = blnReturn

    End Function
    ''' <summary>
    ''' Converts inches to system page units on the page of ICBolt. ICBolt must already be set,
    ''' which IC2DProjectedThreads_Initialize does through GetBoltData.
    ''' </summary>
    Private Function GetValueInSystemUnits(Value As Double) As Double
        Dim cls As New ICAOCommon.UnitUtils

        GetValueInSystemUnits = cls.ConvertUnits(ICBolt.Page, Value, ICINCHES, ICSYSTEMPAGEUNITS)
    End Function
    Public Overrides ReadOnly Property IC2DProjectedThreads_HoleInformationFlags As Integer
        Get
            ' A bolt reports no hole information flags.
            Return 0
        End Get
    End Property
    Public Overrides ReadOnly Property IC2DProjectedThreads_ProjectionFlags As Integer
        Get
            ' The stored transfer flags are mapped rather than returned as they are.
            Return MapProjectionFlags(m_lDwgTransferFlags)
        End Get
    End Property
    Public Overrides ReadOnly Property IC2DProjectedThreads_Callout As String
        Get
            Return m_szThreadDesignation
        End Get
    End Property
    Public Overrides Function IC2DProjectedThreads_GetHoleInformation(bWantAnglesInDegrees As Boolean,
                                                                      ByRef bHoleDepthIsFinite As Boolean,
                                                                      ByRef dHoleDepth As Double,
                                                                      ByRef dCounterboreDepth As Double,
                                                                      ByRef dCounterboreDiameter As Double,
                                                                      ByRef dCountersinkDiameter As Double,
                                                                      ByRef dCountersinkAngle As Double,
                                                                      ByRef dBottomAngle As Double) As Boolean
        ' Returns False because a bolt has no hole data. The ByRef outputs are left untouched.
        Return False
    End Function
    Public Overrides Function IC2DProjectedThreads_GetProjectedThreadInformation(ByRef Shape As Object,
    ByRef InnerDiameter As Double,
    ByRef OuterDiameter As Double,
    ByRef TaperAngle As Double,
    ByRef ThreadLength As Double,
    ByRef OffsetDistance As Double,
    ByRef VecX As Double,
    ByRef VecY As Double,
    ByRef vecZ As Double,
    ByRef IsHole As Boolean,
    ByRef TaperProjection As Boolean) As Boolean

        ' Runs each step only while every earlier one has succeeded. Initialize runs first because
        ' the later steps read the settings it loads. On the first failure, the remaining outputs
        ' are left as the caller passed them.
        Dim res As Boolean

        res = True

        If res Then res = IC2DProjectedThreads_Initialize(Shape)
        If res Then res = IC2DProjectedThreads_GetDiameters(InnerDiameter, OuterDiameter)
        If res Then res = IC2DProjectedThreads_GetTaperFromMajorDiameter(TaperAngle)
        If res Then res = IC2DProjectedThreads_GetPositionInformation(ThreadLength, OffsetDistance)
        If res Then res = IC2DProjectedThreads_GetThreadDirection(VecX, VecY, vecZ)
        If res Then res = IC2DProjectedThreads_GetIsHole(IsHole)
        If res Then res = IC2DProjectedThreads_GetTaperProjection(TaperProjection)

        Return res

    End Function
    Public Overrides Function IC2DProjectedThreads_GetIsHole(ByRef IsHole As Boolean) As Boolean
        ' A bolt is an outer thread, never a hole.
        IsHole = False
        Return True
    End Function
    Public Overrides Function IC2DProjectedThreads_GetDiameters(ByRef InnerDiameter As Double, ByRef OuterDiameter As Double) As Boolean

        ' The outer diameter is the nominal size and the inner is the nominal size minus one
        ' pitch. For 0.25 inch at 18 TPI: 0.25 - 0.0556 = 0.1944 inch, before conversion to system
        ' units.
        OuterDiameter = GetValueInSystemUnits(NominalSize)
        InnerDiameter = GetValueInSystemUnits(NominalSize - ThreadHeight)

        Return True

    End Function
    Public Overrides Function IC2DProjectedThreads_GetPositionInformation(ByRef Length As Double, ByRef OffsetDistance As Double) As Boolean

        Dim dblThreadLength As Double
        Dim dblOffset As Double

        dblThreadLength = GetThreadLength(NominalSize, Me.Length, Metric)
        ' An override thread length replaces the standard one, as it does in CreateBody.
        If dblOverrideThreadLength > 0.000001 Then dblThreadLength = dblOverrideThreadLength
        ' The offset is the unthreaded length measured from the head. For example, length 4 with
        ' thread 1.5 gives 2.5.
        dblOffset = Me.Length - dblThreadLength
        ' The bracketed [Length] is the ByRef parameter. Me.Length above is the bolt-length
        ' property.
        [Length] = GetValueInSystemUnits(dblThreadLength)
        OffsetDistance = GetValueInSystemUnits(dblOffset)

        Return True

    End Function
    Public Overrides Function IC2DProjectedThreads_GetTaperFromMajorDiameter(ByRef angle As Double) As Boolean

        ' No taper angle is reported from the major diameter.
        angle = 0
        Return True

    End Function
    ''' <summary>
    ''' A taper is projected only for a standard body that is longer than its thread length (the
    ''' override thread length when one is set, as in CreateBody).
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetTaperProjection(ByRef TaperProjection As Boolean) As Boolean
        Dim dblThreadLength As Double

        dblThreadLength = GetThreadLength(NominalSize, Me.Length, Metric)
        If dblOverrideThreadLength > 0.000001 Then dblThreadLength = dblOverrideThreadLength
        ' When the lengths are equal, no taper is reported. This matches CreateBody's strict
        ' less-than test, which then draws the full-length thread branch.
        If BoltBodyTypes.Standard = lngBodyType Then
            If Me.Length > dblThreadLength Then
                TaperProjection = True
            Else
                TaperProjection = False
            End If
        Else
            TaperProjection = False
        End If

        Return True

    End Function
    Public Overrides Function IC2DProjectedThreads_GetThreadDirection(ByRef VecX As Double, ByRef VecY As Double, ByRef vecZ As Double) As Boolean
        ' The thread direction points from the head toward the tip, consistent with the nut being
        ' placed at minus the length on Z.
        VecX = 0
        VecY = 0
        vecZ = -1

        Return True
    End Function
    Public Overrides Function IC2DProjectedThreads_Initialize(ByRef Shape As Object) As Boolean

        Dim res As Boolean

        res = True

        ' A missing shape fails, and so does a shape of type 1. Type 1 is the shape type
        ' CreateParent uses for the assembly, so GetBoltData only reads data from other shapes.
        If Not (Shape Is Nothing) Then
            If Shape.Type <> CType(1, EyeShapeTypes) Then
                res = GetBoltData(Shape)
            Else
                res = False
            End If
        Else
            res = False
        End If

        Return res

    End Function
End Class
