''' <summary>
''' The reading rules in SBCUtilities that every input and file line rests on.
''' </summary>
<TestFixture>
Public Class UtilitiesTests

    ''' <summary>
    ''' One instance serves every test in this fixture.
    ''' </summary>
    Private ReadOnly Utility As New SBCUtilities

    <TestCase("2.5", 2.5)>
    <TestCase("2,5", 2.5)>
    <TestCase("1E-05", 0.00001)>
    <TestCase("-", 0.0)>
    <TestCase("", 0.0)>
    Public Sub strToDoubleReadsPointCommaAndExponent(ByVal s As String, ByVal expected As Double)
        ' The tolerance absorbs binary rounding, so 1E-05 need not equal 0.00001 bit for bit; "-"
        ' and "" both read as 0.
        Assert.AreEqual(expected, Utility.strToDouble(s), 0.0000000001)
    End Sub

    <Test>
    Public Sub CleanUpLeavesSingleBlanks()
        Dim s As String = "  4" & vbTab & "3   3  "
        ' The string is rewritten in place, so the assertion reads s itself.
        Utility.CleanUpStringForReading(s)
        Assert.AreEqual("4 3 3", s)
    End Sub

    <TestCase("6+2.5", 0, "8.5")>
    <TestCase("3,5", 0, "3.5")>
    <TestCase("-2", 1, "-2")>
    <TestCase("a", 1, "a")>
    Public Sub ConvertToCoordinateAddsLengthsAndRefusesTheRest(ByVal s As String, ByVal result As Integer, ByVal after As String)
        ' 0 means accepted, with s rewritten as one number with a decimal point (6+2.5 becomes
        ' 8.5); 1 means refused, with s left as given, even for -2.
        Assert.AreEqual(result, Utility.ConvertToCoordinate(Nothing, s))
        Assert.AreEqual(after, s)
    End Sub

End Class
