' Validates the fastener dimension fields on this form through one ExpressionServer per fastener
' type, and reacts to the events those servers raise. Each Validating handler asks the matching
' server to evaluate its field and sets Cancel when the result is bad, so Windows Forms keeps
' focus in that control. The Callout combos derive a thread count from the chosen designation and
' write it into the threads field, unless the form is initializing or the user set the threads
' themselves. Failures reported by the servers go to DisplayValidationMessage or
' DisplayValidationError. The servers must be assigned before any of these control events fire,
' since every handler calls into them directly.
Imports ICAOCommon
Imports ICAOStandard
Imports ICAOExpression

Partial Friend Class UIForm
    Inherits System.Windows.Forms.Form

#Region "Class Variables"

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to this server, and assigning a new instance
    ''' rewires them. The bolt, nut, pin and ring servers have event handlers in this file; the
    ''' screw and washer servers are only called through EvaluateField.
    ''' </summary>
    Private WithEvents m_cBoltServer As ExpressionServer
    Private WithEvents m_cScrewServer As ExpressionServer
    Private WithEvents m_cNutServer As ExpressionServer
    Private WithEvents m_cWasherServer As ExpressionServer
    Private WithEvents m_cPinServer As ExpressionServer
    Private WithEvents m_cRingServer As ExpressionServer

#End Region

#Region "Properties"

    ''' <summary>
    ''' Stores and returns the value as given, with no range check, so any integer is accepted.
    ''' </summary>
    Public Property SelectedTab() As Integer
        Get
            Return m_intSelectedTab
        End Get
        Set(ByVal Value As Integer)
            m_intSelectedTab = Value
        End Set
    End Property

#End Region

