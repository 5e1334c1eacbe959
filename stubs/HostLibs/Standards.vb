' Stand-in for the host's fastener standards library (ICAOStandard): the dimensions of fasteners
' from the published inch and metric standards, and the unified inch and ISO metric threads.
' Not the host's library.
Namespace ICAOStandard

    ''' <summary>Dimensions of fasteners (in inches) from the inch and metric standards.</summary>
    Public Class FastenerStandards
        Public Enum StandardSystem
            Inches = 1
            Imperial = 1
            English = 1
            EnglishSystem = 1
            SYSTEM_INCH = 1
            Aerospace = 1
            Millimeters = 2
            Metric = 2
            MetricSystem = 2
            SYSTEM_METRIC = 2
            ISO = 2
        End Enum

        Public Property FastenerObject As Integer
        Public Property NominalSize As Double
        Public Property StandardType As StandardSystem
        Public Property RelativeSize As Integer
        Public Property ObjectType As Integer

        Public Sub SetDimensionsTable()
        End Sub

        Public Function GetDimension(ByVal index As Integer) As Double
        End Function
    End Class

    ''' <summary>Unified inch and ISO metric screw threads.</summary>
    Public Class ThreadingStandards
        Public Property MajorDiameter As Double
        Public Property Metric As Boolean
        Public ReadOnly Property Designations As Integer

        Public Sub SetDesignations()
        End Sub

        Public Function GetDesignation(ByVal i As Integer) As String
        End Function

        Public Function GetDiameter(ByVal i As Integer) As Double
        End Function

        Public Function GetThreadCount(ByVal i As Integer) As Double
        End Function

        Public Function GetThreadCountFromDesignation(ByVal designation As String) As Double
        End Function
    End Class

End Namespace
