' Sets up a fastener placement dialog when a fastener is dropped onto a model, and fills that
' dialog with default part data. OnDrop creates the form, reads the drop hit and the parent
' transform, and passes circular or cylindrical hits to analyzeSelection and other path hits to
' analyzePosition. Both of those write the placement into ShapeOrigin, and analyzeSelection also
' sets Diameter and bOnFastener from the geometry under the cursor. OnFormLoad resets every
' fastener record to defaults and, when Diameter is positive, uses PickClosestDiameter to snap
' each part's size to the hole. A shared counter releases the module-wide object references when
' it returns to zero.
Option Strict Off
Option Explicit On

Imports ZenraRa.UIHelper
Imports ICAOCommon
Imports IronCADCOMInterop

Module Initialize

    ''' <summary>
    ''' When True, OnFormLoad returns at once, so none of the default records below are overwritten.
    ''' </summary>
    Public blnEditingFastener As Boolean

    ''' <summary>
    ''' Held True while OnFormLoad fills the records and combos. It is cleared before the hole-size
    ''' writes near the end of OnFormLoad.
    ''' </summary>
    Public blnFormInitializing As Boolean
    ''' <summary>
    ''' Count of holders of the shared objects. IncrementGlobalObjectCount and
    ''' DecrementGlobalObjectCount keep it at zero or above.
    ''' </summary>
    Public g_lGlobalObjectLocks As Integer
    ''' <summary>
    ''' Resets bolt, nut, washer, pin, ring and screw data to fixed imperial defaults, picks units
    ''' from the system locale, loads materials and bolt sizes, and then snaps the sizes to Diameter
    ''' when it is positive.
    ''' </summary>
    Public Sub OnFormLoad()

        ' Filled by PickClosestDiameter with the largest listed size not above the hole. It is
        ' used for bolts, pins and screws.
        Dim dblDiameter As Double
        ' Filled by PickClosestDiameter with the smallest listed size not below the hole. It is
        ' used for nuts, washers and the ring shaft.
        Dim dblNut As Double

        If blnEditingFastener Then Exit Sub
        'Set flag to indicate initializing
        blnFormInitializing = True

        'Set flag to indicate edits are valid
        blnEditValid = True

        'Initialize object arrays
        GetDefaults()


        With CurrentBoltData

            'Set defaults
            .blnStandard = True
            .dblNominalSize = 0.25
            .dblThreadsPerInch = 20
            .dblLength = 4
            .lngHeadType = Fastener.HeadTypes.Hex
            .lngBodyType = Fastener.BoltBodyTypes.Standard
            .lngNut = Fastener.NutTypes.NoNut
            .lDwgTransferFlags = GetDefaultTransferToDrawingFlags()
            ' The thread count above is as shown, not converted from a pitch by an earlier metric bolt.
            .bMetric = False

            'Initialize components
            .dblOverrideThreadLength = 0
            ' ClickBoltAddNut runs after lngNut is set to NoNut but before lngWasher is set.
            Call ClickBoltAddNut(0)
            .lngWasher = Fastener.WasherTypes.NoWasher

        End With
        ' ClickBoltAddWasher is called only after lngWasher has been set to NoWasher.
        Call ClickBoltAddWasher(0)

        With CurrentNutData
            .dblNominalSize = 0.25
            .dblThreadsPerInch = 20
            .lngNutSize = Fastener.NutSizes.Standard
            .lngNutType = Fastener.NutTypes.Standard
            .lDwgTransferFlags = GetDefaultTransferToDrawingFlags()
            .bMetric = False
        End With

        With CurrentWasherData
            .dblNominalSize = 0.25
            .lngWasherSize = Fastener.WasherSizes.Regular
            .lngWasherType = Fastener.WasherTypes.Plain
        End With

        With CurrentPinData
            .dblLength = 1
            .dblNominalSize = 0.25
            .lngPinType = Fastener.PinTypes.Parallel
        End With

        With CurrentRingData
            .lngRingType = Fastener.RingTypes.External
            .dblShaftDiameter = 0.25
            .dblHousingDiameter = 0.3
        End With

        With CurrentScrewData
            .dblNominalSize = 0.25
            .dblThreadsPerInch = 20
            .dblLength = 4
            .lngHeadType = Fastener.HeadTypes.Hex
            .lngBodyType = Fastener.ScrewBodyTypes.Standard
            .lngRecessType = Fastener.CrossRecesses.Slot
            .lngPointType = Fastener.PointTypes.Flat
            .lDwgTransferFlags = GetDefaultTransferToDrawingFlags()
            .dblBodyDiameter = 0.25
            .dblOverrideThreadLength = 0
            .bMetric = False
        End With

        ' Only locale 1033 starts in imperial units. Every other locale starts in metric, whatever
        ' the defaults above were set to.
        If (New ICSystemUtils).SystemDefaultLCID <> 1033 Then
            'Set for international units
            Call SetUnits(ICUnitTypeIdentifier.IC_TYPE_METRIC, True)
        Else
            'Set for US units
            Call SetUnits(ICUnitTypeIdentifier.IC_TYPE_IMPERIAL, True)
        End If

        'Load materials
        Call LoadMaterials(g_pDlgInstance.cboMaterial)
        ' Selects the third material that LoadMaterials put into the combo.
        g_pDlgInstance.cboMaterial.SelectedIndex = 2

        'fill in the list of diameter values
        LoadFormData(FASTENER_BOLT)

        'Set flags to indicate initializing is complete
        blnFormInitializing = False


        'If editing a shape, set the size combos to specified size
        If Diameter > 0 Then

            ' Example: for a 0.3 hole with sizes 0.25, 0.3125 and 0.375, the bolt, pin and screw
            ' get 0.25. The nut, washer and ring get 0.3125 from the next call.
            PickClosestDiameter(dblDiameter, True)
            PickClosestDiameter(dblNut, False)

            'For Bolts
            CurrentBoltData.dblNominalSize = dblDiameter
            ' The size is written to the record, the combo text and the dialog field, so all three
            ' agree.
            g_pDlgInstance.cboBParamNSize.Text = CStr(dblDiameter)
            g_pDlgInstance.SetFieldValue(FIELD_BOLT_NSIZE, dblDiameter)

            'For Nuts
            CurrentNutData.dblNominalSize = dblNut
            g_pDlgInstance.cboNSizeNSize.Text = CStr(dblNut)
            g_pDlgInstance.SetFieldValue(FIELD_NUT_NSIZE, dblNut)

            'For Washers
            CurrentWasherData.dblNominalSize = dblNut
            g_pDlgInstance.cboWSizeNSize.Text = CStr(dblNut)
            g_pDlgInstance.SetFieldValue(FIELD_WASHER_NSIZE, dblNut)

            'For Pins
            CurrentPinData.dblNominalSize = dblDiameter
            g_pDlgInstance.cboPSizeNSize.Text = CStr(dblDiameter)
            g_pDlgInstance.SetFieldValue(FIELD_PIN_NSIZE, dblDiameter)

            'For Rings
            CurrentRingData.dblShaftDiameter = dblNut
            g_pDlgInstance.cboRSizeShaftDiameter.Text = CStr(dblNut)
            g_pDlgInstance.SetFieldValue(FIELD_RING_SHAFT_DIAMETER, dblNut)

            'For Screws
            CurrentScrewData.dblNominalSize = dblDiameter
            g_pDlgInstance.cboSParamNSize.Text = CStr(dblDiameter)
            g_pDlgInstance.SetFieldValue(FIELD_SCREW_NSIZE, dblDiameter)

            ' bOnFastener is set by analyzeSelection when the hit shape already carries a matching
            ' fastener component.
            If bOnFastener Then
                If EditMode = UIFormModes.MODE_CREATE Then
                    ' Tab index 2 is selected only in create mode, but SelectedTab is set to 2 in
                    ' every case below.
                    g_pDlgInstance.ctlTabs.SelectedIndex = 2       'Go directly to Nuts Page.
                End If
                g_pDlgInstance.SelectedTab = 2          'Display the Nuts Page.
                Call SetNutType(CurrentNutData.lngNutType)       'Make sure the Nuts display is set correctly
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets NewVal to the listed nominal size nearest Diameter. With WithoutGoingOver it chooses
    ''' only sizes below the hole, and otherwise only sizes above it. A size within tolerance always
    ''' wins.
    ''' </summary>
    Private Sub PickClosestDiameter(ByRef NewVal As Double, ByVal WithoutGoingOver As Boolean)

        Dim dblTemp As Double, i As Short
        Dim dblSizes() As Double
        ' 0.00001 m is 0.01 mm, or about 0.000394 in, once converted below.
        Dim dblDimTolerance As Double = 0.00001
        Dim util As ICAOCommon.UnitUtils = New ICAOCommon.UnitUtils

        'Determine units
        If GetCurrentUnits() = ICUnitTypeIdentifier.IC_TYPE_IMPERIAL Then
            ' Diameter is converted from inches into the display unit, the scale the size tables
            ' are compared in.
            dblTemp = util.ConvertUnits(objPage, Diameter, UnitUtils.ICUnit.IC_INCHES, UnitUtils.ICUnit.IC_INCHES)
            ReDim dblSizes(UBound(dblNominalSizesEnglish))
            dblNominalSizesEnglish.CopyTo(dblSizes, 0)
            ' The 0.00001 m match tolerance is converted to the same scale so it holds in either
            ' unit system.
            dblDimTolerance = util.ConvertUnits(objPage, dblDimTolerance, UnitUtils.ICUnit.IC_METERS, UnitUtils.ICUnit.IC_INCHES)
        Else
            ' Diameter is held in inches. Example: 0.25 in becomes 6.35 mm before it is compared
            ' with the metric table.
            dblTemp = util.ConvertUnits(objPage, Diameter, UnitUtils.ICUnit.IC_INCHES, UnitUtils.ICUnit.Millimeters)
            ReDim dblSizes(UBound(dblNominalSizesMetric))
            dblNominalSizesMetric.CopyTo(dblSizes, 0)
            dblDimTolerance = util.ConvertUnits(objPage, dblDimTolerance, UnitUtils.ICUnit.IC_METERS, UnitUtils.ICUnit.Millimeters)
        End If

        'Find value closest dblTemp
        Dim dblDiff As Double = 9999999.9999999
        ' Fallbacks if no size lies on the wanted side: the entry at index 1 when staying below,
        ' and the last entry otherwise. Index 0 is never examined, here or in the loop.
        If WithoutGoingOver Then
            NewVal = dblSizes(1)
        Else
            NewVal = dblSizes(UBound(dblSizes))
        End If
        ' Suppose the sizes were 0.25, 0.3125 and 0.375 and the hole is 0.3. With WithoutGoingOver
        ' the result is 0.25, the largest size below. Without it the result is 0.3125, the smallest
        ' size above. A size within tolerance of 0.3 would win outright.
        For i = 1 To UBound(dblSizes)
            ' An exact match within tolerance ends the search at once, even if a closer one-sided
            ' size was already recorded.
            If System.Math.Abs(dblSizes(i) - dblTemp) <= dblDimTolerance Then
                NewVal = dblSizes(i)
                ' After Next adds one more, i passes the upper bound and the loop stops.
                i = UBound(dblSizes) + 1 'breaks out of loop
            ElseIf (WithoutGoingOver And dblSizes(i) < dblTemp And dblDiff > System.Math.Abs(dblSizes(i) - dblTemp)) Or _
                (Not WithoutGoingOver And dblSizes(i) > dblTemp And dblDiff > System.Math.Abs(dblSizes(i) - dblTemp)) Then
                ' dblDiff keeps the smallest one-sided distance so far. The strict > test keeps
                ' the earlier entry when two are equally close.
                dblDiff = System.Math.Abs(dblSizes(i) - dblTemp)
                NewVal = dblSizes(i)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Builds the dialog for a drop: it starts the six expression servers, seeds ShapeOrigin from
    ''' the hit point, computes the placement from the hit geometry, then shows the form modally.
    ''' </summary>
    Public Sub OnDrop(ByVal pDragDropHook As Object)

        Dim pParent As Object
        Dim objSceneUtils As SceneUtils = New SceneUtils

        'Create new form
        g_pDlgInstance = New UIForm

        'Set initial load state
        EditMode = UIFormModes.MODE_CREATE

        'Set initial file load status.
        Dim i As Short
        For i = 0 To 5
            g_pDlgInstance.InitializeExpressionServer(i)
        Next

        ' These values are the placement used when neither analyze routine runs or one of them
        ' fails before saving.
        With ShapeOrigin

            'Set default values
            .dblXPos = pDragDropHook.HitPointX(1)
            .dblYPos = pDragDropHook.HitPointY(1)
            .dblZpos = pDragDropHook.HitPointZ(1)
            .dblXRot = 0
            .dblYRot = 0
            .dblZRot = 0
            .dblRotAngle = 0

        End With

        ' GetFastenerParent fills this 16-entry array with the parent transform, which
        ' GetMatrix4dFromArray turns into a matrix.
        Dim dblMtx(15) As Double
        Dim mtxPageScale As New ICMatrix4d

        pParent = pDragDropHook.GetFastenerParent(dblMtx)
        objDropParent = pParent


        mtxPageScale = GetMatrix4dFromArray(dblMtx, pDragDropHook.Page)


        ' Hits that are not on a path or path element keep the raw hit point with zero rotation
        ' from above.
        If pDragDropHook.HitElementType = EyeHitElementTypes.ICSHAPEHIT_PATH_ELEMENT _
         Or pDragDropHook.HitElementType = EyeHitElementTypes.ICSHAPEHIT_PATH Then
            'Check for fastener hit
            'Check for a cylindrical area
            If pDragDropHook.HitElement.GeometryType = EyeGeometryTypes.ICGEOMETRY_CYLINDER _
            Or pDragDropHook.HitElement.GeometryType = EyeGeometryTypes.ICGEOMETRY_CIRCLE _
            Or pDragDropHook.HitElement.GeometryType = EyeGeometryTypes.ICGEOMETRY_CIRCULAR_ARC Then
                'if no component (bolt, nut)
                analyzeSelection(pDragDropHook, mtxPageScale)
            Else
                'if shapepath clicked, but not cylindrical area, place new fastener on the ShapePath
                analyzePosition(pDragDropHook, mtxPageScale)
            End If
        End If

        'Get shape history
        objSceneUtils.GetShapeHistory(objDropParent)

        'Set all UIForm servers as running
        For i = 0 To 5
            Call g_pDlgInstance.SetServerStatus(i, True)
        Next i

        'Initialize dialog
        g_pDlgInstance.InitializeForm()

        'Launch dialog
        g_pDlgInstance.ShowDialog()

    End Sub

    ''' <summary>
    ''' Lowers the lock count, never below zero. At zero it drops the shared application, page,
    ''' edit-object and hook references.
    ''' </summary>
    Public Sub DecrementGlobalObjectCount()

        g_lGlobalObjectLocks = g_lGlobalObjectLocks - 1

        If g_lGlobalObjectLocks < 0 Then
            g_lGlobalObjectLocks = 0
        End If

        If g_lGlobalObjectLocks = 0 Then
            objApp = Nothing
            objPage = Nothing
            objEditBolt = Nothing
            objEditFastener = Nothing
            objEditNut = Nothing
            objEditWasher = Nothing
            pDragDropHook = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Has no upper bound. Each call should be matched by one DecrementGlobalObjectCount so the
    ''' references are released.
    ''' </summary>
    Public Sub IncrementGlobalObjectCount()
        g_lGlobalObjectLocks = g_lGlobalObjectLocks + 1
    End Sub

    ''' <summary>
    ''' For a hit on circular or cylindrical geometry, it sets bOnFastener, takes the hole point and
    ''' axis, builds the placement in parent space, and sets Diameter from the geometry's major
    ''' radius.
    ''' </summary>
    Private Sub analyzeSelection(ByVal hook As Object, ByVal mtxIC As ICMatrix4d)


        ' Any error skips to the end. ShapeOrigin then keeps the values from OnDrop, and Diameter
        ' is left unset if the error came before it.
        On Error GoTo TheEnd

        Dim lIndex As Integer
        Dim objShapePath As Object
        Dim objFastenerComp As Object

        bOnFastener = False


        ' The last ShapePath entry is the hit shape. It is checked for a fastener only when the
        ' path has more than one entry.
        lIndex = hook.ShapePath.Count
        If lIndex > 1 Then
            objShapePath = hook.ShapePath.Item(lIndex)
            If Not objShapePath Is Nothing And objShapePath.Components(EyeShapeComponentTypes.ICSHAPECOMPONENT_ADDON_COMPONENTS).Count > 0 Then
                objFastenerComp = objShapePath.Components(EyeShapeComponentTypes.ICSHAPECOMPONENT_ADDON_COMPONENTS).Item(1)
                ' Only the first add-on component is compared against the two identifiers.
                If objFastenerComp.Variable(EyeAddOnComponentVariables.ICVARIABLE_UNIQUE_ID).Value = "{3E10C769-F515-4BF9-9D6A-DAA8FA5EB7AA}" _
                Or objFastenerComp.Variable(EyeAddOnComponentVariables.ICVARIABLE_UNIQUE_ID).Value = "{84A3A529-532E-4a96-AA5B-DD95115A5783}" Then
                    bOnFastener = True
                End If
            End If
        End If

        Dim objGeom As Object

        objGeom = hook.HitElement
        Dim x As Double = hook.HitElement.PickPointX
        Dim y As Double = hook.HitElement.PickPointY
        Dim z As Double = hook.HitElement.PickPointZ

        If hook.HitElementType = EyeHitElementTypes.ICSHAPEHIT_PATH_ELEMENT Then
            With objGeom
                x = .PointX
                y = .PointY
                z = .PointZ
            End With
        End If

        ' On a path hit, each coordinate uses the geometry point unless the matching normal
        ' component is larger than 999 in magnitude.
        If hook.HitElementType = EyeHitElementTypes.ICSHAPEHIT_PATH Then
            'proper point in path
            If System.Math.Abs(objGeom.NormalX) > 999 Then
                'undefined normal: use found point
                x = objGeom.PickPointX
            Else
                x = objGeom.PointX
            End If
            If System.Math.Abs(objGeom.NormalY) > 999 Then
                'undefined normal: use found point
                y = objGeom.PickPointY
            Else
                y = objGeom.PointY
            End If
            If System.Math.Abs(objGeom.NormalZ) > 999 Then
                'undefined normal: use found point
                z = objGeom.PickPointZ
            Else
                z = objGeom.PointZ
            End If
        End If

        Dim ptProper As New ICVector4d
        Dim ptNormal As ICVector4d
        ptProper.SetPosition(x, y, z)

        Dim nx, ny, nz As Double
        Dim ptNormal2 As ICVector4d, ptAxis As ICVector4d
        ' ptNormal2 is the surface normal reported by the hook at the same path depth.
        nx = hook.HitNormalX(lIndex)
        ny = hook.HitNormalY(lIndex)
        nz = hook.HitNormalZ(lIndex)

        ptNormal2 = New ICVector4d
        ptNormal2.SetPosition(nx, ny, nz)
        ptNormal2.Normalize()
        ' A path element supplies its direction as the axis, and a circle or arc supplies its
        ' normal. Any other geometry, such as a cylinder hit as a whole path, returns here without
        ' a placement or Diameter.
        If hook.HitElementType = EyeHitElementTypes.ICSHAPEHIT_PATH_ELEMENT Then
            'proper point in path
            nx = objGeom.DirectionX
            ny = objGeom.DirectionY
            nz = objGeom.DirectionZ
        ElseIf hook.HitElement.GeometryType = EyeGeometryTypes.ICGEOMETRY_CIRCLE Or hook.HitElement.GeometryType = EyeGeometryTypes.ICGEOMETRY_CIRCULAR_ARC Then
            'proper point in path
            nx = objGeom.NormalX
            ny = objGeom.NormalY
            nz = objGeom.NormalZ
        Else
            Exit Sub
        End If
        ptNormal = New ICVector4d
        ptNormal.SetPosition(nx, ny, nz)
        ptNormal.Normalize()

        Dim dblAngle As Double = ptNormal2.AngleBetween(ptNormal)
        ' When the angle is not zero the geometry axis is used. When it is zero both vectors
        ' match, so the hit normal serves.
        If dblAngle <> 0 Then
            ptAxis = ptNormal
        Else
            ptAxis = ptNormal2
        End If

        Dim ptAnchor As New ICVector4d
        ' Below 91 the fastener's +Z is rotated onto the axis. At 91 or more its -Z is used
        ' instead, which flips the fastener to face the hit side.
        If dblAngle < 91 Then
            ptAnchor.SetPosition(0, 0, 1)
        Else
            ptAnchor.SetPosition(0, 0, -1)
        End If
        Dim ptOrigin As New ICVector4d
        ptOrigin.SetPosition(0, 0, 0)
        Dim mtxPlacement As New ICMatrix4d
        mtxPlacement.SetRotationFromPtAndVecToPtAndVec(ptOrigin, ptAnchor, ptProper, ptAxis)

        ' The local rotation is composed with the parent transform, so the saved translation and
        ' axis-angle are in parent space.
        mtxPlacement.MultiplySelfByMatrix(mtxIC)
        Dim XT, YT, ZT As Double
        Dim dblAngleIn, x1, y1, z1 As Double

        mtxPlacement.GetTranslation(XT, YT, ZT)
        mtxPlacement.GetAxisAndAngle(x1, y1, z1, dblAngleIn)
        ' When composition leaves the parent matrix unchanged, the translation is taken by
        ' transforming the hole point through the parent matrix.
        If mtxIC.IsMatrixEqual(mtxPlacement) Then
            mtxIC.MultiplyByPoint(ptProper).GetPosition(XT, YT, ZT)
        End If

        ' A circular radius of 0.125 gives a Diameter of 0.25, which OnFormLoad later snaps to the
        ' size lists.
        Diameter = objGeom.MajorRadius * 2

        'save placement
        ShapeOrigin.dblXPos = XT
        ShapeOrigin.dblYPos = YT
        ShapeOrigin.dblZpos = ZT
        ShapeOrigin.dblXRot = x1
        ShapeOrigin.dblYRot = y1
        ShapeOrigin.dblZRot = z1
        ShapeOrigin.dblRotAngle = dblAngleIn




