' Computes the design section values that the steel checks need: the moment of inertia, the
' plastic and elastic moduli, the shear area, a first-moment term and a web slenderness. Each
' method reads the dimension fields held by the section (h, b, t, d, R, A, Ix, Iy and so on). It
' branches on the SectionType string and on Load_Parallel_to_Height, which is true when the load
' acts along the section height. Raw values are multiplied by fixed scale factors before they are
' returned. An empty type shows a message box and an unrecognised type writes a debug line; the
' functions then return VB's default of 0.
Partial Public Class SBCSteelSection
    Inherits SBCSection

    ''' <summary>
    ''' The Profile argument is never read, so a call only writes a line to the debug output and
    ''' changes nothing on the section.
    ''' </summary>
    Public Sub setSection(ByVal Profile$)
        System.Diagnostics.Debug.WriteLine("!!!!!!!!!!!!!!!!!! trodde inte att jag använde denna längre")
    End Sub 'setSection
    ''' <summary>
    ''' Picks Ix when the load is parallel to the height and Iy otherwise, then scales it. For
    ''' example, an IPE with Ix = 8356 and the load along the height gives 8356 * 0.000001 =
    ''' 0.008356.
    ''' </summary>
    Public Overrides Function GetI(ByVal braced_z As Boolean) As Double
        Dim resultI As Double
        Select Case SectionType
            Case ""
                MsgBox("En tom profiltyp?")
            Case "IPE"
                ' Only the IPE branch reads braced_z. When it is true, Ix is used even if the
                ' section lies flat; every other type ignores the argument.
                If Load_Parallel_to_Height Or braced_z Then
                    resultI = Ix * 0.000001
                Else
                    resultI = Iy * 0.000001
                End If

            Case "HEA"
                If Load_Parallel_to_Height Then
                    resultI = Me.Ix * 0.000001
                Else
                    resultI = Iy * 0.000001
                End If
            Case "HEB"
                If Load_Parallel_to_Height Then
                    resultI = Me.Ix * 0.000001
                Else
                    resultI = Iy * 0.000001
                End If
            Case "HEM"
                If Load_Parallel_to_Height Then
                    resultI = Me.Ix * 0.000001
                Else
                    resultI = Iy * 0.000001
                End If
            Case "UPE"
                If Load_Parallel_to_Height Then
                    resultI = Me.Ix * 0.000001
                Else
                    resultI = Iy * 0.000001
                End If
            Case "UNE"
                If Load_Parallel_to_Height Then
                    resultI = Me.Ix * 0.000001
                Else
                    resultI = Iy * 0.000001
                End If

            ' All four hollow-section types scale by 0.00000001, which is 100 times smaller than
            ' the open profiles use. Their stored Ix and Iy are therefore on a different scale
            ' from those of the I, H and U types.
            Case "VKR BxB"
                If Load_Parallel_to_Height Then
                    resultI = Me.Ix * 0.00000001
                Else
                    resultI = Iy * 0.00000001
                End If
            Case "VKR HxB"
                If Load_Parallel_to_Height Then
                    resultI = Me.Ix * 0.00000001
                Else
                    resultI = Iy * 0.00000001
                End If

            Case "KKR BxB"
                If Load_Parallel_to_Height Then
                    resultI = Me.Ix * 0.00000001
                Else
                    resultI = Iy * 0.00000001
                End If
            Case "KKR HxB"
                If Load_Parallel_to_Height Then
                    resultI = Me.Ix * 0.00000001
                Else
                    resultI = Iy * 0.00000001
                End If

            ' HSQ and Rälsprofil have a value only when loaded along the height. The other case
            ' shows a message box and leaves resultI at 0.
            Case "HSQ"
                If Load_Parallel_to_Height Then
                    resultI = Me.Ix * 0.000001
                Else
                    MsgBox("En HSQ kan inte ligga ner???")
                End If
            Case "Rälsprofil"
                If Load_Parallel_to_Height Then
                    resultI = Me.Ix * 0.000001
                Else
                    MsgBox("En HSQ kan inte ligga ner???")
                End If
            Case Else
                Debug.WriteLine("Kan inte räkna ut I för denna profil")
        End Select
        ' resultI starts at 0, so an empty or unknown type, or a lying HSQ or rail section,
        ' returns 0 rather than raising an error.
        Return resultI
    End Function
    ''' <summary>
    ''' Always reads the plastic modulus from Zx, whatever the load direction.
    ''' </summary>
    Public Function Wpl() As Double
        Return Zx * 0.000001
    End Function
    ''' <summary>
    ''' A lying section (load not parallel to height) uses Wy. A standing section uses Wx, and both
    ''' outcomes of the class test below return that same value.
    ''' </summary>
    Public Function Wel() As Double
        If Load_Parallel_to_Height = False Then
            Return Wy * 0.000001
        Else
            If (WebClass = 3 And FlangeClass < 3) Then
                'Bruttoarea
                Return Wx * 0.000001
            Else
                Return Wx * 0.000001
            End If
        End If
    End Function
    ''' <summary>
    ''' For the open and hollow types this returns flange area times the distance between flange
    ''' centres, (h - t) * t * b. Example: h = 300, t = 10.7, b = 150 gives 289.3 * 10.7 * 150 *
    ''' 0.000000001 ≈ 0.000464. Lying open sections show a message box and return 0.
    ''' </summary>
    Public Function Wf() As Double    'Används i SBCSteelElement.vb vid tvärkraftberäkningar
        Select Case SectionType
            Case ""
                MsgBox("En tom profiltyp?")
            Case "IPE"
                If Load_Parallel_to_Height Then
                    Return (h - t) * t * b * 0.000000001  'Fast storleksordning!
                Else
                    MsgBox("Interaktion moment och tvärkraft behövs göras vilket inte är implementerat för liggande profiler?")
                End If
            Case "HEA"
                If Load_Parallel_to_Height Then
                    Return (h - t) * t * b * 0.000000001  'Fast storleksordning!
                Else
                    MsgBox("Interaktion moment och tvärkraft behövs göras vilket inte är implementerat för liggande profiler?")
                End If
            Case "HEB"
                If Load_Parallel_to_Height Then
                    Return (h - t) * t * b * 0.000000001  'Fast storleksordning!
                Else
                    MsgBox("Interaktion moment och tvärkraft behövs göras vilket inte är implementerat för liggande profiler?")
                End If
            Case "HEM"
                If Load_Parallel_to_Height Then
                    Return (h - t) * t * b * 0.000000001  'Fast storleksordning!
                Else
                    MsgBox("Interaktion moment och tvärkraft behövs göras vilket inte är implementerat för liggande profiler?")
                End If
            Case "UPE"
                If Load_Parallel_to_Height Then
                    Return (h - t) * t * b * 0.000000001  'Fast storleksordning!
                Else
                    MsgBox("Interaktion moment och tvärkraft behövs göras vilket inte är implementerat för liggande profiler?")
                End If
            Case "UNE"
                If Load_Parallel_to_Height Then
                    Return (h - t) * t * b * 0.000000001  'Fast storleksordning!
                Else
                    MsgBox("Interaktion moment och tvärkraft behövs göras vilket inte är implementerat för liggande profiler?")
                End If
            ' For the hollow types the lying case swaps the roles of b and h, giving (b - t) * t *
            ' h.
            Case "VKR BxB"
                If Load_Parallel_to_Height Then
                    Return (h - t) * t * b * 0.000000001  'Fast storleksordning!
                Else
                    Return (b - t) * t * h * 0.000000001  'Fast storleksordning!
                End If
            Case "VKR HxB"
                If Load_Parallel_to_Height Then
                    Return (h - t) * t * b * 0.000000001  'Fast storleksordning!
                Else
                    Return (b - t) * t * h * 0.000000001  'Fast storleksordning!
                End If

            Case "KKR BxB"
                If Load_Parallel_to_Height Then
                    Return (h - t) * t * b * 0.000000001  'Fast storleksordning!
                Else
                    Return (b - t) * t * h * 0.000000001  'Fast storleksordning!
                End If
            Case "KKR HxB"
                If Load_Parallel_to_Height Then
                    Return (h - t) * t * b * 0.000000001  'Fast storleksordning!
                Else
                    Return (b - t) * t * h * 0.000000001  'Fast storleksordning!
                End If

            Case "HSQ"
                ' Sets y, the shift of the dividing line into the larger plate, so the areas on
                ' its two sides balance. Then it sums each area times its lever arm about that
                ' line.
                If bu * tu > bo * t_o Then
                    'Ovandel överväger
                    'Lite koluderingar för var den nye nollinjen går
                    Dim y = (bu * tu - bo * t_o) / bu
                    ' Example: bu = 400, tu = 20, bo = 300, t_o = 20, h = 300. Then 8000 > 6000,
                    ' so y = 2000 / 400 = 5. The sum is 400*15*15/2 + 400*5*5/2 + 6000*(300 + 5 -
                    ' 10) = 1820000, which scales to 0.00182.
                    Dim I_w_halv = bu * (tu - y) * (tu - y) / 2 + bu * y * y / 2 + bo * t_o * (h + y - t_o / 2)
                    Return I_w_halv * 0.000000001
                Else
                    'Undervärdet överväger
                    Dim y = (bo * t_o - bu * tu) / bo  'Avstånd från övre kant till Neutrallinje
                    ' This is the mirror case. The upper plate is at least as large, so y is
                    ' measured down from the upper edge into the upper plate, and the lower
                    ' plate's lever arm is h - t_o + y + tu/2.
                    Dim I_w_halv = bo * (t_o - y) * (t_o - y) / 2 + bo * y * y / 2 + bu * tu * (h - t_o + y + tu / 2)
                    Return I_w_halv * 0.000000001
                End If
            Case "Rälsprofil"
                If bu * tu > bo * t_o Then
                    'Ovandel överväger
                    'Lite koluderingar för var den nye nollinjen går
                    Dim y = (bu * tu - bo * t_o) / bu
                    Dim I_w_halv = bu * (tu - y) * (tu - y) / 2 + bu * y * y / 2 + bo * t_o * (h + y - t_o / 2)
                    Return I_w_halv * 0.000000001
                Else
                    'Undervärdet överväger
                    Dim y = (bo * t_o - bu * tu) / bo  'Avstånd från övre kant till Neutrallinje
                    Dim I_w_halv = bo * (t_o - y) * (t_o - y) / 2 + bo * y * y / 2 + bu * tu * (h - t_o + y + tu / 2)
                    Return I_w_halv * 0.000000001
                End If
            ' Apart from the empty-string case, this is the only path that returns nothing
            ' explicitly, so the function returns 0.
            Case Else
                Debug.WriteLine("Kan inte räkna ut Av för denna profil")

        End Select
    End Function
    ''' <summary>
    ''' Returns a shear area chosen by type and load direction, scaled by 0.000001. Empty and
    ''' unknown types return 0.
    ''' </summary>
    Public Function Av() As Double   'Används i SBCSteelElement.vb vid tvärkraftberäkningar
        Select Case SectionType
            Case ""
                MsgBox("En tom profiltyp?")
            Case "IPE"
                If Load_Parallel_to_Height Then
                    Return Aliv * 0.000001
                Else
                    Return 2 * b * t * 0.000001 / 1.5
                End If
            Case "HEA"
                If Load_Parallel_to_Height Then
                    Return Aliv * 0.000001
                Else
                    Return 2 * b * t * 0.000001 / 1.5
                End If
            Case "HEB"
                If Load_Parallel_to_Height Then
                    Return Aliv * 0.000001
                Else
                    Return 2 * b * t * 0.000001 / 1.5
                End If
            Case "HEM"
                If Load_Parallel_to_Height Then
                    Return Aliv * 0.000001
                Else
                    Return 2 * b * t * 0.000001 / 1.5
                End If
            Case "UPE"
                If Load_Parallel_to_Height Then
                    ' For UPE and UNE the value is the total area minus both flanges, plus a (d +
                    ' R) * d term with the web thickness d.
                    Return (A - 2 * b * t + (d + R) * d) * 0.000001   'Fast storleksordning!
                Else
                    Return 2 * b * t * 0.000001 / 1.5
                End If
            Case "UNE"
                If Load_Parallel_to_Height Then
                    Return (A - 2 * b * t + (d + R) * d) * 0.000001   'Fast storleksordning!
                Else
                    Return 2 * b * t * 0.000001 / 1.5
                End If

            Case "VKR BxB"
                If Load_Parallel_to_Height Then
                    ' For hollow sections the gross area is split in proportion to the side that
                    ' lies along the load. With A = 2000, h = 200 and b = 100, standing gives 2000
                    ' * 200 / 300 ≈ 1333.3, which scales to 0.0013333.
                    Return A * h / (b + h) * 0.000001   'Bruttoarea = För VKR har vi bara Atot = Aweb!!
                Else
                    Return A * b / (b + h) * 0.000001   'Bruttoarea = För VKR har vi bara Atot = Aweb!!
                End If
            Case "VKR HxB"
                If Load_Parallel_to_Height Then
                    Return A * h / (b + h) * 0.000001   'Bruttoarea = För VKR har vi bara Atot = Aweb!!
                Else
                    Return A * b / (b + h) * 0.000001   'Bruttoarea = För VKR har vi bara Atot = Aweb!!
                End If

            Case "KKR BxB"
                If Load_Parallel_to_Height Then
                    Return A * h / (b + h) * 0.000001   'Bruttoarea = För VKR har vi bara Atot = Aweb!!
                Else
                    Return A * b / (b + h) * 0.000001   'Bruttoarea = För VKR har vi bara Atot = Aweb!!
                End If
            Case "KKR HxB"
                If Load_Parallel_to_Height Then
                    Return A * h / (b + h) * 0.000001   'Bruttoarea = För VKR har vi bara Atot = Aweb!!
                Else
                    Return A * b / (b + h) * 0.000001   'Bruttoarea = För VKR har vi bara Atot = Aweb!!
                End If

            Case "HSQ"
                ' HSQ counts two webs of thickness tl over the height h - t_o and ignores the load
                ' direction.
                Return (h - t_o) * tl * 2 * 0.000001   'Fast storleksordning!
            Case "Rälsprofil"
                ' The same expression as HSQ, but with a single web, so it gives half the HSQ
                ' value for equal dimensions.
                Return (h - t_o) * tl * 0.000001   'Fast storleksordning!
            Case Else
                Debug.WriteLine("Kan inte räkna ut Av för denna profil")
        End Select

    End Function
    ''' <summary>
    ''' Returns a web slenderness: the clear web depth over its thickness, divided by 37.4 * eps *
    ''' 2.311 (about 86.43 * eps). Empty and unknown types return 0.
    ''' </summary>
    Public Function LambdaW(ByVal fy As Double) As Double
        ' eps equals 1 when fy = 2.35E+8 and falls as fy rises. For example, fy = 3.55E+8 gives
        ' eps ≈ 0.814. A zero fy divides by zero.
        Dim eps As Double = Math.Sqrt(2.35E+8 / fy)

        Select Case SectionType
            Case ""
                MsgBox("En tom profiltyp?")
            Case "IPE"
                If Load_Parallel_to_Height Then
                    ' Clear depth is h minus two flange thicknesses and two root radii, divided by
                    ' the web thickness d. Example IPE: h = 300, t = 10.7, R = 15, d = 7.1, eps =
                    ' 1 gives 248.6 / 7.1 / 86.43 ≈ 0.405.
                    Return (h - t - t - R - R) / d / (37.4 * eps * 2.311)
                Else
                    ' Lying open sections skip the calculation and always get the fixed value 0.5.
                    Return 0.5
                End If
            Case "HEA"
                If Load_Parallel_to_Height Then
                    Return (h - t - t - R - R) / d / (37.4 * eps * 2.311)
                Else
                    Return 0.5
                End If
            Case "HEB"
                If Load_Parallel_to_Height Then
                    Return (h - t - t - R - R) / d / (37.4 * eps * 2.311)
                Else
                    Return 0.5
                End If
            Case "HEM"
                If Load_Parallel_to_Height Then
                    Return (h - t - t - R - R) / d / (37.4 * eps * 2.311)
                Else
                    Return 0.5
                End If
            Case "UPE"
                If Load_Parallel_to_Height Then
                    Return (h - t - t - R - R) / d / (37.4 * eps * 2.311)
                Else
                    Return 0.5
                End If
            Case "UNE"
                If Load_Parallel_to_Height Then
                    Return (h - t - t - R - R) / d / (37.4 * eps * 2.311)
                Else
                    Return 0.5
                End If

            Case "VKR BxB"
                If Load_Parallel_to_Height Then
                    ' Hollow sections divide by the wall thickness t rather than d. The lying case
                    ' measures the clear width from b instead of h.
                    Return (h - t - t - R - R) / t / (37.4 * eps * 2.311)
                Else
                    Return (b - t - t - R - R) / t / (37.4 * eps * 2.311)
                End If
            Case "VKR HxB"
                If Load_Parallel_to_Height Then
                    Return (h - t - t - R - R) / t / (37.4 * eps * 2.311)
                Else
                    Return (b - t - t - R - R) / t / (37.4 * eps * 2.311)
                End If

            Case "KKR BxB"
                If Load_Parallel_to_Height Then
                    Return (h - t - t - R - R) / t / (37.4 * eps * 2.311)
                Else
                    Return (b - t - t - R - R) / t / (37.4 * eps * 2.311)
                End If
            Case "KKR HxB"
                If Load_Parallel_to_Height Then
                    Return (h - t - t - R - R) / t / (37.4 * eps * 2.311)
                Else
                    Return (b - t - t - R - R) / t / (37.4 * eps * 2.311)
                End If

            Case "HSQ"
                ' HSQ and Rälsprofil use h - t_o over the web thickness tl, with no root radii
                ' subtracted.
                Return (h - t_o) / tl / (37.4 * eps * 2.311)
            Case "Rälsprofil" ' OBS ej kontrollerad, behöver kontollberäkna profilen först
                Return (h - t_o) / tl / (37.4 * eps * 2.311)
            Case Else
                Debug.WriteLine("Kan inte räkna ut Av för denna profil")
        End Select
    End Function

    ''' <summary>
    ''' Returns the gross area A with the same 0.000001 scale used by the open-profile moduli.
    ''' </summary>
    Public Function GetA() As Double
        Return A * 0.000001
    End Function
End Class
