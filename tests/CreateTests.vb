Imports CadScene

Public Class CreateTests
    <Fact>
    Public Sub OKOnTheBoltsTabCreatesABoltAtTheDropPoint()
        Dim d As New Driver
        d.Then_(Sub(f) Driver.OK(f)).Run(Sub() Host.Drop(Host.DropOnFace(1, 1, 0)))
        Console.WriteLine(Host.List())
        Dim bolt As Shape = Host.Numbered(3)
        Assert.Equal(1.0, bolt.Position(1))
    End Sub
End Class