' Reached both by falling through and on error. Nothing after it restores state.
TheEnd:


    End Sub

    ''' <summary>
    ''' Places the fastener at the raw pick point on non-circular geometry, aligning +Z with the hit
    ''' normal. It does not change Diameter or bOnFastener.
    ''' </summary>
    Private Sub analyzePosition(ByVal hook As Object, ByVal mtxIC As ICMatrix4d)

        ' On error, ShapeOrigin keeps the hit point and zero rotation set in OnDrop.
        On Error GoTo TheEnd

        Dim lIndex As Integer

        Dim x As Double = hook.HitElement.PickPointX
        Dim y As Double = hook.HitElement.PickPointY
        Dim z As Double = hook.HitElement.PickPointZ

        Dim nx, ny, nz As Double
        Dim ptNormal As ICVector4d
        ' The normal is read at the hit shape's depth in the path, as in analyzeSelection.
        lIndex = hook.ShapePath.Count
        nx = hook.HitNormalX(lIndex)
        ny = hook.HitNormalY(lIndex)
        nz = hook.HitNormalZ(lIndex)

        Dim ptProper As New ICVector4d
        ptProper.SetPosition(x, y, z)

        ptNormal = New ICVector4d
        ptNormal.SetPosition(nx, ny, nz)
        ptNormal.Normalize()

        Dim ptAnchor As New ICVector4d
        ptAnchor.SetPosition(0, 0, 1)
        Dim ptOrigin As New ICVector4d
        ptOrigin.SetPosition(0, 0, 0)

        Dim mtxPlacement As New ICMatrix4d
        mtxPlacement.SetRotationFromPtAndVecToPtAndVec(ptOrigin, ptAnchor, ptProper, ptNormal)
        mtxPlacement.MultiplySelfByMatrix(mtxIC)

        Dim XT, YT, ZT As Double
        Dim dblAngle, x1, y1, z1 As Double

        mtxPlacement.GetTranslation(XT, YT, ZT)
        mtxPlacement.GetAxisAndAngle(x1, y1, z1, dblAngle)

        ' Same fallback as in analyzeSelection: an unchanged parent matrix means the translation
        ' comes from transforming the pick point.
        If mtxIC.IsMatrixEqual(mtxPlacement) Then
            mtxIC.MultiplyByPoint(ptProper).GetPosition(XT, YT, ZT)
        End If

        'save placement
        ShapeOrigin.dblXPos = XT
        ShapeOrigin.dblYPos = YT
        ShapeOrigin.dblZpos = ZT
        ShapeOrigin.dblXRot = x1
        ShapeOrigin.dblYRot = y1
        ShapeOrigin.dblZRot = z1
        ShapeOrigin.dblRotAngle = dblAngle


