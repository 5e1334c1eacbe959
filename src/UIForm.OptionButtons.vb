' Turns clicks on the form's option buttons and on a numbered popup menu into calls on UIHelper,
' passing the chosen ring type, screw body type, screw head type or number. Each option handler
' first returns while m_bInitializing is set, so buttons set from code during setup do not feed
' back into UIHelper. It then acts only when its own button has become checked. CreatePopupMenu
' must run before PopupMenu is used; it binds each menu entry to one of the mnu handlers, and each
' handler passes a fixed integer to UIHelper.PopupNominalSizesSet. Option Strict Off is what lets
' every handler read Checked from eventSender, declared as Object, through late binding.
Option Strict Off
Option Explicit On

Partial Friend Class UIForm
    Inherits System.Windows.Forms.Form

#Region "UI control change handlers"
    ''' <summary>
    ''' Values start at 1, so the default zero of an EValidationErrors variable matches none of the
    ''' named errors.
    ''' </summary>
    Private Enum EValidationErrors
        CircularDependency = 1
        DependentFieldNotEvaluated = 2
        ExpressionToDisabledField = 3
        InvalidExpression = 4
    End Enum

    ''' <summary>
    ''' When one option button in a group replaces another, CheckedChanged fires on both, so the
    ''' Checked test lets only the newly selected button reach UIHelper, giving one ClickRingType
    ''' call per switch rather than two.
    ''' </summary>
    Private Sub optRTypesExternal_CheckedChanged _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optRTypesExternal.CheckedChanged
        ' The form sets this flag while it fills the controls itself, so programmatic checks are
        ' not treated as user choices.
        If m_bInitializing Then Exit Sub

        If eventSender.Checked Then
            UIHelper.ClickRingType(Fastener.RingTypes.External)
        End If
    End Sub

    ''' <summary>
    ''' Same guard-then-check pattern as the external ring handler, passing RingTypes.Internal.
    ''' </summary>
    Private Sub optRTypesInternal_CheckedChanged _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optRTypesInternal.CheckedChanged
        If m_bInitializing Then Exit Sub

        If eventSender.Checked Then
            UIHelper.ClickRingType(Fastener.RingTypes.Internal)
        End If
    End Sub
    ''' <summary>
    ''' The ISL button selects RingTypes.InternalSelfLock, following the same guard and Checked
    ''' test.
    ''' </summary>
    Private Sub optRTypesISL_CheckedChanged _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optRTypesISL.CheckedChanged
        If m_bInitializing Then Exit Sub

        If eventSender.Checked Then
            UIHelper.ClickRingType(Fastener.RingTypes.InternalSelfLock)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, passing RingTypes.LugExternal.
    ''' </summary>
    Private Sub optRTypesLugExternal_CheckedChanged _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optRTypesLugExternal.CheckedChanged
        If m_bInitializing Then Exit Sub

        If eventSender.Checked Then
            UIHelper.ClickRingType(Fastener.RingTypes.LugExternal)
        End If
    End Sub

#Region "OPTION BUTTONS FOR SELECTING SCREW BODY TYPE"
    ''' <summary>
    ''' The body type handlers put the Checked test and the call on one line, but behave like the
    ''' ring type handlers: skip during initialization, act only on the button that became checked.
    ''' </summary>
    Private Sub optSBodyNoBody_CheckedChanged _
      (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
  Handles optSBodyNoBody.CheckedChanged

        If m_bInitializing Then Exit Sub
        If eventSender.Checked Then UIHelper.ClickScrewBodyType(Fastener.ScrewBodyTypes.NoBody)

    End Sub
    ''' <summary>
    ''' Passes ScrewBodyTypes.Reduced when this button gains the check.
    ''' </summary>
    Private Sub optSBodyReduced_CheckedChanged _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optSBodyReduced.CheckedChanged

        If m_bInitializing Then Exit Sub
        If eventSender.Checked Then UIHelper.ClickScrewBodyType(Fastener.ScrewBodyTypes.Reduced)


    End Sub
    ''' <summary>
    ''' Passes ScrewBodyTypes.Shoulder when this button gains the check.
    ''' </summary>
    Private Sub optSBodyShoulder_CheckedChanged _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optSBodyShoulder.CheckedChanged

        If m_bInitializing Then Exit Sub
        If eventSender.Checked Then UIHelper.ClickScrewBodyType(Fastener.ScrewBodyTypes.Shoulder)

    End Sub

    ''' <summary>
    ''' Passes ScrewBodyTypes.Standard when this button gains the check.
    ''' </summary>
    Private Sub optSBodyStandard_CheckedChanged _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optSBodyStandard.CheckedChanged

        If m_bInitializing Then Exit Sub
        If eventSender.Checked Then UIHelper.ClickScrewBodyType(Fastener.ScrewBodyTypes.Standard)

    End Sub
#End Region

