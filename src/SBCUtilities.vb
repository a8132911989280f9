''' <summary>
''' Reading of the numbers and lists that the user types and that the files hold.
''' </summary>
Public Class SBCUtilities

    ''' <summary>
    ''' Trims s and leaves single blanks between its values, e.g. " 4	3  3 " gives "4 3 3".
    ''' </summary>
    Public Sub CleanUpStringForReading(ByRef s As String)
        s = String.Join(" ", s.Replace(vbTab, " ").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

    ''' <summary>
    ''' Reads a number with a decimal point or comma, also in exponent form (1E-05). Text that is
    ''' not a number gives 0.
    ''' </summary>
    Public Function strToDouble(ByVal s As String) As Double
        Dim value As Double = 0
        If s IsNot Nothing Then Double.TryParse(s.Trim.Replace(",", "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, value)
        Return value
    End Function

    ''' <summary>
    ''' Turns lengths added up along the beam, e.g. "6+2.5", into one coordinate in metres from
    ''' the left end ("8.5"). Returns 0 when it could and 1 when s is not a coordinate.
    ''' </summary>
    Public Function ConvertToCoordinate(ByVal beam As SBCBeam, ByRef s As String) As Integer
        Dim total As Double = 0
        Dim value As Double
        For Each part As String In s.Replace(",", ".").Split("+"c)
            If Not Double.TryParse(part.Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, value) Then Return 1
            total += value
        Next
        If total < 0 Then Return 1
        s = total.ToString(Globalization.CultureInfo.InvariantCulture)
        Return 0
    End Function

    ''' <summary>
    ''' "3+2" becomes "5".
    ''' </summary>
    Public Sub SumUpValuesInString(ByRef s As String)
        Dim total As Double = 0
        For Each part As String In s.Split("+"c)
            total += strToDouble(part)
        Next
        s = total.ToString(Globalization.CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>
    ''' "2*4" (count * value) becomes "4 4".
    ''' </summary>
    Public Sub GenerateMultipleValues(ByRef s As String)
        Dim parts() As String = s.Split("*"c)
        Dim count As Integer = CInt(strToDouble(parts(0)))
        If count < 1 Or parts.Length <> 2 Then Exit Sub
        s = String.Join(" ", Enumerable.Repeat(parts(1).Trim, count))
    End Sub

End Class