TheEnd:

    End Sub

    ''' <summary>
    ''' Turns a 16-value row-major array into a 4x4 matrix, converting the fourth row from meters to
    ''' inches and copying all other entries unchanged.
    ''' </summary>
    Private Function GetMatrix4dFromArray(ByVal mtx() As Double, ByVal objPage As Object) As ICMatrix4d

        Dim mtxMatrix4D(3, 3) As Double
        Dim util As ICAOCommon.UnitUtils = New ICAOCommon.UnitUtils
        Dim mtxICMatrix As New ICMatrix4d

        util.Page = objPage

        ' mtx(4 * r + c) goes to row r, column c.
        mtxMatrix4D(0, 0) = mtx(0)
        mtxMatrix4D(0, 1) = mtx(1)
        mtxMatrix4D(0, 2) = mtx(2)
        mtxMatrix4D(0, 3) = mtx(3)
        mtxMatrix4D(1, 0) = mtx(4)
        mtxMatrix4D(1, 1) = mtx(5)
        mtxMatrix4D(1, 2) = mtx(6)
        mtxMatrix4D(1, 3) = mtx(7)
        mtxMatrix4D(2, 0) = mtx(8)
        mtxMatrix4D(2, 1) = mtx(9)
        mtxMatrix4D(2, 2) = mtx(10)
        mtxMatrix4D(2, 3) = mtx(11)

        ' Only entries 12 to 14 are scaled. Example: 0.0254 m becomes 1 inch.
        mtxMatrix4D(3, 0) = util.ConvertUnits(Nothing, mtx(12), UnitUtils.ICUnit.IC_METERS, UnitUtils.ICUnit.IC_INCHES)
        mtxMatrix4D(3, 1) = util.ConvertUnits(Nothing, mtx(13), UnitUtils.ICUnit.IC_METERS, UnitUtils.ICUnit.IC_INCHES)
        mtxMatrix4D(3, 2) = util.ConvertUnits(Nothing, mtx(14), UnitUtils.ICUnit.IC_METERS, UnitUtils.ICUnit.IC_INCHES)
        mtxMatrix4D(3, 3) = mtx(15)

        mtxICMatrix.SetMatrix(mtxMatrix4D)

        Return mtxICMatrix

    End Function

End Module
