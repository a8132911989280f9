''' <summary>
''' The beam model's jobs: spans and a distributed load.
''' </summary>
<TestFixture>
Public Class BeamTests

    ''' <summary>
    ''' Builds a bare beam whose supports come from the span string through setNewSupports, with
    ''' False as its second argument. EIBeam and the other fixtures start from this beam.
    ''' </summary>
    Public Shared Function SpanBeam(ByVal spans As String) As SBCBeam
        Dim beam As New SBCBeam()
        beam.setNewSupports(spans, False)
        Return beam
    End Function

    ''' <summary>
    ''' Positions are running sums of the spans. "4 3 3" gives 0, 4, 4+3=7 and 7+3=10. "2*4" and
    ''' "2x4" both give two 4 m spans, so 0, 4, 8. "3+2" gives one 5 m span, so 0 and 5.
    ''' </summary>
    <TestCase("4 3 3", New Double() {0, 4, 7, 10})>
    <TestCase("2*4", New Double() {0, 4, 8})>
    <TestCase("2x4", New Double() {0, 4, 8})>
    <TestCase("3+2", New Double() {0, 5})>
    Public Sub NewSpansGiveSupportPositions(ByVal spans As String, ByVal positions() As Double)
        Dim beam As SBCBeam = SpanBeam(spans)
        ' The support count is checked first, so the loop reads supportArray only up to the
        ' expected length.
        Assert.AreEqual(positions.Length, beam.nSupports)
        For i As Integer = 0 To positions.Length - 1
            Assert.AreEqual(positions(i), beam.supportArray(i).position, 0.000001)
        Next
    End Sub

    ''' <summary>
    ''' A beam given by EI alone, as Material → EI sets it.
    ''' </summary>
    Public Shared Function EIBeam(ByVal spans As String, Optional ByVal EI As Double = 17550000.0) As SBCBeam
        Dim beam As SBCBeam = SpanBeam(spans)
        Dim ele As New SBCElement
        ele.SetEI(EI)
        beam.SetElement(ele, -1, -1)
        Return beam
    End Function

    Public Shared Function MaxMoment(ByVal beam As SBCBeam) As Double
        ' The range takes endElementIndex - startElementIndex elements from startElementIndex, so
        ' endElementIndex itself is left out. Max throws if the range is empty.
        Return Enumerable.Range(beam.startElementIndex, beam.endElementIndex - beam.startElementIndex).Max(Function(i) beam.ElementArray(i).maxMoment)
    End Function

    Public Shared Function MaxDeflection(ByVal beam As SBCBeam) As Double
        Return Enumerable.Range(beam.startElementIndex, beam.endElementIndex - beam.startElementIndex).Max(Function(i) beam.ElementArray(i).maxDeflection)
    End Function

    <Test>
    Public Sub DistributedLoadOnSimpleSpan()
        Dim beam As SBCBeam = EIBeam("6")
        beam.AddDistributedLoad("10", False)
        beam.Calculate(False)
        ' For a simple span, wL²/8 = 10000 · 6² / 8 = 45000 Nm, so the load "10" acts here as 10
        ' kN/m. The tolerance of 45 is 0.1 %.
        Assert.AreEqual(45000, MaxMoment(beam), 45)
        ' 5 · 10000 · 1296 / (384 · 17550000) = 64.8e6 / 6.7392e9 ≈ 0.00962 m at mid span.
        Assert.AreEqual(5 * 10000 * 6 ^ 4 / (384 * 17550000.0), MaxDeflection(beam), 0.00001)
    End Sub

End Class
