' Loads an existing fastener shape from the scene into the fastener dialog so it can be edited.
' DispatchEditProcess builds the dialog, trims it down to the tab for one fastener kind, and hands
' the shape to the matching Edit routine. Each Edit routine reads the shape through its fastener
' class and converts inch sizes to millimetres for metric parts. It then sets the units, fills the
' shared Current*Data record, ShapeOrigin and the material, and calls LoadFormData. Module-level
' state such as objEditFastener, objDropParent and blnEditValid carries the result to the dialog,
' which is then shown modally. Only EditBolt also resolves catalog links and finds the nut and
' washer built with the bolt, searching with GetFastener.
Option Strict Off
Option Explicit On

Imports IronCADCOMInterop


Module Edit

    ''' <summary>
    ''' intFastener is used both as a tab index from 0 to 5 and as one of the FASTENER_* values, so
    ''' the two must line up; objShape must be a shape of that fastener kind, since it is passed
    ''' straight to the matching Edit routine.
    ''' </summary>
    Public Sub DispatchEditProcess(ByVal intFastener As Short, _
                                ByVal objShape As Object)
        'Ensure regionalization
        Call ICAOCommon.ICSystemUtils.SetUiCulture()
        Dim intLoop As Short
        Dim icScene As New ICAOCommon.SceneUtils

        ' A new dialog is created on every call and kept in the global g_pDlgInstance, so the tab
        ' trimming here and EditBolt's checkbox changes work on this instance.
        g_pDlgInstance = New UIForm
        EditMode = UIFormModes.MODE_EDIT
        ' The flag stays True during all loading, including the type-specific Edit routine, and is
        ' cleared only after that routine returns, just before the server status is set and the
        ' dialog is shown.
        blnFormInitializing = True
        ' Reset on every call because EditBolt sets it to False when it cannot find the catalog
        ' bolt; this routine does not read it itself.
        blnEditValid = True
        blnEditingFastener = True

        'Get default values
        GetDefaults()

        'Load material list
        LoadMaterials(g_pDlgInstance.cboMaterial)

        ' Preselects the third list entry as a starting value before the Edit routine runs.
        g_pDlgInstance.cboMaterial.SelectedIndex = 2

        'Cycle through tabs and delete unused ones
        For intLoop = 5 To 0 Step -1
            ' The loop runs downward because RemoveAt shifts every later tab down one place, so
            ' counting down keeps the tabs not yet visited at their original indexes. For example,
            ' with intFastener = 2, tabs 5, 4 and 3 are removed, 2 is kept, then 1 and 0 are
            ' removed, which leaves one tab. This needs at least six tabs; if intFastener is
            ' outside 0 to 5, all six are removed.
            If intLoop <> intFastener Then
                Call g_pDlgInstance.ctlTabs.TabPages.RemoveAt(intLoop)
            End If
        Next intLoop

        g_pDlgInstance.SelectedTab = intFastener
        Call g_pDlgInstance.InitializeExpressionServer(intFastener)

        ' A value matching none of the cases runs no Edit routine, but the dialog is still set up
        ' and shown.
        Select Case intFastener

            Case FASTENER_NUT
                Call EditNut(objShape)
                objDropParent = icScene.GetShapeParent(objShape)

            Case FASTENER_PIN
                Call EditPin(objShape)
                objDropParent = icScene.GetShapeParent(objShape)

            Case FASTENER_WASHER
                Call EditWasher(objShape)
                objDropParent = icScene.GetShapeParent(objShape)

            Case FASTENER_SCREW
                Call EditScrew(objShape)
                objDropParent = icScene.GetShapeParent(objShape)

            Case FASTENER_BOLT
                ' For bolts the parent is read before EditBolt runs, so any objDropParent that
                ' EditBolt sets in its catalog branches replaces this value. An example is the
                ' bolt shape itself in the newer style. The other Edit routines do not set
                ' objDropParent, so for them the order does not matter.
                objDropParent = icScene.GetShapeParent(objShape)
                Call EditBolt(objShape)

            Case FASTENER_RING
                Call EditRing(objShape)
                objDropParent = icScene.GetShapeParent(objShape)

        End Select

        blnFormInitializing = False
        Call g_pDlgInstance.SetServerStatus(intFastener, True)
        ' Shown modally, so this call returns only once the dialog is closed.
        Call g_pDlgInstance.ShowDialog()

    End Sub

    ''' <summary>
    ''' Decides which shape holds the bolt's catalog data (objEditBolt), whether its nut and washer
    ''' are looked up (blnUseOldCode), and which shape is the drop parent. It then fills
    ''' CurrentBoltData from the clicked bolt, copies those values into OriginalBoltData, and loads
    ''' the form.
    ''' </summary>
    Public Sub EditBolt(ByVal objBolt As Object)

        ' icBolt reads whichever shape supplies the stored bolt position (tBoltPosition). icBolt1,
        ' further down, always reads the clicked objBolt, and all the sizes shown on the form come
        ' from it.
        Dim icBolt As New Bolt
        Dim icBolt1 As New Bolt
        Dim icWasher As New Washer
        Dim icNut As New Nut
        Dim icScene As New ICAOCommon.SceneUtils
        Dim intOrder As Integer
        Dim typGetFastenerDataCatalog As typGetFastenerData
        Dim intUnits As Short
        Dim dblNominalSize As Double
        Dim dblBodyDiameter As Double
        Dim dblLength As Double
        Dim dblThreadsPerInch As Double
        Dim dblOverrideThreadLength As Double
        Dim objVarGroup As Object
        Dim objParentShape As Object
        Dim blnUseOldCode As Boolean
        Dim lngCatalogOrder As Integer
        Dim lngOrder As Integer
        Dim icICPosition As ICAOCommon.ICPosition

        ' Stays Nothing for orders below VERSION_BOLT_ORIGINAL. In that case blnUseOldCode stays
        ' False, so the nut and washer searches that take objParentShape never run.
        objParentShape = Nothing

        'Get order - if it's old style version can be changed
        'New style versions can't be changed
        objVarGroup = objBolt.Components(EyeShapeComponentTypes.eyeVariableGroup).Item(1)
        ' Variable index 0 holds the build order, while VAR_UNIQUE_ID holds the catalog link used
        ' below; Option Strict Off allows the late-bound Value to be assigned to an Integer.
        lngOrder = objVarGroup.Variable(1, 0S).Value

        ' The order in variable (1, 0) selects how the bolt was built: 112 up to 1111 is a catalog
        ' item that may still be linked to its parent, 1112 and above is the newer style where the
        ' bolt shape is itself the parent. Orders below 112 take neither branch, so blnUseOldCode
        ' stays False and objParentShape is not set here; the bolt edited is the one clicked.
        objEditFastener = objBolt
        objEditBolt = objBolt
        If ((lngOrder >= VERSION_BOLT_ORIGINAL) And (lngOrder < VERSION_BOLT_PARENT_ORIGINAL)) Then
            'Catalog item
            ' Determine if we are working with a version of V4 software
            lngCatalogOrder = objVarGroup.Variable(1, VAR_UNIQUE_ID).Value

            ' A zero unique ID means the bolt is not linked to any catalog parent, so the clicked
            ' bolt is used as it stands and the nut and washer are not searched for.
            If lngCatalogOrder = 0 Then
                'This code could be for the original version of V4 (no cataloging) or
                ' the simplified cataloging.
                objEditFastener = objBolt
                objEditBolt = objBolt
                objDropParent = icScene.GetShapeParent(objBolt)
                blnUseOldCode = False
                Call icBolt.GetBoltData(objBolt)
                Call SetShapePosition(tBoltPosition, icBolt)
            Else
                'Check to see if the Shape Parent matches the Catalog Order
                objEditFastener = objBolt
                objEditBolt = objBolt
                objParentShape = icScene.GetShapeParent(objBolt)
                objDropParent = objParentShape

                ' A parent with no variable group cannot carry a matching ID. Writing 0 into the
                ' bolt's own unique ID unlinks it, so the next edit of this bolt takes the zero-ID
                ' branch above.
                If objParentShape.Components(EyeShapeComponentTypes.eyeVariableGroup).Count = 0 Then
                    'Simplified cataloging
                    objVarGroup.Variable(1, VAR_UNIQUE_ID).Value = 0
                    blnUseOldCode = False
                    objDropParent = objParentShape
                    Call icBolt.GetBoltData(objBolt)
                    Call SetShapePosition(tBoltPosition, icBolt)
                Else
                    intOrder = objParentShape.Components(EyeShapeComponentTypes.eyeVariableGroup).Item(1).Variable(1, VAR_UNIQUE_ID).Value
                    ' If the parent's unique ID differs from the bolt's, the bolt is unlinked the
                    ' same way. Only a matching ID keeps blnUseOldCode True, and the nut and
                    ' washer are then searched for under objParentShape with intOrder.
                    If intOrder <> lngCatalogOrder Then
                        objVarGroup.Variable(1, VAR_UNIQUE_ID).Value = 0
                        blnUseOldCode = False
                        objDropParent = objParentShape
                        Call icBolt.GetBoltData(objBolt)
                        Call SetShapePosition(tBoltPosition, icBolt)
                    Else
                        blnUseOldCode = True
                    End If
                End If
            End If
        ElseIf (lngOrder >= VERSION_BOLT_PARENT_ORIGINAL) Then
            ' In the newer style the clicked shape is the parent. The real bolt is the shape in
            ' its history with the same unique ID and the bolt add-on ID, and GetFastener finds
            ' it.
            objParentShape = objBolt
            objEditFastener = objBolt
            objDropParent = objParentShape
            intOrder = objVarGroup.Variable(1, VAR_UNIQUE_ID).Value
            blnUseOldCode = True
            typGetFastenerDataCatalog = GetFastener(objParentShape, intOrder, FASTENER_BOLT)
            If Not typGetFastenerDataCatalog.blnShapeFound Then
                Call MessageBox.Show(My.Resources.Resources.IDS_MB_WARNING_1 & Environment.NewLine & My.Resources.Resources.IDS_MB_WARNING_2 & Environment.NewLine & My.Resources.Resources.IDS_MB_WARNING_3, My.Resources.Resources.IDS_MB_WARNING_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Leaving here means CurrentBoltData, ShapeOrigin and the form fields are not
                ' filled for this bolt; blnEditValid tells the caller that the edit data is
                ' unusable.
                blnEditValid = False
                Exit Sub
            End If
            Call icBolt.GetBoltData(typGetFastenerDataCatalog.objShape)
            ' From here on the anchor read for ShapeOrigin comes from the inner bolt shape found,
            ' not from the clicked parent.
            objEditBolt = typGetFastenerDataCatalog.objShape
            Call SetShapePosition(tBoltPosition, icBolt)
        End If

        ' Sizes are stored in inches; metric parts are shown in millimetres, so 0.3937 in becomes
        ' 10 mm.
        Call icBolt1.GetBoltData(objBolt)
        Select Case icBolt1.Metric

            Case False
                ' Threads per inch are kept unconverted in both unit systems; only the lengths and
                ' diameters are scaled.
                dblThreadsPerInch = icBolt1.ThreadsPerInch
                dblNominalSize = icBolt1.NominalSize
                dblLength = icBolt1.Length
                dblBodyDiameter = icBolt1.BodyDiameter
                dblOverrideThreadLength = icBolt1.OverrideThreadLength
                intUnits = UNITS_ENGLISH

            Case True
                dblThreadsPerInch = icBolt1.ThreadsPerInch
                dblNominalSize = (icBolt1.NominalSize * 25.4)
                dblLength = (icBolt1.Length * 25.4)
                dblBodyDiameter = (icBolt1.BodyDiameter * 25.4)
                dblOverrideThreadLength = (icBolt1.OverrideThreadLength * 25.4)
                intUnits = UNITS_METRIC

        End Select

        ' Update the data source
        CurrentBoltData.bMetric = icBolt1.Metric
        CurrentBoltData.lngHeadType = icBolt1.HeadType
        CurrentBoltData.lngBodyType = icBolt1.BodyType

        ' blnStandard is the inverse of Heavy: a heavy bolt is stored as not standard.
        If (icBolt1.Heavy = True) Then
            CurrentBoltData.blnStandard = False
        Else
            CurrentBoltData.blnStandard = True
        End If

        'Get Nut data if applicable
        If ((blnUseOldCode = True) And (icBolt1.Nut <> Fastener.NutTypes.None)) Then

            typGetFastenerDataCatalog = GetFastener(objParentShape, intOrder, FASTENER_NUT)

            If typGetFastenerDataCatalog.blnShapeFound Then
                Call icNut.GetNutData(typGetFastenerDataCatalog.objShape)
                CurrentBoltData.lngNut = icNut.NutType
                objEditNut = typGetFastenerDataCatalog.objShape
                blnNutExists = True

                ' The nut's position is taken from its anchor, while the washer below uses
                ' SetShapePosition with the data read by icWasher.
                icICPosition = New ICAOCommon.ICPosition
                Call icICPosition.GetAnchorFromShape(objEditNut)

                tNutPosition.dblXPos = icICPosition.AnchorPosX
                tNutPosition.dblYPos = icICPosition.AnchorPosY
                tNutPosition.dblZpos = icICPosition.AnchorPosZ

                tNutPosition.dblXRot = icICPosition.AnchorRotX
                tNutPosition.dblYRot = icICPosition.AnchorRotY
                tNutPosition.dblZRot = icICPosition.AnchorRotZ
                tNutPosition.dblRotAngle = icICPosition.AnchorRotAngle

                icICPosition = Nothing
            Else
                CurrentBoltData.lngNut = Fastener.NutTypes.NoNut
                blnNutExists = False
            End If

        Else
            CurrentBoltData.lngNut = Fastener.NutTypes.NoNut
            blnNutExists = False
        End If

        'Get Washer data if applicable
        If (blnUseOldCode = True And icBolt1.Washer <> Fastener.WasherTypes.None) Then

            typGetFastenerDataCatalog = GetFastener(objParentShape, intOrder, FASTENER_WASHER)

            If typGetFastenerDataCatalog.blnShapeFound Then
                Call icWasher.GetWasherData(typGetFastenerDataCatalog.objShape)
                CurrentBoltData.lngWasher = icWasher.WasherType
                objEditWasher = typGetFastenerDataCatalog.objShape
                blnWasherExists = True
                Call SetShapePosition(tWasherPosition, icWasher)
            Else
                CurrentBoltData.lngWasher = Fastener.WasherTypes.NoWasher
                blnWasherExists = False
            End If

        Else
            CurrentBoltData.lngWasher = Fastener.WasherTypes.NoWasher
            blnWasherExists = False
        End If

        ' Change the units
        Call SetUnits(intUnits, True)
        CurrentBoltData.dblBodyDiameter = dblBodyDiameter
        CurrentBoltData.dblNominalSize = dblNominalSize
        CurrentBoltData.dblLength = dblLength
        CurrentBoltData.dblThreadsPerInch = dblThreadsPerInch
        CurrentBoltData.strMaterial = icBolt1.Material
        CurrentBoltData.dblOverrideThreadLength = dblOverrideThreadLength
        CurrentBoltData.lDwgTransferFlags = icBolt1.TransferToDrawingFlags
        CurrentBoltData.szCallout = icBolt1.ThreadCallout

        ' Copies every CurrentBoltData field set above. OriginalBoltData therefore keeps the
        ' values as they were loaded, whatever later changes are made to CurrentBoltData.
        OriginalBoltData.blnStandard = CurrentBoltData.blnStandard
        OriginalBoltData.dblBodyDiameter = CurrentBoltData.dblBodyDiameter
        OriginalBoltData.dblLength = CurrentBoltData.dblLength
        OriginalBoltData.dblNominalSize = CurrentBoltData.dblNominalSize
        OriginalBoltData.dblThreadsPerInch = CurrentBoltData.dblThreadsPerInch
        OriginalBoltData.lngBodyType = CurrentBoltData.lngBodyType
        OriginalBoltData.lngHeadType = CurrentBoltData.lngHeadType

        OriginalBoltData.lngNut = CurrentBoltData.lngNut
        OriginalBoltData.lngWasher = CurrentBoltData.lngWasher
        OriginalBoltData.strMaterial = CurrentBoltData.strMaterial

        OriginalBoltData.bMetric = CurrentBoltData.bMetric
        OriginalBoltData.lDwgTransferFlags = CurrentBoltData.lDwgTransferFlags
        OriginalBoltData.szCallout = CurrentBoltData.szCallout
        OriginalBoltData.dblOverrideThreadLength = CurrentBoltData.dblOverrideThreadLength

        ' Get the bolt's anchor position for relocation
        icICPosition = New ICAOCommon.ICPosition
        ' objEditBolt is the clicked bolt in the older styles and the inner catalog bolt in the
        ' newer style, so ShapeOrigin follows that choice.
        Call icICPosition.GetAnchorFromShape(objEditBolt)

        ShapeOrigin.dblXPos = icICPosition.AnchorPosX
        ShapeOrigin.dblYPos = icICPosition.AnchorPosY
        ShapeOrigin.dblZpos = icICPosition.AnchorPosZ

        ShapeOrigin.dblXRot = icICPosition.AnchorRotX
        ShapeOrigin.dblYRot = icICPosition.AnchorRotY
        ShapeOrigin.dblZRot = icICPosition.AnchorRotZ
        ShapeOrigin.dblRotAngle = icICPosition.AnchorRotAngle

        icICPosition = Nothing

        ' Material and units are set before LoadFormData, so the form is filled after both are in
        ' place.
        Call SetMaterial(CurrentBoltData.strMaterial)

        Call LoadFormData(FASTENER_BOLT)

        ' If a bolt is built without a nut or washer at the start,
        ' then check to ensure that the nut and washer build checkboxes
        ' are disabled.

        If (((CurrentBoltData.lngNut = Fastener.NutTypes.NoNut) And (CurrentBoltData.lngWasher = Fastener.WasherTypes.NoWasher)) And (blnUseOldCode = False)) Then
            g_pDlgInstance.chkBParamAddNut.Enabled = False
            g_pDlgInstance.chkBParamAddWasher.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Follows the same steps as the bolt path but with no catalog handling: the clicked screw
    ''' supplies both the data and the anchor for ShapeOrigin.
    ''' </summary>
    Public Sub EditScrew(ByVal objScrew As Object)
        Dim icScrew As New Screw
        Dim icICPosition As ICAOCommon.ICPosition
        Dim intUnits As Short
        Dim dblNominalSize As Double
        Dim dblBodyDiameter As Double
        Dim dblLength As Double
        Dim dblThreadsPerInch As Double
        Dim dblOverrideThreadLength As Double

        Call icScrew.GetScrewData(objScrew)

        Select Case icScrew.Metric

            Case False
                dblThreadsPerInch = icScrew.ThreadsPerInch
                dblNominalSize = icScrew.NominalSize
                dblLength = icScrew.Length
                dblBodyDiameter = icScrew.BodyDiameter
                intUnits = UNITS_ENGLISH
                dblOverrideThreadLength = icScrew.OverrideThreadLength

            Case True
                ' Threads per inch are kept; LoadFormData shows them as a pitch in millimetres,
                ' for example 16.93 as 25.4 / 16.93 = 1.5 mm.
                dblThreadsPerInch = icScrew.ThreadsPerInch
                dblNominalSize = (icScrew.NominalSize * 25.4)
                dblLength = (icScrew.Length * 25.4)
                dblBodyDiameter = (icScrew.BodyDiameter * 25.4)
                intUnits = UNITS_METRIC
                ' The override thread length is scaled like the other lengths, so an override of
                ' 0.5 in shows as 12.7 mm.
                dblOverrideThreadLength = icScrew.OverrideThreadLength * 25.4

        End Select

        Call SetUnits(intUnits, True)
        CurrentScrewData.bMetric = icScrew.Metric
        CurrentScrewData.lngHeadType = icScrew.HeadType
        CurrentScrewData.lngBodyType = icScrew.BodyType
        CurrentScrewData.lngRecessType = icScrew.CrossRecess
        CurrentScrewData.lngPointType = icScrew.Point
        CurrentScrewData.dblBodyDiameter = dblBodyDiameter
        CurrentScrewData.dblNominalSize = dblNominalSize
        CurrentScrewData.dblLength = dblLength
        CurrentScrewData.dblThreadsPerInch = dblThreadsPerInch
        CurrentScrewData.strMaterial = icScrew.Material
        CurrentScrewData.dblOverrideThreadLength = dblOverrideThreadLength
        CurrentScrewData.lDwgTransferFlags = icScrew.TransferToDrawingFlags
        CurrentScrewData.szCallout = icScrew.ThreadCallout


        icICPosition = New ICAOCommon.ICPosition
        Call icICPosition.GetAnchorFromShape(objScrew)

        ShapeOrigin.dblXPos = icICPosition.AnchorPosX
        ShapeOrigin.dblYPos = icICPosition.AnchorPosY
        ShapeOrigin.dblZpos = icICPosition.AnchorPosZ

        ShapeOrigin.dblXRot = icICPosition.AnchorRotX
        ShapeOrigin.dblYRot = icICPosition.AnchorRotY
        ShapeOrigin.dblZRot = icICPosition.AnchorRotZ
        ShapeOrigin.dblRotAngle = icICPosition.AnchorRotAngle

        icICPosition = Nothing

        Call SetMaterial(CurrentScrewData.strMaterial)

        Call LoadFormData(FASTENER_SCREW)

        ' objEditFastener is set only after the form is loaded, so the form is filled before this
        ' routine records the screw as the shape being edited.
        objEditFastener = objScrew

    End Sub

    ''' <summary>
    ''' Washers keep only a nominal size, a size class and a type, and only the nominal size is
    ''' converted for metric parts.
    ''' </summary>
    Public Sub EditWasher(ByVal objWasher As Object)
        Dim icWasher As New Washer
        Dim intUnits As Short
        Dim dblNominalSize As Double

        Call icWasher.GetWasherData(objWasher)
        Select Case icWasher.Metric

            Case False
                intUnits = UNITS_ENGLISH
                dblNominalSize = icWasher.NominalSize

            Case True
                intUnits = UNITS_METRIC
                dblNominalSize = (icWasher.NominalSize * 25.4)

        End Select

        Call SetUnits(intUnits, True)
        CurrentWasherData.bMetric = icWasher.Metric
        CurrentWasherData.lngWasherSize = icWasher.WasherSize
        CurrentWasherData.lngWasherType = icWasher.WasherType
        CurrentWasherData.dblNominalSize = dblNominalSize
        CurrentWasherData.strMaterial = icWasher.Material

        ' Unlike the screw, bolt and nut paths, the origin is copied from the position values that
        ' GetWasherData read, not from an anchor query.
        ShapeOrigin.dblXPos = icWasher.PosX
        ShapeOrigin.dblYPos = icWasher.PosY
        ShapeOrigin.dblZpos = icWasher.PosZ

        ShapeOrigin.dblXRot = icWasher.RotX
        ShapeOrigin.dblYRot = icWasher.RotY
        ShapeOrigin.dblZRot = icWasher.RotZ
        ShapeOrigin.dblRotAngle = icWasher.RotAngle

        Call SetMaterial(CurrentWasherData.strMaterial)

        Call LoadFormData(FASTENER_WASHER)

        objEditFastener = objWasher

    End Sub

    ''' <summary>
    ''' Pins convert both nominal size and length for metric parts; the position comes from the
    ''' pin's own stored values, as for washers.
    ''' </summary>
    Public Sub EditPin(ByVal objPin As Object)
        Dim icPin As New Pin
        Dim intUnits As Short
        Dim dblNominalSize As Double
        Dim dblLength As Double

        Call icPin.GetPinData(objPin)
        Select Case icPin.Metric

            Case False
                intUnits = UNITS_ENGLISH
                dblNominalSize = icPin.NominalSize
                dblLength = icPin.Length


            Case True
                intUnits = UNITS_METRIC
                dblNominalSize = (icPin.NominalSize * 25.4)
                dblLength = (icPin.Length * 25.4)

        End Select

        Call SetUnits(intUnits, True)
        CurrentPinData.bMetric = icPin.Metric
        CurrentPinData.lngPinType = icPin.PinType
        CurrentPinData.dblLength = dblLength
        CurrentPinData.dblNominalSize = dblNominalSize
        CurrentPinData.strMaterial = icPin.Material

        ShapeOrigin.dblXPos = icPin.PosX
        ShapeOrigin.dblYPos = icPin.PosY
        ShapeOrigin.dblZpos = icPin.PosZ

        ShapeOrigin.dblXRot = icPin.RotX
        ShapeOrigin.dblYRot = icPin.RotY
        ShapeOrigin.dblZRot = icPin.RotZ
        ShapeOrigin.dblRotAngle = icPin.RotAngle

        Call SetMaterial(CurrentPinData.strMaterial)

        Call LoadFormData(FASTENER_PIN)

        objEditFastener = objPin

    End Sub

    ''' <summary>
    ''' Rings have no nominal size: the shaft and housing diameters are the converted values, so a
    ''' metric 0.3937 in shaft shows as 10 mm.
    ''' </summary>
    Public Sub EditRing(ByVal objRing As Object)
        Dim icRing As New Ring
        Dim dblShaftDiameter As Double
        Dim dblHousingDiameter As Double
        Dim intUnits As Short

        Call icRing.GetRingData(objRing)
        Select Case icRing.Metric

            Case False
                dblShaftDiameter = icRing.ShaftDiameter
                dblHousingDiameter = (icRing.HousingDiameter)
                intUnits = UNITS_ENGLISH

            Case True
                dblShaftDiameter = (icRing.ShaftDiameter * 25.4)
                dblHousingDiameter = (icRing.HousingDiameter * 25.4)
                intUnits = UNITS_METRIC

        End Select

        Call SetUnits(intUnits, True)
        CurrentRingData.bMetric = icRing.Metric
        CurrentRingData.dblShaftDiameter = dblShaftDiameter
        CurrentRingData.dblHousingDiameter = dblHousingDiameter
        CurrentRingData.lngRingType = icRing.RingType
        CurrentRingData.strMaterial = icRing.Material

        ShapeOrigin.dblXPos = icRing.PosX
        ShapeOrigin.dblYPos = icRing.PosY
        ShapeOrigin.dblZpos = icRing.PosZ

        ShapeOrigin.dblXRot = icRing.RotX
        ShapeOrigin.dblYRot = icRing.RotY
        ShapeOrigin.dblZRot = icRing.RotZ
        ShapeOrigin.dblRotAngle = icRing.RotAngle

        Call SetMaterial(CurrentRingData.strMaterial)

        Call LoadFormData(FASTENER_RING)

        objEditFastener = objRing

    End Sub

    ''' <summary>
    ''' Nuts are edited on their own shape alone. The bolt path reaches a nut only through
    ''' GetFastener and reads it there with the same GetNutData call.
    ''' </summary>
    Public Sub EditNut(ByVal objNut As Object)
        Dim icNut As New Nut
        Dim icICPosition As ICAOCommon.ICPosition
        Dim intUnits As Short
        Dim dblNominalSize As Double
        Dim dblThreadsPerInch As Double

        Call icNut.GetNutData(objNut)
        Select Case icNut.Metric

            Case True
                ' Threads per inch are kept, as for screws; LoadFormData shows them as a pitch.
                dblThreadsPerInch = icNut.ThreadsPerInch
                ' Only the nominal size is scaled, so 0.5 in becomes 12.7 mm while the thread
                ' count stays per inch.
                dblNominalSize = icNut.NominalSize * 25.4
                intUnits = UNITS_METRIC

            Case False
                dblThreadsPerInch = icNut.ThreadsPerInch
                dblNominalSize = icNut.NominalSize
                intUnits = UNITS_ENGLISH

        End Select

        Call SetUnits(intUnits, True)
        CurrentNutData.bMetric = icNut.Metric
        CurrentNutData.dblNominalSize = dblNominalSize
        CurrentNutData.lngNutSize = icNut.NutSize
        CurrentNutData.lngNutType = icNut.NutType
        CurrentNutData.dblThreadsPerInch = dblThreadsPerInch
        CurrentNutData.strMaterial = icNut.Material
        CurrentNutData.lDwgTransferFlags = icNut.TransferToDrawingFlags
        CurrentNutData.szCallout = icNut.ThreadCallout

        icICPosition = New ICAOCommon.ICPosition
        Call icICPosition.GetAnchorFromShape(objNut)

        ShapeOrigin.dblXPos = icICPosition.AnchorPosX
        ShapeOrigin.dblYPos = icICPosition.AnchorPosY
        ShapeOrigin.dblZpos = icICPosition.AnchorPosZ

        ShapeOrigin.dblXRot = icICPosition.AnchorRotX
        ShapeOrigin.dblYRot = icICPosition.AnchorRotY
        ShapeOrigin.dblZRot = icICPosition.AnchorRotZ
        ShapeOrigin.dblRotAngle = icICPosition.AnchorRotAngle

        icICPosition = Nothing

        Call SetMaterial(CurrentNutData.strMaterial)

        Call LoadFormData(FASTENER_NUT)

        objEditFastener = objNut

    End Sub

    ''' <summary>
    ''' Searches the parent's history for the first shape whose unique ID equals lngUniqueID and
    ''' whose add-on ID matches the class ID for intFastener. On no match blnShapeFound stays False
    ''' and objShape keeps its default value, so callers must check the flag before using the shape.
    ''' </summary>
    Public Function GetFastener(ByVal objParent As Object, _
                               ByVal lngUniqueID As Integer, _
                               ByVal intFastener As Short) As typGetFastenerData

        Dim icScene As New ICAOCommon.SceneUtils
        Dim objTmpHistory As Object
        Dim objTmpShape As Object
        Dim intLoop As Integer
        Dim lngTmpUniqueID As Integer
        Dim strType As String
        Dim strTmpType As String

        GetFastener.blnShapeFound = False

        strType = GetClassID(intFastener)

        ' Only shapes in the parent's history are searched; the search does not look further down
        ' into those shapes' own histories.
        objTmpHistory = icScene.GetShapeHistory(objParent)

        ' Shape items are indexed from 1, and an empty history skips the loop, returning the
        ' not-found result.
        For intLoop = 1 To objTmpHistory.Shapes.Count

            objTmpShape = objTmpHistory.Shapes.Item(intLoop)

            If objTmpShape.Components(EyeShapeComponentTypes.eyeVariableGroup).Count <> 0 Then

                ' The unique ID is read from any shape that has a variable group, but a shape with
                ' no add-on data is skipped even if its ID matches.
                lngTmpUniqueID = objTmpShape.Components(EyeShapeComponentTypes.eyeVariableGroup).Item(1).Variable(1, VAR_UNIQUE_ID).Value

                ' A matchup of the UniqueID
                ' Locates the correct shape
                If objTmpShape.Components(EyeShapeComponentTypes.eyeAddOnData).Count <> 0 Then

                    strTmpType = objTmpShape.Components(EyeShapeComponentTypes.eyeAddOnData).Item(1).Variable(EyeAddOnComponentVariables.eyeAddOnID).Value

                    ' Both tests are needed because a bolt and its nut and washer share one unique
                    ' ID. Searching for the bolt's ID with FASTENER_NUT skips the bolt and the
                    ' washer by their add-on IDs and stops at the nut; the comparison ignores
                    ' letter case.
                    If ((lngTmpUniqueID = lngUniqueID) And (LCase$(strTmpType) = LCase$(strType))) Then
                        GetFastener.objShape = objTmpShape
                        GetFastener.blnShapeFound = True
                        Exit For

                    End If

                End If

            End If

        Next intLoop

        ' The function's own name serves as the result variable, so this returns the record filled
        ' in above.
        Return GetFastener

    End Function

End Module