#Region "Control Events"

    'Event handler for Callout
    Private Sub cboBCallout_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboBCallout.SelectedIndexChanged

        'bUserSetThreadPerInch indicates the user's intent when changing Thread Per Inch. Since this triggers the Changed Event and will cause an
        'infinit loop on the Callout, thus we enforce this validation
        If Not m_bInitializing Then
            If UIHelper.bUserSetThreadPerInch = False Then
                Dim cThreading As New ThreadingStandards
                cThreading.Metric = optMetric.Checked
                ' The Metric flag must be set before the lookup so the designation is read against
                ' the unit system of the selected option button. The result goes through
                ' SetFieldValue, so the threads field changes without the user typing in it.
                SetFieldValue(FasteningComponent.CT_BOLT_PARAM_THREADS, cThreading.GetThreadCountFromDesignation(cboBCallout.Text))
                cThreading = Nothing
            End If
        End If

    End Sub

    'Event handler for BodyDiameter
    Private Sub cboBParamBodyDiameter_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboBParamBodyDiameter.Enter
        ' Tells the bolt server which field now has focus, then shows that field's help text in
        ' the status display.
        m_cBoltServer.OnFieldGotFocus(FasteningComponent.CT_BOLT_PARAM_BODY_DIAMETER)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_BOLT_BODY_DIAMETER)
    End Sub

    ''' <summary>
    ''' Every plain Validating handler below follows this pattern: EvaluateField reports through
    ''' bValueOK, and Cancel becomes its negation so focus stays in the combo until the value
    ''' evaluates.
    ''' </summary>
    Private Sub cboBParamBodyDiameter_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboBParamBodyDiameter.Validating
        ' The incoming Cancel value is overwritten below, so a cancel set earlier in the event
        ' chain is not kept.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cBoltServer.EvaluateField(FasteningComponent.CT_BOLT_PARAM_BODY_DIAMETER, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboBParamLength_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboBParamLength.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cBoltServer.EvaluateField(FasteningComponent.CT_BOLT_PARAM_LENGTH, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboBParamNSize_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboBParamNSize.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cBoltServer.EvaluateField(FasteningComponent.CT_BOLT_PARAM_NOMINAL_SIZE, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboBParamThreads_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboBParamThreads.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cBoltServer.EvaluateField(FasteningComponent.CT_BOLT_PARAM_THREADS, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    'Event handler for Callout
    Private Sub cboNCallout_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboNCallout.SelectedIndexChanged
        If Not m_bInitializing Then
            If UIHelper.bUserSetThreadPerInch = False Then
                Dim cThreading As New ThreadingStandards
                cThreading.Metric = optMetric.Checked
                SetFieldValue(FasteningComponent.CT_NUT_SPECS_NUT_THREADS, cThreading.GetThreadCountFromDesignation(cboNCallout.Text))
                cThreading = Nothing
            End If
        End If

    End Sub

    Private Sub cboNSizeNSize_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboNSizeNSize.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        ' Assigning Nothing to a Boolean gives False, so this field never holds focus whatever
        ' bValueOK says. If evaluation fails, the nut server's FieldEvaluationFailed handler below
        ' still shows the message.
        m_cNutServer.EvaluateField(FasteningComponent.CT_NUT_SPECS_NUT_NOMINAL_SIZE, bValueOK, False)
        'Disable this for this problem. If everything is good, still throws in validating event
        Cancel = Nothing
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboNSizeThreads_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboNSizeThreads.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cNutServer.EvaluateField(FasteningComponent.CT_NUT_SPECS_NUT_THREADS, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboPSizeLength_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboPSizeLength.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cPinServer.EvaluateField(FasteningComponent.CT_PIN_PARAM_LENGTH, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboPSizeNSize_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboPSizeNSize.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cPinServer.EvaluateField(FasteningComponent.CT_PIN_PARAM_NOMINAL_SIZE, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboRSizeHousingDiameter_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboRSizeHousingDiameter.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        ' The ring server's Passed handlers below also run UIHelper.ValidateInput on the evaluated
        ' value, so a ring field can be refused even when its expression evaluates.
        m_cRingServer.EvaluateField(FasteningComponent.CT_RETAINING_RING_HOUSING_BORE_DIAMTER, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboRSizeShaftDiameter_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboRSizeShaftDiameter.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cRingServer.EvaluateField(FasteningComponent.CT_RETAINING_RING_SHAFT_DIAMTER, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboSBDiamBodyDiameter_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboSBDiamBodyDiameter.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        ' The screw body diameter is identified by FIELD_SCREW_BDIAMETER rather than a
        ' FasteningComponent constant, unlike the other screw fields.
        m_cScrewServer.EvaluateField(FIELD_SCREW_BDIAMETER, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    'Event handler for Callout
    Private Sub cboSCallout_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboSCallout.SelectedIndexChanged
        If Not m_bInitializing Then
            If UIHelper.bUserSetThreadPerInch = False Then
                Dim cThreading As New ThreadingStandards
                cThreading.Metric = optMetric.Checked
                ' Same derivation as the bolt callout, written into the screw threads field.
                SetFieldValue(FasteningComponent.CT_SCREW_PARAM_THREADS, cThreading.GetThreadCountFromDesignation(cboSCallout.Text))
                cThreading = Nothing
            End If
        End If

    End Sub

    Private Sub cboSParamLength_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboSParamLength.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cScrewServer.EvaluateField(FasteningComponent.CT_SCREW_PARAM_BODY_LENGTH, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboSParamNSize_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboSParamNSize.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cScrewServer.EvaluateField(FasteningComponent.CT_SCREW_PARAM_NOMINAL_SIZE, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboSParamThreads_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboSParamThreads.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cScrewServer.EvaluateField(FasteningComponent.CT_SCREW_PARAM_THREADS, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Adds range checks on top of the expression evaluation. The thread length must not be
    ''' negative and must not exceed the screw body length.
    ''' </summary>
    Private Sub txtSOverrideThreadLength_Validating(ByVal sender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtSOverrideThreadLength.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        ' The override evaluations pass True as the third argument, where the plain field handlers
        ' pass False.
        m_cScrewServer.EvaluateField(FasteningComponent.CT_SCREW_PARAM_OVERRIDE_THREAD_LENGTH, bValueOK, True)
        ' The range checks run only when the expression evaluated. A failed evaluation is reported
        ' by the server and cancels directly.
        If bValueOK Then
            ' The body length is read from its own field at this moment, so the comparison uses
            ' whatever that field currently holds.
            Dim dBodyLength As Double = GetFieldValue(FasteningComponent.CT_SCREW_PARAM_BODY_LENGTH)
            Dim dThreadLength As Double = GetFieldValue(FasteningComponent.CT_SCREW_PARAM_OVERRIDE_THREAD_LENGTH)
            If dThreadLength < 0 Then
                MessageBox.Show(My.Resources.IDS_MB_VALIDATION_POSITIVE_NUM_1 & Environment.NewLine & My.Resources.IDS_MB_VALIDATION_POSITIVE_NUM_2, My.Resources.IDS_MB_VALIDATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                bValueOK = False
            Else
                ' The test is strict, so a thread equal to the body length passes. For example,
                ' body 20 with thread 20 is accepted, thread 25 shows the size message and
                ' cancels, and thread -1 shows the positive-number message instead.
                If dThreadLength > dBodyLength Then
                    MessageBox.Show(My.Resources.IDS_MB_VALIDATION_THREAD_LENGTH_SIZE, My.Resources.IDS_MB_VALIDATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    bValueOK = False
                End If
            End If
        End If
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Bolt version of the screw check above. Here the limit is the bolt's overall length field,
    ''' CT_BOLT_PARAM_LENGTH, rather than a body length.
    ''' </summary>
    Private Sub txtBOverrideThreadLength_Validating(ByVal sender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtBOverrideThreadLength.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cBoltServer.EvaluateField(FasteningComponent.CT_BOLT_PARAM_OVERRIDE_THREAD_LENGTH, bValueOK, True)
        If bValueOK Then
            Dim dBoltLength As Double = GetFieldValue(FasteningComponent.CT_BOLT_PARAM_LENGTH)
            Dim dThreadLength As Double = GetFieldValue(FasteningComponent.CT_BOLT_PARAM_OVERRIDE_THREAD_LENGTH)
            ' The negative test comes first, so a negative value never reaches the length
            ' comparison and only one message is shown.
            If dThreadLength < 0 Then
                MessageBox.Show(My.Resources.IDS_MB_VALIDATION_POSITIVE_NUM_1 & Environment.NewLine & My.Resources.IDS_MB_VALIDATION_POSITIVE_NUM_2, My.Resources.IDS_MB_VALIDATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                bValueOK = False
            Else
                If dThreadLength > dBoltLength Then
                    MessageBox.Show(My.Resources.IDS_MB_VALIDATION_THREAD_LENGTH_SIZE, My.Resources.IDS_MB_VALIDATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    bValueOK = False
                End If
            End If
        End If
        ' bValueOK ends False when evaluation failed or either range check failed, and any of
        ' these keeps focus in the text box.
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cboWSizeNSize_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cboWSizeNSize.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim bValueOK As Boolean
        m_cWasherServer.EvaluateField(FasteningComponent.CT_WASHER_SPECS_NOMINAL_SIZE, bValueOK, False)
        Cancel = Not bValueOK
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Skipped while m_bInitializing is set, so loading values into the form does not trigger it.
    ''' Otherwise it hands the new check state, the callout label and the callout combo to
    ''' UIHelper.SetControlValue.
    ''' </summary>
    Private Sub chkBTransferCallout_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkBTransferCallout.CheckStateChanged
        If Not m_bInitializing Then
            UIHelper.SetControlValue(chkBTransferCallout, chkBTransferCallout.CheckState, lblBCallout, cboBCallout)
        End If
    End Sub

    Private Sub chkNTransferCallout_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkNTransferCallout.CheckStateChanged
        If Not m_bInitializing Then
            UIHelper.SetControlValue(chkNTransferCallout, chkNTransferCallout.CheckState, lblNCallout, cboNCallout)
        End If
    End Sub

    Private Sub chkSTransferCallout_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkSTransferCallout.CheckStateChanged
        If Not m_bInitializing Then
            UIHelper.SetControlValue(chkSTransferCallout, chkSTransferCallout.CheckState, lblSCallout, cboSCallout)
        End If
    End Sub

