' Stand-in for the CAD host's scene (a CAD system is not rebuilt here): plain in-memory objects
' with the members the add-in calls late-bound on the application, page, shapes, components,
' histories, profiles, textures and the drag-drop hook. Builders and the add-in record what they
' set, so that the host stand-in can list it.
Namespace CadScene

    Public Class Application
        Public Property DialogPrecision As Integer = 3
        Public Property ActivePage As Page
    End Class

    Public Class Page
        Public Property Application As Application
        ''' <summary>The unit of lengths on this page (a UnitUtils.ICUnit value).</summary>
        Public Property Unit As Integer = ICAOCommon.UnitUtils.ICUnit.IC_INCHES
        Public Property Updates As Integer
        Public ReadOnly Property Root As Shape

        Public Sub New(app As Application)
            Application = app
            Root = New Shape(Me, Nothing, IronCADCOMInterop.EyeShapeTypes.eyeAssembly, "Scene")
        End Sub

        Public Sub Update()
            Updates += 1
        End Sub
    End Class

    Public Class Variable
        Public Property Value As Object
    End Class

    Public Class Component
        Public ReadOnly Property Type As Integer
        Public ReadOnly Property Variables As New SortedDictionary(Of String, Variable)
        Private m_Profile As Profile
        Private m_Texture As Texture

        Public Sub New(type As Integer)
            Me.Type = type
        End Sub

        Public ReadOnly Property Variable(id As Integer) As Variable
            Get
                Return Variable(0, id)
            End Get
        End Property

        Public ReadOnly Property Variable(block As Integer, index As Integer) As Variable
            Get
                Dim key As String = block & "," & index.ToString("00")
                If Not Variables.ContainsKey(key) Then Variables(key) = New Variable
                Return Variables(key)
            End Get
        End Property

        ''' <summary>The profile of a profile-set component.</summary>
        Public ReadOnly Property Profile As Profile
            Get
                If m_Profile Is Nothing Then m_Profile = New Profile
                Return m_Profile
            End Get
        End Property

        ''' <summary>The texture a texturing component puts on the face at the point (in cm).</summary>
        Public Function SurfaceFinish(x As Double, y As Double, z As Double, a As Integer, b As Integer, c As Integer) As Texture
            If m_Texture Is Nothing Then m_Texture = New Texture
            m_Texture.Settings("PickPoint") = Scene.Format(x) & " " & Scene.Format(y) & " " & Scene.Format(z)
            Return m_Texture
        End Function

        Public ReadOnly Property Texture As Texture
            Get
                Return m_Texture
            End Get
        End Property
    End Class

    Public Class ComponentList
        Inherits List(Of Component)
        Private ReadOnly m_Type As Integer

        Public Sub New(type As Integer)
            m_Type = type
        End Sub

        Public Overloads Function Add() As Component
            Dim c As Component = If(m_Type = IronCADCOMInterop.EyeShapeComponentTypes.eyeProfileWire, New Wire, New Component(m_Type))
            MyBase.Add(c)
            Return c
        End Function

        Public Function Item(n As Integer) As Component
            Return Me(n - 1)
        End Function
    End Class

    Public Class Profile
        Private ReadOnly m_Wires As New ComponentList(IronCADCOMInterop.EyeShapeComponentTypes.eyeProfileWire)

        Public ReadOnly Property Components(type As Integer) As ComponentList
            Get
                Return m_Wires
            End Get
        End Property
    End Class

    ''' <summary>A profile wire: a start point, then lines and arcs, in page units (radius, axial).</summary>
    Public Class Wire
        Inherits Component
        Public ReadOnly Property Points As New List(Of String)

        Public Sub New()
            MyBase.New(IronCADCOMInterop.EyeShapeComponentTypes.eyeProfileWire)
        End Sub

        Public Sub SetStartPoint(x As Double, y As Double)
            Points.Add("M " & Scene.Format(x) & " " & Scene.Format(y))
        End Sub

        Public Sub AddLineTo(x As Double, y As Double)
            Points.Add("L " & Scene.Format(x) & " " & Scene.Format(y))
        End Sub

        Public Sub AddArcTo(x As Double, y As Double, ellipticalRatio As Double)
            Points.Add("A " & Scene.Format(x) & " " & Scene.Format(y) & " " & Scene.Format(ellipticalRatio))
        End Sub
    End Class

    Public Class Texture
        Public Property TextureFile As String
        Public ReadOnly Property Settings As New SortedDictionary(Of String, Object)

        Public Property ProjectionType(i As Integer) As Integer
            Get
                Return Settings("ProjectionType")
            End Get
            Set(value As Integer)
                Settings("ProjectionType") = value
            End Set
        End Property

        Public Property VerticalRatio(i As Integer) As Double
            Get
                Return Settings("VerticalRatio")
            End Get
            Set(value As Double)
                Settings("VerticalRatio") = value
            End Set
        End Property

        Public Property HorizontalRatio(i As Integer) As Double
            Get
                Return Settings("HorizontalRatio")
            End Get
            Set(value As Double)
                Settings("HorizontalRatio") = value
            End Set
        End Property

        Public Property ProjectionWidth(i As Integer) As Double
            Get
                Return Settings("ProjectionWidth")
            End Get
            Set(value As Double)
                Settings("ProjectionWidth") = value
            End Set
        End Property

        Public Property ProjectionHeight(i As Integer) As Double
            Get
                Return Settings("ProjectionHeight")
            End Get
            Set(value As Double)
                Settings("ProjectionHeight") = value
            End Set
        End Property

        Public Property Flip(i As Integer) As Boolean
            Get
                Return Settings("Flip")
            End Get
            Set(value As Boolean)
                Settings("Flip") = value
            End Set
        End Property

        Public Sub SetUpDirection(i As Integer, x As Double, y As Double, z As Double)
            Settings("UpDirection") = Scene.Format(x) & " " & Scene.Format(y) & " " & Scene.Format(z)
        End Sub
    End Class

    Public Class Shape
        Public Property Name As String

        Public ReadOnly Property Type As Integer
        ''' <summary>What the shape is made of: "part", "assembly", "spin", "extrusion", "cut" and so on.</summary>
        Public Property Kind As String
        ''' <summary>The sizes a builder gave the shape, in page units (angles in degrees).</summary>
        Public ReadOnly Property Dimensions As New List(Of KeyValuePair(Of String, Double))
        Public ReadOnly Property Page As Page
        Public Property Parent As Shape
        Public ReadOnly Property Children As New List(Of Shape)
        Public Property Updates As Integer
        ''' <summary>The surface finish given to the shape.</summary>
        Public Property Finish As String
        Private ReadOnly m_Components As New Dictionary(Of Integer, ComponentList)

        Public Sub New(page As Page, parent As Shape, type As Integer, kind As String)
            Me.Page = page
            Me.Parent = parent
            Me.Type = type
            Me.Kind = kind
            Components(IronCADCOMInterop.EyeShapeComponentTypes.eyePositionAndAnchorComponent).Add()
            Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeSizeboxComponent).Add()
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Page.Application
            End Get
        End Property

        Public ReadOnly Property Components(type As Integer) As ComponentList
            Get
                If Not m_Components.ContainsKey(type) Then m_Components(type) = New ComponentList(type)
                Return m_Components(type)
            End Get
        End Property

        Public ReadOnly Property AllComponents As Dictionary(Of Integer, ComponentList)
            Get
                Return m_Components
            End Get
        End Property

        Public ReadOnly Property History As History
            Get
                Return New History(Me)
            End Get
        End Property

        ''' <summary>The other instances of this shape: none, as this scene does not link shapes.</summary>
        Public ReadOnly Property Links(all As Boolean) As ShapePath
            Get
                Return New ShapePath
            End Get
        End Property

        Public Sub AddDimension(name As String, value As Double)
            Dimensions.Add(New KeyValuePair(Of String, Double)(name, value))
        End Sub

        ''' <summary>Position variable 1..7 (x, y, z, rotation axis x, y, z, angle in radians).</summary>
        Public Property Position(id As Integer) As Double
            Get
                Dim v As Object = Components(IronCADCOMInterop.EyeShapeComponentTypes.eyePositionAndAnchorComponent).Item(1).Variable(id).Value
                If v Is Nothing Then Return 0
                Return CDbl(v)
            End Get
            Set(value As Double)
                Components(IronCADCOMInterop.EyeShapeComponentTypes.eyePositionAndAnchorComponent).Item(1).Variable(id).Value = value
            End Set
        End Property

        Public Sub Update()
            Updates += 1
        End Sub

        Public Sub ResetSizeBox()
        End Sub

        ''' <summary>The shape's axis (its local +Z in its parent's space).</summary>
        Public Sub GetNormal(ByRef x As Double, ByRef y As Double, ByRef z As Double)
            Dim m As ICAOCommon.ICMatrix4d = LocalMatrix()
            Dim v As New ICAOCommon.ICVector4d
            v.SetPosition(0, 0, 1)
            m.MultiplyByVector(v).GetPosition(x, y, z)
        End Sub

        ''' <summary>The shape's origin and its axis, in its parent's space.</summary>
        Public Sub GetNormal(ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef nx As Double, ByRef ny As Double, ByRef nz As Double)
            x = Position(1)
            y = Position(2)
            z = Position(3)
            GetNormal(nx, ny, nz)
        End Sub

        ''' <summary>Moves the shape along its own axes, by distances in centimetres.</summary>
        Public Sub Shift(dx As Double, dy As Double, dz As Double)
            Dim v As New ICAOCommon.ICVector4d
            Dim cm As Double = (New ICAOCommon.UnitUtils).ConvertUnits(Page, 1, ICAOCommon.UnitUtils.ICUnit.icCentimeters, ICAOCommon.UnitUtils.ICUnit.icPageUnit)
            v.SetPosition(dx * cm, dy * cm, dz * cm)
            Dim x, y, z As Double
            LocalMatrix().MultiplyByVector(v).GetPosition(x, y, z)
            Position(1) += x
            Position(2) += y
            Position(3) += z
        End Sub

        ''' <summary>Turns the shape about one of its own axes (4 = x, 5 = y, 6 = z, or 1..3) by an angle in radians.</summary>
        Public Sub Rotate(axis As Integer, angle As Double)
            Dim r As New ICAOCommon.ICMatrix4d
            Dim a As Integer = (axis - 1) Mod 3
            r.SetAxisAndAngle(If(a = 0, 1, 0), If(a = 1, 1, 0), If(a = 2, 1, 0), angle)
            Dim m As ICAOCommon.ICMatrix4d = LocalMatrix()
            r.MultiplySelfByMatrix(m)
            Dim ax, ay, az, ang As Double
            r.GetAxisAndAngle(ax, ay, az, ang)
            Position(4) = ax
            Position(5) = ay
            Position(6) = az
            Position(7) = ang
        End Sub

        ''' <summary>The shape's placement in the scene's space (that of the top shape).</summary>
        Public Function WorldMatrix() As ICAOCommon.ICMatrix4d
            Dim m As New ICAOCommon.ICMatrix4d
            Dim s As Shape = Me
            While s.Parent IsNot Nothing
                m.MultiplySelfByMatrix(s.LocalMatrix())
                s = s.Parent
            End While
            Return m
        End Function

        ''' <summary>The shape's placement in its parent's space.</summary>
        Public Function LocalMatrix() As ICAOCommon.ICMatrix4d
            Dim m As New ICAOCommon.ICMatrix4d
            m.SetAxisAndAngle(Position(4), Position(5), Position(6), Position(7))
            m.SetTranslation(Position(1), Position(2), Position(3))
            Return m
        End Function
    End Class

    ''' <summary>The shapes directly inside a shape: Shapes lists them, Shapes(type).Add makes one.</summary>
    Public Class History
        Private ReadOnly m_Owner As Shape

        Public Sub New(owner As Shape)
            m_Owner = owner
        End Sub

        Public ReadOnly Property Shapes As ShapeList
            Get
                Return New ShapeList(m_Owner, 0)
            End Get
        End Property

        Public ReadOnly Property Shapes(type As Integer) As ShapeList
            Get
                Return New ShapeList(m_Owner, type)
            End Get
        End Property
    End Class

    Public Class ShapeList
        Private ReadOnly m_Owner As Shape
        Private ReadOnly m_Type As Integer

        Public Sub New(owner As Shape, type As Integer)
            m_Owner = owner
            m_Type = type
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_Owner.Children.Count
            End Get
        End Property

        Public Function Item(n As Integer) As Shape
            Return m_Owner.Children(n - 1)
        End Function

        Public Function Add() As Shape
            Return Add(If(m_Type = IronCADCOMInterop.EyeShapeTypes.eyeAssembly, "assembly", "part"))
        End Function

        Public Function Add(kind As String) As Shape
            Dim s As New Shape(m_Owner.Page, m_Owner, m_Type, kind)
            m_Owner.Children.Add(s)
            Return s
        End Function

        Public Sub Remove(shape As Shape)
            m_Owner.Children.Remove(shape)
            shape.Parent = Nothing
        End Sub
    End Class

    ''' <summary>The face element a drop hit, in page units.</summary>
    Public Class HitElement
        Public Property GeometryType As Integer
        Public Property PickPointX As Double
        Public Property PickPointY As Double
        Public Property PickPointZ As Double
        Public Property PointX As Double
        Public Property PointY As Double
        Public Property PointZ As Double
        Public Property NormalX As Double
        Public Property NormalY As Double
        Public Property NormalZ As Double
        Public Property DirectionX As Double
        Public Property DirectionY As Double
        Public Property DirectionZ As Double
        Public Property MajorRadius As Double
    End Class

    ''' <summary>What the host hands the add-in when its catalog item is dropped.</summary>
    Public Class DragDropHook
        Public Property Page As Page
        Public Property HitElementType As Integer
        Public Property HitElement As HitElement
        ''' <summary>The shapes from the top of the scene down to the one hit.</summary>
        Public Property ShapePath As New ShapePath
        ''' <summary>The shape into which the fastener is put.</summary>
        Public Property Parent As Shape
        Public Property HitNormal As Double() = {0, 0, 1}

        Public ReadOnly Property Application As Application
            Get
                Return Page.Application
            End Get
        End Property

        Public ReadOnly Property HitPointX(i As Integer) As Double
            Get
                Return HitElement.PickPointX
            End Get
        End Property

        Public ReadOnly Property HitPointY(i As Integer) As Double
            Get
                Return HitElement.PickPointY
            End Get
        End Property

        Public ReadOnly Property HitPointZ(i As Integer) As Double
            Get
                Return HitElement.PickPointZ
            End Get
        End Property

        Public ReadOnly Property HitNormalX(i As Integer) As Double
            Get
                Return HitNormal(0)
            End Get
        End Property

        Public ReadOnly Property HitNormalY(i As Integer) As Double
            Get
                Return HitNormal(1)
            End Get
        End Property

        Public ReadOnly Property HitNormalZ(i As Integer) As Double
            Get
                Return HitNormal(2)
            End Get
        End Property

        ''' <summary>Returns the parent shape and fills mtx with its transform to the scene, row by row, translation in metres.</summary>
        Public Function GetFastenerParent(mtx As Double()) As Shape
            Dim m As ICAOCommon.ICMatrix4d = Parent.WorldMatrix()
            Dim conv As New ICAOCommon.UnitUtils
            For r As Integer = 0 To 3
                For c As Integer = 0 To 3
                    mtx(r * 4 + c) = m.Element(r, c)
                    If r = 3 And c < 3 Then mtx(r * 4 + c) = conv.ConvertUnits(Page, mtx(r * 4 + c), ICAOCommon.UnitUtils.ICUnit.icPageUnit, ICAOCommon.UnitUtils.ICUnit.IC_METERS)
                Next
            Next
            Return Parent
        End Function
    End Class

    Public Class ShapePath
        Inherits List(Of Shape)

        Public Function Item(n As Integer) As Shape
            Return Me(n - 1)
        End Function
    End Class

    Public Module Scene
        Public Function Format(v As Double) As String
            Return Math.Round(v, 4).ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
    End Module

End Namespace
