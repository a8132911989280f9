''' <summary>
''' Holds one load as six values, with field-by-field copying in either direction and a text line
''' format. WriteData writes the values separated by spaces and ends the line with a "//" comment.
''' ReadData splits such a line on single spaces, skips the empty tokens that repeated spaces leave,
''' stops at a "//" token and assigns the rest in order to type, start load, start position, end
''' load, end position and the free-load flag.
''' </summary>
Public Class SBCLoad

    Public LoadType As Short
    Public StartPosition As Double
    Public EndPosition As Double
    Public StartLoad As Double
    Public EndLoad As Double
    Public isaFreeLoad As Boolean

    Public Sub CopyFrom(ByVal load As SBCLoad)
        Me.StartPosition = load.StartPosition
        Me.StartLoad = load.StartLoad
        Me.EndPosition = load.EndPosition
        Me.EndLoad = load.EndLoad
        Me.LoadType = load.LoadType
        Me.isaFreeLoad = load.isaFreeLoad

    End Sub

    Public Sub CopyMeTo(ByRef load As SBCLoad)
        load.StartPosition = StartPosition
        load.StartLoad = StartLoad
        load.EndPosition = EndPosition
        load.EndLoad = EndLoad
        load.LoadType = LoadType
        load.isaFreeLoad = isaFreeLoad
    End Sub


    Public Sub WriteData(ByVal sw As System.IO.StreamWriter)
        sw.Write(Me.LoadType)
        sw.Write("  ")
        sw.Write(Me.StartLoad)
        sw.Write("  ")
        sw.Write(Me.StartPosition)
        sw.Write("  ")
        sw.Write(Me.EndLoad)
        sw.Write("  ")
        sw.Write(Me.EndPosition)
        sw.Write("  ")
        ' Written as 1 or 0 so that CBool in ReadData turns it back into True or False.
        If Me.isaFreeLoad = True Then
            sw.Write("1")
        Else
            sw.Write("0")
        End If
        sw.Write("  ")
        sw.WriteLine(" // Type (1=distributed, 2=Point), start load, start pos, end value, end pos, 0=bounded, 1= free load")
    End Sub

    Function ReadData(ByVal sr As System.IO.StreamReader, ByRef Row As Integer) As Integer
        Dim text() As String = New String(SBCDefinitions.MAX_VALUES_IN_ROW) {}
        Dim inputstring As String
        Dim i As Short
        Dim valuecounter As Short = 0
        inputstring = sr.ReadLine
        Row += 1
        ' Splitting on one space turns each run of n spaces into n-1 empty tokens, which the loop
        ' skips.
        text = Split(inputstring, " ")

        For i = 0 To text.Length - 1
            If text(i) = "" Then
                '   some reading must be done until next not blank value is read.
            ElseIf text(i) = "//" Then
                'continue reading from next line
                Exit For
            Else
                valuecounter += 1
                ' Tokens after the sixth are counted but ignored; a line with fewer tokens leaves
                ' the later fields at their previous values.
                If valuecounter = 1 Then
                    Me.LoadType = CShort(text(i))
                ElseIf valuecounter = 2 Then
                    Me.StartLoad = CDbl(text(i))

                ElseIf valuecounter = 3 Then
                    Me.StartPosition = CDbl(text(i))

                ElseIf valuecounter = 4 Then
                    Me.EndLoad = CDbl(text(i))

                ElseIf valuecounter = 5 Then
                    Me.EndPosition = CDbl(text(i))

                ElseIf valuecounter = 6 Then
                    Me.isaFreeLoad = CBool(text(i))

                End If

            End If
        Next
        ' Returns 0 when exactly three values were read and the updated Row otherwise, so a full
        ' six-value line returns Row.
        If valuecounter = 3 Then
            ReadData = 0
        Else
            Return Row
        End If
    End Function
End Class
