' Stand-in for the host's expression server library (ICAOExpression): evaluates the dialog's size
' fields as numbers or arithmetic over the other fields' letters. Not the host's library.
Namespace ICAOExpression

    Public Enum FasteningComponent
        CT_BOLT_PARAM_NOMINAL_SIZE = 1
        CT_BOLT_PARAM_BODY_DIAMETER = 2
        CT_BOLT_PARAM_THREADS = 3
        CT_BOLT_PARAM_LENGTH = 4
        CT_SCREW_PARAM_NOMINAL_SIZE = 5
        CT_SCREW_PARAM_THREADS = 6
        CT_SCREW_PARAM_BODY_LENGTH = 7
        CT_NUT_SPECS_NUT_NOMINAL_SIZE = 9
        CT_NUT_SPECS_NUT_THREADS = 10
        CT_WASHER_SPECS_NOMINAL_SIZE = 11
        CT_PIN_PARAM_NOMINAL_SIZE = 12
        CT_PIN_PARAM_LENGTH = 13
        CT_RETAINING_RING_SHAFT_DIAMTER = 14
        CT_RETAINING_RING_HOUSING_BORE_DIAMTER = 15
        CT_BOLT_PARAM_OVERRIDE_THREAD_LENGTH = 16
        CT_SCREW_PARAM_OVERRIDE_THREAD_LENGTH = 17
    End Enum

    Public Enum ExpressionFlagEnum
        Disabled = ExpressionServer.EFieldFlags.ExpressionToDisabledField
    End Enum

    Public Class ExpressionServer
        Public Enum EFieldFlags
            FF_CONSTANT = 1
            ExpressionToDisabledField = 2
        End Enum

        Public Enum EFasteners
            BOLT = 0
            SCREW = 1
            NUT = 2
            WASHER = 3
            PIN = 4
            RING = 5
        End Enum

        Public Event DependentFieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String)
        Public Event FieldEvaluationFailed(ByRef Field As Object, ByRef UserID As Integer, ByRef ErrorDescription As String)
        Public Event CircularDependency(ByRef Field As Object, ByRef UserID As Integer)
        Public Event DependentFieldEvaluationPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean)
        Public Event FieldEvaluatedPassed(ByRef Field As Object, ByRef UserID As Integer, ByRef Value As Double, ByRef ValueOK As Boolean)
        Public Event FieldFlagImplemented(ByRef Field As Object, ByRef UserID As Integer, ByRef Flag As Integer)

        ''' <summary>Decimals the FieldValue setter writes.</summary>
        Public Property Precision As Integer
        ''' <summary>While False (the default), EvaluateField leaves the fields alone and reports success.</summary>
        Public Property Enabled As Boolean

        Private Class Field
            Public Box As Object            ' the ComboBox or TextBox whose text is the expression
            Public ID As Integer
            Public Name As String
            Public Value As Double
            Public Flags As Integer
            Public Written As String        ' the text the FieldValue setter wrote for Value
        End Class

        Private ReadOnly m_Fields As New List(Of Field)

        Public Sub AddField(ByVal control As Object, ByVal userID As Integer, ByVal variableName As String)
            m_Fields.Add(New Field With {.Box = control, .ID = userID, .Name = variableName})
        End Sub

        Public Property FieldValue(ByVal userID As Integer) As Double
            Get
                Return Find(userID).Value
            End Get
            Set(value As Double)
                Dim f As Field = Find(userID)
                f.Written = value.ToString("F" & Precision)
                f.Box.Text = f.Written
                f.Value = value
            End Set
        End Property

        Public ReadOnly Property FieldExpression(ByVal userID As Integer) As String
            Get
                Return Find(userID).Box.Text
            End Get
        End Property

        ''' <summary>Expressions use the new name from now on (the dialog always passes True for flag).</summary>
        Public Sub RedefineFieldName(ByVal userID As Integer, ByVal newName As String, ByVal flag As Boolean)
            Find(userID).Name = newName
        End Sub

        Public Sub AddFieldFlag(ByVal userID As Integer, ByVal flag As EFieldFlags)
            Find(userID).Flags = Find(userID).Flags Or flag
        End Sub

        Public Sub RemoveFieldFlag(ByVal userID As Integer, ByVal flag As EFieldFlags)
            Find(userID).Flags = Find(userID).Flags And Not flag
        End Sub

        ''' <summary>
        ''' Nothing to prepare: a field is evaluated only when the dialog asks, and a text left as the
        ''' setter wrote it keeps its unrounded value (Field.Written).
        ''' </summary>
        Public Sub OnFieldGotFocus(ByVal userID As Integer)
        End Sub

        ''' <summary>
        ''' Evaluates the field's text. With selfChecked True (the override thread lengths, whose
        ''' callers check the value themselves) the value is taken without raising
        ''' FieldEvaluatedPassed. The fields whose expressions use this one are evaluated again after.
        ''' </summary>
        Public Sub EvaluateField(ByVal userID As Integer, ByRef ok As Boolean, ByVal selfChecked As Boolean)
            ok = Not Enabled OrElse Evaluate(Find(userID), selfChecked, False)
        End Sub

        Private Function Evaluate(ByVal f As Field, ByVal selfChecked As Boolean, ByVal dependent As Boolean) As Boolean
            Dim expression As String = f.Box.Text
            If Reaches(f, f, New List(Of Field)) Then
                RaiseEvent CircularDependency(f.Box, f.ID)
                Return False
            End If
            If Uses(expression).Exists(Function(r) (r.Flags And EFieldFlags.FF_CONSTANT) <> 0 OrElse Not r.Box.Enabled) Then
                Dim flag As Integer = EFieldFlags.ExpressionToDisabledField
                RaiseEvent FieldFlagImplemented(f.Box, f.ID, flag)
                Return False
            End If

            Dim value As Double = f.Value
            If expression <> f.Written Then
                Try
                    value = Calculate(expression)
                Catch ex As FormatException
                    Dim description As String = "Unable to evaluate """ & expression & """: " & ex.Message
                    If dependent Then
                        RaiseEvent DependentFieldEvaluationFailed(f.Box, f.ID, description)
                    Else
                        RaiseEvent FieldEvaluationFailed(f.Box, f.ID, description)
                    End If
                    Return False
                End Try
            End If

            ' The value is the field's while the handlers check it (they read it back through the
            ' dialog, and may write it), and stays only if they accept it.
            Dim oldValue As Double = f.Value
            Dim oldWritten As String = f.Written
            Dim valueOK As Boolean = True
            f.Value = value
            If expression <> f.Written Then f.Written = Nothing
            If dependent Then
                RaiseEvent DependentFieldEvaluationPassed(f.Box, f.ID, value, valueOK)
            ElseIf Not selfChecked Then
                RaiseEvent FieldEvaluatedPassed(f.Box, f.ID, value, valueOK)
            End If
            If Not valueOK Then
                f.Value = oldValue
                f.Written = oldWritten
                Return False
            End If

            For Each other As Field In m_Fields
                If Uses(other.Box.Text).Contains(f) Then Evaluate(other, False, True)
            Next
            Return True
        End Function

        ' True when target is among the fields f's expression uses, directly or through theirs.
        Private Function Reaches(ByVal f As Field, ByVal target As Field, ByVal seen As List(Of Field)) As Boolean
            For Each r As Field In Uses(f.Box.Text)
                If r Is target Then Return True
                If Not seen.Contains(r) Then
                    seen.Add(r)
                    If Reaches(r, target, seen) Then Return True
                End If
            Next
            Return False
        End Function

        Private Function Find(ByVal userID As Integer) As Field
            Return m_Fields.Find(Function(f) f.ID = userID)
        End Function

        Private Function FindName(ByVal name As String) As Field
            Return m_Fields.Find(Function(f) String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function Uses(ByVal expression As String) As List(Of Field)
            Return Tokens(expression).Select(AddressOf FindName).Where(Function(f) f IsNot Nothing).ToList()
        End Function

        ' Numbers (with the current culture's decimal separator, as the dialog writes and reads
        ' them with CStr/CDbl/IsNumeric), names, and any other single character; spaces are skipped.
        Private Shared Function Tokens(ByVal expression As String) As List(Of String)
            Dim separator As String = System.Text.RegularExpressions.Regex.Escape(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
            Dim found = System.Text.RegularExpressions.Regex.Matches(expression, "\d*" & separator & "?\d+|[^\W\d]\w*|\S")
            Return found.Cast(Of System.Text.RegularExpressions.Match)().Select(Function(m) m.Value).ToList()
        End Function

        ' sum = product {(+|-) product}, product = factor {(*|/) factor},
        ' factor = -factor | number | field name | (sum)
        Private Function Calculate(ByVal expression As String) As Double
            Dim t As List(Of String) = Tokens(expression)
            Dim pos As Integer = 0
            Dim result As Double = Sum(t, pos)
            If pos < t.Count Then Throw New FormatException("""" & t(pos) & """ is not expected there.")
            If Double.IsInfinity(result) OrElse Double.IsNaN(result) Then Throw New FormatException("division by zero.")
            Return result
        End Function

        Private Function Sum(ByVal t As List(Of String), ByRef pos As Integer) As Double
            Dim result As Double = Product(t, pos)
            Do While pos < t.Count AndAlso (t(pos) = "+" OrElse t(pos) = "-")
                pos += 1
                If t(pos - 1) = "+" Then result += Product(t, pos) Else result -= Product(t, pos)
            Loop
            Return result
        End Function

        Private Function Product(ByVal t As List(Of String), ByRef pos As Integer) As Double
            Dim result As Double = Factor(t, pos)
            Do While pos < t.Count AndAlso (t(pos) = "*" OrElse t(pos) = "/")
                pos += 1
                If t(pos - 1) = "*" Then result *= Factor(t, pos) Else result /= Factor(t, pos)
            Loop
            Return result
        End Function

        Private Function Factor(ByVal t As List(Of String), ByRef pos As Integer) As Double
            If pos = t.Count Then Throw New FormatException("the expression is incomplete.")
            Dim token As String = t(pos)
            pos += 1
            If token = "-" Then Return -Factor(t, pos)
            If token = "(" Then
                Dim result As Double = Sum(t, pos)
                If pos = t.Count OrElse t(pos) <> ")" Then Throw New FormatException("a "")"" is missing.")
                pos += 1
                Return result
            End If
            Dim number As Double
            If Double.TryParse(token, Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CurrentCulture, number) Then Return number
            Dim f As Field = FindName(token)
            If f Is Nothing Then Throw New FormatException("""" & token & """ is neither a number nor a field name.")
            Return f.Value
        End Function
    End Class

End Namespace
