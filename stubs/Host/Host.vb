' Stand-in for the CAD host program (a CAD system is not rebuilt here): it plays the host's part
' for the add-in and no more. It builds a scene with a plate part that has a round hole, then runs
' the commands on its command line in order:
'   drop X Y Z   the catalog item dropped on the plate's top face at that point
'   drop-hole    dropped on the hole's cylindrical face
'   drop-on N    dropped on the body of fastener N (a shape number from list)
'   edit N       fastener N double-clicked
'   threads N    a drawing view asks fastener N for its projected thread
'   list         prints the scene
Imports CadScene
Imports IronCADCOMInterop

Public Module Host
    Public Const HoleX As Double = 2, HoleY As Double = 2, HoleDiameter As Double = 0.4

    Public App As Application
    Public Page As Page
    Public Plate As Shape

    <STAThread>
    Public Sub Main(args As String())
        NewScene()
        Dim i As Integer = 0
        While i < args.Length
            Select Case args(i)
                Case "drop"
                    Drop(DropOnFace(Val(args(i + 1)), Val(args(i + 2)), Val(args(i + 3))))
                    i += 3
                Case "drop-hole"
                    Drop(DropOnHole())
                Case "drop-on"
                    Drop(DropOnFastener(Numbered(CInt(args(i + 1)))))
                    i += 1
                Case "edit"
                    Edit(Numbered(CInt(args(i + 1))))
                    i += 1
                Case "threads"
                    Console.Write(Threads(Numbered(CInt(args(i + 1)))))
                    i += 1
                Case "list"
                    Console.Write(List())
                Case Else
                    Console.Error.WriteLine("unknown command " & args(i))
                    Environment.Exit(2)
            End Select
            i += 1
        End While
    End Sub

    ''' <summary>A scene holding a 4 x 4 x 0.5 in plate, top face at z = 0, with a round hole through it.</summary>
    Public Sub NewScene()
        App = New Application
        Page = New Page(App)
        App.ActivePage = Page
        Plate = Page.Root.History.Shapes(EyeShapeTypes.eyePart).Add()
        Plate.Name = "Plate"
        Plate.AddDimension("width", 4)
        Plate.AddDimension("length", 4)
        Plate.AddDimension("thickness", 0.5)
        Dim hole As Shape = Plate.History.Shapes(0).Add("cut")
        hole.Name = "Hole"
        hole.AddDimension("diameter", HoleDiameter)
        hole.AddDimension("depth", 0.5)
        hole.Position(1) = HoleX
        hole.Position(2) = HoleY
    End Sub

    Public Function DropOnFace(x As Double, y As Double, z As Double) As DragDropHook
        Dim hook As New DragDropHook With {.Page = Page, .Parent = Page.Root, .HitElementType = EyeHitElementTypes.ICSHAPEHIT_PATH}
        hook.HitElement = New HitElement With {.GeometryType = EyeGeometryTypes.ICGEOMETRY_PLANE, .PickPointX = x, .PickPointY = y, .PickPointZ = z, .PointX = x, .PointY = y, .PointZ = z, .NormalZ = 1}
        hook.ShapePath.AddRange({Page.Root, Plate})
        Return hook
    End Function

    Public Function DropOnHole() As DragDropHook
        Dim hook As New DragDropHook With {.Page = Page, .Parent = Page.Root, .HitElementType = EyeHitElementTypes.ICSHAPEHIT_PATH_ELEMENT}
        hook.HitElement = New HitElement With {.GeometryType = EyeGeometryTypes.ICGEOMETRY_CYLINDER, .PickPointX = HoleX + HoleDiameter / 2, .PickPointY = HoleY,
            .PointX = HoleX, .PointY = HoleY, .DirectionZ = 1, .MajorRadius = HoleDiameter / 2}
        hook.ShapePath.AddRange({Page.Root, Plate})
        Return hook
    End Function

    ''' <summary>Dropped on the body of a fastener: its spin's cylindrical face, on the fastener's axis.</summary>
    Public Function DropOnFastener(fastener As Shape) As DragDropHook
        Dim hook As New DragDropHook With {.Page = Page, .Parent = Page.Root, .HitElementType = EyeHitElementTypes.ICSHAPEHIT_PATH_ELEMENT}
        Dim world As ICAOCommon.ICMatrix4d = fastener.WorldMatrix()
        Dim origin As New ICAOCommon.ICVector4d, axis As New ICAOCommon.ICVector4d
        origin.SetPosition(0, 0, 0)
        axis.SetPosition(0, 0, 1)
        Dim x, y, z, dx, dy, dz As Double
        world.MultiplyByPoint(origin).GetPosition(x, y, z)
        world.MultiplyByVector(axis).GetPosition(dx, dy, dz)
        hook.HitElement = New HitElement With {.GeometryType = EyeGeometryTypes.ICGEOMETRY_CYLINDER, .PickPointX = x, .PickPointY = y, .PickPointZ = z,
            .PointX = x, .PointY = y, .PointZ = z, .DirectionX = dx, .DirectionY = dy, .DirectionZ = dz, .MajorRadius = BodyRadius(fastener)}
        hook.HitNormal = New Double() {dx, dy, dz}
        Dim s As Shape = fastener
        While s IsNot Nothing
            hook.ShapePath.Insert(0, s)
            s = s.Parent
        End While
        Return hook
    End Function

    Public Sub Drop(hook As DragDropHook)
        CreateAddIn("ZenraRa.Fastener").OnDragDrop(hook)
    End Sub

    Public Sub Edit(shape As Shape)
        CreateAddIn(ClassId(shape)).DblClick(shape, 0, 0)
    End Sub

    Public Function Threads(shape As Shape) As String
        Dim inner, outer, taper, length, offset, vx, vy, vz As Double
        Dim isHole, taperProjection As Boolean
        Dim addIn As Object = CreateAddIn(ClassId(shape))
        addIn.IC2DProjectedThreads_Initialize(shape)
        Dim ok As Boolean = addIn.IC2DProjectedThreads_GetProjectedThreadInformation(shape, inner, outer, taper, length, offset, vx, vy, vz, isHole, taperProjection)
        Return String.Format("threads {0}: ok {1}, inner diameter {2}, outer diameter {3}, taper {4}, thread length {5}, offset {6}, direction ({7}, {8}, {9}), hole {10}, taper projection {11}, callout ""{12}"", projection flags {13}, hole information flags {14}",
            shape.Name, ok, F(inner), F(outer), F(taper), F(length), F(offset), F(vx), F(vy), F(vz), isHole, taperProjection,
            addIn.IC2DProjectedThreads_Callout, addIn.IC2DProjectedThreads_ProjectionFlags, addIn.IC2DProjectedThreads_HoleInformationFlags) & vbLf
    End Function

    ''' <summary>The add-in class whose ProgId or Guid (the class id stored on a shape) fits, made as the host would.</summary>
    Public Function CreateAddIn(id As String) As Object
        ' The add-in is found by scanning the exported types of the assembly that holds
        ' ZenraRa.Fastener, matching either the ProgId or the Guid in braces (case ignored), and
        ' it is then made with Activator.CreateInstance. A COM host would resolve the class
        ' through its COM registration instead, so the add-in class is found here even when it is
        ' not registered.
        For Each t As Type In GetType(ZenraRa.Fastener).Assembly.GetExportedTypes()
            Dim progId = CType(Attribute.GetCustomAttribute(t, GetType(Runtime.InteropServices.ProgIdAttribute)), Runtime.InteropServices.ProgIdAttribute)
            Dim guid = CType(Attribute.GetCustomAttribute(t, GetType(Runtime.InteropServices.GuidAttribute)), Runtime.InteropServices.GuidAttribute)
            If (progId IsNot Nothing AndAlso progId.Value = id) OrElse (guid IsNot Nothing AndAlso "{" & guid.Value.ToUpper() & "}" = id.ToUpper()) Then
                Return Activator.CreateInstance(t)
            End If
        Next
        Throw New ArgumentException("no add-in class for " & id)
    End Function

    Public Function ClassId(shape As Shape) As String
        If shape.Components(EyeShapeComponentTypes.eyeAddOnComponent).Count = 0 Then Throw New ArgumentException(shape.Name & " is not a fastener")
        Return shape.Components(EyeShapeComponentTypes.eyeAddOnComponent).Item(1).Variable(EyeAddOnComponentVariables.eyeCAAClassIID).Value
    End Function

    ''' <summary>The shapes in list order (depth first), numbered from 1.</summary>
    Public Function AllShapes() As List(Of Shape)
        Dim result As New List(Of Shape)
        AddShapes(Page.Root, result)
        Return result
    End Function

    Private Sub AddShapes(s As Shape, result As List(Of Shape))
        For Each c As Shape In s.Children
            result.Add(c)
            AddShapes(c, result)
        Next
    End Sub

    Public Function Numbered(n As Integer) As Shape
        Return AllShapes()(n - 1)
    End Function

    Private Function BodyRadius(s As Shape) As Double
        Dim radius As Double
        For Each c As Shape In AllShapesUnder(s)
            For Each w As Wire In c.Components(EyeShapeComponentTypes.eyeProfileSetComponent).SelectMany(Function(p) p.Profile.Components(3)).OfType(Of Wire)()
                For Each p As String In w.Points
                    radius = Math.Max(radius, Math.Abs(Val(p.Split(" "c)(1))))
                Next
            Next
        Next
        Return radius
    End Function

    Private Function AllShapesUnder(s As Shape) As List(Of Shape)
        Dim result As New List(Of Shape) From {s}
        AddShapes(s, result)
        Return result
    End Function

    Public Function List() As String
        Dim out As New Text.StringBuilder
        Dim n As Integer = 0
        For Each s As Shape In AllShapes()
            n += 1
            Dim depth As Integer = 0, p As Shape = s.Parent
            While p IsNot Page.Root
                depth += 1
                p = p.Parent
            End While
            Dim indent As New String(" "c, 2 * depth)
            out.AppendFormat("{0}{1} {2} ({3}) at {4} {5} {6}, axis {7} {8} {9} angle {10}", indent, n, s.Name, s.Kind, F(s.Position(1)), F(s.Position(2)), F(s.Position(3)), F(s.Position(4)), F(s.Position(5)), F(s.Position(6)), F(s.Position(7))).AppendLine()
            If s.Dimensions.Count > 0 Then out.Append(indent).Append("   sizes: ").AppendLine(String.Join(", ", s.Dimensions.Select(Function(d) d.Key & " " & F(d.Value))))
            If s.Finish IsNot Nothing Then out.Append(indent).Append("   finish: ").AppendLine(s.Finish)
            For Each kv In s.AllComponents.OrderBy(Function(k) k.Key)
                If kv.Key = EyeShapeComponentTypes.eyePositionAndAnchorComponent Then Continue For
                For Each c As Component In kv.Value
                    Dim values = c.Variables.Where(Function(v) v.Value.Value IsNot Nothing).Select(Function(v) v.Key & "=" & Text(v.Value.Value))
                    If values.Any() Then out.Append(indent).AppendFormat("   component {0}: ", kv.Key).AppendLine(String.Join(" ", values))
                    If c.Type = EyeShapeComponentTypes.eyeProfileSetComponent Then
                        For Each w As Wire In c.Profile.Components(3).OfType(Of Wire)()
                            out.Append(indent).Append("   profile: ").AppendLine(String.Join(" ", w.Points))
                        Next
                    End If
                    If c.Texture IsNot Nothing Then out.Append(indent).Append("   texture: ").Append(c.Texture.TextureFile).Append(" ").AppendLine(String.Join(" ", c.Texture.Settings.Select(Function(t) t.Key & "=" & Text(t.Value))))
                Next
            Next
        Next
        Return out.ToString()
    End Function

    Private Function Text(v As Object) As String
        If TypeOf v Is Double Then Return F(v)
        Return v.ToString()
    End Function

    Private Function F(v As Double) As String
        Return Scene.Format(v)
    End Function
End Module
