' Connects the form's fastener input controls to one ExpressionServer per fastener kind and relays
' each server's evaluation results back to the user. When a server raises an evaluation event,
' UIHelper.ValidateInput decides the ByRef ValueOK, while failures, circular dependencies and
' expressions sent to disabled fields become warning message boxes. The accessors resolve a
' control to an integer user ID, the ID to a fastener, and the fastener to its server field, and
' they quietly do nothing when that server is Nothing. InitializeExpressionServer has to run for a
' fastener before its Enter handlers fire, because those handlers call the server field directly.
Imports ICAOExpression

Partial Friend Class UIForm
    Inherits System.Windows.Forms.Form

    ' Server event handlers
    Private Sub m_cPinServer_DependentFieldEvaluationPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean) Handles m_cPinServer.DependentFieldEvaluationPassed
        ' ValueOK is passed by reference, so the result of ValidateInput goes back to the server
        ' that raised the event. UserID tells ValidateInput which field the Value belongs to.
        ValueOK = UIHelper.ValidateInput(UserID, Value)
    End Sub
    
    Private Sub m_cPinServer_FieldEvaluatedPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean) Handles m_cPinServer.FieldEvaluatedPassed
        ValueOK = UIHelper.ValidateInput(UserID, Value)
    End Sub
    
    Private Sub m_cPinServer_FieldFlagImplemented(ByRef Field As Object, ByRef UserID As Integer, ByRef Flag As Integer) Handles m_cPinServer.FieldFlagImplemented
        ' Only the ExpressionToDisabledField flag produces a message here. Any other flag value
        ' reaches this handler and is ignored.
        If Flag = ExpressionServer.EFieldFlags.ExpressionToDisabledField Then
            DisplayValidationError(EValidationErrors.ExpressionToDisabledField)
        End If
    End Sub
    
    Private Sub m_cScrewServer_DependentFieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String) Handles m_cScrewServer.DependentFieldEvaluationFailed
        ' The server's own ErrorDescription is shown as given. It is not mapped to a resource
        ' string the way the fixed errors in DisplayValidationError are.
        DisplayValidationMessage(ErrorDescription)
    End Sub
    
    Private Sub m_cScrewServer_FieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String) Handles m_cScrewServer.FieldEvaluationFailed
        DisplayValidationMessage(ErrorDescription)
    End Sub
    
    ''' <summary>
    ''' Field and UserID are not used, so the circular-dependency message is the same resource text
    ''' whichever field closed the loop.
    ''' </summary>
    Private Sub m_cWasherServer_CircularDependency(ByRef Field As Object, ByRef UserID As Integer) Handles m_cWasherServer.CircularDependency
        DisplayValidationError(EValidationErrors.CircularDependency)
    End Sub
    
    ''' <summary>
    ''' Same pattern as the screw server: the description text from the washer server goes straight
    ''' into the warning box.
    ''' </summary>
    Private Sub m_cWasherServer_DependentFieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String) Handles m_cWasherServer.DependentFieldEvaluationFailed
        DisplayValidationMessage(ErrorDescription)
    End Sub
    
    ''' <summary>
    ''' Validation alone decides ValueOK for the washer server. Nothing further happens on success,
    ''' unlike the bolt handlers.
    ''' </summary>
    Private Sub m_cWasherServer_DependentFieldEvaluationPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean) Handles m_cWasherServer.DependentFieldEvaluationPassed
        ValueOK = UIHelper.ValidateInput(UserID, Value)
    End Sub
    
    Private Sub m_cWasherServer_FieldEvaluatedPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean) Handles m_cWasherServer.FieldEvaluatedPassed
        ValueOK = UIHelper.ValidateInput(UserID, Value)
    End Sub
    
    Private Sub m_cWasherServer_FieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String) Handles m_cWasherServer.FieldEvaluationFailed
        DisplayValidationMessage(ErrorDescription)
    End Sub
    
    Private Sub m_cWasherServer_FieldFlagImplemented(ByRef Field As Object, ByRef UserID As Integer, ByRef Flag As Integer) Handles m_cWasherServer.FieldFlagImplemented
        If Flag = ExpressionServer.EFieldFlags.ExpressionToDisabledField Then
            DisplayValidationError(EValidationErrors.ExpressionToDisabledField)
        End If
    End Sub
    
    ''' <summary>
    ''' The nut server's circular dependency gets the same fixed message as the other servers.
    ''' </summary>
    Private Sub m_cNutServer_CircularDependency(ByRef Field As Object, ByRef UserID As Integer) Handles m_cNutServer.CircularDependency
        DisplayValidationError(EValidationErrors.CircularDependency)
    End Sub
    
    Private Sub m_cNutServer_DependentFieldEvaluationPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean) Handles m_cNutServer.DependentFieldEvaluationPassed
        ValueOK = UIHelper.ValidateInput(UserID, Value)
    End Sub
    
    Private Sub m_cNutServer_FieldEvaluatedPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean) Handles m_cNutServer.FieldEvaluatedPassed
        ValueOK = UIHelper.ValidateInput(UserID, Value)
    End Sub
    
    Private Sub m_cNutServer_FieldFlagImplemented(ByRef Field As Object, ByRef UserID As Integer, ByRef Flag As Integer) Handles m_cNutServer.FieldFlagImplemented
        If Flag = ExpressionServer.EFieldFlags.ExpressionToDisabledField Then
            DisplayValidationError(EValidationErrors.ExpressionToDisabledField)
        End If
    End Sub
    
    ''' <summary>
    ''' The screw server's circular dependency also maps to the shared resource message. There is
    ''' nothing screw-specific in the text.
    ''' </summary>
    Private Sub m_cScrewServer_CircularDependency(ByRef Field As Object, ByRef UserID As Integer) Handles m_cScrewServer.CircularDependency
        DisplayValidationError(EValidationErrors.CircularDependency)
    End Sub
    
    Private Sub m_cScrewServer_DependentFieldEvaluationPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean) Handles m_cScrewServer.DependentFieldEvaluationPassed
        ValueOK = UIHelper.ValidateInput(UserID, Value)
    End Sub
    
    Private Sub m_cScrewServer_FieldEvaluatedPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean) Handles m_cScrewServer.FieldEvaluatedPassed
        ValueOK = UIHelper.ValidateInput(UserID, Value)
    End Sub
    
    Private Sub m_cScrewServer_FieldFlagImplemented(ByRef Field As Object, ByRef UserID As Integer, ByRef Flag As Integer) Handles m_cScrewServer.FieldFlagImplemented
        If Flag = ExpressionServer.EFieldFlags.ExpressionToDisabledField Then
            DisplayValidationError(EValidationErrors.ExpressionToDisabledField)
        End If
    End Sub
    
    Private Sub m_cBoltServer_CircularDependency(ByRef Field As Object, ByRef UserID As Integer) Handles m_cBoltServer.CircularDependency
        DisplayValidationError(EValidationErrors.CircularDependency)
    End Sub
    
    ''' <summary>
    ''' Bolt events differ from the other servers: a value that passes ValidateInput is also handed
    ''' to UIHelper.OnValidationSucceeded with the same UserID and Value.
    ''' </summary>
    Private Sub m_cBoltServer_DependentFieldEvaluationPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean) Handles m_cBoltServer.DependentFieldEvaluationPassed
        ValueOK = UIHelper.ValidateInput(UserID, Value)
        ' When ValidateInput returns False, only the False ValueOK goes back to the server, and
        ' OnValidationSucceeded is skipped.
        If ValueOK = True Then
            UIHelper.OnValidationSucceeded(UserID, Value)
        End If 
    End Sub
    
    Private Sub m_cBoltServer_FieldEvaluatedPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean) Handles m_cBoltServer.FieldEvaluatedPassed
        ' Mirrors the dependent-field bolt handler, so a directly evaluated bolt field and a
        ' re-evaluated dependent bolt field both reach OnValidationSucceeded when valid.
        ValueOK = UIHelper.ValidateInput(UserID, Value)
        If ValueOK = True Then
            UIHelper.OnValidationSucceeded(UserID, Value)
        End If 
    End Sub
    
    Private Sub m_cBoltServer_FieldFlagImplemented(ByRef Field As Object, ByRef UserID As Integer, ByRef Flag As Integer) Handles m_cBoltServer.FieldFlagImplemented
        If Flag = ExpressionServer.EFieldFlags.ExpressionToDisabledField Then
            DisplayValidationError(EValidationErrors.ExpressionToDisabledField)
        End If 
    End Sub
    
    ' Form support functions
    Private Sub DisplayValidationMessage(ByRef Message As String)
        ' Pads the text with a line break before and after it, and uses the resource title, one OK
        ' button and a warning icon. MessageBox.Show is modal, so the raising event handler waits
        ' until the user closes it.
        MessageBox.Show(Environment.NewLine & Message & Environment.NewLine, My.Resources.IDS_MB_VALIDATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
    
    ''' <summary>
    ''' Turns one of the fixed EValidationErrors values into its localized resource text, then shows
    ''' it through DisplayValidationMessage.
    ''' </summary>
    Private Sub DisplayValidationError(ByRef ValidationError As EValidationErrors)
        ' Starts empty, so a value not listed in the Select Case still shows a box holding only
        ' the two padding line breaks.
        Dim strError As String = String.Empty
        Select Case ValidationError
            Case EValidationErrors.CircularDependency
                strError = My.Resources.IDS_MB_VALIDATION_CIRC_DEPENDENCY
            Case EValidationErrors.DependentFieldNotEvaluated
                strError = My.Resources.IDS_MB_VALIDATION_DEPENDENT_FIELD
            Case EValidationErrors.ExpressionToDisabledField
                strError = My.Resources.IDS_MB_VALIDATION_DISABLED_FIELD
            Case EValidationErrors.InvalidExpression
                strError = My.Resources.IDS_MB_VALIDATION_UNABLE_TO_EVALUATE
        End Select
        DisplayValidationMessage(strError)
    End Sub
    
    Sub RemoveFieldFlag(ByRef UserID As Integer, ByRef Flag As ExpressionServer.EFieldFlags)
        ' GetFastenerFromField returns Integer and the result is narrowed into a Short here. An ID
        ' not in its table comes back as 0.
        Dim eFastener As Short = GetFastenerFromField(UserID)
        ' The lookup is repeated for the call itself. GetServerFromFastener only reads a field, so
        ' the check and the call see the same server.
        If GetServerFromFastener(eFastener) Is Nothing = False Then
            GetServerFromFastener(eFastener).RemoveFieldFlag(UserID, Flag)
        End If
    End Sub
    
    ''' <summary>
    ''' Same routing as RemoveFieldFlag, but it adds the flag on the owning server instead of
    ''' removing it.
    ''' </summary>
    Sub AddFieldFlag(ByRef UserID As Integer, ByRef Flag As ExpressionServer.EFieldFlags)
        Dim eFastener As Short = GetFastenerFromField(UserID)
        If GetServerFromFastener(eFastener) Is Nothing = False Then
            GetServerFromFastener(eFastener).AddFieldFlag(UserID, Flag)
        End If
    End Sub
    
    ''' <summary>
    ''' Turns a whole fastener's server on or off through its Enabled property. An unknown fastener
    ''' code does nothing.
    ''' </summary>
    Sub SetServerStatus(ByRef Fastener As Short, ByRef Status As Boolean)
        If GetServerFromFastener(Fastener) Is Nothing = False Then _
            GetServerFromFastener(Fastener).Enabled = Status
    End Sub
    
    ''' <summary>
    ''' Groups the 17 field IDs by fastener. For example, FIELD_NUT_THREADS gives EFasteners.NUT,
    ''' which GetServerFromFastener turns into m_cNutServer.
    ''' </summary>
    Function GetFastenerFromField(ByRef UserID As Integer) As Integer
        Dim iFastener As Integer
        Select Case (UserID)
            Case FIELD_BOLT_NSIZE, FIELD_BOLT_BDIAMETER, FIELD_BOLT_THREADS, FIELD_BOLT_LENGTH, FIELD_BOLT_THREAD_LENGTH
                iFastener = ExpressionServer.EFasteners.BOLT
            Case FIELD_SCREW_NSIZE, FIELD_SCREW_THREADS, FIELD_SCREW_LENGTH, FIELD_SCREW_BDIAMETER, FIELD_SCREW_THREAD_LENGTH
                iFastener = ExpressionServer.EFasteners.SCREW
            Case FIELD_NUT_NSIZE, FIELD_NUT_THREADS
                iFastener = ExpressionServer.EFasteners.NUT
            Case FIELD_WASHER_NSIZE
                iFastener = ExpressionServer.EFasteners.WASHER
            Case FIELD_PIN_NSIZE, FIELD_PIN_LENGTH
                iFastener = ExpressionServer.EFasteners.PIN
            Case FIELD_RING_SHAFT_DIAMETER, FIELD_RING_HOUSE_DIAMETER
                iFastener = ExpressionServer.EFasteners.RING
        End Select
        ' An ID matching no Case leaves iFastener at its default 0. That 0 reaches Case Else in
        ' GetServerFromFastener unless an EFasteners member equals 0.
        GetFastenerFromField = iFastener
    End Function
    
    ''' <summary>
    ''' Resolves the control to its user ID, the ID to a fastener and the fastener to a server, then
    ''' reads that field's value. The result is 0 when no server is found.
    ''' </summary>
    Function GetBoxValue(ByRef Field As Object) As Double
        Dim iUserID As Integer = GetUserIDFromField(Field)
        Dim eFastener As Short = GetFastenerFromField(iUserID)
        If GetServerFromFastener(eFastener) Is Nothing = False Then
            GetBoxValue = GetServerFromFastener(eFastener).FieldValue(iUserID)
        End If
    End Function
    
    ''' <summary>
    ''' Only converts the control to its user ID, so all the write rules live in SetFieldValue.
    ''' </summary>
    Sub SetBoxValue(ByRef Field As System.Windows.Forms.ComboBox, ByRef Value As Double)
        SetFieldValue(GetUserIDFromField(Field), Value)
    End Sub
    
    Sub SetFieldValue(ByRef UserID As Integer, ByRef Value As Double)
        Dim eFastener As Short = GetFastenerFromField(UserID)
        ' Leaving early also skips OnValidationSucceeded, so no success notice goes out for a
        ' fastener whose server is Nothing.
        If GetServerFromFastener(eFastener) Is Nothing Then Exit Sub
        
        ' A field whose expression is a plain number is always overwritten. A field holding any
        ' other expression is written only when Value differs from the server's current value. For
        ' example, expression "2*n" evaluating to 10 with Value 10 is left alone, while expression
        ' "10" with Value 10 is written again. An empty expression is not numeric, so it takes the
        ' comparison branch.
        If IsNumeric(GetFieldExpression(UserID)) = True Then
            GetServerFromFastener(eFastener).FieldValue(UserID) = Value
        ElseIf GetFieldValue(UserID) <> Value Then
            GetServerFromFastener(eFastener).FieldValue(UserID) = Value
        End If
        ' Runs whether or not either write happened, as long as a server exists.
        UIHelper.OnValidationSucceeded(UserID, Value)
    End Sub
    
    ''' <summary>
    ''' Returns 0.0 when the fastener has no server, because the function result is never assigned
    ''' in that case.
    ''' </summary>
    Function GetFieldValue(ByRef UserID As Integer) As Double
        Dim eFastener As Short = GetFastenerFromField(UserID)
        If GetServerFromFastener(eFastener) Is Nothing = False Then
            GetFieldValue = GetServerFromFastener(eFastener).FieldValue(UserID)
        End If
    End Function
    
    ''' <summary>
    ''' Falls back to String.Empty instead of Nothing, so SetFieldValue can pass the result straight
    ''' to IsNumeric.
    ''' </summary>
    Function GetFieldExpression(ByRef UserID As Integer) As String
        Dim eFastener As Short = GetFastenerFromField(UserID)
        If GetServerFromFastener(eFastener) Is Nothing = False Then
            GetFieldExpression = GetServerFromFastener(eFastener).FieldExpression(UserID)
        Else
            GetFieldExpression = String.Empty
        End If
    End Function
    
    ''' <summary>
    ''' Passes the new name for this field to the server's RedefineFieldName.
    ''' InitializeExpressionServer registers each field with a short name, such as "l" for bolt
    ''' length.
    ''' </summary>
    Sub RedefineFieldVariableName(ByRef UserID As Integer, ByRef NewVariableName As String)
        Dim eFastener As Short = GetFastenerFromField(UserID)
        If GetServerFromFastener(eFastener) Is Nothing = False Then
            GetServerFromFastener(eFastener).RedefineFieldName(UserID, NewVariableName, True)
        End If
    End Sub
    
    ''' <summary>
    ''' Matches the control by its window handle, and Field is late-bound through Object. Reading
    ''' Control.Handle creates the window handle if it does not exist yet. A control not listed here
    ''' gives ID 0.
    ''' </summary>
    Function GetUserIDFromField(ByRef Field As Object) As Integer
        Dim iUserID As Integer
        ' IntPtr values compare by value, so each Case tests whether the passed control is that
        ' specific form control.
        Select Case CType(Field.Handle, IntPtr)
            Case cboBParamNSize.Handle : iUserID = FIELD_BOLT_NSIZE
            Case cboBParamBodyDiameter.Handle : iUserID = FIELD_BOLT_BDIAMETER
            Case cboBParamThreads.Handle : iUserID = FIELD_BOLT_THREADS
            Case cboBParamLength.Handle : iUserID = FIELD_BOLT_LENGTH
            Case txtBOverrideThreadLength.Handle : iUserID = FIELD_BOLT_THREAD_LENGTH
            Case cboSParamNSize.Handle : iUserID = FIELD_SCREW_NSIZE
            Case cboSBDiamBodyDiameter.Handle : iUserID = FIELD_SCREW_BDIAMETER
            Case cboSParamThreads.Handle : iUserID = FIELD_SCREW_THREADS
            Case cboSParamLength.Handle : iUserID = FIELD_SCREW_LENGTH
            Case txtSOverrideThreadLength.Handle : iUserID = FIELD_SCREW_THREAD_LENGTH
            Case cboNSizeNSize.Handle : iUserID = FIELD_NUT_NSIZE
            Case cboNSizeThreads.Handle : iUserID = FIELD_NUT_THREADS
            Case cboWSizeNSize.Handle : iUserID = FIELD_WASHER_NSIZE
            Case cboPSizeLength.Handle : iUserID = FIELD_PIN_LENGTH
            Case cboPSizeNSize.Handle : iUserID = FIELD_PIN_NSIZE
            Case cboRSizeHousingDiameter.Handle : iUserID = FIELD_RING_HOUSE_DIAMETER
            Case cboRSizeShaftDiameter.Handle : iUserID = FIELD_RING_SHAFT_DIAMETER
        End Select
        GetUserIDFromField = iUserID
    End Function
    
    ''' <summary>
    ''' Reverses GetUserIDFromField, pairing each of the 17 IDs with the same control. The ID
    ''' arrives as an IntPtr, and ToInt32 throws OverflowException on a 64-bit process when the
    ''' value does not fit in an Int32.
    ''' </summary>
    Function GetFieldFromUserID(ByRef UserID As System.IntPtr) As Object
        ' Stays Nothing for an ID with no matching control, so callers must check before using the
        ' result.
        GetFieldFromUserID = Nothing
        Select Case UserID.ToInt32
            Case FIELD_BOLT_NSIZE : GetFieldFromUserID = cboBParamNSize
            Case FIELD_BOLT_BDIAMETER : GetFieldFromUserID = cboBParamBodyDiameter
            Case FIELD_BOLT_THREADS : GetFieldFromUserID = cboBParamThreads
            Case FIELD_BOLT_LENGTH : GetFieldFromUserID = cboBParamLength
            Case FIELD_BOLT_THREAD_LENGTH : GetFieldFromUserID = txtBOverrideThreadLength
            Case FIELD_SCREW_NSIZE : GetFieldFromUserID = cboSParamNSize
            Case FIELD_SCREW_BDIAMETER : GetFieldFromUserID = cboSBDiamBodyDiameter
            Case FIELD_SCREW_THREADS : GetFieldFromUserID = cboSParamThreads
            Case FIELD_SCREW_LENGTH : GetFieldFromUserID = cboSParamLength
            Case FIELD_SCREW_THREAD_LENGTH : GetFieldFromUserID = txtSOverrideThreadLength
            Case FIELD_NUT_NSIZE : GetFieldFromUserID = cboNSizeNSize
            Case FIELD_NUT_THREADS : GetFieldFromUserID = cboNSizeThreads
            Case FIELD_WASHER_NSIZE : GetFieldFromUserID = cboWSizeNSize
            Case FIELD_PIN_NSIZE : GetFieldFromUserID = cboPSizeNSize
            Case FIELD_PIN_LENGTH : GetFieldFromUserID = cboPSizeLength
            Case FIELD_RING_SHAFT_DIAMETER : GetFieldFromUserID = cboRSizeShaftDiameter
            Case FIELD_RING_HOUSE_DIAMETER : GetFieldFromUserID = cboRSizeHousingDiameter
        End Select
    End Function
    
    ''' <summary>
    ''' Maps a fastener code to its server field. Every accessor in this file treats a Nothing
    ''' result as a reason to skip the operation.
    ''' </summary>
    Function GetServerFromFastener(ByRef Fastener As Short) As ExpressionServer
        Select Case Fastener
            Case ExpressionServer.EFasteners.BOLT : GetServerFromFastener = m_cBoltServer
            Case ExpressionServer.EFasteners.SCREW : GetServerFromFastener = m_cScrewServer
            Case ExpressionServer.EFasteners.NUT : GetServerFromFastener = m_cNutServer
            Case ExpressionServer.EFasteners.WASHER : GetServerFromFastener = m_cWasherServer
            Case ExpressionServer.EFasteners.PIN : GetServerFromFastener = m_cPinServer
            Case ExpressionServer.EFasteners.RING : GetServerFromFastener = m_cRingServer
            Case Else : GetServerFromFastener = Nothing
        End Select
    End Function
    
    ''' <summary>
    ''' Runs in two passes. The first pass creates a fresh server for the fastener, replacing any
    ''' earlier instance. The second pass registers that fastener's controls and copies the dialog
    ''' precision. Because the server fields have Handles clauses, assigning a new instance moves
    ''' the event handlers above onto it. An unknown fastener code matches neither Select Case, so
    ''' nothing happens.
    ''' </summary>
    Sub InitializeExpressionServer(ByVal Fastener As Short)
        Select Case Fastener
            Case ExpressionServer.EFasteners.BOLT : m_cBoltServer = New ExpressionServer()
            Case ExpressionServer.EFasteners.SCREW : m_cScrewServer = New ExpressionServer()
            Case ExpressionServer.EFasteners.NUT : m_cNutServer = New ExpressionServer()
            Case ExpressionServer.EFasteners.WASHER : m_cWasherServer = New ExpressionServer()
            Case ExpressionServer.EFasteners.PIN : m_cPinServer = New ExpressionServer()
            Case ExpressionServer.EFasteners.RING : m_cRingServer = New ExpressionServer()
        End Select

        ' The registration has to follow creation: the second Select Case calls AddField on the
        ' field assigned just above it.
        Select Case Fastener
            Case ExpressionServer.EFasteners.BOLT
                ' Each AddField call pairs a control with its user ID and a short name. The IDs
                ' are the same ones GetUserIDFromField and GetFieldFromUserID use, so the three
                ' lists have to stay in step.
                m_cBoltServer.AddField(cboBParamNSize, FIELD_BOLT_NSIZE, "n")
                m_cBoltServer.AddField(cboBParamBodyDiameter, FIELD_BOLT_BDIAMETER, "b")
                m_cBoltServer.AddField(cboBParamThreads, FIELD_BOLT_THREADS, "t")
                m_cBoltServer.AddField(cboBParamLength, FIELD_BOLT_LENGTH, "l")
                m_cBoltServer.AddField(txtBOverrideThreadLength, FIELD_BOLT_THREAD_LENGTH, "o")
                ' Precision comes from objApp.DialogPrecision once per initialization. A later
                ' precision change does not reach this server until it is initialized again.
                m_cBoltServer.Precision = objApp.DialogPrecision

            Case ExpressionServer.EFasteners.SCREW
                m_cScrewServer.AddField(cboSParamNSize, FIELD_SCREW_NSIZE, "n")
                m_cScrewServer.AddField(cboSBDiamBodyDiameter, FIELD_SCREW_BDIAMETER, "b")
                m_cScrewServer.AddField(cboSParamThreads, FIELD_SCREW_THREADS, "t")
                m_cScrewServer.AddField(cboSParamLength, FIELD_SCREW_LENGTH, "l")
                m_cScrewServer.AddField(txtSOverrideThreadLength, FIELD_SCREW_THREAD_LENGTH, "o")
                m_cScrewServer.Precision = objApp.DialogPrecision

            Case ExpressionServer.EFasteners.NUT
                m_cNutServer.AddField(cboNSizeNSize, FIELD_NUT_NSIZE, "n")
                m_cNutServer.AddField(cboNSizeThreads, FIELD_NUT_THREADS, "t")
                m_cNutServer.Precision = objApp.DialogPrecision

            Case ExpressionServer.EFasteners.WASHER
                m_cWasherServer.AddField(cboWSizeNSize, FIELD_WASHER_NSIZE, "n")
                m_cWasherServer.Precision = objApp.DialogPrecision

            Case ExpressionServer.EFasteners.PIN
                m_cPinServer.AddField(cboPSizeNSize, FIELD_PIN_NSIZE, "n")
                m_cPinServer.AddField(cboPSizeLength, FIELD_PIN_LENGTH, "l")
                m_cPinServer.Precision = objApp.DialogPrecision

            ' The ring server registers the housing diameter as "h" and the shaft diameter as "s".
            ' No evaluation handlers for it appear in this file.
            Case ExpressionServer.EFasteners.RING
                m_cRingServer.AddField(cboRSizeHousingDiameter, FIELD_RING_HOUSE_DIAMETER, "h")
                m_cRingServer.AddField(cboRSizeShaftDiameter, FIELD_RING_SHAFT_DIAMETER, "s")
                m_cRingServer.Precision = objApp.DialogPrecision
        End Select
    End Sub
    
    ''' <summary>
    ''' Form setup is delegated entirely to Initialize.OnFormLoad.
    ''' </summary>
    Public Sub InitializeForm()
        Initialize.OnFormLoad()
    End Sub
    
    ' UI event handlers
    Private Sub cboBParamAddNut_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboBParamAddNut.Enter
        ' The add-nut combo is not an expression field, so entering it only updates the status
        ' text.
        UIHelper.SetDisplayText(My.Resources.IDS_SB_BOLT_ADD_NUT)
    End Sub
    
    Private Sub cboBParamAddWasher_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboBParamAddWasher.Enter
        UIHelper.SetDisplayText(My.Resources.IDS_SB_BOLT_ADD_WASHER)
    End Sub
    
    Private Sub cboBParamLength_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboBParamLength.Enter
        ' OnFieldGotFocus is called on m_cBoltServer directly, with no Nothing check, so the bolt
        ' server has to exist before this control can take focus.
        m_cBoltServer.OnFieldGotFocus(FIELD_BOLT_LENGTH)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_BOLT_LENGTH)
    End Sub
    
    Private Sub cboBParamNSize_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboBParamNSize.Enter
        m_cBoltServer.OnFieldGotFocus(FIELD_BOLT_NSIZE)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_BOLT_NOMINAL_SIZE)
    End Sub
    
    ''' <summary>
    ''' The server is told about the focus change before the units-dependent status text is chosen.
    ''' </summary>
    Private Sub cboBParamThreads_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboBParamThreads.Enter
        m_cBoltServer.OnFieldGotFocus(FIELD_BOLT_THREADS)
        ' Inch units show threads-per-inch help and metric units show pitch help. Any other value leaves
        ' the status text unchanged.
        Select Case UIHelper.GetCurrentUnits
            Case UIHelper.UNITS_ENGLISH
                UIHelper.SetDisplayText(My.Resources.IDS_SB_BOLT_THREADS_PER_INCH)
            Case UIHelper.UNITS_METRIC
                UIHelper.SetDisplayText(My.Resources.IDS_SB_BOLT_PITCH)
        End Select
    End Sub
    
    Private Sub cboNSizeNSize_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboNSizeNSize.Enter
        m_cNutServer.OnFieldGotFocus(FIELD_NUT_NSIZE)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_NUT_NOMINAL_SIZE)
    End Sub
    
    Private Sub cboNSizeThreads_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboNSizeThreads.Enter
        m_cNutServer.OnFieldGotFocus(FIELD_NUT_THREADS)
        ' Same units rule as the bolt threads field, but with the nut's own resource strings.
        Select Case UIHelper.GetCurrentUnits
            Case UIHelper.UNITS_ENGLISH
                UIHelper.SetDisplayText(My.Resources.IDS_SB_NUT_THREADS_PER_INCH)
            Case UIHelper.UNITS_METRIC
                UIHelper.SetDisplayText(My.Resources.IDS_SB_NUT_PITCH)
        End Select
    End Sub
    
    Private Sub cboPSizeLength_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboPSizeLength.Enter
        m_cPinServer.OnFieldGotFocus(FIELD_PIN_LENGTH)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_PIN_LENGTH)
    End Sub
    
    Private Sub cboPSizeNSize_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboPSizeNSize.Enter
        m_cPinServer.OnFieldGotFocus(FIELD_PIN_NSIZE)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_PIN_NOMINAL_SIZE)
    End Sub
    
    Private Sub cboRSizeHousingDiameter_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboRSizeHousingDiameter.Enter
        ' The ring server gets the focus notice through its field directly, so the ring server has
        ' to be created first.
        m_cRingServer.OnFieldGotFocus(FIELD_RING_HOUSE_DIAMETER)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_RING_HOUSING_DIAMETER)
    End Sub
    
    Private Sub cboRSizeShaftDiameter_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboRSizeShaftDiameter.Enter
        m_cRingServer.OnFieldGotFocus(FIELD_RING_SHAFT_DIAMETER)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_RING_SHAFT_DIAMETER)
    End Sub
    
    Private Sub cboSBDiamBodyDiameter_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboSBDiamBodyDiameter.Enter
        m_cScrewServer.OnFieldGotFocus(FIELD_SCREW_BDIAMETER)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_SCREW_BODY_DIAMETER)
    End Sub
    
    Private Sub cboSParamLength_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboSParamLength.Enter
        m_cScrewServer.OnFieldGotFocus(FIELD_SCREW_LENGTH)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_SCREW_LENGTH)
    End Sub
    
    Private Sub cboSParamNSize_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboSParamNSize.Enter
        m_cScrewServer.OnFieldGotFocus(FIELD_SCREW_NSIZE)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_SCREW_NOMINAL_SIZE)
    End Sub
    
    ''' <summary>
    ''' Point types is not registered with the screw server, so only the status text changes here.
    ''' </summary>
    Private Sub cboSParamPointTypes_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboSParamPointTypes.Enter
        UIHelper.SetDisplayText(My.Resources.IDS_SB_SCREW_POINT_TYPES)
    End Sub
    
    Private Sub cboSParamThreads_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboSParamThreads.Enter
        m_cScrewServer.OnFieldGotFocus(FIELD_SCREW_THREADS)
        Select Case UIHelper.GetCurrentUnits
            Case UIHelper.UNITS_ENGLISH
                UIHelper.SetDisplayText(My.Resources.IDS_SB_SCREW_THREADS_PER_INCH)
            Case UIHelper.UNITS_METRIC
                UIHelper.SetDisplayText(My.Resources.IDS_SB_SCREW_PITCH)
        End Select
    End Sub
    
    Private Sub txtSOverrideThreadLength_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtSOverrideThreadLength.Enter
        ' The override thread length is a text box rather than a combo, but it follows the same
        ' focus-then-status pattern.
        m_cScrewServer.OnFieldGotFocus(FIELD_SCREW_THREAD_LENGTH)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_SCREW_OVERRIDE_THREAD_LENGTH)
    End Sub
    
    Private Sub txtBOverrideThreadLength_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtBOverrideThreadLength.Enter
        m_cBoltServer.OnFieldGotFocus(FIELD_BOLT_THREAD_LENGTH)
        ' The bolt's override thread length shows the same status resource as the screw's override
        ' field.
        UIHelper.SetDisplayText(My.Resources.IDS_SB_SCREW_OVERRIDE_THREAD_LENGTH)
    End Sub
    
    Private Sub cboWSizeNSize_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cboWSizeNSize.Enter
        ' The washer has a single registered field, the nominal size, registered as "n".
        m_cWasherServer.OnFieldGotFocus(FIELD_WASHER_NSIZE)
        UIHelper.SetDisplayText(My.Resources.IDS_SB_WASHER_NOMINAL_SIZE)
    End Sub
    
    Private Sub chkBParamAddNut_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkBParamAddNut.CheckStateChanged
        ' While m_bInitializing is True, check state changes are ignored, so setting the boxes
        ' during form setup does not run the click logic.
        If m_bInitializing = False Then UIHelper.ClickBoltAddNut(chkBParamAddNut.CheckState)
    End Sub
    
    Private Sub chkBParamAddWasher_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkBParamAddWasher.CheckStateChanged
        ' The m_bInitializing guard matches the add-nut checkbox, so programmatic changes during
        ' setup do not run the click logic here either.
        If m_bInitializing = False Then UIHelper.ClickBoltAddWasher(chkBParamAddWasher.CheckState)
    End Sub
    
    Private Sub cmdBParamNSizes_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdBParamNSizes.Click
        ' Every nominal-sizes button calls the same PopupNominalSizes with no arguments. Which
        ' fastener's list appears is not decided by this form.
        UIHelper.PopupNominalSizes()
    End Sub
    
    Private Sub cmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
        ' Cancel is handed off to UIHelper without running Me.Validate, unlike OK.
        UIHelper.ClickCancel()
    End Sub
    
    Private Sub cmdNSizeNSizes_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdNSizeNSizes.Click
        UIHelper.PopupNominalSizes()
    End Sub
    
    Private Sub cmdOK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdOK.Click
        Dim bValid As Boolean
        ' An error in Validate skips the assignment, so bValid stays False.
        On Error Resume Next
        ' Form.Validate validates the control that last lost focus and its ancestors, and returns
        ' False when a Validating handler cancels.
        bValid = Me.Validate()
        ' Restores normal error raising, so an exception inside ClickOK is not swallowed.
        On Error GoTo 0
        ' ClickOK is reached only when validation returned True without raising an error.
        If bValid Then
            UIHelper.ClickOK()
        End If
    End Sub
    
    Private Sub cmdPParamNSizes_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdPParamNSizes.Click
        UIHelper.PopupNominalSizes()
    End Sub
    
    Private Sub cmdSParamNSizes_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdSParamNSizes.Click
        UIHelper.PopupNominalSizes()
    End Sub
    
    Private Sub cmdWSizeNSizes_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdWSizeNSizes.Click
        UIHelper.PopupNominalSizes()
    End Sub

End Class
