' Stand-in for the host's common add-on library (ICAOCommon): scene, unit, preference, dialog and
' placement helpers, and the base class of threaded fasteners, with the members the add-in calls.
' Not the host's library; it works on the scene stand-in (CadScene).
Imports Microsoft.Win32

Namespace ICAOCommon

    ''' <summary>The host's preferences and folders, kept per user in the registry (Mono keeps it in a file).</summary>
    Public Class AppUtils
        Friend Const RegistryRoot As String = "Software\CadHost\"
        Private m_Key As RegistryKey

        Public Function RegistryPreferenceBegin(ByVal section As String) As Boolean
            m_Key = Registry.CurrentUser.CreateSubKey(RegistryRoot & "Preferences\" & section)
            Return m_Key IsNot Nothing
        End Function

        Public Function GetRegistryPreferenceLong(ByVal name As String, ByRef value As Integer) As Boolean
            Dim v As Object = m_Key?.GetValue(name)
            If v Is Nothing Then Return False
            value = CInt(v)
            Return True
        End Function

        Public Function GetCommonRegistryPreferenceString(ByVal name As String, ByRef value As String) As Boolean
            Dim v As Object = m_Key?.GetValue(name)
            If v Is Nothing Then Return False
            value = CStr(v)
            Return True
        End Function

        Public Sub RegistryPreferenceEnd()
            m_Key?.Close()
            m_Key = Nothing
        End Sub

        ''' <summary>The user's application-data folder, ending in a separator.</summary>
        Public Function UserAppDataPath() As String
            Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & IO.Path.DirectorySeparatorChar
        End Function
    End Class

    Public Class SceneUtils
        Public Function GetShapeHistory(ByVal shape As Object) As Object
            Return CType(shape, CadScene.Shape).History
        End Function

        Public Function GetShapeParent(ByVal shape As Object) As Object
            Return CType(shape, CadScene.Shape).Parent
        End Function
    End Class

    Public Class UnitUtils
        Public Enum ICUnit
            IC_INCHES = 1
            icInches = 1
            ICInch = 1
            Inches = 1
            IC_METERS = 2
            icCentimeters = 3
            Millimeters = 4
            ''' <summary>The page's length unit.</summary>
            icPageUnit = 7
            ICSystemUnit = 7
            enSystemUnits = 7
            UIPreferredUnits = 7
            Degrees = 8
            Radians = 9
        End Enum

        Public Property Page As Object

        ''' <summary>Converts between lengths (inches, metres, cm, mm, page units) or between angles.</summary>
        Public Function ConvertUnits(ByVal page As Object, ByVal value As Double, ByVal fromUnit As ICUnit, ByVal toUnit As ICUnit) As Double
            If page Is Nothing Then page = Me.Page
            Dim fromSize As Double = UnitSize(page, fromUnit)
            Dim toSize As Double = UnitSize(page, toUnit)
            If (fromUnit >= ICUnit.Degrees) <> (toUnit >= ICUnit.Degrees) Then
                Throw New ArgumentException("Cannot convert " & fromUnit.ToString() & " to " & toUnit.ToString())
            End If
            Return value * fromSize / toSize
        End Function

        ''' <summary>The size of one unit, in metres (radians for angles).</summary>
        Private Shared Function UnitSize(page As Object, unit As ICUnit) As Double
            Select Case unit
                Case ICUnit.IC_INCHES : Return 0.0254
                Case ICUnit.IC_METERS : Return 1
                Case ICUnit.icCentimeters : Return 0.01
                Case ICUnit.Millimeters : Return 0.001
                Case ICUnit.icPageUnit
                    If page Is Nothing Then Throw New ArgumentNullException("page")
                    Return UnitSize(Nothing, CType(page.Unit, ICUnit))
                Case ICUnit.Degrees : Return Math.PI / 180
                Case ICUnit.Radians : Return 1
            End Select
            Throw New ArgumentException("Unknown unit " & unit)
        End Function
    End Class

    Public Enum ICUnitTypeIdentifier
        IC_TYPE_IMPERIAL = 1
        IC_TYPE_METRIC = 2
    End Enum

    Public Class ICSystemUtils
        Public Shared Sub SetUiCulture()
            Threading.Thread.CurrentThread.CurrentUICulture = Globalization.CultureInfo.CurrentCulture
        End Sub

        ''' <summary>The locale id of the system's culture (1033 is US English).</summary>
        Public ReadOnly Property SystemDefaultLCID As Integer
            Get
                Return Globalization.CultureInfo.CurrentCulture.LCID
            End Get
        End Property

        Public Function DoesFileExist(ByVal path As String) As Boolean
            Return IO.File.Exists(path)
        End Function

        Public Sub SetDefaultSystemFont(ByRef form As Object, ByVal flag As Boolean)
            form.Font = Drawing.SystemFonts.MessageBoxFont
        End Sub
    End Class

    ''' <summary>Keeps where each tool dialog was last closed.</summary>
    Public Class DialogUtils
        Public Enum ICToolDialogs
            BidForm = 1
        End Enum

        Public Sub GetStartPosition(ByVal id As ICToolDialogs, ByRef left As Integer, ByRef top As Integer)
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(AppUtils.RegistryRoot & "Dialogs\" & id.ToString())
                If key Is Nothing Then Return
                left = CInt(key.GetValue("Left", left))
                top = CInt(key.GetValue("Top", top))
            End Using
        End Sub

        Public Sub SetStartPosition(ByVal id As ICToolDialogs, ByRef left As Integer, ByRef top As Integer)
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(AppUtils.RegistryRoot & "Dialogs\" & id.ToString())
                key.SetValue("Left", left)
                key.SetValue("Top", top)
            End Using
        End Sub
    End Class

    ''' <summary>Gives a shape one of the host's surface finishes.</summary>
    Public Class ICSurfaceFinish
        Public Property Shape As Object

        Public Sub AssignCustomFinish(ByVal n As Integer)
            Shape.Finish = "custom " & n
        End Sub

        Public Sub AssignDefaults()
            Shape.Finish = "default"
        End Sub
    End Class

    ''' <summary>Reads the anchor of a shape, in the shape's own frame (a rebuild places the
    ''' shape's contents there).</summary>
    Public Class ICPosition
        Public ReadOnly Property AnchorPosX As Double
        Public ReadOnly Property AnchorPosY As Double
        Public ReadOnly Property AnchorPosZ As Double
        Public ReadOnly Property AnchorRotX As Double
        Public ReadOnly Property AnchorRotY As Double
        Public ReadOnly Property AnchorRotZ As Double
        Public ReadOnly Property AnchorRotAngle As Double

        Public Sub GetAnchorFromShape(ByVal shape As Object)
            ' The shapes of this scene keep their anchor at their own origin, unturned.
            _AnchorPosX = 0 : _AnchorPosY = 0 : _AnchorPosZ = 0
            _AnchorRotX = 0 : _AnchorRotY = 0 : _AnchorRotZ = 1 : _AnchorRotAngle = 0
        End Sub
    End Class

    Public NotInheritable Class Globals_Renamed
        ''' <summary>A shape's position (page units) and rotation (axis and angle in radians).</summary>
        Public Structure typShapeOrientation
            Dim dblXPos As Double
            Dim dblYPos As Double
            Dim dblZpos As Double
            Dim dblXRot As Double
            Dim dblYRot As Double
            Dim dblZRot As Double
            Dim dblRotAngle As Double
        End Structure
    End Class

    Public Enum HoleInformationFlags
        None = 0
    End Enum

    ''' <summary>Millimetres in an inch.</summary>
    Public Module MetricUnits
        Public Const dblMetricConversion As Double = 25.4
    End Module

    ''' <summary>A point or direction.</summary>
    Public Class ICVector4d
        Friend X, Y, Z As Double

        Public Sub SetPosition(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        Public Sub GetPosition(ByRef x As Double, ByRef y As Double, ByRef z As Double)
            x = Me.X
            y = Me.Y
            z = Me.Z
        End Sub

        Public Sub Normalize()
            Dim l As Double = Math.Sqrt(X * X + Y * Y + Z * Z)
            If l > 0 Then SetPosition(X / l, Y / l, Z / l)
        End Sub

        ''' <summary>The angle between two directions, in degrees.</summary>
        Public Function AngleBetween(ByVal other As ICVector4d) As Double
            Dim l As Double = Math.Sqrt((X * X + Y * Y + Z * Z) * (other.X * other.X + other.Y * other.Y + other.Z * other.Z))
            If l = 0 Then Return 0
            Dim c As Double = Math.Max(-1, Math.Min(1, (X * other.X + Y * other.Y + Z * other.Z) / l))
            Return Math.Acos(c) * 180 / Math.PI
        End Function
    End Class

    ''' <summary>A placement: rows 0 to 2 rotate, row 3 translates; points are rows (p * M).</summary>
    Public Class ICMatrix4d
        Private m(3, 3) As Double

        Public Sub New()
            For i As Integer = 0 To 3
                m(i, i) = 1
            Next
        End Sub

        Public ReadOnly Property Element(row As Integer, column As Integer) As Double
            Get
                Return m(row, column)
            End Get
        End Property

        Public Sub SetMatrix(ByVal values(,) As Double)
            m = CType(values.Clone(), Double(,))
        End Sub

        Public Sub SetTranslation(x As Double, y As Double, z As Double)
            m(3, 0) = x
            m(3, 1) = y
            m(3, 2) = z
        End Sub

        Public Sub GetTranslation(ByRef x As Double, ByRef y As Double, ByRef z As Double)
            x = m(3, 0)
            y = m(3, 1)
            z = m(3, 2)
        End Sub

        ''' <summary>Sets the rotation to a turn by angle (radians) about the axis.</summary>
        Public Sub SetAxisAndAngle(x As Double, y As Double, z As Double, angle As Double)
            Dim l As Double = Math.Sqrt(x * x + y * y + z * z)
            If l = 0 Then
                x = 0 : y = 0 : z = 1 : angle = 0
            Else
                x /= l : y /= l : z /= l
            End If
            Dim c As Double = Math.Cos(angle), s As Double = Math.Sin(angle), t As Double = 1 - c
            ' The transpose of the column-vector rotation, as points are rows.
            m(0, 0) = t * x * x + c : m(1, 0) = t * x * y - s * z : m(2, 0) = t * x * z + s * y
            m(0, 1) = t * x * y + s * z : m(1, 1) = t * y * y + c : m(2, 1) = t * y * z - s * x
            m(0, 2) = t * x * z - s * y : m(1, 2) = t * y * z + s * x : m(2, 2) = t * z * z + c
        End Sub

        Public Sub GetAxisAndAngle(ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef angle As Double)
            Dim c As Double = Math.Max(-1, Math.Min(1, (m(0, 0) + m(1, 1) + m(2, 2) - 1) / 2))
            angle = Math.Acos(c)
            x = m(1, 2) - m(2, 1)
            y = m(2, 0) - m(0, 2)
            z = m(0, 1) - m(1, 0)
            Dim l As Double = Math.Sqrt(x * x + y * y + z * z)
            If l > 0.000000001 Then
                x /= l : y /= l : z /= l
            ElseIf angle < 0.5 Then
                x = 0 : y = 0 : z = 1 : angle = 0
            Else
                ' A half turn: the axis is the column of R + I with the largest diagonal.
                Dim k As Integer = If(m(0, 0) >= m(1, 1) And m(0, 0) >= m(2, 2), 0, If(m(1, 1) >= m(2, 2), 1, 2))
                Dim v(2) As Double
                For i As Integer = 0 To 2
                    v(i) = m(k, i) + If(i = k, 1, 0)
                Next
                l = Math.Sqrt(v(0) * v(0) + v(1) * v(1) + v(2) * v(2))
                x = v(0) / l : y = v(1) / l : z = v(2) / l
                angle = Math.PI
            End If
        End Sub

        ''' <summary>Sets a placement that takes fromPt to toPt and turns fromVec onto toVec.</summary>
        Public Sub SetRotationFromPtAndVecToPtAndVec(fromPt As ICVector4d, fromVec As ICVector4d, toPt As ICVector4d, toVec As ICVector4d)
            Dim a As New ICVector4d, b As New ICVector4d
            a.SetPosition(fromVec.X, fromVec.Y, fromVec.Z)
            b.SetPosition(toVec.X, toVec.Y, toVec.Z)
            a.Normalize()
            b.Normalize()
            Dim ax As Double = a.Y * b.Z - a.Z * b.Y, ay As Double = a.Z * b.X - a.X * b.Z, az As Double = a.X * b.Y - a.Y * b.X
            Dim angle As Double = a.AngleBetween(b) * Math.PI / 180
            If Math.Sqrt(ax * ax + ay * ay + az * az) < 0.000000001 And angle > 1 Then
                ' Opposite directions: turn half about any axis square to them.
                If Math.Abs(a.X) < 0.9 Then
                    ax = 0 : ay = -a.Z : az = a.Y
                Else
                    ax = a.Z : ay = 0 : az = -a.X
                End If
            End If
            SetAxisAndAngle(ax, ay, az, angle)
            Dim px, py, pz As Double
            MultiplyByVector(fromPt).GetPosition(px, py, pz)
            SetTranslation(toPt.X - px, toPt.Y - py, toPt.Z - pz)
        End Sub

        ''' <summary>This placement followed by the other one.</summary>
        Public Sub MultiplySelfByMatrix(ByVal other As ICMatrix4d)
            Dim r(3, 3) As Double
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    For k As Integer = 0 To 3
                        r(i, j) += m(i, k) * other.m(k, j)
                    Next
                Next
            Next
            m = r
        End Sub

        Public Function IsMatrixEqual(ByVal other As ICMatrix4d) As Boolean
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    If Math.Abs(m(i, j) - other.m(i, j)) > 0.000000001 Then Return False
                Next
            Next
            Return True
        End Function

        Public Function MultiplyByPoint(ByVal pt As ICVector4d) As ICVector4d
            Dim r As ICVector4d = MultiplyByVector(pt)
            r.SetPosition(r.X + m(3, 0), r.Y + m(3, 1), r.Z + m(3, 2))
            Return r
        End Function

        ''' <summary>Turns a direction (no translation).</summary>
        Public Function MultiplyByVector(ByVal v As ICVector4d) As ICVector4d
            Dim r As New ICVector4d
            r.SetPosition(v.X * m(0, 0) + v.Y * m(1, 0) + v.Z * m(2, 0),
                          v.X * m(0, 1) + v.Y * m(1, 1) + v.Z * m(2, 1),
                          v.X * m(0, 2) + v.Y * m(1, 2) + v.Z * m(2, 2))
            Return r
        End Function
    End Class

End Namespace

Namespace ICAOCommon.ICAO_Enum
    ''' <summary>Bits of the host's "Annotations\DefaultTransferFlags" preference.</summary>
    Public Enum HOLD_POINT_ANNOTATION_TYPES
        CosmeticThread = 1
        Callout = 2
    End Enum
End Namespace
