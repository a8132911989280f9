''' <summary>
''' Holds one beam support: its position, forced deflection, type code and vertical reaction values.
''' WriteData writes the three input values, each preceded by two spaces, followed by a // note.
''' ReadData splits a line on spaces, skips empty tokens and stops at the // token, so a line
''' written by WriteData reads back into the same fields. The reaction fields start at zero and are
''' public for other code to fill.
''' </summary>
Public Class SBCSupport
    Dim supportType As Short
    Public position As Double
    Public forcedDeflection As Double
    Public SupportReactionVertikal As Double
    Public maxSupportReactionVertikal As Double
    Public minSupportReactionVertikal As Double
    Public maxSupportReactionVertikalForPlotting As Double
    Public minSupportReactionVertikalForPlotting As Double
    Public Sub New()
        Me.supportType = 1 ' 1 Is Simple supported
        Me.maxSupportReactionVertikal = 0
        Me.minSupportReactionVertikal = 0
        Me.maxSupportReactionVertikalForPlotting = 0
        Me.minSupportReactionVertikalForPlotting = 0
    End Sub

    Sub SetSupportType(ByVal type As Short)
        Me.supportType = type
    End Sub
    Function GetSupportType() As Short
        Return Me.supportType
    End Function

    ''' <summary>
    ''' Doubles are written in the current culture's format, which CDbl in ReadData parses back when
    ''' both run under the same culture.
    ''' </summary>
    Sub WriteData(ByVal sw As System.IO.StreamWriter)
        sw.Write("  ")
        sw.Write(position)
        sw.Write("  ")
        sw.Write(forcedDeflection)
        sw.Write("  ")
        sw.Write(supportType)
        If supportType = 2 Then
        End If
        If supportType = 3 Then
        End If
        If supportType = 4 Then
        End If
        ' The note begins with " //", so ReadData meets // as a separate token and stops there.
        sw.WriteLine(" //  Position [m], Forced Deflection [mm], Support type 0=konsol 1=fast led  2=fast inspänd  3=fjäder  4=pelare")

    End Sub

    ''' <summary>
    ''' Returns 0 when exactly three values come before //, and otherwise the number of the line
    ''' just read. A fourth value also counts as a failure. Values already parsed stay assigned even
    ''' when the line is rejected.
    ''' </summary>
    Function ReadData(ByVal sr As System.IO.StreamReader, ByRef Row As Integer) As Integer
        Dim InputString(SBCDefinitions.MAX_VALUES_IN_ROW) As String
        Dim s As String
        Dim k As Short
        Dim ReadVariablesCounter As Short = 0

        s = sr.ReadLine()
        Row += 1
        InputString = Split(s, " ")
        For k = 0 To CShort(InputString.Length - 1)
            If InputString(k) = "" Then
                Continue For
            ElseIf InputString(k) = "//" Then
                Exit For
            Else
                ReadVariablesCounter += 1
                If ReadVariablesCounter = 1 Then
                    position = CDbl(InputString(k))
                ElseIf ReadVariablesCounter = 2 Then
                    forcedDeflection = CDbl(InputString(k))
                ElseIf ReadVariablesCounter = 3 Then
                    supportType = CShort(InputString(k))
                End If
            End If
        Next k
        If ReadVariablesCounter <> 3 Then
            Return Row
        End If
        Return 0
    End Function
End Class
