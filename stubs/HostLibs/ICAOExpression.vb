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

        Public Property Precision As Integer
        Public Property Enabled As Boolean

        Public Sub AddField(ByVal control As Object, ByVal userID As Integer, ByVal variableName As String)
        End Sub

        Public Property FieldValue(ByVal userID As Integer) As Double
            Get
            End Get
            Set(value As Double)
            End Set
        End Property

        Public ReadOnly Property FieldExpression(ByVal userID As Integer) As String
            Get
            End Get
        End Property

        Public Sub RedefineFieldName(ByVal userID As Integer, ByVal newName As String, ByVal flag As Boolean)
        End Sub

        Public Sub AddFieldFlag(ByVal userID As Integer, ByVal flag As EFieldFlags)
        End Sub

        Public Sub RemoveFieldFlag(ByVal userID As Integer, ByVal flag As EFieldFlags)
        End Sub

        Public Sub OnFieldGotFocus(ByVal userID As Integer)
        End Sub

        Public Sub EvaluateField(ByVal userID As Integer, ByRef ok As Boolean, ByVal flag As Boolean)
        End Sub
    End Class

End Namespace
