' Describes a steel cross-section chosen by profile type and size, and works out its area, weight
' per metre, second moments of area, elastic and plastic section moduli and radii of gyration. The
' constructor fills TypeArray with the type names. SetSectionType then fills DimArray and DimNr
' with that type's sizes, and SetSectionDim finds the size's index and calls SetSectionParameters,
' which reads the Profilmått table or parses the tube name. IncreaseSection and DecreaseSection
' step CurrentDimNr through the same DimArray, but only once per round opened by
' StartChangeProcess. HSQ and Rälsprofil have no size list; their values come from HSQInput and
' RInput and are kept in the same private fields.
Partial Public Class SBCSteelSection
	Inherits SBCSection
	''' <summary>
	''' Type name as passed to SetSectionType. It must equal a Case label there exactly, including
	''' the space in the tube names, for a size list to be built.
	''' </summary>
	Private SectionType As String
	''' <summary>
	''' Size text exactly as given, including any tab padding for tubes. Together with SectionType
	''' it forms both the Profilmått lookup key and GetXSection's result.
	''' </summary>
	Private SectionDim As String
    ''' <summary>
    ''' Has 101 slots. Only entries 0 to TypeNr are filled, by the constructor; the rest stay
    ''' Nothing.
    ''' </summary>
    Public TypeArray(100) As String
	''' <summary>
	''' Highest filled index in TypeArray, not a count: 11 means 12 names, so loops must run 0 to
	''' TypeNr inclusive.
	''' </summary>
	Public TypeNr As Integer
    ''' <summary>
    ''' Sizes of the current type, written by SetSectionType. Entries above DimNr may still hold
    ''' sizes of an earlier, longer list, so every search must stop at DimNr.
    ''' </summary>
    Public DimArray(100) As String
	''' <summary>
	''' Highest valid index in DimArray, inclusive: IPE with 18 sizes sets 17.
	''' </summary>
	Public DimNr As Integer
    ''' <summary>
    ''' Index in DimArray of the current size. SetSectionDim sets it, and IncreaseSection and
    ''' DecreaseSection move it one step.
    ''' </summary>
    Private CurrentDimNr As Integer


    ''' <summary>
    ''' Set once a size step has been tried in the current round. Until StartChangeProcess clears
    ''' it, IncreaseSection and DecreaseSection return 0 without changing anything.
    ''' </summary>
    Private changedThisTime As Boolean
    ''' <summary>
    ''' Reset to False by StartCalculationProcess, which SetSectionParameters runs on every size
    ''' change.
    ''' </summary>
    Private CalcXSection As Boolean
    Private FlangeClass As Integer
    Private WebClass As Integer
    Private XSectionClass As Integer


    'Geometri (vissa av dessa används i RM)
    Private g As Double 'viktning per m
    ''' <summary>
    ''' In mm2. Both g and the radii of gyration are derived from it, so it must be set before them.
    ''' </summary>
    Private A As Double 'Arean
    Private Aliv As Double 'Arean av liv
    Private h As Double 'höjden
    Private b As Double 'bredden (fläns)
    Private t As Double 'tjockleken (inre)
    Private d As Double 'tjockleken (liv)
    Private R As Double 'radien
    ''' <summary>
    ''' Assigned only in the U-profile branch of SetSectionParameters; other types leave the
    ''' previous value.
    ''' </summary>
    Private e As Double 'Avståndsparameter

    'Tröghet styvhet böjning och tvärsnitt
    Private Ix As Double 'Tröghet m m4
    ''' <summary>
    ''' Elastic modulus in cm3: Ix in mm4 divided by the distance to the outermost fibre, then by
    ''' 1000.
    ''' </summary>
    Private Wx As Double 'Rakt böjmotstånd m m3
    ''' <summary>
    ''' Plastic modulus in cm3: the sum of each part's area times its distance from the equal-area
    ''' axis.
    ''' </summary>
    Private Zx As Double 'Vinkel böjmotstånd  m m3
    ''' <summary>
    ''' In mm. Only SetSectionParameters writes it; HSQInput and RInput leave the old value.
    ''' </summary>
    Private m_rx As Double 'Tröghetsrad m m
    ''' <summary>
    ''' bo, bu, t_o, tu and tl are read only by HSQInput and RInput.
    ''' </summary>
    Private bo As Double 'Fläns bredd över
    Private bu As Double 'Fläns bredd under
    Private t_o As Double 'Fläns tjocklek över
    Private tu As Double 'Fläns tjocklek under
    Private tl As Double 'Livtjocklek
    'Tröghet styvhet böjning och tvärsnitt, svag axel
    Private Iy As Double 'Tröghet m m4
    Private Wy As Double 'Rakt böjmotstånd m m3
    Private m_ry As Double 'Tröghetsrad m m
    Private C As Double 'svep-böjstyvhet =E*Iw

    ''' <summary>
    ''' Computes properties for two webs of height h and thickness tl standing on a bottom flange bu
    ''' by tu. Between the webs at their top lies a plate of width bo - 2*tl and thickness t_o, so
    ''' the total height is h + tu. With lengths in mm, A comes out in mm2, Ix in 1e6 mm4, and Wx
    ''' and Zx in cm3, the same units as SetSectionParameters. Iy, Wy and the radii are left
    ''' unchanged. Example: h=300, bo=200, bu=200, t_o=10, tu=10, tl=8 gives A = 4800 + 1840 + 2000
    ''' = 8640 mm2 and g = 67.82 kg/m.
    ''' </summary>
    Public Sub HSQInput(ByVal inH As Double, ByVal inBo As Double, ByVal inBu As Double, ByVal int_o As Double, ByVal intu As Double, ByVal intl As Double)
        h = inH
        bo = inBo
        bu = inBu
        t_o = int_o
        tu = intu
        tl = intl

        'arean av tvärsnittet
        A = h * tl * 2 + (bo - 2 * tl) * t_o + bu * tu

        'viktning g per m
        g = A * 0.00785

        ' Height above the underside of the bottom flange where the area below equals the area
        ' above. It solves bu*tu + 2*tl*(a - tu) = (bo - 2*tl)*t_o + 2*tl*(h + tu - a), which
        ' holds only while a falls within the webs. With the example above: (4800 - 2000 + 320 -
        ' 160 + 2000)/32 = 155 mm, leaving 4320 mm2 on each side.
        Dim aNeutral As Double = ((2 * h * tl - bu * tu + 4 * tl * tu - 2 * tl * t_o + bo * t_o) / (4 * tl))

        'Vinkel böjmotstånd
        Zx = bu * tu * (aNeutral - tu / 2) + t_o * (bo - 2 * tl) * (h + tu - aNeutral - t_o / 2) + (2 * tl * (aNeutral - tu) * (aNeutral - tu) / 2 + 2 * tl * (h - (aNeutral - tu)) * (h - (aNeutral - tu)) / 2)
        ' From mm3 to cm3.
        Zx = Zx / 1000 '[m m3]

        'Tyngdpunktens läge över livets nederkant
        Dim tp As Double = (bu * tu * (tu / 2) + 2 * h * tl * (h / 2 + tu) + (bo - 2 * tl) * t_o * (tu + h - t_o / 2)) / (bu * tu + 2 * h * tl + (bo - 2 * tl) * t_o)

        'tröghetsmomentet
        Ix = (bu * tu ^ 3 / 12 + bu * tu * (tp - tu / 2) ^ 2 + t_o ^ 3 * (bo - 2 * tl) / 12 + t_o * (bo - 2 * tl) * (h + tu - tp - t_o / 2) ^ 2 + 2 * tl * h ^ 3 / 12 + 2 * tl * h * (h / 2 + tu - tp) ^ 2) / 1000000.0#

        'böjmotstånd
        Dim y As Double

        ' Distance from the centroid to the farther edge, bottom at 0 or top at h + tu. Using the
        ' larger distance makes Wx the smaller of the two section moduli.
        y = System.Math.Max(tp, h + tu - tp)
        ' Ix is scaled back to mm4, and the resulting mm3 is divided by 1000 to give cm3.
        Wx = Ix * 1000000.0# / y / 1000.0#

    End Sub
    ''' <summary>
    ''' Same steps as HSQInput for a single web of thickness tl. The web rises h - t_o above a
    ''' bottom flange bu by tu, and a full-width flange bo by t_o sits on top, so the total height
    ''' is again h + tu.
    ''' </summary>
    Public Sub RInput(ByVal inH As Double, ByVal inBo As Double, ByVal inBu As Double, ByVal int_o As Double, ByVal intu As Double, ByVal intl As Double)
        h = inH
        bo = inBo
        bu = inBu
        t_o = int_o
        tu = intu
        tl = intl
        Dim h_u As Double 'Spårets höjd
        Dim tp As Double 'Tyngdpunktens läge

        h_u = h - t_o 'Den inre höjden mellan fötterna
        A = h_u * tl + bo * t_o + bu * tu
        g = A * 0.00785  'viktning g per m
        ' Equal-area height from the underside, from bu*tu + tl*(a - tu) = bo*t_o + tl*(h + tu -
        ' t_o - a). As in HSQInput, it assumes the result lies within the web.
        Dim aNeutral As Double = ((h + tu - t_o) * tl - bu * tu + tl * tu + bo * t_o) / (2 * tl)
        ' The web above the axis ends at h - t_o over the bottom flange, hence the extra - t_o in
        ' its lever arm.
        Zx = bu * tu * (aNeutral - tu / 2) + t_o * bo * (h + tu - aNeutral - t_o / 2) + (tl * (aNeutral - tu) * (aNeutral - tu) / 2 + tl * (h - (aNeutral - tu) - t_o) * (h - (aNeutral - tu) - t_o) / 2)
        Zx = Zx / 1000

        ' The top flange centroid sits at tu + h_u + t_o/2 = h + tu - t_o/2, the same position the
        ' Ix line uses.
        tp = (bu * tu * (tu / 2) + h_u * tl * (h_u / 2 + tu) + bo * t_o * (tu + h_u + t_o / 2)) / (bu * tu + h_u * tl + bo * t_o)

        ' Each part's own inertia plus its area times the squared offset from tp, divided by 1e6
        ' to give 1e6 mm4.
        Ix = ((bu * tu ^ 3) / 12 + bu * tu * (tp - tu / 2) ^ 2 + (t_o ^ 3 * bo) / 12 + t_o * bo * (h + tu - tp - t_o / 2) ^ 2 + (tl * (h_u) ^ 3) / 12 + tl * h_u * (h_u / 2 + tu - tp) ^ 2) / 1000000.0#

        ' Farthest fibre from tp over a total height of h + tu, then mm3 to cm3, as in HSQInput.
        Wx = Ix * 1000000.0# / System.Math.Max(tp, h + tu - tp) / 1000.0#

    End Sub
    ''' <summary>
    ''' Get turns the stored mm value into metres, so 82.6 reads as 0.0826. Set rejects zero,
    ''' negative and NaN values, since Not (NaN &gt; 0) is True. It stores Value without scaling
    ''' into the same field Get multiplies by 0.001.
    ''' </summary>
    Public Property rx() As Double
        Get
            rx = m_rx * 0.001
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0) Then
                Dim ex As New System.Exception("rx >0")
                Throw ex
            End If
            m_rx = Value
        End Set
    End Property
    ''' <summary>
    ''' Same rules as rx, for the weak axis.
    ''' </summary>
    Public Property ry() As Double
        Get
            ry = m_ry * 0.001
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0) Then
                Dim ex As New System.Exception("ry >0")
                Throw ex
            End If
            m_ry = Value
        End Set
    End Property
    ''' <summary>
    ''' Registers the selectable type names. Indexes 12 to 100 stay Nothing.
    ''' </summary>
    Public Sub New()

        I = 1

        TypeArray(0) = "IPE"
        TypeArray(1) = "HEA"
        TypeArray(2) = "HEB"
        TypeArray(3) = "HEM"
        TypeArray(4) = "UPE"
        TypeArray(5) = "UNE"
        TypeArray(6) = "VKR BxB"
        TypeArray(7) = "VKR HxB"
        TypeArray(8) = "KKR BxB"
        TypeArray(9) = "KKR HxB"
        TypeArray(10) = "HSQ"
        TypeArray(11) = "Rälsprofil"
        ' Highest index filled above, not the number of names.
        TypeNr = 11


    End Sub
    'Set the section type and fill the list of allowed dimensions
    Public Sub SetSectionType(ByVal s As String)
        ' Only the Case branches below rewrite DimArray and DimNr. An empty name only shows a
        ' message box, and any other name, HSQ and Rälsprofil included, only writes a debug line.
        ' In both cases the previous list stays in place, and SetSectionDim then searches that
        ' list.
        SectionType = s
        Select Case SectionType
            Case ""
                MsgBox("En tom profiltyp?")
            Case "IPE"
                DimArray(0) = "80"
                DimArray(1) = "100"
                DimArray(2) = "120"
                DimArray(3) = "140"
                DimArray(4) = "160"
                DimArray(5) = "180"
                DimArray(6) = "200"
                DimArray(7) = "220"
                DimArray(8) = "240"
                DimArray(9) = "270"
                DimArray(10) = "300"
                DimArray(11) = "330"
                DimArray(12) = "360"
                DimArray(13) = "400"
                DimArray(14) = "450"
                DimArray(15) = "500"
                DimArray(16) = "550"
                DimArray(17) = "600"
                ' Last index written, one less than the 18 sizes.
                DimNr = 17
            Case "HEA"
                DimArray(0) = "100"
                DimArray(1) = "120"
                DimArray(2) = "140"
                DimArray(3) = "160"
                DimArray(4) = "180"
                DimArray(5) = "200"
                DimArray(6) = "220"
                DimArray(7) = "240"
                DimArray(8) = "260"
                DimArray(9) = "280"
                DimArray(10) = "300"
                DimArray(11) = "320"
                DimArray(12) = "340"
                DimArray(13) = "360"
                DimArray(14) = "400"
                DimArray(15) = "450"
                DimArray(16) = "500"
                DimArray(17) = "550"
                DimArray(18) = "600"
                DimArray(19) = "650"
                DimArray(20) = "700"
                DimArray(21) = "800"
                DimArray(22) = "900"
                DimArray(23) = "1000"
                DimNr = 23
            Case "HEB"
                DimArray(0) = "100"
                DimArray(1) = "120"
                DimArray(2) = "140"
                DimArray(3) = "160"
                DimArray(4) = "180"
                DimArray(5) = "200"
                DimArray(6) = "220"
                DimArray(7) = "240"
                DimArray(8) = "260"
                DimArray(9) = "280"
                DimArray(10) = "300"
                DimArray(11) = "320"
                DimArray(12) = "340"
                DimArray(13) = "360"
                DimArray(14) = "400"
                DimArray(15) = "450"
                DimArray(16) = "500"
                DimArray(17) = "550"
                DimArray(18) = "600"
                DimArray(19) = "650"
                DimArray(20) = "700"
                DimArray(21) = "800"
                DimArray(22) = "900"
                DimArray(23) = "1000"
                DimNr = 23
            Case "HEM"
                DimArray(0) = "100"
                DimArray(1) = "120"
                DimArray(2) = "140"
                DimArray(3) = "160"
                DimArray(4) = "180"
                DimArray(5) = "200"
                DimArray(6) = "220"
                DimArray(7) = "240"
                DimArray(8) = "260"
                DimArray(9) = "280"
                DimArray(10) = "300"
                DimArray(11) = "320"
                DimArray(12) = "340"
                DimArray(13) = "360"
                DimArray(14) = "400"
                DimArray(15) = "450"
                DimArray(16) = "500"
                DimArray(17) = "550"
                DimArray(18) = "600"
                DimArray(19) = "650"
                DimArray(20) = "700"
                DimArray(21) = "800"
                DimArray(22) = "900"
                DimArray(23) = "1000"
                DimNr = 23
            Case "UPE"
                DimArray(0) = "80"
                DimArray(1) = "100"
                DimArray(2) = "120"
                DimArray(3) = "140"
                DimArray(4) = "160"
                DimArray(5) = "180"
                DimArray(6) = "200"
                DimArray(7) = "220"
                DimArray(8) = "240"
                DimArray(9) = "270"
                DimArray(10) = "300"
                DimArray(11) = "330"
                DimArray(12) = "360"
                DimArray(13) = "400"
                DimNr = 13

            Case "UNE"
                DimArray(0) = "80"
                DimArray(1) = "100"
                DimArray(2) = "120"
                DimArray(3) = "140"
                DimArray(4) = "160"
                DimArray(5) = "180"
                DimArray(6) = "200"
                DimArray(7) = "220"
                DimArray(8) = "240"
                DimArray(9) = "260"
                DimArray(10) = "280"
                DimArray(11) = "300"
                DimArray(12) = "320"
                DimArray(13) = "350"
                DimArray(14) = "380"
                DimArray(15) = "400"
                DimNr = 15
            Case "VKR BxB"
                ' Tube sizes carry a tab on each side. SetSectionDim compares exactly, so callers
                ' must pass the padded text, while SetSectionParameters trims it before splitting
                ' on x.
                DimArray(0) = vbTab & "40x40x3" & vbTab
                DimArray(1) = vbTab & "40x40x4" & vbTab
                DimArray(2) = vbTab & "50x50x3" & vbTab
                DimArray(3) = vbTab & "50x50x4" & vbTab
                DimArray(4) = vbTab & "50x50x5" & vbTab
                DimArray(5) = vbTab & "60x60x3" & vbTab
                DimArray(6) = vbTab & "60x60x4" & vbTab
                DimArray(7) = vbTab & "60x60x5" & vbTab
                DimArray(8) = vbTab & "70x70x3.6" & vbTab
                DimArray(9) = vbTab & "70x70x4" & vbTab
                DimArray(10) = vbTab & "70x70x5" & vbTab
                DimArray(11) = vbTab & "80x80x3" & vbTab
                DimArray(12) = vbTab & "80x80x3.6" & vbTab
                DimArray(13) = vbTab & "80x80x4" & vbTab
                DimArray(14) = vbTab & "80x80x5" & vbTab
                DimArray(15) = vbTab & "80x80x6.3" & vbTab
                DimArray(16) = vbTab & "80x80x7.1" & vbTab
                DimArray(17) = vbTab & "90x90x3.6" & vbTab
                DimArray(18) = vbTab & "90x90x4" & vbTab
                DimArray(19) = vbTab & "90x90x5" & vbTab
                DimArray(20) = vbTab & "90x90x6.3" & vbTab
                DimArray(21) = vbTab & "100x100x4" & vbTab
                DimArray(22) = vbTab & "100x100x5" & vbTab
                DimArray(23) = vbTab & "100x100x6.3" & vbTab
                DimArray(24) = vbTab & "100x100x8" & vbTab
                DimArray(25) = vbTab & "100x100x10" & vbTab
                DimArray(26) = vbTab & "120x120x4.5" & vbTab
                DimArray(27) = vbTab & "120x120x5" & vbTab
                DimArray(28) = vbTab & "120x120x6.3" & vbTab
                DimArray(29) = vbTab & "120x120x8" & vbTab
                DimArray(30) = vbTab & "120x120x10" & vbTab
                DimArray(31) = vbTab & "140x140x5" & vbTab
                DimArray(32) = vbTab & "140x140x6.3" & vbTab
                DimArray(33) = vbTab & "140x140x8" & vbTab
                DimArray(34) = vbTab & "140x140x10" & vbTab
                DimArray(35) = vbTab & "150x150x5" & vbTab
                DimArray(36) = vbTab & "150x150x6.3" & vbTab
                DimArray(37) = vbTab & "150x150x8" & vbTab
                DimArray(38) = vbTab & "150x150x10" & vbTab
                DimArray(39) = vbTab & "160x160x6.3" & vbTab
                DimArray(40) = vbTab & "160x160x8" & vbTab
                DimArray(41) = vbTab & "160x160x10" & vbTab
                DimArray(42) = vbTab & "180x180x6.3" & vbTab
                DimArray(43) = vbTab & "180x180x8" & vbTab
                DimArray(44) = vbTab & "180x180x10" & vbTab
                DimArray(45) = vbTab & "200x200x6.3" & vbTab
                DimArray(46) = vbTab & "200x200x8" & vbTab
                DimArray(47) = vbTab & "200x200x10" & vbTab
                DimArray(48) = vbTab & "200x200x12.5" & vbTab
                DimArray(49) = vbTab & "200x200x16" & vbTab
                DimArray(50) = vbTab & "220x220x6.3" & vbTab
                DimArray(51) = vbTab & "220x220x10" & vbTab
                DimArray(52) = vbTab & "250x250x6.3" & vbTab
                DimArray(53) = vbTab & "250x250x8" & vbTab
                DimArray(54) = vbTab & "250x250x10" & vbTab
                DimArray(55) = vbTab & "250x250x12.5" & vbTab
                DimArray(56) = vbTab & "250x250x16" & vbTab
                DimArray(57) = vbTab & "300x300x10" & vbTab
                DimArray(58) = vbTab & "300x300x12.5" & vbTab
                DimArray(59) = vbTab & "300x300x16" & vbTab
                DimArray(60) = vbTab & "350x350x10" & vbTab
                DimArray(61) = vbTab & "350x350x12.5" & vbTab
                DimArray(62) = vbTab & "350x350x16" & vbTab
                DimArray(63) = vbTab & "400x400x10" & vbTab
                DimArray(64) = vbTab & "400x400x12.5" & vbTab
                DimArray(65) = vbTab & "400x400x16" & vbTab
                DimNr = 65
            Case "VKR HxB"
                DimArray(0) = vbTab & "50x30x4" & vbTab
                DimArray(1) = vbTab & "60x40x3" & vbTab
                DimArray(2) = vbTab & "60x40x4" & vbTab
                DimArray(3) = vbTab & "70x40x4" & vbTab
                DimArray(4) = vbTab & "80x40x4" & vbTab
                DimArray(5) = vbTab & "80x40x5" & vbTab
                DimArray(6) = vbTab & "90x50x3.6" & vbTab
                DimArray(7) = vbTab & "90x50x4" & vbTab
                DimArray(8) = vbTab & "90x50x5" & vbTab
                DimArray(9) = vbTab & "100x50x3" & vbTab
                DimArray(10) = vbTab & "100x50x4" & vbTab
                DimArray(11) = vbTab & "100x50x5" & vbTab
                DimArray(12) = vbTab & "100x50x5.6" & vbTab
                DimArray(13) = vbTab & "100x50x6.3" & vbTab
                DimArray(14) = vbTab & "100x50x8" & vbTab
                DimArray(15) = vbTab & "100x60x3.6" & vbTab
                DimArray(16) = vbTab & "100x60x4" & vbTab
                DimArray(17) = vbTab & "100x60x5" & vbTab
                DimArray(18) = vbTab & "100x60x5.6" & vbTab
                DimArray(19) = vbTab & "100x60x6.3" & vbTab
                DimArray(20) = vbTab & "120x60x3.6" & vbTab
                DimArray(21) = vbTab & "120x60x4" & vbTab
                DimArray(22) = vbTab & "120x60x5" & vbTab
                DimArray(23) = vbTab & "120x60x6.3" & vbTab
                DimArray(24) = vbTab & "120x80x4" & vbTab
                DimArray(25) = vbTab & "120x80x5" & vbTab
                DimArray(26) = vbTab & "120x80x6.3" & vbTab
                DimArray(27) = vbTab & "120x80x8" & vbTab
                DimArray(28) = vbTab & "140x70x4" & vbTab
                DimArray(29) = vbTab & "140x70x5" & vbTab
                DimArray(30) = vbTab & "140x70x6.3" & vbTab
                DimArray(31) = vbTab & "140x80x4" & vbTab
                DimArray(32) = vbTab & "140x80x6.3" & vbTab
                DimArray(33) = vbTab & "150x100x5" & vbTab
                DimArray(34) = vbTab & "150x100x6.3" & vbTab
                DimArray(35) = vbTab & "150x100x8" & vbTab
                DimArray(36) = vbTab & "150x100x10" & vbTab
                DimArray(37) = vbTab & "160x80x4" & vbTab
                DimArray(38) = vbTab & "160x80x5" & vbTab
                DimArray(39) = vbTab & "160x80x6.3" & vbTab
                DimArray(40) = vbTab & "160x80x8" & vbTab
                DimArray(41) = vbTab & "160x80x10" & vbTab
                DimArray(42) = vbTab & "160x90x5" & vbTab
                DimArray(43) = vbTab & "160x90x7.1" & vbTab
                DimArray(44) = vbTab & "160x90x8" & vbTab
                DimArray(45) = vbTab & "180x100x5.6" & vbTab
                DimArray(46) = vbTab & "180x100x6.3" & vbTab
                DimArray(47) = vbTab & "180x100x8" & vbTab
                DimArray(48) = vbTab & "180x100x10" & vbTab
                DimArray(49) = vbTab & "200x100x5" & vbTab
                DimArray(50) = vbTab & "200x100x6.3" & vbTab
                DimArray(51) = vbTab & "200x100x8" & vbTab
                DimArray(52) = vbTab & "200x100x10" & vbTab
                DimArray(53) = vbTab & "200x100x12.5" & vbTab
                DimArray(54) = vbTab & "200x120x6.3" & vbTab
                DimArray(55) = vbTab & "200x120x8" & vbTab
                DimArray(56) = vbTab & "200x120x10" & vbTab
                DimArray(57) = vbTab & "220x120x6.3" & vbTab
                DimArray(58) = vbTab & "220x120x8" & vbTab
                DimArray(59) = vbTab & "220x120x10" & vbTab
                DimArray(60) = vbTab & "250x150x6.3" & vbTab
                DimArray(61) = vbTab & "250x150x8" & vbTab
                DimArray(62) = vbTab & "250x150x10" & vbTab
                DimArray(63) = vbTab & "250x150x12.5" & vbTab
                DimArray(64) = vbTab & "260x140x6.3" & vbTab
                DimArray(65) = vbTab & "260x140x8" & vbTab
                DimArray(66) = vbTab & "300x200x6.3" & vbTab
                DimArray(67) = vbTab & "300x200x8" & vbTab
                DimArray(68) = vbTab & "300x200x10" & vbTab
                DimArray(69) = vbTab & "300x200x12.5" & vbTab
                DimArray(70) = vbTab & "300x200x16" & vbTab
                DimArray(71) = vbTab & "400x200x10" & vbTab
                DimArray(72) = vbTab & "400x200x12.5" & vbTab
                DimArray(73) = vbTab & "400x200x16" & vbTab
                DimArray(74) = vbTab & "450x250x10" & vbTab
                DimArray(75) = vbTab & "450x250x12.5" & vbTab
                DimArray(76) = vbTab & "450x250x16" & vbTab
                DimNr = 76
            Case "KKR BxB"
                DimArray(0) = vbTab & "25x25x3" & vbTab
                DimArray(1) = vbTab & "30x30x3" & vbTab
                DimArray(2) = vbTab & "40x40x2.5" & vbTab
                DimArray(3) = vbTab & "40x40x3" & vbTab
                DimArray(4) = vbTab & "40x40x4" & vbTab
                DimArray(5) = vbTab & "50x50x3" & vbTab
                DimArray(6) = vbTab & "50x50x4" & vbTab
                DimArray(7) = vbTab & "50x50x5" & vbTab
                DimArray(8) = vbTab & "60x60x3" & vbTab
                DimArray(9) = vbTab & "60x60x4" & vbTab
                DimArray(10) = vbTab & "60x60x5" & vbTab
                DimArray(11) = vbTab & "70x70x3" & vbTab
                DimArray(12) = vbTab & "70x70x4" & vbTab
                DimArray(13) = vbTab & "70x70x5" & vbTab
                DimArray(14) = vbTab & "80x80x3" & vbTab
                DimArray(15) = vbTab & "80x80x4" & vbTab
                DimArray(16) = vbTab & "80x80x5" & vbTab
                DimArray(17) = vbTab & "80x80x6" & vbTab
                DimArray(18) = vbTab & "90x90x3" & vbTab
                DimArray(19) = vbTab & "90x90x4" & vbTab
                DimArray(20) = vbTab & "90x90x5" & vbTab
                DimArray(21) = vbTab & "90x90x6" & vbTab
                DimArray(22) = vbTab & "100x100x3" & vbTab
                DimArray(23) = vbTab & "100x100x4" & vbTab
                DimArray(24) = vbTab & "100x100x5" & vbTab
                DimArray(25) = vbTab & "100x100x6" & vbTab
                DimArray(26) = vbTab & "100x100x8" & vbTab
                DimArray(27) = vbTab & "120x120x4" & vbTab
                DimArray(28) = vbTab & "120x120x5" & vbTab
                DimArray(29) = vbTab & "120x120x6" & vbTab
                DimArray(30) = vbTab & "120x120x8" & vbTab
                DimArray(31) = vbTab & "120x120x10" & vbTab
                DimArray(32) = vbTab & "140x140x5" & vbTab
                DimArray(33) = vbTab & "140x140x6" & vbTab
                DimArray(34) = vbTab & "140x140x8" & vbTab
                DimArray(35) = vbTab & "140x140x10" & vbTab
                DimArray(36) = vbTab & "150x150x5" & vbTab
                DimArray(37) = vbTab & "150x150x6" & vbTab
                DimArray(38) = vbTab & "150x150x8" & vbTab
                DimArray(39) = vbTab & "150x150x10" & vbTab
                DimArray(40) = vbTab & "160x160x6" & vbTab
                DimArray(41) = vbTab & "160x160x8" & vbTab
                DimArray(42) = vbTab & "160x160x10" & vbTab
                DimArray(43) = vbTab & "180x180x6" & vbTab
                DimArray(44) = vbTab & "180x180x8" & vbTab
                DimArray(45) = vbTab & "180x180x10" & vbTab
                DimArray(46) = vbTab & "200x200x5" & vbTab
                DimArray(47) = vbTab & "200x200x6" & vbTab
                DimArray(48) = vbTab & "200x200x8" & vbTab
                DimArray(49) = vbTab & "200x200x10" & vbTab
                DimArray(50) = vbTab & "200x200x12.5" & vbTab
                DimArray(51) = vbTab & "220x220x10" & vbTab
                DimArray(52) = vbTab & "250x250x6" & vbTab
                DimArray(53) = vbTab & "250x250x8" & vbTab
                DimArray(54) = vbTab & "250x250x10" & vbTab
                DimArray(55) = vbTab & "250x250x12.5" & vbTab
                DimArray(56) = vbTab & "300x300x10" & vbTab
                DimArray(57) = vbTab & "300x300x12.5" & vbTab
                DimNr = 57
            Case "KKR HxB"
                DimArray(0) = vbTab & "50x30x2.5" & vbTab
                DimArray(1) = vbTab & "50x30x3" & vbTab
                DimArray(2) = vbTab & "50x30x4" & vbTab
                DimArray(3) = vbTab & "60x40x3" & vbTab
                DimArray(4) = vbTab & "60x40x4" & vbTab
                DimArray(5) = vbTab & "60x40x5" & vbTab
                DimArray(6) = vbTab & "80x40x3" & vbTab
                DimArray(7) = vbTab & "80x40x4" & vbTab
                DimArray(8) = vbTab & "80x40x5" & vbTab
                DimArray(9) = vbTab & "80x60x4" & vbTab
                DimArray(10) = vbTab & "90x50x4" & vbTab
                DimArray(11) = vbTab & "90x50x5" & vbTab
                DimArray(12) = vbTab & "100x40x4" & vbTab
                DimArray(13) = vbTab & "100x50x3" & vbTab
                DimArray(14) = vbTab & "100x50x4" & vbTab
                DimArray(15) = vbTab & "100x50x5" & vbTab
                DimArray(16) = vbTab & "100x50x6" & vbTab
                DimArray(17) = vbTab & "100x60x4" & vbTab
                DimArray(18) = vbTab & "100x60x5" & vbTab
                DimArray(19) = vbTab & "100x60x6" & vbTab
                DimArray(20) = vbTab & "100x80x4" & vbTab
                DimArray(21) = vbTab & "120x60x4" & vbTab
                DimArray(22) = vbTab & "120x60x5" & vbTab
                DimArray(23) = vbTab & "120x60x6" & vbTab
                DimArray(24) = vbTab & "120x80x4" & vbTab
                DimArray(25) = vbTab & "120x80x5" & vbTab
                DimArray(26) = vbTab & "120x80x6" & vbTab
                DimArray(27) = vbTab & "120x80x8" & vbTab
                DimArray(28) = vbTab & "140x70x4" & vbTab
                DimArray(29) = vbTab & "140x70x5" & vbTab
                DimArray(30) = vbTab & "140x80x4" & vbTab
                DimArray(31) = vbTab & "140x80x6" & vbTab
                DimArray(32) = vbTab & "150x100x4" & vbTab
                DimArray(33) = vbTab & "150x100x5" & vbTab
                DimArray(34) = vbTab & "150x100x6" & vbTab
                DimArray(35) = vbTab & "150x100x8" & vbTab
                DimArray(36) = vbTab & "150x100x10" & vbTab
                DimArray(37) = vbTab & "160x80x4" & vbTab
                DimArray(38) = vbTab & "160x80x5" & vbTab
                DimArray(39) = vbTab & "160x80x6" & vbTab
                DimArray(40) = vbTab & "160x80x8" & vbTab
                DimArray(41) = vbTab & "180x100x6" & vbTab
                DimArray(42) = vbTab & "180x100x8" & vbTab
                DimArray(43) = vbTab & "180x100x10" & vbTab
                DimArray(44) = vbTab & "200x100x5" & vbTab
                DimArray(45) = vbTab & "200x100x6" & vbTab
                DimArray(46) = vbTab & "200x100x8" & vbTab
                DimArray(47) = vbTab & "200x100x10" & vbTab
                DimArray(48) = vbTab & "200x100x12.5" & vbTab
                DimArray(49) = vbTab & "200x120x6" & vbTab
                DimArray(50) = vbTab & "200x120x8" & vbTab
                DimArray(51) = vbTab & "200x120x10" & vbTab
                DimArray(52) = vbTab & "250x150x6" & vbTab
                DimArray(53) = vbTab & "250x150x8" & vbTab
                DimArray(54) = vbTab & "250x150x10" & vbTab
                DimArray(55) = vbTab & "250x150x12.5" & vbTab
                DimArray(56) = vbTab & "300x200x6" & vbTab
                DimArray(57) = vbTab & "300x200x8" & vbTab
                DimArray(58) = vbTab & "300x200x10" & vbTab
                DimArray(59) = vbTab & "300x200x12.5" & vbTab
                DimArray(60) = vbTab & "400x200x6" & vbTab
                DimArray(61) = vbTab & "400x200x8" & vbTab
                DimArray(62) = vbTab & "400x200x10" & vbTab
                DimArray(63) = vbTab & "400x200x12.5" & vbTab
                DimNr = 63
            Case Else
                Debug.WriteLine("Ingen känd profiltyp valdes så att vi kunde skriva ut listan på dimensioner")
        End Select
    End Sub
    
	Public Overrides Function GetSectionType() As String
		GetSectionType = SectionType
	End Function
	''' <summary>
	''' Joins type and size with no separator: IPE and 200 give IPE200. Tube sizes keep their tabs
	''' in the result.
	''' </summary>
	Public Overrides Function GetXSection() As String
		GetXSection = SectionType + SectionDim
    End Function
    ''' <summary>
    ''' SetSectionParameters calls this first, so every size change resets CalcXSection, even one
    ''' that then finds no Profilmått row.
    ''' </summary>
    Public Sub StartCalculationProcess()
        CalcXSection = False
    End Sub
	Public Sub SetSectionDim(ByVal s As String)
		Dim n As Integer
		n = 0
		' Stored even when the size is not found. GetXSection and the lookup key then reflect the
		' new text while the section values keep the old size's.
		SectionDim = s
		' Linear search from index 0 that stops at the first match or at DimNr. And does not
		' short-circuit, but n never passes DimNr, so DimArray(n) stays in range. Example: IPE
		' with 200 stops at n = 6.
		Do While DimArray(n) <> s And n < DimNr
			n = n + 1
		Loop 
		' Needed because the loop also ends at DimNr without a match. A match at exactly DimNr,
		' such as IPE 600 at 17, is caught here too.
		If DimArray(n) = s Then
			CurrentDimNr = n
			Debug.Write("Hittat profilnummret ")
			Debug.WriteLine(n)
			' Only a found size updates CurrentDimNr and the section values.
			SetSectionParameters()
		Else
			Debug.Write("Denna ProfilDim finns inte ")
			Debug.WriteLine(n)
		End If
	End Sub
	''' <summary>
	''' Opens a round in which one call to IncreaseSection or DecreaseSection may change the size.
	''' </summary>
	Public Sub StartChangeProcess()
		changedThisTime = False
	End Sub
	''' <summary>
	''' Returns 0 when a step was already tried this round, 1 after moving to the next entry, and -1
	''' at the last entry after a message box. A -1 also closes the round, so further calls return 0
	''' until StartChangeProcess.
	''' </summary>
	Public Function IncreaseSection() As Integer
		If changedThisTime Then
			IncreaseSection = 0
			Exit Function
		End If
		' Relies on CurrentDimNr already pointing into the current list, as SetSectionDim leaves
		' it. One step up is the next entry in the order SetSectionType wrote.
		If CurrentDimNr < DimNr Then
			CurrentDimNr = CurrentDimNr + 1
			' Taken from DimArray, so tube sizes keep their tabs and are parsed the same way as
			' text passed to SetSectionDim.
			SectionDim = DimArray(CurrentDimNr)
            SetSectionParameters()
			changedThisTime = True
			IncreaseSection = 1
		Else
			MsgBox("Det finns ingen större dimension av denna typ")
			changedThisTime = True
			IncreaseSection = -1
		End If
	End Function
	''' <summary>
	''' Mirror of IncreaseSection: returns 0 if already stepped this round, 1 after moving to the
	''' previous entry, and -1 at index 0.
	''' </summary>
	Public Function DecreaseSection() As Integer
		If changedThisTime Then
			DecreaseSection = 0
			Exit Function
		End If
		If CurrentDimNr > 0 Then
			CurrentDimNr = CurrentDimNr - 1
			SectionDim = DimArray(CurrentDimNr)
            SetSectionParameters()
			changedThisTime = True
			DecreaseSection = 1
		Else
			MsgBox("Det finns ingen mindre dimension av denna typ")
			changedThisTime = True
			DecreaseSection = -1
		End If
	End Function
    'Namn h b d t R [mm]: höjd, flänsbredd, livtjocklek, flänstjocklek och radie för varje storlek i SetSectionType (UNE med flänstjockleken vid b/2)
    Private Shared ReadOnly Profilmått() As String = {
        "IPE80 80 46 3.8 5.2 5", "IPE100 100 55 4.1 5.7 7", "IPE120 120 64 4.4 6.3 7", "IPE140 140 73 4.7 6.9 7", "IPE160 160 82 5 7.4 9", "IPE180 180 91 5.3 8 9",
        "IPE200 200 100 5.6 8.5 12", "IPE220 220 110 5.9 9.2 12", "IPE240 240 120 6.2 9.8 15", "IPE270 270 135 6.6 10.2 15", "IPE300 300 150 7.1 10.7 15", "IPE330 330 160 7.5 11.5 18",
        "IPE360 360 170 8 12.7 18", "IPE400 400 180 8.6 13.5 21", "IPE450 450 190 9.4 14.6 21", "IPE500 500 200 10.2 16 21", "IPE550 550 210 11.1 17.2 24", "IPE600 600 220 12 19 24",
        "HEA100 96 100 5 8 12", "HEA120 114 120 5 8 12", "HEA140 133 140 5.5 8.5 12", "HEA160 152 160 6 9 15", "HEA180 171 180 6 9.5 15", "HEA200 190 200 6.5 10 18",
        "HEA220 210 220 7 11 18", "HEA240 230 240 7.5 12 21", "HEA260 250 260 7.5 12.5 24", "HEA280 270 280 8 13 24", "HEA300 290 300 8.5 14 27", "HEA320 310 300 9 15.5 27",
        "HEA340 330 300 9.5 16.5 27", "HEA360 350 300 10 17.5 27", "HEA400 390 300 11 19 27", "HEA450 440 300 11.5 21 27", "HEA500 490 300 12 23 27", "HEA550 540 300 12.5 24 27",
        "HEA600 590 300 13 25 27", "HEA650 640 300 13.5 26 27", "HEA700 690 300 14.5 27 27", "HEA800 790 300 15 28 30", "HEA900 890 300 16 30 30", "HEA1000 990 300 16.5 31 30",
        "HEB100 100 100 6 10 12", "HEB120 120 120 6.5 11 12", "HEB140 140 140 7 12 12", "HEB160 160 160 8 13 15", "HEB180 180 180 8.5 14 15", "HEB200 200 200 9 15 18",
        "HEB220 220 220 9.5 16 18", "HEB240 240 240 10 17 21", "HEB260 260 260 10 17.5 24", "HEB280 280 280 10.5 18 24", "HEB300 300 300 11 19 27", "HEB320 320 300 11.5 20.5 27",
        "HEB340 340 300 12 21.5 27", "HEB360 360 300 12.5 22.5 27", "HEB400 400 300 13.5 24 27", "HEB450 450 300 14 26 27", "HEB500 500 300 14.5 28 27", "HEB550 550 300 15 29 27",
        "HEB600 600 300 15.5 30 27", "HEB650 650 300 16 31 27", "HEB700 700 300 17 32 27", "HEB800 800 300 17.5 33 30", "HEB900 900 300 18.5 35 30", "HEB1000 1000 300 19 36 30",
        "HEM100 120 106 12 20 12", "HEM120 140 126 12.5 21 12", "HEM140 160 146 13 22 12", "HEM160 180 166 14 23 15", "HEM180 200 186 14.5 24 15", "HEM200 220 206 15 25 18",
        "HEM220 240 226 15.5 26 18", "HEM240 270 248 18 32 21", "HEM260 290 268 18 32.5 24", "HEM280 310 288 18.5 33 24", "HEM300 340 310 21 39 27", "HEM320 359 309 21 40 27",
        "HEM340 377 309 21 40 27", "HEM360 395 308 21 40 27", "HEM400 432 307 21 40 27", "HEM450 478 307 21 40 27", "HEM500 524 306 21 40 27", "HEM550 572 306 21 40 27",
        "HEM600 620 305 21 40 27", "HEM650 668 305 21 40 27", "HEM700 716 304 21 40 27", "HEM800 814 303 21 40 30", "HEM900 910 302 21 40 30", "HEM1000 1008 302 21 40 30",
        "UPE80 80 50 4 7 10", "UPE100 100 55 4.5 7.5 10", "UPE120 120 60 5 8 12", "UPE140 140 65 5 9 12", "UPE160 160 70 5.5 9.5 12", "UPE180 180 75 5.5 10.5 12", "UPE200 200 80 6 11 13",
        "UPE220 220 85 6.5 12 13", "UPE240 240 90 7 12.5 15", "UPE270 270 95 7.5 13.5 15", "UPE300 300 100 9.5 15 15", "UPE330 330 105 11 16 18", "UPE360 360 110 12 17 18", "UPE400 400 115 13.5 18 18",
        "UNE80 80 45 6 8 8", "UNE100 100 50 6 8.5 8.5", "UNE120 120 55 7 9 9", "UNE140 140 60 7 10 10", "UNE160 160 65 7.5 10.5 10.5", "UNE180 180 70 8 11 11", "UNE200 200 75 8.5 11.5 11.5",
        "UNE220 220 80 9 12.5 12.5", "UNE240 240 85 9.5 13 13", "UNE260 260 90 10 14 14", "UNE280 280 95 10 15 15", "UNE300 300 100 10 16 16", "UNE320 320 100 14 17.5 17.5",
        "UNE350 350 100 14 16 16", "UNE380 380 102 13.5 16 16", "UNE400 400 110 14 18 18"}
    ''' <summary>
    ''' Sets the section fields for SectionType and SectionDim: lengths in mm, A and Aliv in mm2, Ix
    ''' and Iy in 1e6 mm4 (cm4 for tubes), Wx, Wy and Zx in cm3, m_rx and m_ry in mm, g in kg/m.
    ''' I and U profiles are read from Profilmått, tubes from the "HxBxt" of their name with the
    ''' corner radii of hot-finished (VKR) and cold-formed (KKR) tubes. A rounded corner counts as
    ''' the square corner less a quarter circle. HSQ and Rälsprofil keep what HSQInput and RInput
    ''' set. A new size also clears the stored section class.
    ''' </summary>
    Private Sub SetSectionParameters()
        ' About 0.2146: a square corner of side r rounded to radius r loses f*r^2 of area.
        Dim f As Double = 1 - Math.PI / 4 'hörnets area / radien^2
        'hörnets tröghet kring en axel på avståndet y från hörnets tyngdpunkt
        Dim hörn = Function(r As Double, y As Double) 0.0075 * r ^ 4 + f * r ^ 2 * y ^ 2
        Dim skala As Double = 1000000.0#
        StartCalculationProcess()
        ' Like matches VKR or KKR followed by a space, so both BxB and HxB tubes take this branch.
        ' Every other type looks up Profilmått.
        If SectionType Like "[VK]KR *" Then
            ' Trim strips the tab padding, leaving parts such as 100, 50 and 5.6. Val reads the
            ' period as the decimal point whatever the culture.
            Dim s() As String = Split(SectionDim.Trim, "x")
            ' Height, then width, then wall thickness. The wall thickness serves as both t and d.
            h = Val(s(0)) : b = Val(s(1)) : t = Val(s(2)) : d = t
            ' Defaults for VKR: outer radius 1.5*t, inner radius t.
            Dim ro As Double = 1.5 * t : R = t 'yttre och inre radie
            ' The KKR outer radius steps with the wall: 2*t up to 6, 2.5*t up to 10, 3*t above,
            ' and the inner radius is one wall less. Example: KKR 100x100x5 gives ro = 10 and R =
            ' 5; t = 8 gives ro = 20 and R = 12.
            If SectionType.StartsWith("K") Then ro = If(t <= 6, 2, If(t <= 10, 2.5, 3)) * t : R = ro - t
            ' Wall area of a sharp-cornered box less four outer corners f*ro^2, plus four inner
            ' corners f*R^2, since rounding the inside adds material. KKR 100x100x5: 1900 -
            ' 4*0.2146*75 = 1835.6 mm2. VKR 100x100x5: 1900 - 4*0.2146*31.25 = 1873.2 mm2.
            A = 2 * t * (h + b - 2 * t) - 4 * f * (ro ^ 2 - R ^ 2)
            ' Splits A in proportion h to h + b, so a square tube gets half of A.
            Aliv = A * h / (b + h)
            ' Second moment about the axis across depth p: solid box minus hollow box, with four
            ' outer corner pieces removed and four inner ones added through hörn. Their centroids
            ' sit 0.2234*r inside the outer face p/2 or the inner face p/2 - t.
            Dim rör = Function(p As Double, q As Double) (q * p ^ 3 - (q - 2 * t) * (p - 2 * t) ^ 3) / 12 - 4 * hörn(ro, p / 2 - 0.2234 * ro) + 4 * hörn(R, p / 2 - t - 0.2234 * R)
            ' The weak axis swaps height and width, so a square tube gets Ix equal to Iy.
            Ix = rör(h, b) : Iy = rör(b, h)
            ' Outer fibre at b/2. Still mm3 here; it is divided by 1000 at the end.
            Wy = Iy / (b / 2)
            ' Plastic modulus of the sharp box, (b*h^2 - (b - 2*t)*(h - 2*t)^2)/4, corrected by
            ' the first moments of the corner pieces about the x-axis.
            Zx = (b * h ^ 2 - (b - 2 * t) * (h - 2 * t) ^ 2) / 4 - 4 * f * ro ^ 2 * (h / 2 - 0.2234 * ro) + 4 * f * R ^ 2 * (h / 2 - t - 0.2234 * R)
            skala = 10000.0#
        Else
            ' The trailing space keeps HEA100 from matching the HEA1000 row. Tab-padded or unknown
            ' sizes find no row.
            Dim rad As String = Array.Find(Profilmått, Function(p) p.StartsWith(SectionType & SectionDim & " "))
            ' With no row, as for HSQ and Rälsprofil, every field keeps its value, including what
            ' HSQInput or RInput wrote.
            If rad Is Nothing Then Exit Sub
            Dim s() As String = Split(rad)
            ' Example IPE200: h=200, b=100, d=5.6, t=8.5, R=12.
            h = Val(s(1)) : b = Val(s(2)) : d = Val(s(3)) : t = Val(s(4)) : R = Val(s(5))
            Dim k As Integer = If(SectionType.StartsWith("U"), 1, 2) 'hörn per fläns
            ' UNE400 gets 0.05, UNE200 gets 0.08, and every other type gets 0.
            Dim lutning As Double = If(SectionType = "UNE", If(h > 300, 0.05, 0.08), 0) 'UNE-flänsens lutning
            ' UNE200: 11.5 - 0.08*8.5/2 = 11.16 mm. With zero slope t is unchanged.
            t = t - lutning * d / 2 'från tjockleken vid b/2 till flänsens medeltjocklek utanför livet
            ' IPE200: 100 - 8.5 - 0 - 0.2234*12 = 88.82 mm.
            Dim yf As Double = h / 2 - t - lutning * (b - d) / 2 - 0.2234 * R 'hörnens avstånd till x-axeln
            ' Two flanges, the web between them, and 2*k fillets each adding f*R^2. IPE200: 1700 +
            ' 183*5.6 + 4*0.2146*144 = 1700 + 1024.8 + 123.6 = 2848.4 mm2.
            A = 2 * b * t + (h - 2 * t) * d + 2 * k * f * R ^ 2
            ' A without the two flange rectangles, plus one strip t high and d + k*R wide. IPE200:
            ' 1148.4 + 29.6*8.5 = 1400.0 mm2.
            Aliv = A - 2 * b * t + (d + k * R) * t
            ' Full b by h box less the side spaces of width b - d and height h - 2*t, plus the
            ' fillets. The last term depends on the slope and is zero for every type but UNE.
            Ix = (b * h ^ 3 - (b - d) * (h - 2 * t) ^ 3) / 12 + 2 * k * hörn(R, yf) - lutning ^ 2 * (b - d) ^ 3 * (h / 2 - t) / 6
            ' d*h^2/4 is the web over the full height, and (b - d)*(h - t)*t covers the flange
            ' outstands at lever arm (h - t)/2 on both sides. The fillets' first moments are
            ' added, and the slope term again vanishes outside UNE.
            Zx = d * h ^ 2 / 4 + (b - d) * (h - t) * t + 2 * k * f * R ^ 2 * yf - lutning ^ 2 * (b - d) ^ 3 / 12
            If k = 2 Then
                ' Flanges and web about the web's centre line, plus four fillets whose centroids
                ' lie 0.2234*R outside the web faces.
                Iy = (2 * t * b ^ 3 + (h - 2 * t) * d ^ 3) / 12 + 4 * hörn(R, d / 2 + 0.2234 * R)
                Wy = Iy / (b / 2)
            Else
                'U-profil: statiskt moment och tröghet kring livets baksida, UNE med flänsens lutning kring medeltjockleken
                e = h * d ^ 2 / 2 + t * (b ^ 2 - d ^ 2) + 2 * f * R ^ 2 * (d + 0.2234 * R) + 2 * lutning * ((b + d) / 2 * (b ^ 2 - d ^ 2) / 2 - (b ^ 3 - d ^ 3) / 3)
                ' Second moment about the same back line with the same parts. It is moved to the
                ' centroid two lines below.
                Iy = h * d ^ 3 / 3 + 2 * t * (b ^ 3 - d ^ 3) / 3 + 2 * hörn(R, d + 0.2234 * R) + 2 * lutning * ((b + d) / 2 * (b ^ 3 - d ^ 3) / 3 - (b ^ 4 - d ^ 4) / 4)
                e = e / A 'tyngdpunktens avstånd från livets baksida
                ' Parallel-axis shift from the web back to the centroid. It must come after e is
                ' divided by A.
                Iy = Iy - A * e ^ 2
                ' Distance from the centroid to the flange tips at b.
                Wy = Iy / (b - e)
            End If
        End If
        ' Radii in mm from Ix and Iy still in mm4 and A in mm2. This must run before the unit
        ' changes below.
        m_rx = Math.Sqrt(Ix / A) : m_ry = Math.Sqrt(Iy / A)
        ' Wx takes h/2 as the outer fibre distance. All three moduli go from mm3 to cm3.
        Wx = Ix / (h / 2) / 1000 : Wy = Wy / 1000 : Zx = Zx / 1000
        ' Scaled last so the lines above still see mm4.
        Ix = Ix / skala : Iy = Iy / skala
        ' IPE200: 2848.4*0.00785 = 22.36 kg/m.
        g = A * 0.00785 'viktning g per m vid 7850 kg/m3
    End Sub
End Class
