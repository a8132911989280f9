' Holds one concrete exposure class code and turns it, together with a vct value and a service
' life, into a minimum reinforcement cover value taken from fixed lookup tables. The class code
' comes from the constructor default "X0", from the ExposureClass setter, or from ReadData reading
' one line of a stream. Every GetMinReinforcementCover overload narrows down to the version taking
' a Double, a String and an Integer. That version first asks GetvctMax for the class limit and
' clamps vct to it. GetvctLimits gives callers the band thresholds for the same class. Option
' Strict Off allows the implicit Object, String and Integer conversions the members depend on.
Option Strict Off

Public Class SBCConcreteEnvironmentExposureClass
    ''' <summary>
    ''' Has 21 slots, of which the constructor fills indices 0 to 10 with the eleven codes the cover
    ''' tables accept; the higher indices stay Nothing.
    ''' </summary>
    Public ExposureClassArray(20) As String
    Public ServiceLifeTimeArray(20) As String
    Public ClassNr As Integer

    Public Sub New()

        ExposureClassArray(0) = "X0"
        ExposureClassArray(1) = "XC1"
        ExposureClassArray(2) = "XC2"
        ExposureClassArray(3) = "XC3"
        ExposureClassArray(4) = "XC4"
        ExposureClassArray(5) = "XS1"
        ExposureClassArray(6) = "XS2"
        ExposureClassArray(7) = "XS3"
        ExposureClassArray(8) = "XD1"
        ExposureClassArray(9) = "XD2"
        ExposureClassArray(10) = "XD3"
        ' ClassNr is the last filled index of ExposureClassArray, which is 10 of the 21 slots.
        ClassNr = 10

        ' Assigning through the property runs its empty check. The "X0" default also gives the
        ' vctmax getter and the overloads without a class argument a valid code before anything
        ' else is set.
        ExposureClass() = ExposureClassArray(0)
    End Sub

    ''' <summary>
    ''' The backing fields are typed Object, so the String property getters rely on Option Strict
    ''' Off to convert back to text.
    ''' </summary>
    Private m_ExposureClass As Object
    Private m_ServiceLifeTime As Object
    Private m_vctmax As Object

    Property ExposureClass() As String
        Get
            ExposureClass = m_ExposureClass
        End Get
        Set(ByVal Value As String)
            ' In VB string comparison Nothing equals "", so both Nothing and empty text throw a
            ' plain System.Exception here, and the stored value stays unchanged.
            If Value = "" Then
                Dim ExpErr As System.Exception
                ExpErr = New System.Exception("m_ExposureClass is nothing")
                Throw ExpErr
            End If
            m_ExposureClass = Value
        End Set
    End Property

    Property ServiceLifeTime() As String
        Get
            ServiceLifeTime = m_ServiceLifeTime
        End Get
        Set(ByVal Value As String)
            ' Follows the same rule as ExposureClass: empty text or Nothing throws, and the
            ' previous value is kept.
            If Value = "" Then
                Dim ExpErr As System.Exception
                ExpErr = New System.Exception("m_ServiceLiftime is nothing")
                Throw ExpErr
            End If
            m_ServiceLifeTime = Value
        End Set
    End Property

    Property vctmax() As String
        Get
            ' The getter works out the value from the current exposure class through GetvctMax and
            ' converts it to text, so "XC2" gives "0.6". An unknown code throws ArgumentException.
            vctmax = GetvctMax(m_ExposureClass)
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                Dim ExpErr As System.Exception
                ExpErr = New System.Exception("m_ExposureClass is nothing")
                Throw ExpErr
            End If
            m_vctmax = Value
        End Set
    End Property

    'Overloaded functions, can use one or more paremeters in the input