#Region "OPTION BUTTONS FOR SELECTION OF SCREW HEAD TYPE"

    ''' <summary>
    ''' This signature names Object and EventArgs without the System prefix, but they are the same
    ''' types as in the other handlers; the head type goes to UIHelper.ClickScrewHead.
    ''' </summary>
    Private Sub optSHeadCheese_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles optSHeadCheese.CheckedChanged

        If m_bInitializing Then Exit Sub
        If eventSender.Checked Then UIHelper.ClickScrewHead(Fastener.HeadTypes.Cheese)

    End Sub

    Private Sub optSHeadCountersunk_CheckedChanged _
       (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optSHeadCountersunk.CheckedChanged
        If m_bInitializing Then Exit Sub
        If eventSender.Checked Then UIHelper.ClickScrewHead(Fastener.HeadTypes.Countersunk)
    End Sub
    Private Sub optSHeadFillister_CheckedChanged _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optSHeadFillister.CheckedChanged
        If m_bInitializing Then Exit Sub
        If eventSender.Checked Then UIHelper.ClickScrewHead(Fastener.HeadTypes.Fillister)
    End Sub
    Private Sub optSHeadFlange_CheckedChanged _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optSHeadFlange.CheckedChanged
        If m_bInitializing Then Exit Sub
        ' The Flange button maps to HeadTypes.HexFlange, not to a value named after the button.
        If eventSender.Checked Then UIHelper.ClickScrewHead(Fastener.HeadTypes.HexFlange)
    End Sub
    Private Sub optSHeadHex_CheckedChanged _
       (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optSHeadHex.CheckedChanged
        If m_bInitializing Then Exit Sub
        If eventSender.Checked Then UIHelper.ClickScrewHead(Fastener.HeadTypes.Hex)
    End Sub
    Private Sub optSHeadNone_CheckedChanged _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optSHeadNone.CheckedChanged

        If m_bInitializing Then Exit Sub
        ' HeadTypes.None is sent like any other head type, so choosing no head still goes through
        ' ClickScrewHead.
        If eventSender.Checked Then UIHelper.ClickScrewHead(Fastener.HeadTypes.None)

    End Sub
    Private Sub optSHeadOval_CheckedChanged _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optSHeadOval.CheckedChanged
        If m_bInitializing Then Exit Sub
        If eventSender.Checked Then UIHelper.ClickScrewHead(Fastener.HeadTypes.Oval)
    End Sub
    Private Sub optSHeadPan_CheckedChanged _
        (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
    Handles optSHeadPan.CheckedChanged
        If m_bInitializing Then Exit Sub
        If eventSender.Checked Then UIHelper.ClickScrewHead(Fastener.HeadTypes.Pan)
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Each call builds a new ContextMenu and replaces whatever PopupMenu held before. The numbered
    ''' entries appear in the order 0 to 6, then 8, 10 and 12, each tied to the handler whose name
    ''' carries the same number.
    ''' </summary>
    Private Sub CreatePopupMenu()
        PopupMenu = New System.Windows.Forms.ContextMenu
        PopupMenu.MenuItems.Add(My.Resources.IDS_DG_MENU_NO_0, AddressOf mnuNumber0_Click)
        PopupMenu.MenuItems.Add(My.Resources.IDS_DG_MENU_NO_1, AddressOf mnuNumber1_Click)
        PopupMenu.MenuItems.Add(My.Resources.IDS_DG_MENU_NO_2, AddressOf mnuNumber2_Click)
        PopupMenu.MenuItems.Add(My.Resources.IDS_DG_MENU_NO_3, AddressOf mnuNumber3_Click)
        PopupMenu.MenuItems.Add(My.Resources.IDS_DG_MENU_NO_4, AddressOf mnuNumber4_Click)
        PopupMenu.MenuItems.Add(My.Resources.IDS_DG_MENU_NO_5, AddressOf mnuNumber5_Click)
        PopupMenu.MenuItems.Add(My.Resources.IDS_DG_MENU_NO_6, AddressOf mnuNumber6_Click)
        PopupMenu.MenuItems.Add(My.Resources.IDS_DG_MENU_NO_8, AddressOf mnuNumber8_Click)
        PopupMenu.MenuItems.Add(My.Resources.IDS_DG_MENU_NO_10, AddressOf mnuNumber10_Click)
        PopupMenu.MenuItems.Add(My.Resources.IDS_DG_MENU_NO_12, AddressOf mnuNumber12_Click)

        ' A menu item whose text is a single hyphen is drawn by ContextMenu as a separator line,
        ' setting the More entry apart from the numbers.
        PopupMenu.MenuItems.Add("-")
        PopupMenu.MenuItems.Add(My.Resources.IDS_MORE, AddressOf mnuMore_Click)
    End Sub

    Public Sub mnuMore_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        ' More passes -1, a value outside the set the numbered entries pass (0 to 6, 8, 10, 12),
        ' so PopupNominalSizesSet receives it as a distinct case.
        UIHelper.PopupNominalSizesSet(-1)
    End Sub
    ''' <summary>
    ''' Each number handler passes the number in its own name; for example, the entry built from
    ''' IDS_DG_MENU_NO_0 reaches this handler and calls PopupNominalSizesSet(0).
    ''' </summary>
    Public Sub mnuNumber0_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        UIHelper.PopupNominalSizesSet(0)
    End Sub
    Public Sub mnuNumber1_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        UIHelper.PopupNominalSizesSet(1)
    End Sub
    ''' <summary>
    ''' The handlers are declared in name order (0, 1, 10, 12, 2, …), which differs from the menu
    ''' order; the pairing rests only on the AddressOf bindings in CreatePopupMenu.
    ''' </summary>
    Public Sub mnuNumber10_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        UIHelper.PopupNominalSizesSet(10)
    End Sub
    Public Sub mnuNumber12_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        UIHelper.PopupNominalSizesSet(12)
    End Sub
    Public Sub mnuNumber2_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        UIHelper.PopupNominalSizesSet(2)
    End Sub
    Public Sub mnuNumber3_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        UIHelper.PopupNominalSizesSet(3)
    End Sub
    Public Sub mnuNumber4_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        UIHelper.PopupNominalSizesSet(4)
    End Sub
    Public Sub mnuNumber5_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        UIHelper.PopupNominalSizesSet(5)
    End Sub
    Public Sub mnuNumber6_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        UIHelper.PopupNominalSizesSet(6)
    End Sub
    Public Sub mnuNumber8_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        UIHelper.PopupNominalSizesSet(8)
    End Sub

End Class
