Imports ZenraRa

''' <summary>
''' Checks helpers directly, with no scene or form: the thread length rule in both unit systems,
''' distinct ids from spaced calls, and projection flag mapping.
''' </summary>
Public Class RulesTests
    <Fact>
    Public Sub TheThreadLengthIsTwiceTheSizePlusAnAllowanceThatGrowsWithTheLength()
        ' Size 0.25 gives 2 x 0.25 = 0.5, plus allowances of 0, 0.25 and 0.5 in for lengths 0.5, 4
        ' and 8 in.
        Dim inch As Double() = {Utils.GetThreadLength(0.25, 0.5, False), Utils.GetThreadLength(0.25, 4, False), Utils.GetThreadLength(0.25, 8, False)}
        Assert.Equal({0.5, 0.75, 1.0}, inch)
        Dim sizeInInches As Double = 10 / 25.4
        ' Metric sizes go in as inches and results are rounded back to millimetres: 20 plus 6, 12
        ' and 25 mm.
        Dim mm As Double() = {Utils.GetThreadLength(sizeInInches, 50 / 25.4, True), Utils.GetThreadLength(sizeInInches, 150 / 25.4, True), Utils.GetThreadLength(sizeInInches, 250 / 25.4, True)}.Select(Function(l) Math.Round(l * 25.4, 6)).ToArray()
        Assert.Equal({26.0, 32.0, 45.0}, mm)
    End Sub

    <Fact>
    Public Sub IdsMadeAHundredthOfASecondApartDiffer()
        Dim ids As New List(Of Integer)
        For i As Integer = 1 To 40
            ids.Add(Utils.GetUniqueID())
            Threading.Thread.Sleep(11)
        Next
        Assert.Equal(ids.Count, ids.Distinct().Count())
    End Sub

    <Fact>
    Public Sub OnlyTheThreadAndCalloutBitsReachTheDrawing()
        ' 3 Or 8 is 11, yet only 3 comes back, and 4 maps to 0.
        Assert.Equal(3, Globals.MapProjectionFlags(3 Or 8))
        Assert.Equal(0, Globals.MapProjectionFlags(4))
    End Sub
End Class
