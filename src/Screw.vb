' Models a parametric screw as a shape in the CAD scene and reports its thread geometry for 2D
' thread projection. Create adds an assembly shape under a parent, positions it and hands it to
' CreateInPart. CreateInPart builds the spun body profile, then the head from fastener-standard
' dimension tables, then a recess cut into the head's top face, and finally stores every parameter
' as user-defined data on the shape. GetScrewData reads that data back and upgrades older records,
' and the IC2DProjectedThreads overrides rely on it to report diameters, lengths and direction.
' Sizes are held in inches and converted to page units only as geometry is built, and objScrew is
' the shared handle that saving, deleting and unit conversion all depend on.
Imports ICAOCommon
Imports ICAOCommon.AppUtils
Imports ICAOCommon.Early
Imports ICAOCommon.SceneUtils
Imports ICAOCommon.UnitUtils
Imports ICAOStandard
Imports ICAOStandard.FastenerStandards
Imports System.Runtime.InteropServices

Imports ZenraRa.Fastener
Imports IronCADCOMInterop

Imports ZenraRa.Globals
Imports ZenraRa.Initialize

''' <summary>
''' The Screw class NOTES
''' </summary>
<Guid("3E10C769-F515-4BF9-9D6A-DAA8FA5EB7AA")> _
<ClassInterface(ClassInterfaceType.None)> _
<ProgId("ZenraRa.Screw")>
Public Class Screw
    Inherits ICAOCommon.IC2DProjectedThreads

    ''' <summary>
    ''' Defaults describe a quarter-inch, 18 threads-per-inch, 4-inch imperial screw with a standard
    ''' body, hex head, slot recess, flat point and stainless material, with no thread-length
    ''' override and no drawing transfer flags.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        dblNominalSize = 0.25
        dblThreadsPerInch = 18
        dblScrewLength = 4
        dblOverrideThreadLength = 0

        lngBodyType = ScrewBodyTypes.Standard
        lngHeadType = HeadTypes.Hex
        lngRecessType = CrossRecesses.Slot
        lngPointType = PointTypes.Flat
        strMaterialName = My.Resources.IDS_DG_CBO_MATERIAL_STAINLESS_STEEL
        Metric = False
        m_lDwgTransferFlags = 0
    End Sub

    ''' <summary>
    ''' Free-text thread designation that SetScrewData saves, GetScrewData restores for new enough
    ''' records, and the projected-thread callout returns unchanged.
    ''' </summary>
    Public Property ThreadCallout() As String
        Get
            Return m_szThreadDesignation
        End Get
        Set(ByVal Value As String)
            m_szThreadDesignation = Value
        End Set
    End Property
    ''' <summary>
    ''' Raw bit flags that are saved with the screw and passed through MapProjectionFlags when the
    ''' projection flags are requested.
    ''' </summary>
    Public Property TransferToDrawingFlags() As Integer
        Get
            Return m_lDwgTransferFlags
        End Get
        Set(ByVal Value As Integer)
            m_lDwgTransferFlags = Value
        End Set
    End Property
    '
    ' Structure
    '
    Private Structure typXRecessData
        ''' <summary>
        ''' Hand-off from CreateHead to CreateCrossRecess: where the recess sits (the head's top
        ''' face), the head diameter the recess is scaled from, and the slot width and depth, all in
        ''' page units.
        ''' </summary>
        Dim tPosition As typShapeOrientation
        Dim dblHeadDiameter As Double
        Dim dblSlotWidth As Double
        Dim dblSlotDepth As Double
    End Structure
    '
    ' Property Declarations
    '
    Private dblNominalSize As Double
    ''' <summary>
    ''' For a standard body CreateBody overwrites this with the nominal size, so a value set through
    ''' BodyDiameter only survives for other body types; countersunk and oval heads read it after
    ''' that overwrite.
    ''' </summary>
    Private dblBodyDiameter As Double
    Private dblThreadsPerInch As Double
    Private dblScrewLength As Double
    ''' <summary>
    ''' Computed inside CreateBody, first in inches and then converted, so after a build it holds
    ''' page units, not inches.
    ''' </summary>
    Private dblThreadLength As Double
    Private lngHeadType As Integer
    Private lngBodyType As Integer
    Private lngRecessType As Integer
    Private lngPointType As Integer
    ''' <summary>
    ''' Handle of the shape that represents the screw; CreateInPart and GetScrewData set it, and
    ''' SetScrewData, Delete and GetValueInSystemUnits all require it to be set first.
    ''' </summary>
    Private objScrew As Object
    ''' <summary>
    ''' Working placement filled from the public Pos and Rot fields by SetPositionInfo or zeroed by
    ''' ResetPositionInfo, then passed to every body and head builder.
    ''' </summary>
    Private tScrewPosition As Globals.typShapeOrientation
    Private strMaterialName As String
    Private m_lDwgTransferFlags As Integer
    ' II-4240 Support threading designation override
    Private m_szThreadDesignation As String
    ''' <summary>
    ''' Any value not above 0.000001 counts as no override, both in CreateBody and in the
    ''' projected-thread length.
    ''' </summary>
    Private dblOverrideThreadLength As Double    ' User assignable thread length
    '
    ' Public Property LaMe Variable Declarations
    '
    Public PosX As Double
    ''' <summary>
    ''' Placement inputs that SetPositionInfo copies into tScrewPosition; GetScrewData refreshes
    ''' them from the shape's local coordinate component.
    ''' </summary>
    Public PosY As Double
    Public PosZ As Double
    Public RotX As Double
    Public RotY As Double
    Public RotZ As Double
    Public RotAngle As Double
    Public Metric As Boolean
    '
    ' Properties
    '

    ' issue 1103 June 2009
    Public Property Material() As String
        Get
            ' Read by CreateBody to choose the surface finish and saved in the string block of the
            ' user data.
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
            Length = dblScrewLength
        End Get
        Set(ByVal Value As Double)
            dblScrewLength = Value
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
    Public Property BodyType() As ScrewBodyTypes
        Get
            BodyType = lngBodyType
        End Get
        Set(ByVal Value As ScrewBodyTypes)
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
    Public Property ICScrew() As Object
        Get
            ICScrew = objScrew
        End Get
        Set(ByVal Value As Object)
            objScrew = Value
        End Set
    End Property
    Public Property Point() As PointTypes
        Get
            Point = lngPointType
        End Get
        Set(ByVal Value As PointTypes)
            lngPointType = Value
        End Set
    End Property
    Public Property CrossRecess() As CrossRecesses
        Get
            CrossRecess = lngRecessType
        End Get
        Set(ByVal Value As CrossRecesses)
            lngRecessType = Value
        End Set
    End Property
    ''' <summary>
    ''' Derived from the screw fastener id each time it is read; CreateInPart passes it to
    ''' SetBehavior.
    ''' </summary>
    Public ReadOnly Property ClassID() As String
        Get
            ClassID = GetClassID(FASTENER_SCREW)
        End Get
    End Property
    '
    ' Convenience properties
    '
    Public ReadOnly Property ThreadHeight() As Double
        Get
            ' Thread pitch in inches, e.g. 18 threads per inch gives 1 / 18 = 0.0556; a zero
            ' ThreadsPerInch yields an infinite double rather than an exception.
            ThreadHeight = 1 / dblThreadsPerInch
        End Get
    End Property
    '
    ' Public Methods
    '


    Public Sub CreateInPart(ByVal pPart As Object, ByVal bUsePosition As Boolean)
        ' Builds every part of the screw inside pPart, which must already exist. When bUsePosition
        ' is False the children get zero offsets and rotation. The recess data returned by
        ' CreateHead carries the head's top position and sizes to CreateCrossRecess, so the head
        ' must be built before the recess.
        Dim tXRecessData As typXRecessData
        '
        ' Set position info
        '
        If bUsePosition = True Then
            SetPositionInfo()
        Else
            ' Create relies on this branch: it has already placed the reference part with the
            ' user's position.
            ResetPositionInfo()
        End If
        '
        ' Save screw object
        '
        objScrew = pPart
        '
        ' Create screw parts
        '
        CreateBody(pPart, tScrewPosition)
        ' Comes after CreateBody because the countersunk and oval heads read dblBodyDiameter,
        ' which CreateBody sets for standard bodies.
        tXRecessData = CreateHead(pPart, tScrewPosition)
        ' Thumb and wing heads leave the recess data at its default, so no recess is cut for them.
        If (lngHeadType <> HeadTypes.Thumb) And (lngHeadType <> HeadTypes.Wing) Then
            CreateCrossRecess(pPart, tXRecessData)
        End If
        '
        ' Save screw data
        '
        SetScrewData()
        '
        ' Set part behavior
        '
        SetBehavior(pPart, ClassID)
    End Sub
    ''' <summary>
    ''' Adds a new assembly shape under objParent, names it, places it from the public position
    ''' fields and builds the screw inside it, returning the assembly.
    ''' </summary>
    Public Function Create(ByVal objParent As Object) As Object

        ' A fresh SceneUtils instance is created here and used only to reach the parent's shape
        ' history.
        Dim Utils As New SceneUtils
        Dim ReferencePart As Object
        '
        ' Store page
        '
        objPage = objParent.Page
        '
        ' Build screw assembly
        '
        ReferencePart = Utils.GetShapeHistory(objParent).Shapes(CType(3, EyeShapeTypes)).Add
        '
        ' Name screw
        '
        ReferencePart.Name = My.Resources.IDS_SN_SCREW
        '
        ' Store position info
        '
        SetPositionInfo()
        '
        ' Set screw shape position
        '
        Call Shapes.SetPosition(ReferencePart, tScrewPosition)
        '
        ' Create screw parts and save data
        '
        Call CreateInPart(ReferencePart, False)

        ' The returned shape is also stored in objScrew by CreateInPart.
        Create = ReferencePart
    End Function


    '
    ' Private Methods
    '
    Private Sub DoCosmeticThreadAdjustment(ByVal pPathSC As Object, ByVal X As Double, ByVal Y As Double)
        ' A standard body draws its threaded surface at the nominal radius scaled by
        ' THREAD_SURFACE_TAPER, which matches the taper projection reported for standard bodies;
        ' other body types draw the line at X unchanged.
        If (BodyType <> ScrewBodyTypes.Standard) Then
            pPathSC.AddLineTo(X, Y)
        Else
            pPathSC.AddLineTo(X * THREAD_SURFACE_TAPER, Y)
        End If
    End Sub

    ''' <summary>
    ''' Builds the body as one profile that starts on the axis at the head face (y = 0) and runs
    ''' outward, down to the tip at y = -Length and back along the axis, then spins it. Along the
    ''' way it fixes the thread length and, for a standard body, the body diameter. Last, it applies
    ''' the material finish and a thread texture picked at points on the threaded and pointed
    ''' surfaces.
    ''' </summary>
    Private Sub CreateBody(ByVal objParent As Object, ByRef tPosition As typShapeOrientation)
        Dim dblBodyLocalRadius As Double
        Dim dblScrewLengthIn As Double
        Dim dblNominalSizeIn As Double
        Dim dblPointLength As Double
        Dim dblPointRadius As Double
        Dim Part As Object
        Dim lhsp_Profile As Object
        Dim CE As Object

        Dim dblApexAngle As Double          ' Use in case s (self tapping)
        Dim dblConeHeight As Double         ' Use in case c (Cone)
        Dim dblChamferLength As Double      ' Use in case chamfered
        Dim dblChamferLengthIn As Double    ' Use in case chamfered
        Dim dblRadius As Double
        Dim dblDrillLength As Double        ' Use in case s (self tapping)
        Dim dblCentroidOffset As Double     ' Use in case r (round)
        Dim dblEllipticalRatio As Double    ' Use in case r (round)
        Dim dblThreadFinishLength As Double
        Dim SurfaceFinish As Short


        ' Status-bar text only; it has no effect on the geometry.
        UIHelper.SetDisplayText(My.Resources.IDS_SB_CREATING_SCREW_BODY)

        '
        ' Determine thread length
        '
        ' News 7 Mar 1997
        '
        ' Add support for overridden thread lengths
        '
        ' Note: By default dblOverrideThreadLength is set to 0 so unless user has assigned a
        '       value
        '
        If dblOverrideThreadLength > 0.000001 Then
            ' The threshold test means 0 or a negative override falls back to GetThreadLength,
            ' which works from the nominal size, length and unit system, while an override such as
            ' 1.5 is used directly.
            dblThreadLength = dblOverrideThreadLength
        Else
            dblThreadLength = GetThreadLength(dblNominalSize, dblScrewLength, Metric)
        End If
        '
        ' Convert length to page units
        '
        dblThreadLength = InchesToPageUnits(dblThreadLength)
        '
        ' Convert size and length to page units
        '
        dblScrewLengthIn = InchesToPageUnits(dblScrewLength)
        ' From here on the thread length, screw length and nominal size are all in page units, and
        ' the profile coordinates below use them.
        dblNominalSizeIn = InchesToPageUnits(dblNominalSize)
        '
        ' Create screw body wire
        '
        Part = Shapes.Spin(objParent)
        ' The body is a spun shape created inside the screw assembly passed in as objParent.
        Part.Name = My.Resources.IDS_SN_SCREW_BODY
        '
        ' Add component
        '
        If Part.Components(EyeShapeComponentProfileSet).Count = 0 Then
            ' Reuses the first profile-set component when one already exists and adds one only
            ' when there is none, so the profile below is drawn into a single component.
            CE = Part.Components(EyeShapeComponentProfileSet).Add
        Else
            CE = Part.Components(EyeShapeComponentProfileSet).Item(1)
        End If
        '
        ' Initialize screw profile
        '
        lhsp_Profile = CE.Profile

        '
        ' Set screw body position
        '
        Shapes.SetPosition(Part, tPosition)
        '
        ' Create wire
        '
        Dim profileArcs As Object
        ' All profile segments below are appended to this one hot-spot arc component, in drawing
        ' order.
        profileArcs = lhsp_Profile.Components(EyeProfileCompHotSpotArc).Add

        ' Measured in inches and used only by the chamfered point, e.g. 18 threads per inch gives
        ' 0.0556 / 2 = 0.0278.
        dblPointLength = ThreadHeight / 2
        ' A standard body ties the body diameter to the nominal size, overwriting any BodyDiameter set
        ' by the caller.
        If (ScrewBodyTypes.Standard = lngBodyType) Then
            dblBodyDiameter = dblNominalSize
        End If
        ' Halved because the profile is drawn from the axis outward, so every x coordinate is a
        ' radius.
        dblBodyLocalRadius = dblBodyDiameter / 2

        dblBodyLocalRadius = InchesToPageUnits(dblBodyLocalRadius)

        ' Only the material name is needed here; the finish code is applied to the whole assembly
        ' near the end of this method.
        SurfaceFinish = GetSurfaceFinishFromMaterialName(Material)

        ' The profile runs from the head at y = 0 down to the tip at -Length. A thread shorter
        ' than the screw leaves an unthreaded shank at the body radius, down to y = ThreadLength -
        ' Length. When the thread is not shorter, or the screw has no body, the profile starts directly
        ' at the nominal radius.
        If (dblThreadLength < dblScrewLengthIn) And (ScrewBodyTypes.NoBody <> lngBodyType) Then
            Call profileArcs.SetStartPoint(0, 0)
            profileArcs.AddLineTo(dblBodyLocalRadius, 0)
            ' The shank ends at ThreadLength - Length; e.g. a thread of 1.5 and a length of 4 puts
            ' the shank end at y = -2.5, leaving the last 1.5 units down to the tip threaded.
            profileArcs.AddLineTo(dblBodyLocalRadius, dblThreadLength - dblScrewLengthIn)
            If (BodyType <> ScrewBodyTypes.Standard) Then
                ' A shoulder or other non-standard body can differ from the nominal size, so the
                ' profile steps horizontally from the body radius to the nominal radius where the
                ' thread begins.
                profileArcs.AddLineTo(dblNominalSizeIn / 2, dblThreadLength - dblScrewLengthIn)
            End If
        Else
            profileArcs.SetStartPoint(0, 0)
            ' The thread then starts right at the head face at the nominal radius, with no shank.
            profileArcs.AddLineTo(dblNominalSizeIn / 2, 0)
        End If

        ' Each point type continues from the current profile point down the thread surface, shapes
        ' the tip, and then closes the profile along the axis back to the origin.
        Select Case lngPointType
            Case PointTypes.Flat
                ' A flat point runs the thread surface straight to the tip plane and then cuts
                ' square across to the axis.
                DoCosmeticThreadAdjustment(profileArcs, dblNominalSizeIn / 2, -dblScrewLengthIn)
                profileArcs.AddLineTo(0, -dblScrewLengthIn)
                profileArcs.AddLineTo(0, 0)
            Case PointTypes.Round
                '
                '
                '    /
                '18  |`,
                '    |  `.
                '    |     \
                '    \      \
                '     \ 7    \
                '      \      \ local radius = r         oa  ob
                '       \      \                            /
                '        \      \                 °ab      /
                '        |\      \ 8         `._  |      /r
                '   9    | \                    \_\     v
                '        \  `._ Centroid           \  `._  /  c
                '        |                            \   \/
                '        |                      10     \._ \  
                '       /                                 \_\
                '      /                     11               ` \
                '     /                      ---..._____...---`\
                '    /
                '   /
                '  / 
                '-´
                ' 
                dblPointRadius = 1.25 * (dblNominalSizeIn * THREAD_SURFACE_TAPER)
                ' Offset is the height of a circular cap of radius 1.25 times the tapered diameter
                ' over a chord equal to that diameter. E.g. a tapered diameter of 0.2 gives radius
                ' 0.25 and offset 0.25 - sqrt(0.0625 - 0.01) = 0.0209, so the rounded tip begins
                ' that far above y = -Length.
                dblCentroidOffset = dblPointRadius - System.Math.Pow(System.Math.Pow(dblPointRadius, 2) - System.Math.Pow((dblNominalSizeIn * THREAD_SURFACE_TAPER) / 2, 2), 0.5)
                ' The ratio shapes the arc drawn from the end of the thread surface to the tip
                ' point on the axis.
                dblEllipticalRatio = GetEllipticalRatio(dblCentroidOffset, dblNominalSizeIn / 2)

                ' The thread surface stops at the height where the rounded cap begins.
                DoCosmeticThreadAdjustment(profileArcs, dblNominalSizeIn / 2, dblCentroidOffset - dblScrewLengthIn)

                ' The arc ends on the axis at the tip, so the round point meets the axis at y =
                ' -Length.
                profileArcs.AddArcTo(0, -dblScrewLengthIn, dblEllipticalRatio)
                profileArcs.AddLineTo(0, 0)
            Case PointTypes.Chamfered
                '
                '
                '    /
                '18  |`, 45 deg. chamfer,      \ 19
                '    |  `.                     \
                '    |     \                    \
                '    \      \ 20                 \ 21
                '     \ 7    \                    \
                '      \      \                    \
                '       \      \   22               \
                '        \      \\              `._ \
                '          8     ``.---..._____..---`\ 9(pa)
                ' 
                dblChamferLength = dblPointLength / 2
                ' Chamfer length is a quarter of the thread pitch, e.g. 18 threads per inch gives
                ' 1 / 72 = 0.0139 inch, converted here to page units.
                dblChamferLengthIn = InchesToPageUnits(dblChamferLength)
                ' The thread surface runs down to the chamfer start, one chamfer length above the
                ' tip.
                DoCosmeticThreadAdjustment(profileArcs, dblNominalSizeIn / 2, dblChamferLengthIn - dblScrewLengthIn)
                ' Equal horizontal and vertical legs of one chamfer length give the 45 degree
                ' edge; for a standard body the inner x is tapered as well.
                DoCosmeticThreadAdjustment(profileArcs, dblNominalSizeIn / 2 - dblChamferLengthIn, -dblScrewLengthIn)
                profileArcs.AddLineTo(0, -dblScrewLengthIn)
                profileArcs.AddLineTo(0, 0)
            Case PointTypes.Cone
                '
                '
                '    /
                '18  |`,
                '    |  `.
                '    |     \
                '    \      \
                '     \ 7    \ 8  local radius
                '      \      \ 9
                '       \      \10
                '     11 \       `-.
                '         `.__      `12
                '       13   `-.__  /

                dblConeHeight = dblNominalSizeIn / 2 * THREAD_SURFACE_TAPER

                ' The thread surface stops one cone height above the tip, and the next line runs
                ' straight from there to the axis at the tip, forming the cone.
                DoCosmeticThreadAdjustment(profileArcs, dblNominalSizeIn / 2, dblConeHeight - dblScrewLengthIn)
                profileArcs.AddLineTo(0, -dblScrewLengthIn)
                profileArcs.AddLineTo(0, 0)
            Case PointTypes.SelfTapping
                '
                '
                '    /
                '18  |`,
                '    |  `.
                '    |     \
                '    \      \
                '     \ 7    \
                '      \      \
                '       \      \
                '        \      \                        /
                '         \      \                     /
                '          \ 9    \                  /
                '           \      \                 /
                '         10 \    11                /
                '           12`.--._` 13           /
                '            /     `.`- 14        /
                ' 15 |      /________`: c       /
                ' 16  \ f  /`-._      #`:     17/
                '      \  /v   `-._   |  `:   /
                '       \/    t    `-._#_._`:-´
                '               c        `-._`:._      

                dblApexAngle = 0.6981317007977311               ' 40 deg.
                ' The 40 degree apex gives a half angle of 20 degrees, so the drill length is half
                ' the nominal size times tan(70 degrees); e.g. 0.25 inch gives 0.125 x 2.747 =
                ' 0.343 inch. This uses the inch nominal size before it is converted.
                dblDrillLength = dblNominalSize / 2 * System.Math.Tan(1.570796326794895 - dblApexAngle / 2)
                dblDrillLength = InchesToPageUnits(dblDrillLength)

                ' The thread surface ends where the drill point begins, one drill length above the
                ' tip.
                DoCosmeticThreadAdjustment(profileArcs, dblNominalSizeIn / 2, dblDrillLength - dblScrewLengthIn)

                profileArcs.AddLineTo(0, -dblScrewLengthIn)
                profileArcs.AddLineTo(0, 0)
                '
                ' Set point color
                '
                dblRadius = PageUnitsToCent(dblNominalSizeIn / 2)
                ' Midway between the drill start (DrillLength - Length) and the tip (-Length), so
                ' the texture is picked on the drill point surface itself.
                dblThreadFinishLength = (dblDrillLength - dblScrewLengthIn - dblScrewLengthIn) / 2
                dblThreadFinishLength = PageUnitsToCent(dblThreadFinishLength)

                ' The point gets its own texture pick here, and the threaded length gets one after
                ' this block.
                SetSurfaceFinish(Part, dblRadius, dblRadius, dblThreadFinishLength)
        End Select

        ' Pick points are passed to SetSurfaceFinish in cent units, converted from page units.
        dblRadius = PageUnitsToCent(dblNominalSizeIn / 2)

        If lngPointType <> PointTypes.SelfTapping Then
            ' ThreadLength / 2 - Length is midway between the shank end (ThreadLength - Length)
            ' and the tip; e.g. thread 1.5 and length 4 give a pick at y = -3.25.
            dblThreadFinishLength = dblThreadLength / 2 - dblScrewLengthIn
        Else
            ' For a self-tapping point the midpoint lies between the shank end and the drill start
            ' instead, so it stays on the threaded part and off the drill cone.
            dblThreadFinishLength = (dblThreadLength - dblScrewLengthIn + (dblDrillLength - dblScrewLengthIn)) / 2
        End If
        dblThreadFinishLength = PageUnitsToCent(dblThreadFinishLength)

        ' The material finish goes on the whole assembly, while the thread texture below goes only
        ' on the body part.
        Utils.SetSurfaceFinish(objParent, SurfaceFinish)
        SetSurfaceFinish(Part, dblRadius, dblRadius, dblThreadFinishLength)
        '
        ' Update part
        '
        Part.Update()
        ' Size box is reset after the update so it reflects the new profile.
        Part.ResetSizeBox()
        
    End Sub

    ''' <summary>
    ''' Looks up head dimensions in a fastener standards table chosen by unit system, head type and
    ''' nominal size, converts them to page units, names the assembly and builds the head. Returns
    ''' the head's top position, head diameter and slot sizes for CreateCrossRecess. Wing and thumb
    ''' heads return the structure untouched, and a head type not in the list also returns it empty
    ''' with no head built.
    ''' </summary>
    Private Function CreateHead( _
                           ByVal objParent As Object, _
                           ByRef tPosition As typShapeOrientation) As typXRecessData

        Dim tXRecessData As typXRecessData
        Dim tHeadData As typHeadData

        Dim ScrewStandard As New FastenerStandards

        ' The unit system picks which set of standard tables is read; the dimensions read below
        ' are still converted with InchesToPageUnits.
        If Metric = False Then
            ScrewStandard.StandardType = StandardSystem.Imperial
        Else
            ScrewStandard.StandardType = StandardSystem.Metric
        End If

        ' The fastener class, nominal size and ObjectType must all be set before
        ' SetDimensionsTable is called in each case.
        ScrewStandard.FastenerObject = ICAOStandard.FastenerClassIDs.SCREW

        ScrewStandard.NominalSize = dblNominalSize

        UIHelper.SetDisplayText(My.Resources.IDS_SB_CREATING_SCREW_HEAD)

        Select Case lngHeadType
            Case HeadTypes.Hex
                ' SetDimensionsTable follows ObjectType in every case, and every GetDimension call
                ' reads from the table it loads.
                ScrewStandard.ObjectType = 1     'FastenerStandardTypes.HexHead

                ScrewStandard.SetDimensionsTable()

                Dim dblHexAcross As Double
                Dim dblHexThick As Double

                Dim dblSlotWidth As Double
                Dim dblSlotDepth As Double

                ' Dimension indices are shared across head types: 1 and 2 are the across size and
                ' head height, and 24 and 23 are the slot width and slot depth.
                dblHexAcross = ScrewStandard.GetDimension(1)
                dblHexThick = ScrewStandard.GetDimension(2)

                dblSlotWidth = ScrewStandard.GetDimension(24)
                dblSlotDepth = ScrewStandard.GetDimension(23)
                '
                ' Convert to page units
                '
                dblHexAcross = InchesToPageUnits(dblHexAcross)
                dblHexThick = InchesToPageUnits(dblHexThick)
                ' Slot sizes are stored in page units directly in the recess data, which is how
                ' CreateCrossRecess receives them.
                tXRecessData.dblSlotWidth = InchesToPageUnits(dblSlotWidth)
                tXRecessData.dblSlotDepth = InchesToPageUnits(dblSlotDepth)

                ' Screw part name
                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_HEX, Metric)
                ' Create head
                tHeadData = Heads.CreateHex(objParent, dblHexAcross, dblHexThick, tPosition, False)

                ' The recess is placed at the head's top face, as reported by the head builder.
                SetPositionsEqual(tXRecessData.tPosition, tHeadData.tPositionAtTop)
                tXRecessData.dblHeadDiameter = tHeadData.dblHeadDiameter

            Case HeadTypes.HexWasher
                ScrewStandard.ObjectType = 2     'FastenerStandardTypes.HexWasher

                ScrewStandard.SetDimensionsTable()

                Dim dblHexAcross As Double
                Dim dblHexThick As Double
                Dim dblWasherDiameter As Double
                Dim dblWasherThick As Double


                Dim dblSlotWidth As Double
                Dim dblSlotDepth As Double


                '-1- A,  Across                             18  I 
                dblHexAcross = ScrewStandard.GetDimension(1)
                '-2- B, Head Height (I+J)                   19  I
                dblHexThick = ScrewStandard.GetDimension(2)
                '-3- C, Integral washer Diameter, max      J max
                dblWasherDiameter = ScrewStandard.GetDimension(3)
                '-4- D, Integral washer Height, max        J max
                dblWasherThick = ScrewStandard.GetDimension(4)
                ' Slot width
                dblSlotWidth = ScrewStandard.GetDimension(24)
                ' Slot depth
                dblSlotDepth = ScrewStandard.GetDimension(23)

                '
                ' Convert to page units
                '
                dblHexAcross = InchesToPageUnits(dblHexAcross)
                dblHexThick = InchesToPageUnits(dblHexThick)
                dblWasherDiameter = InchesToPageUnits(dblWasherDiameter)
                dblWasherThick = InchesToPageUnits(dblWasherThick)

                tXRecessData.dblSlotWidth = InchesToPageUnits(dblSlotWidth)
                tXRecessData.dblSlotDepth = InchesToPageUnits(dblSlotDepth)
                ' Screw part name
                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_HEX_WASHER, Metric)
                ' The washer sits under the hex, and its diameter and height come from entries 3
                ' and 4 of the table.
                tHeadData = CreateHexWasher(objParent, dblHexAcross, dblHexThick, dblWasherDiameter, dblWasherThick, tPosition)
                SetPositionsEqual(tXRecessData.tPosition, tHeadData.tPositionAtTop)

                tXRecessData.dblHeadDiameter = tHeadData.dblHeadDiameter
            Case HeadTypes.HexFlange
                ScrewStandard.ObjectType = 3     'FastenerStandardTypes.HexFlange

                ScrewStandard.SetDimensionsTable()

                Dim dblHexAcross As Double
                Dim dblHexThick As Double
                Dim dblFlangeDiameter As Double
                Dim dblFlangeThick As Double
                Dim dblFillet As Double

                Dim dblSlotWidth As Double
                Dim dblSlotDepth As Double


                '-1- A,  Across
                dblHexAcross = ScrewStandard.GetDimension(1)
                '-2- B, Head Height 
                dblHexThick = ScrewStandard.GetDimension(2)
                '-3- K, Flange Diameter
                dblFlangeDiameter = ScrewStandard.GetDimension(5)
                '-4- L, Flange Thickness
                dblFlangeThick = ScrewStandard.GetDimension(6)
                '-5- M, Fillet
                dblFillet = ScrewStandard.GetDimension(7)

                ' Slot width
                dblSlotWidth = ScrewStandard.GetDimension(24)
                ' Slot depth
                dblSlotDepth = ScrewStandard.GetDimension(23)


                '
                ' Convert to page units
                '
                dblHexAcross = InchesToPageUnits(dblHexAcross)
                dblHexThick = InchesToPageUnits(dblHexThick)
                dblFlangeDiameter = InchesToPageUnits(dblFlangeDiameter)
                dblFlangeThick = InchesToPageUnits(dblFlangeThick)
                dblFillet = InchesToPageUnits(dblFillet)

                tXRecessData.dblSlotWidth = InchesToPageUnits(dblSlotWidth)
                tXRecessData.dblSlotDepth = InchesToPageUnits(dblSlotDepth)
                ' Screw part name
                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_HEX_FLANGE, Metric)
                ' Create head
                tHeadData = CreateHexFlange(objParent, dblHexAcross, dblHexThick, dblFlangeDiameter, dblFlangeThick, dblFillet, tPosition)
                SetPositionsEqual(tXRecessData.tPosition, tHeadData.tPositionAtTop)

                tXRecessData.dblHeadDiameter = tHeadData.dblHeadDiameter
            Case HeadTypes.Cheese
                ScrewStandard.ObjectType = 4     'FastenerStandardTypes.CheeseHead

                ScrewStandard.SetDimensionsTable()

                Dim dblHeadDia As Double
                Dim dblHeadThick As Double


                Dim dblSlotWidth As Double
                Dim dblSlotDepth As Double


                '-1- E,  Outside Diameter (C+D) Max
                dblHeadDia = ScrewStandard.GetDimension(8)
                '-2- F, Head Height Max
                dblHeadThick = ScrewStandard.GetDimension(2)

                ' Slot width
                dblSlotWidth = ScrewStandard.GetDimension(24)
                ' Slot depth
                dblSlotDepth = ScrewStandard.GetDimension(23)


                '
                ' Convert to page units
                '
                dblHeadDia = InchesToPageUnits(dblHeadDia)
                dblHeadThick = InchesToPageUnits(dblHeadThick)

                tXRecessData.dblSlotWidth = InchesToPageUnits(dblSlotWidth)
                tXRecessData.dblSlotDepth = InchesToPageUnits(dblSlotDepth)
                ' Screw part name
                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_CHEESE, Metric)
                ' Create head
                tHeadData = CreateCheese(objParent, dblHeadDia, dblHeadThick, tPosition)
                SetPositionsEqual(tXRecessData.tPosition, tHeadData.tPositionAtTop)
                tXRecessData.dblHeadDiameter = tHeadData.dblHeadDiameter

            Case HeadTypes.Fillister
                ScrewStandard.ObjectType = 5     'FastenerStandardTypes.FilisterHead

                ScrewStandard.SetDimensionsTable()

                Dim dblHeadDia As Double
                Dim dblHeadThick As Double
                Dim dblSpan As Double


                Dim dblSlotWidth As Double
                Dim dblSlotDepth As Double


                '-1- E,  Head Diameter
                dblHeadDia = ScrewStandard.GetDimension(8)
                '-2- F, Head Height 
                dblHeadThick = ScrewStandard.GetDimension(2)
                '-3- G Slot Width
                dblSpan = ScrewStandard.GetDimension(9)

                ' Slot width
                dblSlotWidth = ScrewStandard.GetDimension(24)
                ' Slot depth
                dblSlotDepth = ScrewStandard.GetDimension(23)


                '
                ' Convert to page units
                '
                dblHeadDia = InchesToPageUnits(dblHeadDia)
                dblHeadThick = InchesToPageUnits(dblHeadThick)
                dblSpan = InchesToPageUnits(dblSpan)
                tXRecessData.dblSlotWidth = InchesToPageUnits(dblSlotWidth)
                tXRecessData.dblSlotDepth = InchesToPageUnits(dblSlotDepth)
                ' Screw part name
                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_FILLISTER, Metric)
                ' Create head
                tHeadData = CreateFillister(objParent, dblHeadDia, dblHeadThick, dblSpan, tPosition)
                SetPositionsEqual(tXRecessData.tPosition, tHeadData.tPositionAtTop)

                tXRecessData.dblHeadDiameter = tHeadData.dblHeadDiameter
            Case HeadTypes.Pan
                ScrewStandard.ObjectType = 6     'FastenerStandardTypes.PanHead

                ScrewStandard.SetDimensionsTable()

                Dim dblHeadDia As Double
                Dim dblHeadThick As Double
                Dim dblSpan As Double

                Dim dblSlotWidth As Double
                Dim dblSlotDepth As Double


                '-1- E,  Outside Diameter (C+D) Max
                dblHeadDia = ScrewStandard.GetDimension(8)
                '-2- F, Head Height Max
                dblHeadThick = ScrewStandard.GetDimension(2)
                dblSpan = ScrewStandard.GetDimension(10)
                ' Slot width
                dblSlotWidth = ScrewStandard.GetDimension(24)
                ' Slot depth
                dblSlotDepth = ScrewStandard.GetDimension(23)


                '
                ' Convert to page units
                '
                dblHeadDia = InchesToPageUnits(dblHeadDia)
                dblHeadThick = InchesToPageUnits(dblHeadThick)
                dblSpan = InchesToPageUnits(dblSpan)
                tXRecessData.dblSlotWidth = InchesToPageUnits(dblSlotWidth)
                tXRecessData.dblSlotDepth = InchesToPageUnits(dblSlotDepth)
                ' Screw part name
                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_PAN, Metric)
                ' Create head
                tHeadData = CreatePan(objParent, dblHeadDia, dblHeadThick, dblSpan, tPosition)
                SetPositionsEqual(tXRecessData.tPosition, tHeadData.tPositionAtTop)

                tXRecessData.dblHeadDiameter = tHeadData.dblHeadDiameter
            Case HeadTypes.Round
                ScrewStandard.ObjectType = 7     'FastenerStandardTypes.RoundHead

                ScrewStandard.SetDimensionsTable()

                Dim dblHeadRad As Double
                Dim dblHeadThick As Double


                Dim dblSlotWidth As Double
                Dim dblSlotDepth As Double


                '-1- A, External diameter max            8    X         1.000D
                dblHeadRad = ScrewStandard.GetDimension(8)
                '-2- B, Head Height max                  9    Z         0.430E
                dblHeadThick = ScrewStandard.GetDimension(2)

                ' Slot width
                dblSlotWidth = ScrewStandard.GetDimension(24)
                ' Slot depth
                dblSlotDepth = ScrewStandard.GetDimension(23)

                '
                ' Convert to page units
                '
                dblHeadRad = InchesToPageUnits(dblHeadRad)
                dblHeadThick = InchesToPageUnits(dblHeadThick)

                tXRecessData.dblSlotWidth = InchesToPageUnits(dblSlotWidth)
                tXRecessData.dblSlotDepth = InchesToPageUnits(dblSlotDepth)
                ' Screw part name
                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_ROUND, Metric)
                ' Create head
                tHeadData = CreateRound(objParent, dblHeadRad, dblHeadThick, tPosition)
                SetPositionsEqual(tXRecessData.tPosition, tHeadData.tPositionAtTop)

                tXRecessData.dblHeadDiameter = tHeadData.dblHeadDiameter
            Case HeadTypes.Socket
                ScrewStandard.ObjectType = 8     'FastenerStandardTypes.SocketHead

                ScrewStandard.SetDimensionsTable()

                Dim dblHeadDia As Double
                Dim dblHeadThick As Double
                Dim dblSpan As Double


                Dim dblSlotWidth As Double
                Dim dblSlotDepth As Double


                '-1- W-1, Maximum diameter of head
                dblHeadDia = ScrewStandard.GetDimension(8)
                '-2- W-2, Head height
                dblHeadThick = ScrewStandard.GetDimension(2)
                '-3- W-3 Maximum width across flats (socket size)
                dblSpan = ScrewStandard.GetDimension(11)

                ' Slot width
                dblSlotWidth = ScrewStandard.GetDimension(24)
                ' Slot depth
                dblSlotDepth = ScrewStandard.GetDimension(23)


                '
                ' Convert to page units
                '
                dblHeadDia = InchesToPageUnits(dblHeadDia)
                dblHeadThick = InchesToPageUnits(dblHeadThick)
                dblSpan = InchesToPageUnits(dblSpan)
                tXRecessData.dblSlotWidth = InchesToPageUnits(dblSlotWidth)
                tXRecessData.dblSlotDepth = InchesToPageUnits(dblSlotDepth)
                ' Screw part name
                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_SOCKET, Metric)
                ' Create head
                tHeadData = CreateSocket(objParent, dblHeadDia, dblHeadThick, dblSpan, tPosition)
                SetPositionsEqual(tXRecessData.tPosition, tHeadData.tPositionAtTop)

                tXRecessData.dblHeadDiameter = tHeadData.dblHeadDiameter
            Case HeadTypes.Countersunk
                ScrewStandard.ObjectType = 9     'FastenerStandardTypes.CountersunkHead

                ScrewStandard.SetDimensionsTable()

                Dim dblHeadThick As Double
                Dim dblScrewDiameter As Double
                Dim dblHeadAngle As Double


                Dim dblSlotWidth As Double
                Dim dblSlotDepth As Double


                '-1- B, Head Height Max
                dblHeadThick = ScrewStandard.GetDimension(2)
                ' The screw diameter is not aviable in the screw standard because many
                ' diameters apply to a value of the Head Height.
                ' The Screw Diameter is taken from the screw body diameter.
                dblScrewDiameter = dblBodyDiameter
                ' Slot width
                dblSlotWidth = ScrewStandard.GetDimension(24)
                ' Slot depth
                dblSlotDepth = ScrewStandard.GetDimension(23)
                '
                ' Convert to page units
                '
                dblHeadThick = InchesToPageUnits(dblHeadThick)
                ' dblBodyDiameter was already set by CreateBody, which runs first, so a standard
                ' body gives the nominal size here.
                dblScrewDiameter = InchesToPageUnits(dblScrewDiameter)
                tXRecessData.dblSlotWidth = InchesToPageUnits(dblSlotWidth)
                tXRecessData.dblSlotDepth = InchesToPageUnits(dblSlotDepth)
                ' Screw part name
                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_COUNTERSUNK, Metric)
                '
                ' Determine angle that was input by the user.
                ' If the user does not want to pick a new angle (standard remains the same),
                ' this function returns the default angle that matches the screw standard
                '
                dblHeadAngle = GetCountersunkAngle(Metric)
                '
                ' Create head
                '
                tHeadData = CreateCountersunk(objParent, dblHeadThick, dblScrewDiameter, dblHeadAngle, tPosition)
                SetPositionsEqual(tXRecessData.tPosition, tHeadData.tPositionAtTop)

                tXRecessData.dblHeadDiameter = tHeadData.dblHeadDiameter
            Case HeadTypes.Oval
                ScrewStandard.ObjectType = 10     'FastenerStandardTypes.OvalHead

                ScrewStandard.SetDimensionsTable()

                Dim dblHeadDia As Double
                Dim dblHeadThick As Double
                Dim dblSpan As Double
                Dim dblBodyDia As Double


                Dim dblSlotWidth As Double
                Dim dblSlotDepth As Double


                '-1- D, Head diameter maximum
                dblHeadDia = ScrewStandard.GetDimension(8)
                '-2- E, Head height maximum
                dblHeadThick = ScrewStandard.GetDimension(2)
                '-3- G Slot Width
                dblSpan = ScrewStandard.GetDimension(9)

                ' Like the countersunk head, the oval head takes the body diameter set by
                ' CreateBody rather than a table entry.
                dblBodyDia = dblBodyDiameter
                ' Slot width
                dblSlotWidth = ScrewStandard.GetDimension(24)
                ' Slot depth
                dblSlotDepth = ScrewStandard.GetDimension(23)

                '
                ' Convert to page units
                '
                dblHeadDia = InchesToPageUnits(dblHeadDia)
                dblHeadThick = InchesToPageUnits(dblHeadThick)
                dblSpan = InchesToPageUnits(dblSpan)
                dblBodyDia = InchesToPageUnits(dblBodyDia)
                tXRecessData.dblSlotWidth = InchesToPageUnits(dblSlotWidth)
                tXRecessData.dblSlotDepth = InchesToPageUnits(dblSlotDepth)
                ' Screw part name
                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_OVAL, Metric)
                ' Create head
                tHeadData = CreateOval(objParent, dblHeadDia, dblHeadThick, dblSpan, dblBodyDia, tPosition)
                SetPositionsEqual(tXRecessData.tPosition, tHeadData.tPositionAtTop)

                tXRecessData.dblHeadDiameter = tHeadData.dblHeadDiameter
            Case HeadTypes.Wing
                ScrewStandard.ObjectType = 11     'FastenerStandardTypes.WingHead

                ScrewStandard.SetDimensionsTable()

                Dim dblWingWidth As Double
                Dim dblWingHeight As Double
                Dim dblWingHeight_x As Double
                Dim dblRadiusHead As Double
                Dim dblRadiusBody As Double
                Dim dblHeadThick As Double
                Dim dblNominalSizeIn As Double

                ' Get wing dimensions
                dblWingWidth = ScrewStandard.GetDimension(12)
                dblWingHeight = ScrewStandard.GetDimension(13)
                dblWingHeight_x = ScrewStandard.GetDimension(14)
                dblHeadThick = ScrewStandard.GetDimension(15)

                dblRadiusHead = ScrewStandard.GetDimension(16)
                dblRadiusBody = ScrewStandard.GetDimension(17)

                ' Convert to page units
                dblWingWidth = InchesToPageUnits(dblWingWidth)
                dblWingHeight = InchesToPageUnits(dblWingHeight)
                dblWingHeight_x = InchesToPageUnits(dblWingHeight_x)
                dblRadiusHead = InchesToPageUnits(dblRadiusHead)
                dblRadiusBody = InchesToPageUnits(dblRadiusBody)
                dblHeadThick = InchesToPageUnits(dblHeadThick)
                ' The wing head is the only one that takes the nominal size in page units. Its
                ' builder's result is not captured, so the recess data stays at its defaults.
                dblNominalSizeIn = InchesToPageUnits(dblNominalSize)

                ' Screw part name
                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_WING, Metric)
                ' Create head
                CreateWing(objParent, dblWingWidth, dblWingHeight, dblWingHeight_x, dblHeadThick, dblRadiusHead, dblRadiusBody, dblNominalSizeIn, tPosition)

            Case HeadTypes.Thumb
                ScrewStandard.ObjectType = 12     'FastenerStandardTypes.ThumbHead

                ScrewStandard.SetDimensionsTable()

                Dim dblCrownWidth As Double
                Dim dblCrownRadius As Double
                Dim dblCrownHeight As Double
                Dim dblFootWidth As Double
                Dim dblFootHeight As Double

                ' Get thumb dimensions
                dblCrownWidth = ScrewStandard.GetDimension(18)
                dblCrownRadius = ScrewStandard.GetDimension(19)
                dblCrownHeight = ScrewStandard.GetDimension(20)
                dblFootWidth = ScrewStandard.GetDimension(21)
                dblFootHeight = ScrewStandard.GetDimension(22)

                ' Convert to page units
                dblCrownWidth = InchesToPageUnits(dblCrownWidth)
                dblCrownRadius = InchesToPageUnits(dblCrownRadius)
                dblCrownHeight = InchesToPageUnits(dblCrownHeight)
                dblFootWidth = InchesToPageUnits(dblFootWidth)
                ' Thumb dimensions come from entries 18 to 22. As with the wing, the builder's
                ' result is discarded and no recess data is filled.
                dblFootHeight = InchesToPageUnits(dblFootHeight)
                ' Screw part name

                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_THUMB, Metric)
                ' Create head
                CreateThumb(objParent, dblCrownRadius, dblCrownWidth, dblCrownHeight, dblFootWidth, dblFootHeight, tPosition)
            Case HeadTypes.NoHead
                '
                ' Set part naming convention
                '
                SetNamingConvention(objParent, dblScrewLength, dblNominalSize, My.Resources.IDS_SN_SCREW_NO_HEAD, Metric)
                '
                ' NOTE: Need to set default slot values just in case recess is created
                '
                tXRecessData.dblSlotWidth = InchesToPageUnits(dblNominalSize / 6)
                ' With no head, the slot sizes are derived from the nominal size instead of a
                ' table: e.g. 0.25 inch gives 0.0417 for both width and depth.
                tXRecessData.dblSlotDepth = InchesToPageUnits(dblNominalSize / 6)
                SetPositionsEqual(tXRecessData.tPosition, tPosition)
                ' The recess is placed at the screw position itself, and the nominal diameter is
                ' scaled by 1.25 (0.25 inch gives 0.3125) to size it.
                tXRecessData.dblHeadDiameter = InchesToPageUnits(dblNominalSize * 1.25)
        End Select

        ' The standards object is released before the collected recess data is returned.
        ScrewStandard = Nothing
        CreateHead = tXRecessData
    End Function

    ''' <summary>
    ''' Scales the head data into recess sizes for the chosen recess type and builds the recess at
    ''' the head's top position. A slot uses the full head diameter and slot sizes. The cross types
    ''' use 70 percent of the diameter, 75 percent of the slot width and twice the slot depth. Type
    ''' III and hex use 45 percent of the diameter and twice the depth. An unlisted type builds
    ''' nothing.
    ''' </summary>
    Private Sub CreateCrossRecess(ByVal objParent As Object, ByRef tXRecessData As typXRecessData)
        Dim dblDiameter As Double
        Dim dblWidth As Double
        Dim dblDepth As Double
        Dim tPosition As typShapeOrientation


        ' Status-bar text only.
        UIHelper.SetDisplayText(My.Resources.IDS_SB_CREATING_CROSS_RECESS)

        Select Case lngRecessType
            Case CrossRecesses.Slot
                dblDiameter = tXRecessData.dblHeadDiameter
                dblWidth = tXRecessData.dblSlotWidth
                dblDepth = tXRecessData.dblSlotDepth
                ' Each builder receives a local copy of the position, so tXRecessData.tPosition is
                ' left as it was read.
                SetPositionsEqual(tPosition, tXRecessData.tPosition)
                CreateSlot(objParent, dblWidth, dblDepth, dblDiameter, tPosition)
            Case CrossRecesses.Type2
                ' E.g. a head diameter of 0.5 gives a cross span of 0.35, and a slot width of 0.1
                ' gives a cross width of 0.075.
                dblDiameter = tXRecessData.dblHeadDiameter * 0.7
                dblWidth = tXRecessData.dblSlotWidth * 0.75
                dblDepth = tXRecessData.dblSlotDepth * 2
                SetPositionsEqual(tPosition, tXRecessData.tPosition)
                CreateTypeII(objParent, dblWidth, dblDepth, dblDiameter, tPosition)
            Case CrossRecesses.Type1
                dblDiameter = tXRecessData.dblHeadDiameter * 0.7
                dblWidth = tXRecessData.dblSlotWidth * 0.75
                dblDepth = tXRecessData.dblSlotDepth * 2
                SetPositionsEqual(tPosition, tXRecessData.tPosition)
                CreateTypeI(objParent, dblWidth, dblDepth, dblDiameter, tPosition)
            Case CrossRecesses.Type1A
                dblDiameter = tXRecessData.dblHeadDiameter * 0.7
                dblWidth = tXRecessData.dblSlotWidth * 0.75
                dblDepth = tXRecessData.dblSlotDepth * 2
                SetPositionsEqual(tPosition, tXRecessData.tPosition)
                CreateTypeIA(objParent, dblWidth, dblDepth, dblDiameter, tPosition)
            Case CrossRecesses.Type3
                ' E.g. a head diameter of 0.5 gives 0.225; these two types take no width.
                dblDiameter = tXRecessData.dblHeadDiameter * 0.45
                dblDepth = tXRecessData.dblSlotDepth * 2
                SetPositionsEqual(tPosition, tXRecessData.tPosition)
                CreateTypeIII(objParent, dblDiameter, dblDepth, tPosition)
            Case CrossRecesses.Hex
                dblDiameter = tXRecessData.dblHeadDiameter * 0.45
                dblDepth = tXRecessData.dblSlotDepth * 2
                SetPositionsEqual(tPosition, tXRecessData.tPosition)
                ' Qualified with Recesses so it is not confused with the Heads.CreateHex used for
                ' hex heads.
                Recesses.CreateHex(objParent, dblDiameter, dblDepth, tPosition)
        End Select
    End Sub
    '
    ' Public Methods
    '
    Public Sub Delete()
        ' Removes the screw shape from its parent's shape history collection. objScrew must
        ' already be set by Create, CreateInPart or GetScrewData.
        Dim Utils As New SceneUtils

        Dim tempObject As Object
        Dim CS As Object

        ' Removal goes through the parent's collection, so the parent is looked up first.
        tempObject = Utils.GetShapeParent(objScrew)
        CS = Utils.GetShapeHistory(tempObject).Shapes


        CS.Remove(objScrew)
    End Sub
    ''' <summary>
    ''' Wraps the thread texture around the given shape at the pick point (dblXPoint, dblYPoint,
    ''' dblZPoint) when the texture file is present. The objScrew parameter shadows the field of the
    ''' same name, so the texture goes on the part passed in, usually the body. A failed pick leaves
    ''' the shape without texture and raises no error.
    ''' </summary>
    Private Sub SetSurfaceFinish(ByVal objScrew As Object, ByVal dblXPoint As Double, ByVal dblYPoint As Double, ByVal dblZPoint As Double)

        Dim Part As Object
        Dim texture As Object

        Dim dblNormalXVector As Double
        Dim dblNormalYVector As Double
        Dim dblNormalZVector As Double

        ' Without the thread texture file nothing is added, and the shape keeps only its material
        ' finish.
        If IsThreadTextureThere() Then
            ' Reuses the first texturing component if one exists, so repeated calls edit one
            ' texture component rather than piling new ones up.
            If objScrew.Components(EyeShapeComponentTexturing).Count = 0 Then
                Part = objScrew.Components(EyeShapeComponentTexturing).Add
            Else
                Part = objScrew.Components(EyeShapeComponentTexturing).Item(1)
            End If

            ' save normal
            Call objScrew.GetNormal(dblNormalXVector, dblNormalYVector, dblNormalZVector)
            ' The normal is saved before the update and used later as the texture's up direction.
            objScrew.Update()
            '
            ' do nothing if fail (cut case)
            '
            On Error Resume Next

            ' The pick point is expected in the cent units that CreateBody converts to.
            texture = Part.SurfaceFinish(dblXPoint, dblYPoint, dblZPoint, 1, 1, 0)

            ' Texture properties are set only when the pick found a surface.
            If (Err.Number = 0) Then
                texture.TextureFile = GetThreadPath() & "\" & FILE_THREAD_TEXTURE

                texture.ProjectionType(Wrapped) = EyeTexProjExtCylinder

                texture.VerticalRatio(Wrapped) = 1
                texture.HorizontalRatio(Wrapped) = 1

                ' Width is the circumference at the nominal diameter, pi x 0.25 = 0.785 inch for
                ' the default screw, so the image wraps once around the body.
                texture.ProjectionWidth(Wrapped) = PI * InchesToPageUnits(dblNominalSize)
                ' Height spans 6.25 thread pitches, e.g. 6.25 / 18 = 0.347 inch, keeping the
                ' stripes in step with the thread pitch.
                texture.ProjectionHeight(Wrapped) = InchesToPageUnits(6.25 / dblThreadsPerInch)

                Call texture.SetUpDirection(Wrapped, dblNormalXVector, dblNormalYVector, dblNormalZVector)

                texture.Flip(Wrapped) = True
            End If
            ' Normal error handling is restored before the method returns.
            On Error GoTo 0
        End If
    End Sub
    ''' <summary>
    ''' Copies the public placement fields into tScrewPosition, which the builders and
    ''' Shapes.SetPosition read.
    ''' </summary>
    Private Sub SetPositionInfo()
        tScrewPosition.dblXPos = PosX
        tScrewPosition.dblYPos = PosY
        tScrewPosition.dblZpos = PosZ
        tScrewPosition.dblXRot = RotX
        tScrewPosition.dblYRot = RotY
        tScrewPosition.dblZRot = RotZ
        tScrewPosition.dblRotAngle = RotAngle
    End Sub
    ''' <summary>
    ''' Zeroes the placement so CreateInPart can build children at the assembly's own origin.
    ''' </summary>
    Private Sub ResetPositionInfo()
        tScrewPosition.dblXPos = 0
        tScrewPosition.dblYPos = 0
        tScrewPosition.dblZpos = 0
        tScrewPosition.dblXRot = 0
        tScrewPosition.dblYRot = 0
        tScrewPosition.dblZRot = 0
        tScrewPosition.dblRotAngle = 0

    End Sub
    '
    ' Methods and Properties Used for Editing Shape
    '
    Public Sub DblClick(ByRef CShape As Object, ByRef X As Integer, ByRef Y As Integer)
        ' Handles a double-click by starting the screw edit process on the clicked shape. The
        ' global object count is raised before dispatch and lowered after it, and the global
        ' application and page are taken from the shape so the editor works on the right page.
        Call IncrementGlobalObjectCount()

        objApp = CShape.Application
        objPage = CShape.Page
        ' Diameter is a shared value cleared here before the edit process starts.
        Diameter = 0
        Call Edit.DispatchEditProcess(FASTENER_SCREW, CShape)
        Call DecrementGlobalObjectCount()
        ' The field is released and cleanup runs after the edit, so this object keeps no handle to
        ' the shape.
        objScrew = Nothing
        CleanupObjects()
    End Sub

    ''' <summary>
    ''' Writes every screw parameter into the first user-defined-data component of objScrew, adding
    ''' one if none exists. Numbers go in block 1 and strings in block 2. GetScrewData reads the
    ''' same slots back, so both methods must change together.
    ''' </summary>
    Private Sub SetScrewData()
        Dim Part As Object

        '
        ' Add component
        '
        If objScrew.Components(EyeShapeComponentUserDefinedData).Count = 0 Then
            Part = objScrew.Components(EyeShapeComponentUserDefinedData).Add
        Else
            Part = objScrew.Components(EyeShapeComponentUserDefinedData).Item(1)
        End If

        ' The stored version decides which fields GetScrewData reads back and whether it upgrades
        ' the body type.
        Part.Variable(1, UDScrewVersion).Value = HoldingVersionNumber
        ' Head, body, recess and point types are saved as their integer enum values.
        Part.Variable(1, UDScrewHeadType).Value = lngHeadType
        Part.Variable(1, UDScrewBodyType).Value = lngBodyType
        Part.Variable(1, UDScrewRecessType).Value = lngRecessType
        Part.Variable(1, UDScrewPointType).Value = lngPointType
        Part.Variable(1, UDScrewBodyDiameter).Value = dblBodyDiameter
        Part.Variable(1, UDScrewHeadSize).Value = dblNominalSize
        Part.Variable(1, UDScrewLength).Value = dblScrewLength
        Part.Variable(1, UDScrewThreadsPerInch).Value = dblThreadsPerInch

        'issue 1103 June 2009
        Part.Variable(2, UDScrewMaterialBlock).Value = strMaterialName


        ' Units are saved as IS_METRIC or IS_IMPERIAL rather than as the Boolean itself.
        Select Case Metric
            Case True
                Part.Variable(1, UDScrewUnits).Value = IS_METRIC
            Case False
                Part.Variable(1, UDScrewUnits).Value = IS_IMPERIAL
        End Select

        Part.Variable(1, UDScrewTransferFlags).Value = m_lDwgTransferFlags
        Part.Variable(2, UDScrewThreadCallout).Value = m_szThreadDesignation
        ' The raw override is saved, so a zero still means no override when the record is read
        ' back.
        Part.Variable(1, UDOverrideThreadLength).Value = dblOverrideThreadLength
    End Sub

    ''' <summary>
    ''' Loads the screw parameters and placement from objShape's user data and returns False when
    ''' the shape has no such data or its version is below VERSION_SCREW_ORIGINAL. On success
    ''' objScrew is set to the shape. Fields added in later versions are read only when the version
    ''' reaches their threshold, so older records keep the values already in this object, such as
    ''' the constructor defaults.
    ''' </summary>
    Public Function GetScrewData(ByVal objShape As Object) As Boolean
        Dim Part As Object
        Dim objPosition As Object
        Dim lngVersionNumber As Integer

        ' Assumed successful unless one of the checks below fails.
        GetScrewData = True

        lngVersionNumber = 0

        If objShape.Components(EyeShapeComponentUserDefinedData).Count <> 0 Then
            Part = objShape.Components(EyeShapeComponentUserDefinedData).Item(1)
            ' Version 0 is kept when no data component exists, so every version test below stays
            ' false.
            lngVersionNumber = Part.Variable(1, UDScrewVersion).Value
            If lngVersionNumber >= VERSION_SCREW_ORIGINAL Then
                ' objScrew is set before the position is read, since the position comes from this
                ' shape's local coordinate component.
                objScrew = objShape

                lngHeadType = Part.Variable(1, UDScrewHeadType).Value
                lngBodyType = Part.Variable(1, UDScrewBodyType).Value
                lngRecessType = Part.Variable(1, UDScrewRecessType).Value
                lngPointType = Part.Variable(1, UDScrewPointType).Value

                dblBodyDiameter = Part.Variable(1, UDScrewBodyDiameter).Value
                dblNominalSize = Part.Variable(1, UDScrewHeadSize).Value
                dblScrewLength = Part.Variable(1, UDScrewLength).Value
                dblThreadsPerInch = Part.Variable(1, UDScrewThreadsPerInch).Value
                'issue 1103 June 2009
                strMaterialName = Part.Variable(2, UDScrewMaterialBlock).Value
                ' A stored value that is neither constant leaves Metric unchanged.
                Select Case Part.Variable(1, UDScrewUnits).Value
                    Case IS_METRIC
                        Metric = True
                    Case IS_IMPERIAL
                        Metric = False
                End Select
                '
                ' Store position information
                '
                objPosition = objScrew.Components(EyeShapeCompLocalCoord).Item(1)
                ' Placement comes from the shape's own local coordinates, not the saved user data,
                ' so moving the shape is reflected here.
                PosX = objPosition.Variable(EyePositionAndAnchorComponentVariablePositionX).Value
                PosY = objPosition.Variable(EyePositionAndAnchorComponentVariablePositionY).Value
                PosZ = objPosition.Variable(EyePositionAndAnchorComponentVariablePositionZ).Value
                RotX = objPosition.Variable(EyePositionAndAnchorComponentVariableRotationX).Value
                RotY = objPosition.Variable(EyePositionAndAnchorComponentVariableRotationY).Value
                RotZ = objPosition.Variable(EyePositionAndAnchorComponentVariableRotationZ).Value
                RotAngle = objPosition.Variable(EyePositionAndAnchorComponentVariableAngleRotation).Value
                ' tScrewPosition is brought in line with the placement just read, so a rebuild
                ' with bUsePosition set reuses it.
                SetPositionInfo()
            Else
                GetScrewData = False
            End If
            '
            ' For version prior to 213 must change screw body to shoulder
            ' to maintain consistent graphical appearance
            '
            If GetScrewData = True And lngVersionNumber < VERSION_SCREW_COSMETIC_THREAD Then
                ' Only standard bodies are switched to shoulder, because a shoulder body draws its
                ' thread without the standard taper.
                If BodyType = ScrewBodyTypes.Standard Then
                    BodyType = ScrewBodyTypes.Shoulder
                End If

            End If
            '
            ' Get transfer flags if version number is greater than 213
            '
            If GetScrewData = True And lngVersionNumber >= VERSION_SCREW_TRANSFER_BITS Then
                ' Older records keep the transfer flags already in this object, 0 for a newly
                ' constructed screw.
                m_lDwgTransferFlags = Part.Variable(1, UDScrewTransferFlags).Value
            End If

            If GetScrewData = True And lngVersionNumber >= VERSION_SCREW_CALLOUT Then
                m_szThreadDesignation = Part.Variable(2, UDScrewThreadCallout).Value
            End If

            ' Older records keep the current override, 0 by default, meaning the standard thread
            ' length.
            If GetScrewData = True And lngVersionNumber >= VERSION_SCREW_THREAD_LENGTH Then
                dblOverrideThreadLength = Part.Variable(1, UDOverrideThreadLength).Value
            End If
        Else

            ' A shape without user data is not a screw record, and no field is changed.
            GetScrewData = False

        End If
    End Function
    '
    ' Private methods
    '
    Private Function GetValueInSystemUnits(ByVal Value As Double) As Double
        ' Converts an inch value to the system units of the page that holds objScrew, so objScrew
        ' must be set first.
        Dim Utils As New UnitUtils
        GetValueInSystemUnits = Utils.ConvertUnits(ICScrew.Page, Value, ICAOCommon.UnitUtils.ICUnit.ICInch, ICAOCommon.UnitUtils.ICUnit.ICSystemUnit)
    End Function

    ''' <summary>
    ''' The callout is the designation stored with the screw, which may be empty if none was ever
    ''' assigned.
    ''' </summary>
    Public Overrides ReadOnly Property IC2DProjectedThreads_Callout() As String
        Get
            Return m_szThreadDesignation
        End Get
    End Property

    ''' <summary>
    ''' Outer diameter is the nominal size, and inner is the nominal size less one pitch; e.g. 0.25
    ''' inch at 18 threads per inch gives 0.25 - 0.0556 = 0.1944 inch, before conversion to system
    ''' units.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetDiameters(ByRef InnerDiameter As Double, ByRef OuterDiameter As Double) As Boolean
        OuterDiameter = GetValueInSystemUnits(NominalSize)
        InnerDiameter = GetValueInSystemUnits(NominalSize - ThreadHeight)
        Return True
    End Function

    ''' <summary>
    ''' A screw has no hole data, so it returns False and leaves every output untouched.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetHoleInformation(ByVal bWantAnglesInDegrees As Boolean, ByRef bHoleDepthIsFinite As Boolean, ByRef dHoleDepth As Double, ByRef dCounterboreDepth As Double, ByRef dCounterboreDiameter As Double, ByRef dCountersinkDiameter As Double, ByRef dCountersinkAngle As Double, ByRef dBottomAngle As Double) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Always reports a screw as external thread.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetIsHole(ByRef IsHole As Boolean) As Boolean
        IsHole = False
        Return True
    End Function

    ''' <summary>
    ''' Computes, in inches and then in system units, the projected thread length and its offset
    ''' from the head face. The offset is Length minus the threaded length, and the thread length
    ''' has the point length removed. E.g. Length 4, override 1.5 and a chamfered point at 18
    ''' threads per inch give an offset of 2.5 and a thread length of 1.5 - 0.0139 = 1.486.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetPositionInformation(ByRef Length As Double, ByRef OffsetDistance As Double) As Boolean
        Dim PointLength As Double
        Dim ScrewInternalLength As Double

        If ScrewBodyTypes.NoBody <> BodyType Then
            ScrewInternalLength = GetThreadLength(NominalSize, Me.Length, Metric)
            ' An override thread length replaces the standard one, as it does in CreateBody.
            If OverrideThreadLength > 0.000001 Then ScrewInternalLength = OverrideThreadLength
        Else
            ' With no body the whole length counts as threaded, so the offset is 0.
            ScrewInternalLength = Me.Length
        End If
        '
        '                      NoThread
        '
        '    ||===(length = Screw.length)=====||
        '    || ===ScrewInternalLangth======== || 
        '    ||====ThreadLength=============== ||           
        '   ...      .....
        '     \      \ ScrewInternalLength - ThreadLength
        '      \      \
        '       \      \
        '        \     ||
        '         \   /  \
        '          \ / b  \||
        '           ==a=----- PointLength
        '           __|a|__
        '          |  \ / |
        '          | /a\ |
        'Length-> _|/___\|_
        'SO the OffsetDistance = Length - ScrewInternalLength and ScrewInternalLength - Threadlength = PointLength
        'The length of the 2D wire used in threading is ThreadLength - PointLength or Screw.Length - (OffsetDistance + PointLength)
        'At the end of this routine PointLength has also removed.
        '
        Dim dOffsetDistance As Double = Me.Length - ScrewInternalLength
        '
        ' Adjust for point lengths (chamfer, round, etc.)
        '
        Select Case Point
            ' Point lengths repeat the tip heights drawn by CreateBody, but in inches, so the
            ' projected thread stops where the drawn point begins.
            Case PointTypes.Chamfered
                ' Assume that chamfer length is 25 % of thread height
                PointLength = ThreadHeight / 4
            ' Same cone height as the drawn cone point.
            Case PointTypes.Cone
                PointLength = NominalSize / 2 * THREAD_SURFACE_TAPER
            Case PointTypes.Round
                ' Same cap height as the round point in CreateBody: the radius is 1.25 times the
                ' tapered diameter, minus the root term.
                PointLength = 1.25 * (NominalSize * THREAD_SURFACE_TAPER)
                PointLength = PointLength - System.Math.Pow(System.Math.Pow(PointLength, 2) - System.Math.Pow((NominalSize * THREAD_SURFACE_TAPER) / 2, 2), 0.5)
            Case PointTypes.SelfTapping
                ' Tan of 70 degrees, the same drill length as the self-tapping point in
                ' CreateBody, e.g. 0.25 inch gives 0.343.
                PointLength = NominalSize / 2 * System.Math.Tan(1.2217304763960295)
            Case Else
                ' A flat point, or any other point type, removes nothing from the thread length.
                PointLength = 0
        End Select
        ' The offset was taken before this step, so the point length shortens only the thread.
        ScrewInternalLength -= PointLength
        Length = GetValueInSystemUnits(ScrewInternalLength)
        OffsetDistance = GetValueInSystemUnits(dOffsetDistance)
        Return True
    End Function

    ''' <summary>
    ''' Gathers all projection data in one call. Initialize runs first and loads the screw from
    ''' Shape, so each later getter reads that shape's values. The chain stops at the first step
    ''' that fails, leaving the remaining outputs unset and returning False.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetProjectedThreadInformation(ByRef Shape As Object, ByRef InnerDiameter As Double, ByRef OuterDiameter As Double, ByRef TaperAngle As Double, ByRef ThreadLength As Double, ByRef OffsetDistance As Double, ByRef VecX As Double, ByRef VecY As Double, ByRef vecZ As Double, ByRef IsHole As Boolean, ByRef TaperProjection As Boolean) As Boolean
        Dim bSuccess As Boolean = True
        If bSuccess Then
            ' Initialize must run first because it also sets objScrew, which the unit conversions
            ' in the later steps need.
            bSuccess = IC2DProjectedThreads_Initialize(Shape)
        End If
        If bSuccess Then
            bSuccess = IC2DProjectedThreads_GetDiameters(InnerDiameter, OuterDiameter)
        End If
        If bSuccess Then
            bSuccess = IC2DProjectedThreads_GetTaperFromMajorDiameter(TaperAngle)
        End If
        If bSuccess Then
            bSuccess = IC2DProjectedThreads_GetPositionInformation(ThreadLength, OffsetDistance)
        End If
        If bSuccess Then
            bSuccess = IC2DProjectedThreads_GetThreadDirection(VecX, VecY, vecZ)
        End If
        If bSuccess Then
            bSuccess = IC2DProjectedThreads_GetIsHole(IsHole)
        End If
        If bSuccess Then
            bSuccess = IC2DProjectedThreads_GetTaperProjection(TaperProjection)
        End If
        Return bSuccess
    End Function

    ''' <summary>
    ''' A screw reports no taper from its major diameter; the taper shows up only through the
    ''' TaperProjection flag.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetTaperFromMajorDiameter(ByRef angle As Double) As Boolean
        angle = 0
        Return True
    End Function

    ''' <summary>
    ''' Mirrors CreateBody, where only a standard body draws its thread surface tapered.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetTaperProjection(ByRef TaperProjection As Boolean) As Boolean
        If ScrewBodyTypes.Standard = BodyType Then
            TaperProjection = True
        Else
            TaperProjection = False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The thread axis is reported as the fixed vector (0, 0, -1) regardless of the screw's
    ''' placement.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_GetThreadDirection(ByRef VecX As Double, ByRef VecY As Double, ByRef vecZ As Double) As Boolean
        VecX = 0
        VecY = 0
        vecZ = -1
        Return True
    End Function

    ''' <summary>
    ''' No hole information is offered, which matches GetHoleInformation returning False.
    ''' </summary>
    Public Overrides ReadOnly Property IC2DProjectedThreads_HoleInformationFlags() As Integer
        Get
            Return ICAOCommon.HoleInformationFlags.None
        End Get
    End Property

    ''' <summary>
    ''' Loads the screw data from Shape; fails when the shape carries no screw record or one that is
    ''' too old.
    ''' </summary>
    Public Overrides Function IC2DProjectedThreads_Initialize(ByRef Shape As Object) As Boolean
        Return GetScrewData(Shape)
    End Function

    ''' <summary>
    ''' The drawing transfer flags saved with the screw are mapped to projection flags each time
    ''' this is read.
    ''' </summary>
    Public Overrides ReadOnly Property IC2DProjectedThreads_ProjectionFlags() As Integer
        Get
            Return MapProjectionFlags(m_lDwgTransferFlags)
        End Get
    End Property
End Class