#End Region

#Region "Expression Server Handling"

    ''' <summary>
    ''' The server events pass their arguments ByRef. The failure handlers only read
    ''' ErrorDescription and show it through DisplayValidationMessage.
    ''' </summary>
    Private Sub m_cBoltServer_DependentFieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String) Handles m_cBoltServer.DependentFieldEvaluationFailed
        DisplayValidationMessage(ErrorDescription)
    End Sub

    Private Sub m_cBoltServer_FieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String) Handles m_cBoltServer.FieldEvaluationFailed
        DisplayValidationMessage(ErrorDescription)
    End Sub

    ''' <summary>
    ''' Nut server failures use the same reporting path as the bolt.
    ''' </summary>
    Private Sub m_cNutServer_DependentFieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String) Handles m_cNutServer.DependentFieldEvaluationFailed
        DisplayValidationMessage(ErrorDescription)
    End Sub

    Private Sub m_cNutServer_FieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String) Handles m_cNutServer.FieldEvaluationFailed
        DisplayValidationMessage(ErrorDescription)
    End Sub

    ''' <summary>
    ''' Pin server failures use the same reporting path as the bolt.
    ''' </summary>
    Private Sub m_cPinServer_DependentFieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String) Handles m_cPinServer.DependentFieldEvaluationFailed
        DisplayValidationMessage(ErrorDescription)
    End Sub

    Private Sub m_cPinServer_FieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String) Handles m_cPinServer.FieldEvaluationFailed
        DisplayValidationMessage(ErrorDescription)
    End Sub

    ''' <summary>
    ''' The server raises this when a field's expression depends on itself through other fields. The
    ''' error is shown as a fixed validation error rather than server text.
    ''' </summary>
    Private Sub m_cRingServer_CircularDependency(ByRef Field As Object, ByRef UserID As Integer) Handles m_cRingServer.CircularDependency
        DisplayValidationError(EValidationErrors.CircularDependency)
    End Sub

    Private Sub m_cRingServer_DependentFieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String) Handles m_cRingServer.DependentFieldEvaluationFailed
        DisplayValidationMessage(ErrorDescription)
    End Sub

    ''' <summary>
    ''' ValueOK is ByRef, so the result of UIHelper.ValidateInput goes back to the ring server.
    ''' Validation is chosen by UserID, which lets a dependent field that evaluated still be refused
    ''' by its allowed range.
    ''' </summary>
    Private Sub m_cRingServer_DependentFieldEvaluationPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean) Handles m_cRingServer.DependentFieldEvaluationPassed
        ValueOK = UIHelper.ValidateInput(UserID, Value)
    End Sub

    ''' <summary>
    ''' Same check as the dependent case, applied to the field that was evaluated directly.
    ''' </summary>
    Private Sub m_cRingServer_FieldEvaluatedPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean) Handles m_cRingServer.FieldEvaluatedPassed
        ValueOK = UIHelper.ValidateInput(UserID, Value)
    End Sub

    Private Sub m_cRingServer_FieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String) Handles m_cRingServer.FieldEvaluationFailed
        DisplayValidationMessage(ErrorDescription)
    End Sub

    ''' <summary>
    ''' Only the Disabled flag is acted on, and any other flag value passes silently. It reports
    ''' that an expression targets a field that is disabled.
    ''' </summary>
    Private Sub m_cRingServer_FieldFlagImplemented(ByRef Field As Object, ByRef UserID As Integer, ByRef Flag As Integer) Handles m_cRingServer.FieldFlagImplemented

        If (Flag = ExpressionFlagEnum.Disabled) Then

            DisplayValidationError(EValidationErrors.ExpressionToDisabledField)
        End If

    End Sub

    ''' <summary>
    ''' Only the pin and ring servers have circular-dependency handlers here, and both show the same
    ''' fixed error.
    ''' </summary>
    Private Sub m_cPinServer_CircularDependency(ByRef Field As Object, ByRef UserID As Integer) Handles m_cPinServer.CircularDependency
        DisplayValidationError(EValidationErrors.CircularDependency)
    End Sub

#End Region

End Class
