' Stand-in for names the host's libraries put where every file of an add-in finds them (the global
' namespace): the shape helpers that bolt, pin, ring, screw and nut code calls unqualified.
Public Class Shapes
    Inherits ICAOCommon.Shapes
End Class

Public Module ShapeNaming
    Public Sub SetNamingConvention(ByVal shape As Object, ByVal length As Double, ByVal nominalSize As Double, ByVal baseName As String, ByVal metric As Boolean)
        ICAOCommon.Shapes.SetNamingConvention(shape, length, nominalSize, baseName, metric)
    End Sub

    Public Function GetPositionFromShape(ByVal shape As Object) As ICAOCommon.Globals_Renamed.typShapeOrientation
        Return ICAOCommon.Shapes.GetPositionFromShape(shape)
    End Function
End Module