#Region "OverLoaded functions "
    ''' <summary>
    ''' The class comes from the instance's ExposureClass property, so the result depends on
    ''' whatever was last set or read.
    ''' </summary>
    Public Function GetMinReinforcementCover(ByVal vct As Double, ByVal LifeTime As Integer) As Double
        GetMinReinforcementCover = GetMinReinforcementCover(vct, ExposureClass, LifeTime)
    End Function
    Public Function GetMinReinforcementCover(ByVal vct As Double, ByVal LifeTime As String) As Double
        ' Removes every "L", so "L50" becomes "50". LifeTime is still a String afterwards, so the
        ' call below resolves to the three-argument String overload, which strips again and then
        ' converts.
        LifeTime = LifeTime.Replace("L", "")
        GetMinReinforcementCover = GetMinReinforcementCover(vct, ExposureClass, LifeTime)
    End Function

    Public Function GetMinReinforcementCover(ByVal vct As Double, ByVal ExposureClass As String, ByVal LifeTime As String) As Double
        LifeTime = LifeTime.Replace("L", "")
        ' Option Strict Off makes this an implicit String to Integer conversion. "50" gives 50,
        ' while text that is not numeric throws an InvalidCastException before any lookup.
        Dim lt As Integer = LifeTime
        GetMinReinforcementCover = GetMinReinforcementCover(vct, ExposureClass, lt)
    End Function

    ''' <summary>
    ''' The flag belongs to the instance, so the over-limit message box appears at most once for the
    ''' object's lifetime. Later over-limit calls are clamped without any message.
    ''' </summary>
    Private didWarnForvct As Boolean = False
    Public Function GetMinReinforcementCover(ByVal vct As Double, ByVal ExposureClass As String, ByVal LifeTime As Integer) As Double

        ' An unknown code throws ArgumentException at this step, before the tables are used. XF
        ' codes get past this step but have no case below, so they end at Case Else and throw.
        Dim vctMax As Double = GetvctMax(ExposureClass)
        If vct > vctMax Then
            If Not didWarnForvct Then
                MsgBox("vct,max = " & vctMax.ToString & " i " & ExposureClass & ", vct= " & vct.ToString & " är inte tillåtet.  Täckskikt väljs för vct,max")
                didWarnForvct = True
            End If
            ' The clamp makes the cover be chosen for the highest allowed vct. For example, XD3
            ' with vct 0.5 has a vct,max of 0.4, so vct becomes 0.4. It fails the 0.35 band and
            ' matches the 0.4 band, and a LifeTime of 100 then gives 0.055.
            vct = vctMax
        End If

        ' Each class is a small table. Its vct bands are tested from the smallest limit upward,
        ' and inside each band the integer life falls into one of three groups: up to 20, 21 to
        ' 50, or above 50. For example, XC2 with vct 0.58 and LifeTime 50 fails 0.5 and 0.55,
        ' matches 0.6, and LifeTime <= 50 selects 0.03.
        Select Case ExposureClass
            Case "X0"
                ' X0 gives 0 whatever the vct or life.
                GetMinReinforcementCover = 0
            Case "XC1"
                If vct <= 0.6 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.02
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.02
                    Else
                        GetMinReinforcementCover = 0.02
                    End If
                ElseIf vct <= 0.9 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.02
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.02
                    Else
                        GetMinReinforcementCover = 0.025
                    End If
                Else
                    ' After the clamp, vct can fail every band only when it is NaN, because NaN
                    ' fails every comparison. In that case the function returns 0, the default
                    ' Double value.
                    GoTo Also
                End If

            Case "XC2"
                If vct <= 0.5 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.02
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.02
                    Else
                        GetMinReinforcementCover = 0.025
                    End If
                ElseIf vct <= 0.55 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.02
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.025
                    Else
                        GetMinReinforcementCover = 0.03
                    End If
                ElseIf vct <= 0.6 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.025
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.03
                    Else
                        GetMinReinforcementCover = 0.035
                    End If
                Else
                    GoTo Also
                End If

            Case "XC3"
                If vct <= 0.5 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.02
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.025
                    Else
                        GetMinReinforcementCover = 0.03
                    End If
                ElseIf vct <= 0.55 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.025
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.03
                    Else
                        GetMinReinforcementCover = 0.035
                    End If
                Else
                    GoTo Also
                End If
            Case "XC4"
                If vct <= 0.5 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.02
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.025
                    Else
                        GetMinReinforcementCover = 0.03
                    End If
                ElseIf vct <= 0.55 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.025
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.03
                    Else
                        GetMinReinforcementCover = 0.035
                    End If
                Else
                    GoTo Also
                End If
            Case "XD1"
                If vct <= 0.4 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.025
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.03
                    Else
                        GetMinReinforcementCover = 0.035
                    End If
                ElseIf vct <= 0.45 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.025
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.035
                    Else
                        GetMinReinforcementCover = 0.04
                    End If
                Else
                    GoTo Also
                End If
            Case "XD2"
                If vct <= 0.35 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.03
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.035
                    Else
                        GetMinReinforcementCover = 0.04
                    End If
                ElseIf vct <= 0.4 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.03
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.04
                    Else
                        GetMinReinforcementCover = 0.045
                    End If
                ElseIf vct <= 0.45 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.035
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.04
                    Else
                        GetMinReinforcementCover = 0.05
                    End If
                Else
                    GoTo Also
                End If

            Case "XD3"
                If vct <= 0.35 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.035
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.04
                    Else
                        GetMinReinforcementCover = 0.05
                    End If
                ElseIf vct <= 0.4 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.035
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.045
                    Else
                        GetMinReinforcementCover = 0.055
                    End If
                Else
                    GoTo Also
                End If
            Case "XS1"
                If vct <= 0.4 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.025
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.03
                    Else
                        GetMinReinforcementCover = 0.035
                    End If
                ElseIf vct <= 0.45 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.025
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.035
                    Else
                        GetMinReinforcementCover = 0.04
                    End If
                Else
                    GoTo Also
                End If
            Case "XS2"
                If vct <= 0.35 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.035
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.04
                    Else
                        GetMinReinforcementCover = 0.05
                    End If
                ElseIf vct <= 0.4 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.035
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.045
                    Else
                        GetMinReinforcementCover = 0.055
                    End If
                ElseIf vct <= 0.45 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.04
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.05
                    Else
                        GetMinReinforcementCover = 0.06
                    End If
                Else
                    GoTo Also
                End If
            Case "XS3"
                If vct <= 0.35 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.035
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.04
                    Else
                        GetMinReinforcementCover = 0.05
                    End If
                ElseIf vct <= 0.4 Then
                    If LifeTime <= 20 Then
                        GetMinReinforcementCover = 0.035
                    ElseIf LifeTime <= 50 Then
                        GetMinReinforcementCover = 0.045
                    Else
                        GetMinReinforcementCover = 0.055
                    End If
                Else
                    GoTo Also
                End If
            Case Else
                ' Any code outside the eleven listed above ends here, including "XF0" to "XF4".
                GoTo ArgumentError
        End Select

