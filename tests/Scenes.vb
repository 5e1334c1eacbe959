Imports CadScene
Imports ZenraRa

''' <summary>What the tests ask of the host stand-in's scene.</summary>
Friend Module Scenes
    ''' <summary>Drops the catalog item on the plate at (1, 1, 0), plays the steps on the given tab, then OK.</summary>
    Function Create(tab As Integer, setup As Action(Of UIForm), Optional culture As String = "en-US") As Driver
        Host.NewScene()
        Dim d As New Driver(culture)
        d.Then_(Sub(f) f.ctlTabs.SelectedIndex = tab).Then_(setup).Then_(AddressOf Driver.OK).Run(Sub() Host.Drop(Host.DropOnFace(1, 1, 0)))
        Return d
    End Function

    ''' <summary>The shape the drop created (the plate and its hole come first).</summary>
    Function Created() As Shape
        Return Host.Numbered(3)
    End Function

    Function Data(s As Shape, index As Integer, Optional block As Integer = 1) As Object
        Return s.Components(IronCADCOMInterop.EyeShapeComponentTypes.eyeUserDefinedComponent).Item(1).Variable(block, index).Value
    End Function

    Function Size(s As Shape, name As String) As Double
        Return s.Dimensions.First(Function(d) d.Key = name).Value
    End Function

    Function Child(s As Shape, kind As String) As Shape
        Return s.Children.First(Function(c) c.Kind = kind)
    End Function
End Module
