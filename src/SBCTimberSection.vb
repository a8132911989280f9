Partial Public Class SBCTimberSection
    Inherits SBCSection

    ''' <summary>
    ''' Exactly one of rectangular and circular is expected to be true. With neither set, A, GetI
    ''' and W return -1, and GetXSection returns its unknown-section text.
    ''' </summary>
    Public rectangular As Boolean = False
    Public circular As Boolean = False

    Private changedThisTime As Boolean

    ' b=x-direction, h= y-direction

    Public Property b() As Double
        Get
            Return m_b
        End Get
        Set(ByVal Value As Double)
            ' The setter takes millimetres but the getter returns metres, so setting b = 120 reads
            ' back as 0.12.
            'Measure in meters. Set value have unit millimeters
            m_b = Value * 0.001
        End Set
    End Property
    Private m_b As Double
    Public Property h() As Double
        Get
            Return m_h
        End Get
        Set(ByVal Value As Double)
            'Measure in meters. Set value have unit millimeters
            m_h = Value * 0.001
        End Set
    End Property
    Private m_h As Double
    Public Property d() As Double
        Get
            Return m_d
        End Get
        Set(ByVal Value As Double)
            'Measure in meters. Set value have unit millimeters
            m_d = Value * 0.001
        End Set
    End Property
    Private m_d As Double


    ''' <summary>
    ''' The area is in square metres. For example, 120 × 360 mm gives 0.12 × 0.36 = 0.0432 m², and d
    ''' = 200 mm gives π × 0.2² / 4 ≈ 0.0314 m².
    ''' </summary>
    Public Function A() As Double
        If rectangular Then
            Return b * h
        ElseIf circular Then
            Return Math.PI * d * d / 4
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' With bz true, h is the depth, so 120 × 360 mm gives 0.12 × 0.36³ / 12 ≈ 4.67e-4 m⁴. With bz
    ''' false, b and h swap roles.
    ''' </summary>
    Public Overrides Function GetI(ByVal bz As Boolean) As Double
        If rectangular Then
            If bz Then
                Return b * h * h * h / 12
            Else
                Return h * b * b * b / 12
            End If
        ElseIf circular Then
            Return Math.PI * d * d * d * d / 64
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Load_Parallel_to_Height decides which side is the depth. For 120 × 360 mm with it true, the
    ''' result is 0.12 × 0.36² / 6 ≈ 2.59e-3 m³.
    ''' </summary>
    Public Function W() As Double
        If rectangular Then
            If Load_Parallel_to_Height = True Then
                Return b * h * h / 6
            Else
                Return b * b * h / 6
            End If
        ElseIf circular Then
            Return Math.PI * d * d * d / 32
        Else
            Return -1
        End If
    End Function
    Public Overrides Function GetXSection() As String
        If rectangular Then
            Return "b=" & ((b * 1000).ToString) & " h=" & ((h * 1000).ToString)
        ElseIf circular Then
            Return "d= " & ((d * 1000).ToString)
        Else
            Return "Okänd sektion"
        End If
    End Function
    Public Sub StartChangeProcess()
        changedThisTime = False
    End Sub
    Public Function IncreaseSection() As Integer
        'Returns 0 if the change in not made.
        'Returns 1 if the change is made.
        'Returns -1 if no change could be made.
        If changedThisTime Then
            'Change already been made. Dont do it again
            Return 0
        End If
        If rectangular Then

            ' m_h is written directly in metres, which makes the step 45 mm. Going through the h
            ' setter would divide 0.045 by 1000 a second time.
            m_h = (h) + (0.045)
            changedThisTime = True
            Return 1
        ElseIf circular Then

            m_d = d + 0.045
            changedThisTime = True
            Return 1
        Else
            MsgBox("Det finns ingen större dimension av denna typ")
            changedThisTime = True
            Return -1
        End If
    End Function
    Public Function DecreaseSection() As Integer
        'Returns 0 if the change in not made.
        'Returns 1 if the change is made.
        'Returns -1 if no change could be made.
        If changedThisTime Then
            'Change already been made. Dont do it again
            Return 0
        End If
        If rectangular And h > 0.045 Then

            m_h = h - 0.045
            changedThisTime = True
            Return 1
        ElseIf circular And d > 0.045 Then

            m_d = d - 0.045
            changedThisTime = True
            Return 1
        Else
            MsgBox("Det finns ingen mindre dimension av denna typ")
            changedThisTime = True
            Return -1
        End If
    End Function
    Public Function km() As Integer
        If rectangular Then

            Return 1
        Else

            Return 1
        End If
    End Function
    Public Function ReadData(ByRef sr As IO.StreamReader, ByRef Row As Integer) As Integer
        '------------------Tvärsnitt---------------
        Dim tempstring, temparray() As String
        ' Each ReadLine adds one to Row so the caller can point to the file line. The line must
        ' exist, because ReadLine returns Nothing at the end of the stream and Contains would then
        ' throw.
        tempstring = sr.ReadLine
        Row = Row + 1
        If tempstring.Contains("//") Then
            Dim i As Integer = tempstring.IndexOf("//")
            tempstring = tempstring.Remove(i)
        End If
        ' The line is split on single spaces. For "b=120 h=360", Remove(0, 2) strips "b=" and "h="
        ' from the two tokens. A circular line such as "d= 200" carries the number in the second
        ' token.
        temparray = Split(tempstring, " ")

        ' Any line containing a "b" is taken as rectangular before the "d" test is reached.
        If tempstring.Contains("b") Then
            b = CDbl(temparray(0).Remove(0, 2))
            h = CDbl(temparray(1).Remove(0, 2))
            rectangular = True
            circular = False
        ElseIf tempstring.Contains("d") Then
            d = CDbl(temparray(1))
            rectangular = False
            circular = True
        End If

        tempstring = sr.ReadLine
        Row = Row + 1
        If tempstring.Contains("//") Then
            Dim i As Integer = tempstring.IndexOf("//")
            tempstring = tempstring.Remove(i)
        End If
        ' The second line must be text CBool accepts, such as "True" or "False"; anything else
        ' makes CBool throw.
        Load_Parallel_to_Height = CBool(tempstring)
    End Function

End Class