' Cases that assign a value also run on to this label after End Select, which makes it the common
' exit. Without Exit Function, execution would continue into the throw below.
Also:
        Exit Function
ArgumentError:
        Dim err As System.ArgumentException
        err = New System.ArgumentException
        Throw err
    End Function

    ''' <summary>
    ''' Returns the largest permitted vct for each class. For every code listed here, this equals
    ''' the first entry GetvctLimits writes for the same code, and GetMinReinforcementCover clamps
    ''' vct to it.
    ''' </summary>
    Public Function GetvctMax(ByVal ExposureClass As String) As Double
        Select Case ExposureClass
            Case "X0"
                GetvctMax = 1
            Case "XC1"
                GetvctMax = 0.9
            Case "XC2"
                GetvctMax = 0.6
            Case "XC3"
                GetvctMax = 0.55
            Case "XC4"
                GetvctMax = 0.55
            Case "XD1"
                GetvctMax = 0.45
            Case "XD2"
                GetvctMax = 0.45
            Case "XD3"
                GetvctMax = 0.4
            Case "XS1"
                GetvctMax = 0.45
            Case "XS2"
                GetvctMax = 0.45
            Case "XS3"
                GetvctMax = 0.4
            ' The XF codes are accepted here and in GetvctLimits, but GetMinReinforcementCover
            ' rejects them.
            Case "XF0"  'Frost, EJ I SBEK
                GetvctMax = 1000
            Case "XF1"  'Frost, EJ I SBEK
                GetvctMax = 0.6
            Case "XF2"  'Frost, EJ I SBEK
                ' This message box opens on every call with "XF2". It is not limited to once per
                ' instance like the vct warning.
                MsgBox("vct,max i XF2 ?? KOLLA")
                GetvctMax = 0.45
            Case "XF3"  'Frost, EJ I SBEK
                GetvctMax = 0.55
            Case "XF4"  'Frost, EJ I SBEK
                GetvctMax = 0.45
            Case Else
                GoTo ArgumentError
        End Select
        Exit Function
ArgumentError:
        Dim err As System.ArgumentException
        err = New System.ArgumentException
        Throw err
    End Function

    Public Sub GetvctLimits(ByRef vctLimits() As Double, ByRef nLimits As Integer)
        ' The class comes from the instance's ExposureClass property.
        GetvctLimits(ExposureClass, vctLimits, nLimits)
    End Sub


    ''' <summary>
    ''' Writes the limits in descending order, starting at vct,max, and nLimits gives how many are
    ''' valid. Slots past nLimits keep whatever the caller had in them. The array needs at least
    ''' three elements because XC2, XD2 and XS2 write index 2; a shorter array throws
    ''' IndexOutOfRangeException. For classes other than X0 and XF, the values are the band upper
    ''' limits used by GetMinReinforcementCover; for example, XD2 gives 0.45, 0.4 and 0.35.
    ''' </summary>
    Public Sub GetvctLimits(ByVal ExposureClass As String, ByRef vctLimits() As Double, ByRef nLimits As Integer)
        Select Case ExposureClass
            Case "X0"
                vctLimits(0) = 1
                nLimits = 1
            Case "XC1"
                vctLimits(0) = 0.9
                vctLimits(1) = 0.6
                nLimits = 2
            Case "XC2"
                vctLimits(0) = 0.6
                vctLimits(1) = 0.55
                vctLimits(2) = 0.5
                nLimits = 3
            Case "XC3"
                vctLimits(0) = 0.55
                vctLimits(1) = 0.5
                nLimits = 2
            Case "XC4"
                vctLimits(0) = 0.55
                vctLimits(1) = 0.5
                nLimits = 2
            Case "XD1"
                vctLimits(0) = 0.45
                vctLimits(1) = 0.4
                nLimits = 2
            Case "XD2"
                vctLimits(0) = 0.45
                vctLimits(1) = 0.4
                vctLimits(2) = 0.35
                nLimits = 3
            Case "XD3"
                vctLimits(0) = 0.4
                vctLimits(1) = 0.35
                nLimits = 2
            Case "XS1"
                vctLimits(0) = 0.45
                vctLimits(1) = 0.4
                nLimits = 2
            Case "XS2"
                vctLimits(0) = 0.45
                vctLimits(1) = 0.4
                vctLimits(2) = 0.35
                nLimits = 3
            Case "XS3"
                vctLimits(0) = 0.4
                vctLimits(1) = 0.35
                nLimits = 2
            Case "XF0" 'Frost, EJ I SBEK
                vctLimits(0) = 1000
                nLimits = 1
            Case "XF1" 'Frost, EJ I SBEK
                ' Each of XF1 to XF4 shows a message box on every call before writing its single
                ' limit.
                MsgBox("vct,max i XF1 ?? KOLLA")
                vctLimits(0) = 0.6
                nLimits = 1
            Case "XF2" 'Frost, EJ I SBEK
                MsgBox("vct,max i XF2 ?? KOLLA")
                vctLimits(0) = 0.45
                nLimits = 1
            Case "XF3" 'Frost, EJ I SBEK
                MsgBox("vct,max i XF3 ?? KOLLA")
                vctLimits(0) = 0.55
                nLimits = 1
            Case "XF4" 'Frost, EJ I SBEK
                MsgBox("vct,max i XF4 ?? KOLLA")
                vctLimits(0) = 0.45
                nLimits = 1
            Case Else
                ' An unknown code reaches here before any write, so the caller's array and nLimits
                ' stay as they were when ArgumentException is thrown.
                GoTo ArgumentError
        End Select
        Exit Sub
ArgumentError:
        Dim err As System.ArgumentException
        err = New System.ArgumentException
        Throw err
    End Sub


#End Region


#Region "Saving"
    ''' <summary>
    ''' This reads exactly one line and advances Row by one. It stores the text before the first
    ''' "//", trimmed, as the exposure class, so "XC1 // note" stores "XC1". A blank line, or one
    ''' holding only a comment, makes the setter throw. At end of stream ReadLine gives Nothing and
    ''' the Contains call fails.
    ''' </summary>
    Public Function ReadData(ByRef sr As System.IO.StreamReader, ByRef Row As Integer) As Integer
        Dim tempString As String
        Dim commentStart As Integer

        ' Row is incremented before the line is parsed, so if the ExposureClass setter throws, the
        ' caller's count already includes the failing line.
        tempString = sr.ReadLine
        Row = Row + 1


        'This line can now contain comments that must be removed.
        If tempString.Contains("//") = True Then
            commentStart = tempString.IndexOf("//")
            tempString = tempString.Remove(commentStart)
        End If

        'Store the name
        ExposureClass = tempString.Trim

    End Function
#End Region
End Class
