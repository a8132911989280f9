' Classifies a steel cross-section into classes 1 to 4 and picks its buckling imperfection factor.
' Classification compares width-to-thickness ratios of the section's parts with limits scaled by
' sqrt(235e6 / fy). CalcXSectionClass dispatches on SectionType to one routine per shape family.
' Each routine writes the shared fields WebClass and FlangeClass and stores the larger one in
' XSectionClass. Load_Parallel_to_Height decides which dimensions act as web and which as flange.
' ReadData fills SectionType, the dimensions and Load_Parallel_to_Height, which classification and
' alfa then read.
Partial Public Class SBCSteelSection
    Inherits SBCSection

    'Instance Variables with dependency on Load_Parallel_to_Height
    ''' <summary>
    ''' Computes the class only once. CalcXSection is set before any work, so later calls return the
    ''' stored XSectionClass, even with another fy or orientation, until StartCalculationProcess
    ''' clears it, as a new size or grade does. Types that fall through the Select
    ''' (empty, UPE, UNE, unknown) return 0 and leave XSectionClass unchanged.
    ''' </summary>
    Function CalcXSectionClass(ByVal fy As Double) As Integer
        If Me.CalcXSection = True Then
            Return XSectionClass
        End If
        Me.CalcXSection = True
        ' In a single-line If, the colon-joined Return belongs to the Then part. So the Select
        ' below runs only when Load_Parallel_to_Height is True. This early exit sets XSectionClass
        ' but leaves WebClass and FlangeClass as they were.
        If Load_Parallel_to_Height = False Then XSectionClass = 3 : Return XSectionClass 'Om balken ligger på höjden är böjkapaciteten 0 vi sätter därför tillvärsnittsklassen till 3 som enligt EC3] ger böjkapacitet >0 för balken.
        ' Each Case matches the whole stored string, so a type that differs in any character, such
        ' as a trailing space, falls to Case Else.
        Select Case SectionType
            Case ""
                ' MsgBox is modal, so this path waits for the user before the function returns.
                MsgBox("En tom profiltyp?")
            Case "IPE"
                Return H_I_XSectionClass(fy)
            Case "HEA"
                Return H_I_XSectionClass(fy)
            Case "HEB"
                Return H_I_XSectionClass(fy)
            Case "HEM"
                Return H_I_XSectionClass(fy)
            Case "UPE"
                Debug.WriteLine("Kan inte räkna ut Av för denna profil")
            Case "UNE"
                Debug.WriteLine("Kan inte räkna ut Av för denna profil")
            Case "VKR BxB"
                Return VKR_XSectionClass(fy)
            Case "VKR HxB"
                Return VKR_XSectionClass(fy)
            ' KKR types use the same class limits as VKR here, although alfa gives them a separate
            ' factor.
            Case "KKR BxB"
                Return VKR_XSectionClass(fy)
            Case "KKR HxB"
                Return VKR_XSectionClass(fy)
            Case "HSQ"
                Return HSQ_XSectionClass(fy)
            Case "Rälsprofil"
                Return R_XSectionClass(fy)
            Case Else
                MsgBox("Kan inte räkna ut tvärsnittsklass för denna profil")
        End Select
    End Function
    ''' <summary>
    ''' Each ratio takes the class of the first limit it meets, and larger numbers are less
    ''' favourable. With fy = 355e6 Pa, dRef is about 0.814. The web limits become about 58.6, 67.5
    ''' and 100.9, and the flange limits about 7.3, 8.1 and 11.4.
    ''' </summary>
    Private Function H_I_XSectionClass(ByVal fy As Double) As Integer
        Dim dRef As Double
        ' dRef is 1 at fy = 235e6 Pa and shrinks for higher fy, tightening every limit, so fy must
        ' be in Pa. With fy = 0 it is infinite and every test yields class 1. With a negative fy
        ' it is NaN and every test yields class 4.
        dRef = Math.Sqrt(235000000.0 / fy)
        If Load_Parallel_to_Height = True Then
            'Bestäm tvärsnittsklass HEA HEB HEM

            'Livet på grund av tryck
            'Avstånd mellan rundningarna i flänsarna mellan flänsarna
            Dim cDist As Double
            cDist = h - 2 * (t + R)
            Dim c_t As Double
            ' The web ratio divides by d, while the flange ratio below divides by t.
            c_t = (cDist / d)

            ' Example: c_t = 60 with fy = 355e6 Pa passes 67.5 but not 58.6, so WebClass is 2.
            If c_t <= 72 * dRef Then
                WebClass = 1
            ElseIf c_t <= 83 * dRef Then
                WebClass = 2
            ElseIf c_t <= 124 * dRef Then
                WebClass = 3
            Else : WebClass = 4
            End If
            ' Debug.Write output is produced only in builds with DEBUG defined and does not affect
            ' results.
            Debug.Write("Webclass= ")
            Debug.WriteLine(WebClass)


            'Kraven för flänsarna
            'Avstånd mellan rundningarna i flänsarna
            cDist = (b / 2 - (d / 2 + R))
            Dim c_t_flange As Double
            ' Example: at fy = 235e6 Pa, a flange ratio of 9.5 exceeds 9 but not 10, giving
            ' FlangeClass 2.
            c_t_flange = (cDist / t)

            If c_t_flange <= 9 * dRef Then
                FlangeClass = 1
            ElseIf c_t_flange <= 10 * dRef Then
                FlangeClass = 2
            ElseIf c_t_flange <= 14 * dRef Then
                FlangeClass = 3
            Else : FlangeClass = 4
            End If
            Debug.Write("Flageclass= ")
            Debug.WriteLine(FlangeClass)
        Else
            ' Om balken ligger på sidan
            '  Webclass är i detta fall klass 1
            ' det enda som behöver beräknas är flänsklassen
            WebClass = 1
            ' On its side, the web is taken as class 1, so only the flange ratio can raise the
            ' class. C is not declared in this method, so its value stays outside this call.
            C = (b / 2 - (d / 2 + R)) 'Avstånd mellan rundningarna i flänsarna
            Dim c_t_flange As Double
            c_t_flange = (C / t)

            If c_t_flange <= 9 * dRef Then
                FlangeClass = 1
            ElseIf c_t_flange <= 10 * dRef Then
                FlangeClass = 2
            ElseIf c_t_flange <= 14 * dRef Then
                FlangeClass = 3
            Else : FlangeClass = 4
            End If
            Debug.Write("Flageclass med liggande profil= ")
            Debug.WriteLine(FlangeClass)
        End If

        ' Hitta den mest ogynnsamma klassen
        If WebClass < FlangeClass Then
            Debug.Write("XSectionClassForHandI= ")
            Debug.WriteLine(FlangeClass)
            XSectionClass = FlangeClass
            Return FlangeClass
        Else
            Debug.Write("XSectionClassForHandI= ")
            Debug.WriteLine(WebClass)
            XSectionClass = WebClass
            Return WebClass
        End If


    End Function
    ''' <summary>
    ''' Both tube walls are checked as internal parts with ratios over t: the web side against
    ''' 72/83/124·dRef and the flange side against 33/38/42·dRef.
    ''' </summary>
    Private Function VKR_XSectionClass(ByVal fy As Double) As Integer
        If Load_Parallel_to_Height = True Then

            'Bestäm tvärsnittsklass  VKR
            'Livet på grund av tryck
            'Avstånd mellan rundningarna i flänsarna
            Dim cDist As Double
            cDist = h - 2 * (t + R)

            Dim dREf As Double
            dREf = Math.Sqrt(235000000.0 / fy)
            Dim c_t_web As Double
            c_t_web = (cDist / t)

            If c_t_web <= 72 * dREf Then
                WebClass = 1
            ElseIf c_t_web <= 83 * dREf Then
                WebClass = 2
            ElseIf c_t_web <= 124 * dREf Then
                WebClass = 3
            Else : WebClass = 4
            End If
            Debug.Write("Webclass= ")
            Debug.WriteLine(WebClass)


            'Kraven för flänsarna
            'Avstånd mellan rundningarna i flänsarna
            cDist = b - 2 * (t + R)
            Dim c_t_flange As Double
            c_t_flange = (cDist / t)

            ' Example: with fy = 355e6 Pa these limits are about 26.8, 30.9 and 34.2, so a ratio
            ' of 30 gives FlangeClass 2.
            If c_t_flange <= 33 * dREf Then
                FlangeClass = 1
            ElseIf c_t_flange <= 38 * dREf Then
                FlangeClass = 2
            ElseIf c_t_flange <= 42 * dREf Then
                FlangeClass = 3
            Else : FlangeClass = 4
            End If
            Debug.Write("Flageclass= ")
            Debug.WriteLine(FlangeClass)
        Else
            'Om liggande

            Dim cDist As Double
            ' Lying down, b and h swap roles: the b side is checked against the web limits and the
            ' h side against the flange limits.
            cDist = b - 2 * (t + R)

            Dim dREf As Double
            dREf = Math.Sqrt(235000000.0 / fy)
            Dim c_t_web As Double
            c_t_web = (cDist / t)

            If c_t_web <= 72 * dREf Then
                WebClass = 1
            ElseIf c_t_web <= 83 * dREf Then
                WebClass = 2
            ElseIf c_t_web <= 124 * dREf Then
                WebClass = 3
            Else : WebClass = 4
            End If
            Debug.Write("Webclass= ")
            Debug.WriteLine(WebClass)


            'Kraven för flänsarna
            'Avstånd mellan rundningarna i flänsarna
            cDist = h - 2 * (t + R)
            Dim c_t_flange As Double
            c_t_flange = (cDist / t)

            If c_t_flange <= 33 * dREf Then
                FlangeClass = 1
            ElseIf c_t_flange <= 38 * dREf Then
                FlangeClass = 2
            ElseIf c_t_flange <= 42 * dREf Then
                FlangeClass = 3
            Else : FlangeClass = 4
            End If
            Debug.Write("Flageclass= ")
            Debug.WriteLine(FlangeClass)
        End If

        ' Hitta den Mest ogynnsamma klassen
        If WebClass < FlangeClass Then
            Debug.Write("XSectionClassForHandI= ")
            Debug.WriteLine(FlangeClass)
            XSectionClass = FlangeClass
            Return FlangeClass
        Else
            Debug.Write("XSectionClassForHandI= ")
            Debug.WriteLine(WebClass)
            XSectionClass = WebClass
            Return WebClass
        End If

    End Function
    'Inspired by rules for H cross-section
    Private Function HSQ_XSectionClass(ByVal fy As Double) As Integer
        ' Three parts are checked. The web ratio is (h - t_o)/tl. The outstand (bu - bo)/2 over tu
        ' uses the 9/10/14 limits. The width bo - 2·tl over the thinner of t_o and tu uses the
        ' 33/38/42 limits.
        Dim dRef As Double
        If Load_Parallel_to_Height = True Then
            'Webclass
            'Remember that t_o is thickness and tl is lenght...
            Dim ch As Double
            ch = h - t_o
            dRef = Math.Sqrt(235000000.0 / fy)
            Dim c_t_web As Double
            c_t_web = (ch / tl)

            If c_t_web <= 72 * dRef Then
                WebClass = 1
            ElseIf c_t_web <= 83 * dRef Then
                WebClass = 2
            ElseIf c_t_web <= 124 * dRef Then
                WebClass = 3
            Else : WebClass = 4
            End If
            Debug.Write("Webclass= ")
            Debug.WriteLine(WebClass)

            Dim cDist As Double
            ' If bu does not exceed bo, this ratio is zero or negative and gives class 1.
            cDist = (bu - bo) / 2
            Dim tuClass As Double
            Dim c_t_upper_flange As Double
            c_t_upper_flange = (cDist / tu)

            If c_t_upper_flange <= 9 * dRef Then
                tuClass = 1
            ElseIf c_t_upper_flange <= 10 * dRef Then
                tuClass = 2
            ElseIf c_t_upper_flange <= 14 * dRef Then
                tuClass = 3
            Else : tuClass = 4
            End If

            cDist = (bo - 2 * tl)
            Dim boClass As Double
            Dim minFlangeThickness As Double
            ' Dividing by the thinner plate gives the larger ratio, and so the less favourable
            ' class.
            minFlangeThickness = Math.Min(t_o, tu)
            Dim c_t_lower_flange As Double
            c_t_lower_flange = (cDist / minFlangeThickness)

            If c_t_lower_flange <= 33 * dRef Then
                boClass = 1
            ElseIf c_t_lower_flange <= 38 * dRef Then
                boClass = 2
            ElseIf c_t_lower_flange <= 42 * dRef Then
                boClass = 3
            Else : boClass = 4
            End If

            ' The part classes are held as Double, so the larger one is converted with CInt before
            ' it is stored.
            FlangeClass = CInt(Math.Max(tuClass, boClass))
            Debug.Write("Flageclass= ")
            Debug.WriteLine(FlangeClass)
        Else
            ' This branch only shows a message and writes neither WebClass nor FlangeClass. The
            ' comparison below then uses whatever values those fields already hold.
            MsgBox("Att räkna liggande HSQ balkar är inte implementerat!")
        End If

        ' Hitta den mest ogynnsamma klassen
        If WebClass < FlangeClass Then
            Debug.Write("XSectionClassForHandI= ")
            Debug.WriteLine(FlangeClass)
            XSectionClass = FlangeClass
            Return FlangeClass
        Else
            Debug.Write("XSectionClassForHandI= ")
            Debug.WriteLine(WebClass)
            XSectionClass = WebClass
            Return WebClass
        End If

    End Function
    ''' <summary>
    ''' Like the HSQ routine, but both bu and bo are treated as outstands on each side of width tl.
    ''' Each is checked with the 9/10/14 limits against its own thickness, tu or t_o.
    ''' </summary>
    Private Function R_XSectionClass(ByVal fy As Double) As Integer
        Dim dRef As Double
        Dim tuClass As Double
        Dim boClass As Double
        If Load_Parallel_to_Height = True Then
            'Webclass
            'Remember that t_o is thickness and tl is lenght...
            Dim ch As Double
            ch = h - t_o
            dRef = Math.Sqrt(235000000.0 / fy)
            Dim c_t_web As Double
            c_t_web = (ch / tl)

            If c_t_web <= 72 * dRef Then
                WebClass = 1
            ElseIf c_t_web <= 83 * dRef Then
                WebClass = 2
            ElseIf c_t_web <= 124 * dRef Then
                WebClass = 3
            Else : WebClass = 4
            End If
            Debug.Write("Webclass= ")
            Debug.WriteLine(WebClass)

            Dim cDist As Double
            ' Example: bu = 0.1, tl = 0.02 and tu = 0.01 give a ratio of 4. That is class 1 for
            ' any fy below about 1190e6 Pa.
            cDist = (bu - tl) / 2
            Dim c_t_upper_flange As Double
            c_t_upper_flange = (cDist / tu)

            If c_t_upper_flange <= 9 * dRef Then
                tuClass = 1
            ElseIf c_t_upper_flange <= 10 * dRef Then
                tuClass = 2
            ElseIf c_t_upper_flange <= 14 * dRef Then
                tuClass = 3
            Else : tuClass = 4
            End If

            cDist = (bo - tl) / 2
            Dim c_t_lower_flange As Double
            c_t_lower_flange = (cDist / t_o)

            If c_t_lower_flange <= 9 * dRef Then
                boClass = 1
            ElseIf c_t_lower_flange <= 10 * dRef Then
                boClass = 2
            ElseIf c_t_lower_flange <= 14 * dRef Then
                boClass = 3
            Else : boClass = 4
            End If

            FlangeClass = CInt(Math.Max(tuClass, boClass))
            Debug.Write("Flageclass= ")
            Debug.WriteLine(FlangeClass)
        Else
            MsgBox("Att räkna liggande balkar med rälsprofil är inte implementerat!")
        End If

        ' Hitta den mest ogynnsamma klassen
        If WebClass < FlangeClass Then
            Debug.Write("XSectionClassForHandI= ")
            Debug.WriteLine(FlangeClass)
            XSectionClass = FlangeClass
            Return FlangeClass
        Else
            Debug.Write("XSectionClassForHandI= ")
            Debug.WriteLine(WebClass)
            XSectionClass = WebClass
            Return WebClass
        End If

    End Function
    Function GetWeight() As Double
        Return g
    End Function

    ''' <summary>
    ''' Returns the buckling imperfection factor, and bz picks the axis. HSQ is a welded box (curve
    ''' b) and Rälsprofil a welded I section (curves b and c). Empty and any other unlisted type
    ''' return 0.
    ''' </summary>
    Function alfa(ByVal bz As Boolean, ByVal fy As Double) As Double
        Select Case SectionType
            Case ""
                MsgBox("En tom profiltyp?")
            Case "IPE"
                Return H_I_alfa(bz, fy)
            Case "HEA"
                Return H_I_alfa(bz, fy)
            Case "HEB"
                Return H_I_alfa(bz, fy)
            Case "HEM"
                Return H_I_alfa(bz, fy)
            Case "UPE"
                Return U_T_alfa(bz, fy)
            Case "UNE"
                Return U_T_alfa(bz, fy)
            Case "VKR BxB"
                Return VKR_alfa(bz, fy)
            Case "VKR HxB"
                Return VKR_alfa(bz, fy)
            Case "KKR BxB"
                Return KKR_alfa(bz, fy)
            Case "KKR HxB"
                Return KKR_alfa(bz, fy)
            Case "HSQ"
                Return 0.34
            Case "Rälsprofil"
                Return If(bz, 0.34, 0.49)
            Case Else
                Debug.WriteLine("Kan inte räkna ut av för denna profil")
        End Select
    End Function
    ''' <summary>
    ''' The factor depends on h/b, on which band t falls in, and on whether fy is below 460e6 Pa. At
    ''' or above that fy, bz is ignored and one lower factor per band is returned. Example: h/b = 2,
    ''' t = 16, fy = 355e6 and bz False give 0.34.
    ''' </summary>
    Function H_I_alfa(ByVal bz As Boolean, ByVal fy As Double) As Double

        'Använd EC SS-EN 1993-1-1:2005/AC:2005 Section 6.3.1.1
        If h / b > 1.2 Then

            ' t is compared with 40 and 100 as given, unscaled, while fy is compared in Pa, the
            ' same unit the class routines assume.
            If t <= 40 Then
                If fy < 460 * 10 ^ 6 Then
                    If bz Then
                        Return 0.21
                    Else
                        Return 0.34
                    End If
                Else
                    Return 0.13
                End If
            ElseIf t > 40 And t <= 100 Then
                If fy < 460 * 10 ^ 6 Then
                    If bz Then
                        Return 0.34
                    Else
                        Return 0.49
                    End If
                Else
                    Return 0.21
                End If
            End If
        Else
            If t <= 100 Then
                If fy < 460 * 10 ^ 6 Then
                    If bz Then
                        Return 0.34
                    Else
                        Return 0.49
                    End If
                Else
                    Return 0.21
                End If

            ElseIf t > 100 Then
                If fy < 460 * 10 ^ 6 Then
                    If bz Then
                        Return 0.76
                    Else
                        Return 0.76
                    End If
                Else
                    Return 0.49
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' A fixed factor; bz and fy are accepted only so the call matches the other factor functions.
    ''' </summary>
    Function U_T_alfa(ByVal bz As Boolean, ByVal fy As Double) As Double
        'Använd EC SS-EN 1993-1-1:2005/AC:2005 Section 6.3.1.1
        Return 0.49

    End Function
    ''' <summary>
    ''' Only the fy threshold at 460e6 Pa matters; bz is not used.
    ''' </summary>
    Function VKR_alfa(ByVal bz As Boolean, ByVal fy As Double) As Double
        'Använd EC SS-EN 1993-1-1:2005/AC:2005 Section 6.3.1.1
        If fy < 460 * 10 ^ 6 Then
            Return 0.21
        Else
            Return 0.13
        End If

    End Function
    Function KKR_alfa(ByVal bz As Boolean, ByVal fy As Double) As Double
        'Använd EC SS-EN 1993-1-1:2005/AC:2005 Section 6.3.1.1
        Return 0.49

    End Function

    ''' <summary>
    ''' Reads exactly three lines: the type, the dimensions and the orientation flag. Row is raised
    ''' once per line read, and the function returns the default 0. At end of stream ReadLine
    ''' returns Nothing, and the Contains call then throws NullReferenceException.
    ''' </summary>
    Function ReadData(ByRef sr As System.IO.StreamReader, ByRef Row As Integer) As Integer
        Dim s As String

        s = sr.ReadLine()
        Row += 1
        ' Everything from the first // onward is dropped, so notes can follow the values on the
        ' same line.
        If s.Contains("//") Then
            'ta bort allt efter //
            Dim k As Integer = s.IndexOf("//")
            s = s.Remove(k)
        End If
        ' The type must be set before the dimension line is parsed, because the branch below tests
        ' SectionType.
        SetSectionType(s)

        s = sr.ReadLine()
        Row += 1
        If s.Contains("//") Then
            'ta bort allt efter //
            Dim k As Integer = s.IndexOf("//")
            s = s.Remove(k)
        End If
        If SectionType = "HSQ" Then
            ' Om det är en HSQ ska man lägga in HSQInput
            Dim InputString(6) As String
            ' Split on one space keeps empty entries, so the six numbers must be separated by
            ' single spaces with none leading. Fewer than six tokens throws, and extra tokens are
            ' ignored. CDbl parses with the current culture's decimal separator.
            InputString = Split(s, " ")
            HSQInput(CDbl(InputString(0)), CDbl(InputString(1)), CDbl(InputString(2)), CDbl(InputString(3)), CDbl(InputString(4)), CDbl(InputString(5)))
            ' SectionDim keeps the raw line, including any spaces left before the removed // note.
            SectionDim = s
        ElseIf SectionType = "Rälsprofil" Then
            Dim InputString(6) As String
            InputString = Split(s, " ")
            RInput(CDbl(InputString(0)), CDbl(InputString(1)), CDbl(InputString(2)), CDbl(InputString(3)), CDbl(InputString(4)), CDbl(InputString(5)))
            SectionDim = s
        Else
            SetSectionDim(s)
        End If

        s = sr.ReadLine()
        Row += 1
        If s.Contains("//") Then
            'ta bort allt efter //
            Dim k As Integer = s.IndexOf("//")
            s = s.Remove(k)
        End If
        ' CBool accepts True or False, or a number where zero means False; any other text throws
        ' InvalidCastException.
        Load_Parallel_to_Height = CBool(s)

    End Function
End Class
