' Runs the fastener dialog's form-level events. On load it places the form, applies the system
' font, and fills captions, tooltips and combo entries from the resource strings. It also arranges
' tab stops so that only controls tagged with the current tab index take part in keyboard
' navigation. Switching tabs passes the old and new tab index to UIHelper.SetFormData and moves
' the tab stops, and m_intSelectedTab keeps the tab being left until the switch is done. Picture
' and option-button clicks go to UIHelper to set bolt or screw body type, units or ring type, and
' closing saves the window position and drops the six server references.
Option Strict Off
Option Explicit On

Imports ICAOCommon

Partial Friend Class UIForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called from UIForm_Load after the form is positioned, and overwrites the designer text with
    ''' resource strings. Combo entries are replaced by index rather than added, so each combo must
    ''' already hold at least as many items as the highest index written here, or the assignment
    ''' throws ArgumentOutOfRangeException; cboSParamPointTypes, for example, needs five items.
    ''' </summary>
    Public Sub SetControlsFromStringTable()
        fraBHeadTypes.Text = My.Resources.IDS_DG_FRAME_HEAD_TYPES
        fraBBodyTypes.Text = My.Resources.IDS_DG_FRAME_BODY_TYPES
        fraBParameters.Text = My.Resources.IDS_DG_FRAME_PARAMETERS
        fraSHeadTypes.Text = My.Resources.IDS_DG_FRAME_HEAD_TYPES
        fraSBodyTypes.Text = My.Resources.IDS_DG_FRAME_BODY_TYPES
        fraSCrossRecesses.Text = My.Resources.IDS_DG_FRAME_CROSS_RECESSES
        fraSParameters.Text = My.Resources.IDS_DG_FRAME_PARAMETERS
        fraNTypes.Text = My.Resources.IDS_DG_FRAME_TYPES
        fraNSize.Text = My.Resources.IDS_DG_FRAME_SIZE
        fraWTypes.Text = My.Resources.IDS_DG_FRAME_TYPES
        fraWSize.Text = My.Resources.IDS_DG_FRAME_SIZE
        fraPinsType.Text = My.Resources.IDS_DG_FRAME_TYPES
        fraPSize.Text = My.Resources.IDS_DG_FRAME_SIZE
        fraRTypes.Text = My.Resources.IDS_DG_FRAME_TYPES
        fraRSize.Text = My.Resources.IDS_DG_FRAME_SIZE

        ' Head-type options get only a tooltip here and keep their designed Text; optSHeadNone
        ' below is the one exception.
        ToolTip1.SetToolTip(optBHeadHex, My.Resources.IDS_DG_BOLT_OPT_HEX)
        ToolTip1.SetToolTip(optBHeadHexStruct, My.Resources.IDS_DG_BOLT_OPT_HEX_STRUCTURE)
        ToolTip1.SetToolTip(optBHeadSquare, My.Resources.IDS_DG_BOLT_OPT_SQUARE)
        ToolTip1.SetToolTip(optBHeadTHead, My.Resources.IDS_DG_BOLT_OPT_T_HEAD)
        ToolTip1.SetToolTip(optBHeadRound, My.Resources.IDS_DG_BOLT_OPT_ROUND)
        ToolTip1.SetToolTip(optBHeadRoundSquare, My.Resources.IDS_DG_BOLT_OPT_ROUND_HEAD_SQUARE_NECK)
        ToolTip1.SetToolTip(optBHeadCounterSunk, My.Resources.IDS_DG_BOLT_OPT_COUNTERSUNK)
        ToolTip1.SetToolTip(optBHeadRoundFin, My.Resources.IDS_DG_BOLT_OPT_ROUND_HEAD_FIN_NECK)

        ToolTip1.SetToolTip(optSHeadHex, My.Resources.IDS_DG_SCREW_OPT_HEX)
        ToolTip1.SetToolTip(optSHeadWasher, My.Resources.IDS_DG_SCREW_OPT_HEX_WASHER)
        ToolTip1.SetToolTip(optSHeadFlange, My.Resources.IDS_DG_SCREW_OPT_HEX_FLANGE)
        ToolTip1.SetToolTip(optSHeadCheese, My.Resources.IDS_DG_SCREW_OPT_CHEESE)
        ToolTip1.SetToolTip(optSHeadFillister, My.Resources.IDS_DG_SCREW_OPT_FILLISTER)
        ToolTip1.SetToolTip(optSHeadPan, My.Resources.IDS_DG_SCREW_OPT_PAN)
        ToolTip1.SetToolTip(optSHeadRound, My.Resources.IDS_DG_SCREW_OPT_ROUND)
        ToolTip1.SetToolTip(optSHeadSocket, My.Resources.IDS_DG_SCREW_OPT_SOCKET)
        ToolTip1.SetToolTip(optSHeadCountersunk, My.Resources.IDS_DG_SCREW_OPT_COUNTERSUNK)
        ToolTip1.SetToolTip(optSHeadOval, My.Resources.IDS_DG_SCREW_OPT_COUNTERSUNK_OVAL)
        ToolTip1.SetToolTip(optSHeadWing, My.Resources.IDS_DG_SCREW_OPT_WING)
        ToolTip1.SetToolTip(optSHeadThumb, My.Resources.IDS_DG_SCREW_OPT_THUMB)
        ToolTip1.SetToolTip(optSHeadNone, My.Resources.IDS_DG_SCREW_OPT_NO_HEAD)
        ' optSHeadNone is the only head option whose visible Text is also replaced, with the
        ' generic none string, alongside its tooltip.
        optSHeadNone.Text = My.Resources.IDS_NONE
        ToolTip1.SetToolTip(optSCrossSlot, My.Resources.IDS_DG_SCREW_OPT_CR_SLOT)
        ToolTip1.SetToolTip(optSCrossType2, My.Resources.IDS_DG_SCREW_OPT_CR_TYPE_II)
        ToolTip1.SetToolTip(optSCrossType1, My.Resources.IDS_DG_SCREW_OPT_CR_TYPE_1)
        ToolTip1.SetToolTip(optSCrossType1A, My.Resources.IDS_DG_SCREW_OPT_CR_TYPE_1A)
        ToolTip1.SetToolTip(optSCrossType3, My.Resources.IDS_DG_SCREW_OPT_CR_TYPE_III)
        ToolTip1.SetToolTip(optSCrossHex, My.Resources.IDS_DG_SCREW_OPT_CR_HEX)


        ' Nut, washer, pin and ring type options are handled like the head options: tooltip only,
        ' Text untouched.
        ToolTip1.SetToolTip(optNTypesStandard, My.Resources.IDS_DG_NUTS_OPT_STANDARD)
        ToolTip1.SetToolTip(optNTypesWasherFace, My.Resources.IDS_DG_NUTS_OPT_WASHER_FACE)
        ToolTip1.SetToolTip(optNTypesInsertLocking, My.Resources.IDS_DG_NUTS_OPT_INSERT_LOCKING)
        ToolTip1.SetToolTip(optNTypesSelfLocking, My.Resources.IDS_DG_NUTS_OPT_SELF_LOCKING)
        ToolTip1.SetToolTip(optNTypesCastle, My.Resources.IDS_DG_NUTS_OPT_SLOTTED_CASTLE)
        ToolTip1.SetToolTip(optNTypesDome, My.Resources.IDS_DG_NUTS_OPT_DOME)
        ToolTip1.SetToolTip(optNTypesWing, My.Resources.IDS_DG_NUTS_OPT_WING)
        ToolTip1.SetToolTip(optNTypesSquare, My.Resources.IDS_DG_NUTS_OPT_SQUARE)
        ToolTip1.SetToolTip(optWTypesPlain, My.Resources.IDS_DG_WASHERS_OPT_PLAIN)
        ToolTip1.SetToolTip(optWTypesChamfered, My.Resources.IDS_DG_WASHERS_OPT_CHAMFERED)
        ToolTip1.SetToolTip(optWTypesSingleCoil, My.Resources.IDS_DG_WASHERS_OPT_SINGLE_COIL)
        ToolTip1.SetToolTip(optWTypesDoubleCoil, My.Resources.IDS_DG_WASHERS_OPT_DOUBLE_COIL)
        ToolTip1.SetToolTip(optWTypesRoundTaper, My.Resources.IDS_DG_WASHERS_OPT_ROUND_TAPER)
        ToolTip1.SetToolTip(optWTypesETeeth, My.Resources.IDS_DG_WASHERS_OPT_EXTERNAL_TEETH)
        ToolTip1.SetToolTip(optWTypesITeeth, My.Resources.IDS_DG_WASHERS_OPT_INTERNAL_TEETH)
        ToolTip1.SetToolTip(optWTypesCrinkle, My.Resources.IDS_DG_WASHERS_OPT_CRINKLE)
        ToolTip1.SetToolTip(optWTypesSquare, My.Resources.IDS_DG_WASHERS_OPT_SQUARE)
        ToolTip1.SetToolTip(optPTypesParallel, My.Resources.IDS_DG_PINS_OPT_PARALLEL)
        ToolTip1.SetToolTip(optPTypesCotter, My.Resources.IDS_DG_PINS_OPT_COTTER)
        ToolTip1.SetToolTip(optPTypesTaper, My.Resources.IDS_DG_PINS_OPT_TAPER)
        ToolTip1.SetToolTip(optPTypesSpring, My.Resources.IDS_DG_PINS_OPT_SPRING_TENSION)
        ToolTip1.SetToolTip(optPTypesGrooved, My.Resources.IDS_DG_PINS_OPT_GROOVED)
        ToolTip1.SetToolTip(optRTypesExternal, My.Resources.IDS_DG_RINGS_OPT_EXTERNAL)
        ToolTip1.SetToolTip(optRTypesLugExternal, My.Resources.IDS_DG_RINGS_OPT_LUG_EXTERNAL)
        ToolTip1.SetToolTip(optRTypesInternal, My.Resources.IDS_DG_RINGS_OPT_INTERNAL)
        ToolTip1.SetToolTip(optRTypesERing, My.Resources.IDS_DG_RINGS_OPT_ERING)
        ToolTip1.SetToolTip(optRTypesESL, My.Resources.IDS_DG_RINGS_OPT_EXTERNAL_SELF_LOCKING)
        ToolTip1.SetToolTip(optRTypesISL, My.Resources.IDS_DG_RINGS_OPT_INTERNAL_SELF_LOCKING)

        ' The standard, shoulder and reduced strings serve both body frames; only the screw body
        ' frame adds the no-body choice.
        optBBodyStandard.Text = My.Resources.IDS_DG_OPT_STANDARD
        optBBodyShoulder.Text = My.Resources.IDS_DG_OPT_SHOULDER
        optBBodyReduced.Text = My.Resources.IDS_DG_OPT_REDUCED

        ' Index 0 becomes the standard weight and index 1 the heavy one; UIForm_Activated selects
        ' index 0, so standard is what the combo shows after each activation.
        cboBParamWeight.Items.Item(0) = My.Resources.IDS_DG_OPT_STANDARD
        cboBParamWeight.Items.Item(1) = My.Resources.IDS_DG_OPT_HEAVY
        lblBParamNSize.Text = My.Resources.IDS_DG_LBL_NOMINAL_SIZE
        lblBParamLength.Text = My.Resources.IDS_DG_LBL_LENGTH
        chkBParamAddNut.Text = My.Resources.IDS_DG_CHK_ADD_NUT
        chkBParamAddWasher.Text = My.Resources.IDS_DG_CHK_ADD_WASHER

        optSBodyStandard.Text = My.Resources.IDS_DG_OPT_STANDARD
        optSBodyShoulder.Text = My.Resources.IDS_DG_OPT_SHOULDER
        optSBodyReduced.Text = My.Resources.IDS_DG_OPT_REDUCED
        optSBodyNoBody.Text = My.Resources.IDS_DG_OPT_NO_BODY

        lblSParamNSize.Text = My.Resources.IDS_DG_LBL_NOMINAL_SIZE
        lblSParamLength.Text = My.Resources.IDS_DG_LBL_LENGTH
        lblSParamPointTypes.Text = My.Resources.IDS_DG_LBL_POINT_TYPES
        ' The five point types fill indices 0 through 4 in this order, flat first and self-tapping
        ' last, so code that reads cboSParamPointTypes.SelectedIndex relies on this order.
        cboSParamPointTypes.Items.Item(0) = My.Resources.IDS_DG_CBO_POINT_TYPES_FLAT
        cboSParamPointTypes.Items.Item(1) = My.Resources.IDS_DG_CBO_POINT_TYPES_CHAMFERED
        cboSParamPointTypes.Items.Item(2) = My.Resources.IDS_DG_CBO_POINT_TYPES_ROUND
        cboSParamPointTypes.Items.Item(3) = My.Resources.IDS_DG_CBO_POINT_TYPES_CONE
        cboSParamPointTypes.Items.Item(4) = My.Resources.IDS_DG_CBO_POINT_TYPES_SELF_TAPPING

        ' Nut size options get visible Text here, unlike the nut type options above, which only
        ' get tooltips.
        optNSizeJam.Text = My.Resources.IDS_DG_OPT_JAM
        optNSizeStandard.Text = My.Resources.IDS_DG_OPT_STANDARD
        optNSizeHeavy.Text = My.Resources.IDS_DG_OPT_HEAVY
        lblNSizeNSize.Text = My.Resources.IDS_DG_LBL_NOMINAL_SIZE

        lblWSizeNSize.Text = My.Resources.IDS_DG_LBL_NOMINAL_SIZE
        optWSizeNarrow.Text = My.Resources.IDS_DG_OPT_NARROW
        optWSizeRegular.Text = My.Resources.IDS_DG_OPT_REGULAR
        optWSizeWide.Text = My.Resources.IDS_DG_OPT_WIDE

        lblPSizeNSize.Text = My.Resources.IDS_DG_LBL_NOMINAL_SIZE
        lblPSizeLength.Text = My.Resources.IDS_DG_LBL_LENGTH

        lblRSizeShaftDiameter.Text = My.Resources.IDS_DG_LBL_SHAFT_DIAMETER
        lblRSizeHousingDiameter.Text = My.Resources.IDS_DG_LBL_HOUSING_DIAMETER

        lblMaterial.Text = My.Resources.IDS_DG_LBL_MATERIAL
        ' optEnglish and optMetric get their captions here; their CheckedChanged handlers further
        ' down pass the matching units to UIHelper.SetUnits.
        optEnglish.Text = My.Resources.IDS_DG_OPT_ENGLISH
        optMetric.Text = My.Resources.IDS_DG_OPT_METRIC

        cmdOK.Text = My.Resources.IDS_DG_BTN_OK
        cmdCancel.Text = My.Resources.IDS_DG_BTN_CANCEL


        'cosmetic threads
        fraBCosmeticThread.Text = My.Resources.IDS_COSMETIC_THREADS
        fraSCosmeticThreads.Text = My.Resources.IDS_COSMETIC_THREADS
        fraNCosmeticThreads.Text = My.Resources.IDS_COSMETIC_THREADS
        chkBTransferThread.Text = My.Resources.IDS_CS_TRANSFER_THREAD
        chkSTransferThread.Text = My.Resources.IDS_CS_TRANSFER_THREAD
        chkNTransferThread.Text = My.Resources.IDS_CS_TRANSFER_THREAD
        chkBTransferCallout.Text = My.Resources.IDS_CS_TRANSFER_CALLOUT
        chkSTransferCallout.Text = My.Resources.IDS_CS_TRANSFER_CALLOUT
        chkNTransferCallout.Text = My.Resources.IDS_CS_TRANSFER_CALLOUT
        lblBCallout.Text = My.Resources.IDS_THREAD_CALLOUT
        lblSCallout.Text = My.Resources.IDS_THREAD_CALLOUT

        lblNCallout.Text = My.Resources.IDS_THREAD_CALLOUT

        ' Positions come from the INDEX_BN_* constants, not from the order of these lines, so
        ' square is written before slotted castle yet lands wherever INDEX_BN_SQUARE points. Any
        ' constant at or beyond the combo's item count throws.
        cboBParamAddNut.Items(INDEX_BN_STANDARD) = My.Resources.IDS_DG_NUTS_OPT_STANDARD
        cboBParamAddNut.Items(INDEX_BN_WASHER_FACE) = My.Resources.IDS_DG_NUTS_OPT_WASHER_FACE
        cboBParamAddNut.Items(INDEX_BN_INSERT_LOCKING) = My.Resources.IDS_DG_NUTS_OPT_INSERT_LOCKING
        cboBParamAddNut.Items(INDEX_BN_SELF_LOCKING) = My.Resources.IDS_DG_NUTS_OPT_SELF_LOCKING
        cboBParamAddNut.Items(INDEX_BN_SQUARE) = My.Resources.IDS_DG_NUTS_OPT_SQUARE
        cboBParamAddNut.Items(INDEX_BN_SLOTTED_CASTLE) = My.Resources.IDS_DG_NUTS_OPT_SLOTTED_CASTLE
        cboBParamAddNut.Items(INDEX_BN_DOME) = My.Resources.IDS_DG_NUTS_OPT_DOME
        cboBParamAddNut.Items(INDEX_BN_WING) = My.Resources.IDS_DG_NUTS_OPT_WING

        ' As with the nut combo, the INDEX_BW_* constants decide each washer entry's slot, and all
        ' nine slots must already exist in cboBParamAddWasher.
        cboBParamAddWasher.Items(INDEX_BW_PLAIN) = My.Resources.IDS_DG_WASHERS_OPT_PLAIN
        cboBParamAddWasher.Items(INDEX_BW_CHAMFERED) = My.Resources.IDS_DG_WASHERS_OPT_CHAMFERED
        cboBParamAddWasher.Items(INDEX_BW_SINGLE_COIL) = My.Resources.IDS_DG_WASHERS_OPT_SINGLE_COIL
        cboBParamAddWasher.Items(INDEX_BW_DOUBLE_COIL) = My.Resources.IDS_DG_WASHERS_OPT_DOUBLE_COIL
        cboBParamAddWasher.Items(INDEX_BW_ROUND_TAPER) = My.Resources.IDS_DG_WASHERS_OPT_ROUND_TAPER
        cboBParamAddWasher.Items(INDEX_BW_EXTERNAL_TEETH) = My.Resources.IDS_DG_WASHERS_OPT_EXTERNAL_TEETH
        cboBParamAddWasher.Items(INDEX_BW_INTERNAL_TEETH) = My.Resources.IDS_DG_WASHERS_OPT_INTERNAL_TEETH
        cboBParamAddWasher.Items(INDEX_BW_CRINKLE) = My.Resources.IDS_DG_WASHERS_OPT_CRINKLE
        cboBParamAddWasher.Items(INDEX_BW_SQUARE) = My.Resources.IDS_DG_WASHERS_OPT_SQUARE

    End Sub
    ''' <summary>
    ''' Only turns tab stops on, for controls whose numeric Tag equals SelectedTab; it never turns
    ''' any off, which is why UIForm_Load clears TabStop on every tagged control first. With
    ''' SelectedTab 2, a control tagged "2" becomes a tab stop and one tagged "0" keeps the False it
    ''' got at load. For Each over Controls visits the form's direct children only, not controls
    ''' nested inside containers.
    ''' </summary>
    Public Sub InitializeTabWithFocus()
        Dim objControl As System.Windows.Forms.Control
        For Each objControl In Controls
            ' IsNumeric screens out controls whose Tag is empty or non-numeric text, so the CInt
            ' below is only reached with a value that converts.
            If (IsNumeric(objControl.Tag)) Then
                If CInt(objControl.Tag) = SelectedTab Then
                    objControl.TabStop = True
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Does nothing in edit mode, and that includes not updating m_intSelectedTab, so while editing
    ''' the stored tab can differ from ctlTabs.SelectedIndex.
    ''' </summary>
    Private Sub ctlTabs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ctlTabs.SelectedIndexChanged
        Dim intLastTab As Integer
        Dim intNewTab As Integer
        Dim objCtrl As System.Windows.Forms.Control

        If EditMode <> UIFormModes.MODE_EDIT Then
            ' m_intSelectedTab still holds the tab being left here, because it is overwritten only
            ' after the tab stops have been moved.
            intLastTab = m_intSelectedTab
            intNewTab = ctlTabs.SelectedIndex

            'clear
            UIHelper.SetDisplayText("")
            ' After the display text is emptied, SetFormData receives the previous and new tab
            ' index, for example 0 and 2 when moving from the first tab to the third.
            UIHelper.SetFormData(intLastTab, intNewTab)

            'change focus
            For Each objCtrl In Me.Controls
                If (IsNumeric(objCtrl.Tag)) Then
                    ' Both tests run for every tagged control, in this order. Moving from tab 0 to
                    ' tab 2 turns off controls tagged "0" and turns on those tagged "2". If the
                    ' old and new index are equal, the second test runs last and leaves the
                    ' control's TabStop True.
                    If CInt(objCtrl.Tag) = intLastTab Then
                        objCtrl.TabStop = False
                    End If
                    If CInt(objCtrl.Tag) = intNewTab Then
                        objCtrl.TabStop = True
                    End If
                End If
            Next

            'reset
            m_intSelectedTab = ctlTabs.SelectedIndex

        End If
    End Sub

    ''' <summary>
    ''' Activated fires every time the form becomes the active window, not only on first show, so
    ''' the weight combo returns to index 0 each time before UIHelper.OnFormActivate runs.
    ''' </summary>
    Private Sub UIForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        'To invoke ctlTabs_SelectedIndexChanged for bolts,
        cboBParamWeight.SelectedIndex = 0

        UIHelper.OnFormActivate()
    End Sub

    ''' <summary>
    ''' Order matters here: font and position come first, then the resource text, then every tagged
    ''' control loses its tab stop before InitializeTabWithFocus turns the current tab's controls
    ''' back on. Swapping those last two steps would leave no tagged control as a tab stop.
    ''' </summary>
    Private Sub UIForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim objDialogUtils As New DialogUtils
        Dim lId As DialogUtils.ICToolDialogs
        Dim lLeft As Integer, lTop As Integer

        'Get font
        Dim objIcSystemUtils As New ICSystemUtils
        objIcSystemUtils.SetDefaultSystemFont(Me, True)

        lId = DialogUtils.ICToolDialogs.BidForm
        ' The start position is looked up under the BidForm id, the same id that UIForm_FormClosed
        ' passes to SetStartPosition.
        objDialogUtils.GetStartPosition(lId, lLeft, lTop)

        Me.Top = lTop
        Me.Left = lLeft
        SetControlsFromStringTable()

        'prevent selection of all controls w/tags
        Dim objControl As System.Windows.Forms.Control
        For Each objControl In Me.Controls
            If (IsNumeric(objControl.Tag)) Then
                objControl.TabStop = False
            End If
        Next
        'initialize with focus
        InitializeTabWithFocus()
        CreatePopupMenu()

        ' In insert mode the initial tab index is recorded now, so the first tab change passes the
        ' correct previous tab to SetFormData; in other modes m_intSelectedTab is left untouched
        ' here.
        If EditMode = UIFormModes.MODE_INSERT Then
            m_intSelectedTab = ctlTabs.SelectedIndex
        End If

    End Sub

    ''' <summary>
    ''' Hands the form's current Left and Top to DialogUtils.SetStartPosition under the BidForm id,
    ''' the same id UIForm_Load reads with GetStartPosition.
    ''' </summary>
    Private Sub UIForm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim lId As DialogUtils.ICToolDialogs
        Dim lLeft As Integer, lTop As Integer
        Dim objDialogUtils As New DialogUtils

        lId = DialogUtils.ICToolDialogs.BidForm
        lLeft = Me.Left
        lTop = Me.Top
        objDialogUtils.SetStartPosition(lId, lLeft, lTop)
        ' Top and Left are then set from lTop and lLeft, which still hold the values just read
        ' from the form unless SetStartPosition changed them.
        Me.Top = lTop
        Me.Left = lLeft


        'Release server tables
        m_cBoltServer = Nothing
        m_cScrewServer = Nothing
        m_cNutServer = Nothing
        m_cWasherServer = Nothing
        m_cPinServer = Nothing
        m_cRingServer = Nothing
    End Sub

    Private Sub imgBBodyReducedBody_Click(ByVal eventSender As System.Object, _
                                          ByVal eventArgs As System.EventArgs) Handles imgBBodyReducedBody.Click
        ' Image clicks call the helper directly, without the m_bInitializing check that the option
        ' handlers use.
        UIHelper.SetBoltBodyType(Fastener.BoltBodyTypes.Reduced)
    End Sub

    ''' <summary>
    ''' Body and thread pictures come in pairs: both pictures of one body style set the same type,
    ''' so this one selects Reduced exactly like imgBBodyReducedBody.
    ''' </summary>
    Private Sub imgBBodyReducedThread_Click(ByVal eventSender As System.Object, _
                                            ByVal eventArgs As System.EventArgs) Handles imgBBodyReducedThread.Click
        UIHelper.SetBoltBodyType(Fastener.BoltBodyTypes.Reduced)
    End Sub

    Private Sub imgBBodyShoulderBody_Click(ByVal eventSender As System.Object, _
                                            ByVal eventArgs As System.EventArgs) Handles imgBBodyShoulderBody.Click
        ' Both shoulder pictures set BoltBodyTypes.Shoulder, and both standard pictures below set
        ' Standard.
        UIHelper.SetBoltBodyType(Fastener.BoltBodyTypes.Shoulder)
    End Sub

    Private Sub imgBBodyShoulderThread_Click(ByVal eventSender As System.Object, _
                                            ByVal eventArgs As System.EventArgs) Handles imgBBodyShoulderThread.Click
        UIHelper.SetBoltBodyType(Fastener.BoltBodyTypes.Shoulder)
    End Sub

    Private Sub imgBBodyStandBody_Click(ByVal eventSender As System.Object, _
                                            ByVal eventArgs As System.EventArgs) Handles imgBBodyStandBody.Click
        UIHelper.SetBoltBodyType(Fastener.BoltBodyTypes.Standard)
    End Sub

    Private Sub imgBBodyStandThread_Click(ByVal eventSender As System.Object, _
                                            ByVal eventArgs As System.EventArgs) Handles imgBBodyStandThread.Click
        UIHelper.SetBoltBodyType(Fastener.BoltBodyTypes.Standard)
    End Sub

    ''' <summary>
    ''' Setting Checked raises optNSizeHeavy's CheckedChanged event, so a picture click takes the
    ''' same route as clicking the option itself; if the option is already checked, no event is
    ''' raised.
    ''' </summary>
    Private Sub imgNSizeHeavy_Click(ByVal eventSender As System.Object, _
                                          ByVal eventArgs As System.EventArgs) Handles imgNSizeHeavy.Click
        optNSizeHeavy.Checked = True
    End Sub

    Private Sub imgNSizeJam_Click(ByVal eventSender As System.Object, _
                                  ByVal eventArgs As System.EventArgs) Handles imgNSizeJam.Click
        optNSizeJam.Checked = True
    End Sub

    Private Sub imgNSizeStandard_Click(ByVal eventSender As System.Object, _
                                  ByVal eventArgs As System.EventArgs) Handles imgNSizeStandard.Click
        optNSizeStandard.Checked = True
    End Sub

    Private Sub imgSBodyHexBody_Click(ByVal eventSender As System.Object, _
                                          ByVal eventArgs As System.EventArgs) Handles imgSBodyHexBody.Click
        ' The screw pictures are paired in the same way as the bolt pictures: the body picture and
        ' the screw picture of a style both pass the same ScrewBodyTypes value.
        UIHelper.SetScrewBodyType(Fastener.ScrewBodyTypes.Standard)
    End Sub
    Private Sub imgSBodyHexScrew_Click(ByVal eventSender As System.Object, _
                                        ByVal eventArgs As System.EventArgs) Handles imgSBodyHexScrew.Click
        UIHelper.SetScrewBodyType(Fastener.ScrewBodyTypes.Standard)
    End Sub

    Private Sub imgSBodyNoHead_Click(ByVal eventSender As System.Object, _
                                            ByVal eventArgs As System.EventArgs) Handles imgSBodyNoHead.Click
        ' This picture selects ScrewBodyTypes.NoBody.
        UIHelper.SetScrewBodyType(Fastener.ScrewBodyTypes.NoBody)
    End Sub

    Private Sub imgSBodyReducedBody_Click(ByVal eventSender As System.Object, _
                                            ByVal eventArgs As System.EventArgs) Handles imgSBodyReducedBody.Click
        UIHelper.SetScrewBodyType(Fastener.ScrewBodyTypes.Reduced)
    End Sub
    Private Sub imgSBodyReducedScrew_Click(ByVal eventSender As System.Object, _
                                        ByVal eventArgs As System.EventArgs) Handles imgSBodyReducedScrew.Click
        UIHelper.SetScrewBodyType(Fastener.ScrewBodyTypes.Reduced)
    End Sub

    Private Sub imgSBodyShoulderBody_Click(ByVal eventSender As System.Object, _
                                           ByVal eventArgs As System.EventArgs) Handles imgSBodyShoulderBody.Click
        UIHelper.SetScrewBodyType(Fastener.ScrewBodyTypes.Shoulder)
    End Sub
    Private Sub imgSBodyShoulderScrew_Click(ByVal eventSender As System.Object, _
                                            ByVal eventArgs As System.EventArgs) Handles imgSBodyShoulderScrew.Click
        UIHelper.SetScrewBodyType(Fastener.ScrewBodyTypes.Shoulder)
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being cleared as well as the one being set. The Checked
    ''' test makes the helper run once per choice, and m_bInitializing suppresses calls while the
    ''' form is being filled in.
    ''' </summary>
    Private Sub optBBodyStandard_CheckedChanged(ByVal eventSender As System.Object, _
                                                ByVal eventArgs As System.EventArgs) Handles optBBodyStandard.CheckedChanged
        If Not m_bInitializing Then
            ' Checked is read through late binding on the Object parameter, which Option Strict
            ' Off allows; a sender without a Checked member would fail only at run time.
            If eventSender.Checked Then
                UIHelper.SetBoltBodyType(Fastener.BoltBodyTypes.Standard)
            End If
        End If
    End Sub

    Private Sub optBBodyShoulder_CheckedChanged(ByVal eventSender As System.Object, _
                                                ByVal eventArgs As System.EventArgs) Handles optBBodyShoulder.CheckedChanged
        If Not m_bInitializing Then
            If eventSender.Checked Then
                UIHelper.SetBoltBodyType(Fastener.BoltBodyTypes.Shoulder)
            End If
        End If
    End Sub

    Private Sub optBBodyReduced_CheckedChanged(ByVal eventSender As System.Object, _
                                               ByVal eventArgs As System.EventArgs) Handles optBBodyReduced.CheckedChanged
        If Not m_bInitializing Then
            If eventSender.Checked Then
                UIHelper.SetBoltBodyType(Fastener.BoltBodyTypes.Reduced)
            End If
        End If
    End Sub

    Private Sub optEnglish_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optEnglish.CheckedChanged
        If Not m_bInitializing Then
            If eventSender.Checked Then
                ' Units change only when the English button has just become checked and
                ' UIHelper.bSettingUnits is False. While that flag is set, a change to this option
                ' raises the event without a second SetUnits call.
                If Not UIHelper.bSettingUnits Then
                    UIHelper.SetUnits(UIHelper.UNITS_ENGLISH, False)
                End If
            End If
        End If
    End Sub

    Private Sub optMetric_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optMetric.CheckedChanged
        If Not m_bInitializing Then
            If eventSender.Checked Then
                ' Mirrors the English handler: Metric is applied only on the checked transition
                ' and only while UIHelper.bSettingUnits is False.
                If Not UIHelper.bSettingUnits Then
                    UIHelper.SetUnits(UIHelper.UNITS_METRIC, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes Fastener.RingTypes.ERing to UIHelper.ClickRingType once the button becomes checked,
    ''' with the same initializing test as the bolt body options.
    ''' </summary>
    Private Sub optRTypesERing_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optRTypesERing.CheckedChanged
        If Not m_bInitializing Then
            If eventSender.Checked Then
                UIHelper.ClickRingType(Fastener.RingTypes.ERing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes Fastener.RingTypes.ExternalSelfLock to UIHelper.ClickRingType under the same
    ''' initializing and Checked tests as the E-ring option.
    ''' </summary>
    Private Sub optRTypesESL_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optRTypesESL.CheckedChanged
        If Not m_bInitializing Then
            If eventSender.Checked Then
                UIHelper.ClickRingType(Fastener.RingTypes.ExternalSelfLock)
            End If
        End If
    End Sub

End Class
