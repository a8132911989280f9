Public Class SBCConcreteElement
    Inherits SBCElement
    Protected ConcreteMaterial As SBCConcreteMaterial
    Protected ConcreteSection As SBCConcreteSection
    Protected TopReinforcement As SBCReinforcementMaterial
    Protected BottomReinforcement As SBCReinforcementMaterial
    Protected StirrupReinforcement As SBCReinforcementMaterial

    Protected alpha_eff As Double 'relationen Es/Ec Dvs fio * Ecm / Ecm . The E-module for concrete changes due to the loading 

    'Huvudarmeringen placeras med minst två centimeters täckande.
    'Övriga armeringar placeras med minst en centimeters täckande, dock ej mindre än en stångdiameter. 
    Public coverIsCalculated As Boolean
    Public c2top As Double, c2bottom As Double, c2side As Double 'from center point of armeringen to the edge of the beam. c2side is used to in the sidled for placing ytterlig armering
    Public c1top As Double, c1bottom As Double   'distance to stirrups
    Public maxBarsPerLayer_top As Integer, maxBarsPerLayer_bottom As Integer 'maximalt antal armeringsjärn som får plats på en rad
    Public ccLayers_top As Double 'center distance between layers
    Public ccLayers_bottom As Double 'center distance between layers
    Public nLayers_top As Integer, nLayers_bottom As Integer ' antalet lager av järn
    Public nBarsArray_top(100), nBarsArray_bottom(100) As Integer
    Private m_I1 As Double 'before cracking
    Private m_I2 As Double 'after cracking
    Public isCracked As Boolean 'True if the cross section has cracked
    Public wk As Double, Srm As Double
    Private x As Double  'neutral line
    Public minReinforcementBottomDecisive As Boolean 'True if minimum reinforcement is decisive. This information can be usefull to the user
    Public minReinforcementTopDecisive As Boolean '. This information can be usefull to the user
    Public userDefinedMinReinforcementArea_top As Double
    Public userDefinedMinReinforcementArea_bottom As Double
    ''' <summary>
    ''' The Object backing fields start as Nothing, which the Double and Integer getters below
    ''' convert to 0, so every one of these properties reads 0 until it is first set.
    ''' </summary>
    Private m_sStirrups As Object
    Private m_sSlabReinforcement_bottom As Object
    Private m_sSlabReinforcement_top As Object
    Private m_Vrd_c As Object
    Private m_TopReinforcementArea As Object
    Private m_nTopReinforcementBars As Object
    Private m_BottomReinforcementArea As Object
    Private m_nBottomReinforcementBars As Object

    Public Property sStirrups() As Double
        Get
            Return m_sStirrups
        End Get
        Set(ByVal val As Double)
            If Not val >= 0 Then Dim E As New System.Exception("sStirrups >=0") Else m_sStirrups = val
        End Set
    End Property
    Public Property sSlabReinforcement_bottom() As Double
        Get
            Return m_sSlabReinforcement_bottom
        End Get
        Set(ByVal val As Double)
            If Not val >= 0 Then Dim E As New System.Exception("sSlabReinforcement_bottom >=0") Else m_sSlabReinforcement_bottom = val
        End Set
    End Property
    Public Property sSlabReinforcement_top() As Double
        Get
            Return m_sSlabReinforcement_top
        End Get
        Set(ByVal val As Double)
            If Not val >= 0 Then Dim E As New System.Exception("sSlabReinforcement_bottom >=0") Else m_sSlabReinforcement_top = val
        End Set
    End Property
    Public Property Vrd_c() As Double
        Get
            Return m_Vrd_c
        End Get
        Set(ByVal Value As Double)
            ' A NaN value also fails the test Value >= 0, so NaN is rejected along with negative
            ' values.
            If Not Value >= 0 Then
                Dim ex As New Exception("m_Vrd_c >=0")
                Throw ex
            End If
            m_Vrd_c = Value
        End Set
    End Property
    Public Property TopReinforcementArea() As Double
        Get
            Return m_TopReinforcementArea
        End Get
        Set(ByVal Value As Double)
            If Not Value >= 0 Then
                Dim ex As New Exception("m_TopReinforcementArea >=0")
                Throw ex
            End If
            m_TopReinforcementArea = Value
        End Set
    End Property
    Public Property nTopReinforcementBars() As Integer
        Get
            Return m_nTopReinforcementBars
        End Get
        Set(ByVal Value As Integer)
            ' Only negative counts are rejected; zero is allowed and means no bars on that side.
            If Value < 0 Then
                Dim ex As New Exception("m_nTopReinforcementBeams >=0")
                Throw ex
            End If
            m_nTopReinforcementBars = Value
        End Set
    End Property
    Public Property BottomReinforcementArea() As Double
        Get
            Return m_BottomReinforcementArea
        End Get
        Set(ByVal Value As Double)
            If Not Value >= 0 Then
                Dim ex As New Exception("m_BottomReinforcementArea >=0")
                Throw ex
            End If
            m_BottomReinforcementArea = Value
        End Set
    End Property
    Public Property nBottomReinforcementBars() As Integer
        Get
            Return m_nBottomReinforcementBars
        End Get
        Set(ByVal Value As Integer)
            If Value < 0 Then
                Dim ex As New Exception("m_nBottomReinforcementBeams >=0")
                Throw ex
            End If
            m_nBottomReinforcementBars = Value
        End Set
    End Property

#Region "Constructors"
    Public Sub New()
        EI = 1.0
    End Sub
#End Region


    Public Overrides Function GetWeight() As Double
        Return GetConcreteSection().getWeight()
    End Function
    Public Overrides Function GetEI() As Double
        If isJoint = True Then
            Return ConcreteMaterial.GetE_eff(1 + GetfiEffective) * GetI() / 800000
        Else
            Return ConcreteMaterial.GetE_eff(1 + GetfiEffective) * GetI()
        End If
    End Function
    Private Function Getfcbt() As Double

        ' Height factor for the flexural tensile strength: a height of 0.4 gives 1.6 - 0.4 = 1.2,
        ' and any height of 0.6 or more gives the floor value 1.0.
        Dim alfa_BusingerHeight As Double
        alfa_BusingerHeight = Math.Max(1.0, 1.6 - ConcreteSection.Height)
        Return alfa_BusingerHeight * ConcreteMaterial.fctm

    End Function
    Public Sub Reset_I()
        m_I1 = 0
        m_I2 = 0
        isCracked = False
        OutOfBoundsForReinforcement = False
    End Sub
    ''' <summary>
    ''' m_I1 must be assigned before GetW is called, because GetW divides the stored m_I1 by the
    ''' edge distance.
    ''' </summary>
    Public Sub Calculate_I()
        m_I1 = GetI_1()
        m_I2 = GetI_2()
        Dim stress As Double = 0.0
        ' The element's maxMoment puts the GetW(0) edge in tension and its minMoment the GetW(1)
        ' edge; the greater stress decides. A stress equal to the flexural tensile strength
        ' already counts as cracked.
        If maxMoment > 0.0 Then stress = maxMoment / GetW(0)
        If minMoment < 0.0 Then stress = Math.Max(stress, Math.Abs(minMoment) / GetW(1))
        If stress < Getfcbt() Then
            'System is not cracked
        Else
            ' In this class isCracked is only cleared by Reset_I, so once the section has cracked
            ' it stays cracked through later calls of Calculate_I.
            isCracked = True
        End If
    End Sub
    ''' <summary>
    ''' Zero marks m_I1 as not yet calculated, so after Reset_I a new calculation runs here. The
    ''' cracked value is returned only when it is nonzero, bars exist and the section is cracked.
    ''' </summary>
    Public Function GetI() As Double
        If m_I1 = 0 Then Calculate_I()
        If m_I2 = 0 Then
            Return m_I1
        Else
            If nBottomReinforcementBars = 0 And nTopReinforcementBars = 0 Then
                Return m_I1
            Else
                If isCracked Then
                    Return m_I2
                Else
                    Return m_I1
                End If
            End If
        End If


    End Function
    Private Function GetI_1() As Double 'before cracking
        Dim stype As String, SRet As Double
        stype = ConcreteSection.SectionType

        ' Parallel axis rule: the concrete about its own centroid, plus the shift to the
        ' transformed centroid, plus each bar group as a point area.
        If stype = ConcreteSection.TypeArray(0) Then 'rektangulär balk
            Dim I1 As Double, I2 As Double, I3 As Double, I_reinf_bottom As Double, I_reinf_top As Double
            I1 = ConcreteSection.Height ^ 3 * ConcreteSection.B / 12 'The moment of inertia of the concrete
            I2 = ConcreteSection.Height * ConcreteSection.B * (ConcreteSection.Height / 2 - Getytp_top()) ^ 2  'The moment of inertia added due to the reinforcement
            I3 = 0.0 'The moment of inertia due to the reinforcement diamater (roomdimension)
            I_reinf_bottom = 0.0
            I_reinf_top = 0.0

            I_reinf_bottom = nBottomReinforcementBars * BottomReinforcement.BarArea * (d - Getytp_top()) ^ 2
            I_reinf_top = nTopReinforcementBars * TopReinforcement.BarArea * (ConcreteSection.Height - d - Getytp_top()) ^ 2

            SRet = I1 + I2 + GetalfaEffective() * (I3 + I_reinf_bottom + I_reinf_top) 'The reinforcement part should not be adjusted with space factor
        ElseIf stype = ConcreteSection.TypeArray(5) Then 'platta
            Dim I1 As Double, I2 As Double, I3 As Double, I_reinf_bottom As Double, I_reinf_top As Double
            ' The slab works with a strip of unit width.
            I1 = ConcreteSection.Height ^ 3 * 1 / 12 'The moment of inertia of the concrete
            I2 = ConcreteSection.Height * 1 * (ConcreteSection.Height / 2 - Getytp_top()) ^ 2  'The moment of inertia added due to the reinforcement
            I3 = 0.0 'The moment of inertia due to the reinforcement diamater (roomdimension)
            I_reinf_bottom = 0.0
            I_reinf_top = 0.0

            I_reinf_bottom = nBottomReinforcementBars * BottomReinforcement.BarArea * (d - Getytp_top()) ^ 2
            I_reinf_top = nTopReinforcementBars * TopReinforcement.BarArea * (ConcreteSection.Height - d - Getytp_top()) ^ 2

            SRet = I1 + I2 + I3 + (I_reinf_bottom + I_reinf_top)
        Else
            Dim E As New Exception(" GetI_1() Section tye is undefined")
            Throw E
        End If
        Return SRet
    End Function 'before cracking
    ''' <summary>
    ''' Transformed cracked section using only the tension bars of the side with more bars. The
    ''' compression block and the steel balance as b*x^2/2 = alfa*As*(d - x).
    ''' </summary>
    Private Function GetI_2() As Double 'cracked
        Dim stype As String
        Dim A As Double, B As Double, C As Double, [AS] As Double, alfa As Double
        stype = ConcreteSection.SectionType
        If stype = ConcreteSection.TypeArray(0) Then 'rektangulär balk
            If nBottomReinforcementBars = 0 And nTopReinforcementBars = 0 Then
                Return 0.0
            End If
            If nBottomReinforcementBars >= nTopReinforcementBars Then
                [AS] = BottomReinforcementArea
                B = ConcreteSection.B
                alfa = GetalfaEffective()
            Else
                [AS] = TopReinforcementArea 'in this case the bottom reinforcement is not contributing
                B = ConcreteSection.B
                alfa = GetalfaEffective()
            End If
            ' The balance rearranged as x^2 + A*x + C = 0, and the positive root is taken.
            ' Example: alfa 15, As 0.001, b 0.3 and d 0.5 give A = 0.1, C = -0.05 and x = -0.05 +
            ' sqrt(0.0025 + 0.05) = 0.179.
            A = alfa * 2.0 * [AS] / B
            C = -alfa * 2.0 * [AS] * d / B
            ' The neutral line is stored in the field x, which CalculateCracks reads afterwards.
            x = -A / 2 + Math.Sqrt((A / 2) ^ 2 - C)
            ' This is b*x^3/3 + alfa*As*(d - x)^2 with the balance used for b*x^2, which shortens
            ' it to alfa*As*(d - x)*(d - x/3). For the example, 0.015 * 0.321 * 0.440 = 0.00212.
            Return alfa * [AS] * (d - x) * (d - x / 3)
        ElseIf stype = ConcreteSection.TypeArray(5) Then 'platta
            If nBottomReinforcementBars >= nTopReinforcementBars Then
                [AS] = nBottomReinforcementBars * BottomReinforcement.BarArea
                x = BottomReinforcement.fyd * BottomReinforcementArea / ConcreteMaterial.fcd / ConcreteMaterial.alfa_compressionblock
                B = ConcreteSection.B
                A = GetalfaEffective() * 2.0 * [AS] / B
                C = -GetalfaEffective() * 2.0 * [AS] * d / B
                alfa = GetalfaEffective()
                x = -A / 2 + Math.Sqrt((A / 2) ^ 2 - C)
                Return alfa * [AS] * (d - x) * (d - x / 3)
            Else
                [AS] = nTopReinforcementBars * TopReinforcement.BarArea
                alfa = GetalfaEffective()
                B = ConcreteSection.B
                A = GetalfaEffective() * 2.0 * [AS] / B
                C = -GetalfaEffective() * 2.0 * [AS] * d / B
                x = -A / 2 + Math.Sqrt((A / 2) ^ 2 - C)
                Return alfa * [AS] * (d - x) * (d - x / 3)
            End If
        Else
            Dim E As New Exception("GetI_2 Undefined section")
            Throw E
        End If

    End Function 'cracked
    Private Function GetW(ByVal edge As Integer) As Double
        If edge = 1 Then
            Return m_I1 / Getytp_top()
        ElseIf edge = 0 Then
            Return m_I1 / (ConcreteSection.Height - Getytp_top())
        Else
            Dim E As New Exception("GetW() Undefined edge, must be 0 or 1")
            Throw E
        End If
    End Function
#Region "GetEffectiveFactors "
    ''' <summary>
    ''' The creep value is scaled by the ratio of the quasi-permanent moment to the design moment on
    ''' the dominant side. Example: creep value 2.0, maxMomentKP 60 and maxMoment 100 give 1.2. The
    ''' 0.001 thresholds avoid dividing by a near-zero moment, and the result never exceeds the
    ''' creep value.
    ''' </summary>
    Function GetfiEffective() As Double
        Dim fie As Double
        If Math.Abs(maxMoment) > Math.Abs(minMoment) And maxMoment > 0.001 And maxMomentKP > 0.001 Then
            fie = ConcreteMaterial.creepValue * maxMomentKP / maxMoment
        ElseIf Math.Abs(maxMoment) < Math.Abs(minMoment) And minMoment < -0.001 And minMomentKP < -0.001 Then
            fie = ConcreteMaterial.creepValue * minMomentKP / minMoment
        Else
            fie = ConcreteMaterial.creepValue
        End If
        Return Math.Min(fie, ConcreteMaterial.creepValue)
    End Function
    Function GetalfaEffective() As Double
        Dim alfae As Double
        ' Example: Es 200 GPa, Ecm 33 GPa and fi 1.2 give 200/33 * 2.2 = 13.3.
        alfae = BottomReinforcement.GetE / ConcreteMaterial.Ecm * (1 + GetfiEffective()) ' Basis on the amount of deformation due to shrinkage in the reinforcement has to be equal to the deformation of the concrete  
        Return alfae
    End Function
#End Region
    ''' <summary>
    ''' Centroid of the transformed section: the first moments of the concrete and of the
    ''' alfa-weighted bars divided by the transformed area.
    ''' </summary>
    Function Getytp_top() As Double
        Dim stype As String, S0 As Double, S1 As Double, S2 As Double, Anom As Double, SRet As Double
        stype = ConcreteSection.SectionType
        If stype = ConcreteSection.TypeArray(0) Then 'rektangulär balk
            S0 = ConcreteSection.Height * ConcreteSection.B * ConcreteSection.Height / 2 'The moment of area of the concrete with respect to the bottom
            S1 = GetalfaEffective() * nBottomReinforcementBars * BottomReinforcement.BarArea * d  'The moment of area of the bottom reinforcement
            S2 = GetalfaEffective() * nTopReinforcementBars * TopReinforcement.BarArea * (ConcreteSection.Height - d)  'The moment of area of the top reinforcement
            Anom = ConcreteSection.Height * ConcreteSection.B 'The area of the concrete
            Anom += GetalfaEffective() * nBottomReinforcementBars * BottomReinforcement.BarArea
            Anom += GetalfaEffective() * nTopReinforcementBars * TopReinforcement.BarArea
            SRet = (S0 + S1 + S2) / Anom
        ElseIf stype = ConcreteSection.TypeArray(5) Then 'platta
            S0 = ConcreteSection.Height * ConcreteSection.B * ConcreteSection.Height / 2 'The moment of area of the concrete with respect to the bottom
            S1 = GetalfaEffective() * nBottomReinforcementBars * BottomReinforcement.BarArea * d  'The moment of area of the bottom reinforcement
            S2 = GetalfaEffective() * nTopReinforcementBars * TopReinforcement.BarArea * (ConcreteSection.Height - d)  'The moment of area of the top reinforcement
            Anom = ConcreteSection.Height * ConcreteSection.B 'The area of the concrete
            Anom += GetalfaEffective() * nBottomReinforcementBars * BottomReinforcement.BarArea
            Anom += GetalfaEffective() * nTopReinforcementBars * TopReinforcement.BarArea
            SRet = (S0 + S1 + S2) / Anom
        Else
            Dim E As New Exception("Getytp_top() Undefined section type")
            Throw E
        End If
        Return SRet
    End Function
    Public Overrides Function GetMaterial() As String
        Return GetConcreteMaterial().MaterialType
    End Function

    Public Function getBarSpacingTop() As Double
        ' For a slab, TopReinforcementArea is an area per unit width, so bar area divided by it
        ' gives the spacing: 1.131e-4 / 5.65e-4 = 0.2. A section type not handled here shows a
        ' message and the function returns its default 0.
        If ConcreteSection.SectionType = "Platta" Then
            Return TopReinforcement.BarArea / TopReinforcementArea
        ElseIf ConcreteSection.SectionType = "Rektangulär balk" Then
            ' nLayers_top is written both by GetReinforcementTop and by
            ' CalculateMomentReinforcement, so the spacing depends on which of them ran last.
            If nLayers_top = 1 Then
                Return (GetConcreteSection().B - 2 * c2side - TopReinforcement.Diameter) / (nTopReinforcementBars - 1)
            Else
                Return (GetConcreteSection().B - 2 * c2side - TopReinforcement.Diameter) / (maxBarsPerLayer_top - 1)
            End If
        Else
            MsgBox("Sektionstypen är inte implementerad")
        End If
    End Function

    Public Function getBarSpacingBottom() As Double
        If ConcreteSection.SectionType = "Platta" Then
            Return BottomReinforcement.BarArea / BottomReinforcementArea
        ElseIf ConcreteSection.SectionType = "Rektangulär balk" Then
            If nLayers_bottom = 1 Then
                Return (GetConcreteSection().B - 2 * c2side - BottomReinforcement.Diameter) / (nBottomReinforcementBars - 1)
            Else
                Return (GetConcreteSection().B - 2 * c2side - BottomReinforcement.Diameter) / (maxBarsPerLayer_bottom - 1)
            End If
        Else
            MsgBox("Sektionstypen är inte implementerad")
        End If
    End Function

    Public Overrides Function GetReinforcementTop() As String
        Dim i As Integer
        Dim SRet As String = ""
        If nTopReinforcementBars = 0 Then
            Return SRet
        End If
        If ConcreteSection.SectionType = "Platta" Then
            ' The slab format is the diameter in mm, then "s", then the spacing in mm, for example
            ' "Ø12s200".
            SRet = "Ø"
            SRet = SRet & (TopReinforcement.Diameter * 1000).ToString
            SRet = SRet & "s"
            SRet = SRet & Math.Round((TopReinforcement.BarArea / TopReinforcementArea) * 1000, 0).ToString
        Else
            ' Adding 0.5 - 0.009 before CInt rounds the layer count up unless the fraction is
            ' 0.009 or less. Example: 7 bars with 4 per layer give 1.75 + 0.491 = 2.241, so 2
            ' layers written as "4 + 3". This call also overwrites nLayers_top.
            nLayers_top = CInt(nTopReinforcementBars / maxBarsPerLayer_top + 0.5 - 0.009)
            If nLayers_top = 1 Then
                SRet = "  (" & nTopReinforcementBars.ToString
            Else
                SRet = SRet & "  ("
                For i = 0 To nLayers_top - 2
                    SRet = SRet & maxBarsPerLayer_top.ToString
                    SRet = SRet & " + "
                Next
                SRet = SRet & (nTopReinforcementBars - (nLayers_top - 1) * maxBarsPerLayer_top).ToString
            End If
            SRet = SRet & "Ø"
            SRet = SRet & (TopReinforcement.Diameter * 1000).ToString
            SRet = SRet & ")"
        End If
        If minReinforcementTopDecisive Then SRet = SRet & "minarm"
        Return SRet
    End Function
    Public Overrides Function GetReinforcementBottom() As String
        Dim i As Integer
        Dim SRet As String = ""
        If nBottomReinforcementBars = 0 Then
            Return SRet
        End If
        If ConcreteSection.SectionType = "Platta" Then

            SRet = "Ø"
            SRet = SRet & (BottomReinforcement.Diameter * 1000).ToString
            SRet = SRet & "s"
            SRet = SRet & Math.Round((BottomReinforcement.BarArea / BottomReinforcementArea) * 1000, 0).ToString
        Else
            ' Same layer rule as the top: 5 bars with 4 per layer give 1.25 + 0.491, which rounds
            ' to 2 layers written "4 + 1".
            nLayers_bottom = CInt(nBottomReinforcementBars / maxBarsPerLayer_bottom + 0.5 - 0.009)
            If nLayers_bottom = 1 Then
                SRet = "  (" & nBottomReinforcementBars.ToString
            Else
                SRet = SRet & "  ("
                For i = 0 To nLayers_bottom - 2
                    SRet = SRet & maxBarsPerLayer_bottom.ToString
                    SRet = SRet & " + "
                Next
                SRet = SRet & (nBottomReinforcementBars - (nLayers_bottom - 1) * maxBarsPerLayer_bottom).ToString
            End If
            SRet = SRet & "Ø"
            SRet = SRet & (BottomReinforcement.Diameter * 1000).ToString
            SRet = SRet & ")"
        End If
        If minReinforcementBottomDecisive Then SRet = SRet & "min.arm"
        Return SRet
    End Function

    Public Function GetConcreteMaterial() As SBCConcreteMaterial
        Return ConcreteMaterial
    End Function
    Public Function GetTopReinforcementMaterial() As SBCReinforcementMaterial
        Return TopReinforcement
    End Function
    Public Function GetBottomReinforcementMaterial() As SBCReinforcementMaterial
        Return BottomReinforcement
    End Function
    Public Function GetStirrupReinforcementMaterial() As SBCReinforcementMaterial
        Return StirrupReinforcement
    End Function
    Public Overrides Function GetSection() As SBCSection
        Return ConcreteSection
    End Function
    Public Function GetConcreteSection() As SBCConcreteSection
        Return ConcreteSection
    End Function
    Sub SetConcreteMaterial(ByVal sg As String)
        ConcreteMaterial.setGrade(sg)
    End Sub
    Sub SetConcreteMaterial(ByRef sg As SBCConcreteMaterial)
        ConcreteMaterial = sg
    End Sub
    Sub SetTopReinforcementMaterial(ByRef sg As SBCReinforcementMaterial)
        TopReinforcement = sg
    End Sub
    Sub SetBottomReinforcementMaterial(ByRef sg As SBCReinforcementMaterial)
        BottomReinforcement = sg
    End Sub
    Sub SetStirrupReinforcementMaterial(ByRef sg As SBCReinforcementMaterial)
        StirrupReinforcement = sg
    End Sub
    Sub SetConcreteSection(ByRef s As SBCConcreteSection)
        ConcreteSection = s
    End Sub
    Public Overrides Function GetConcreteElement() As SBCConcreteElement
        Return Me
    End Function

    Public Overrides Sub SetMaterial(ByRef cg As SBCMaterial)
        ' The type test is exact, so a class derived from SBCConcreteMaterial is rejected with
        ' ArgumentException too.
        If cg.GetType IsNot GetType(SBCConcreteMaterial) Then
            Dim ex As New ArgumentException()
            Throw ex
        Else
            SetConcreteMaterial(DirectCast(cg, SBCConcreteMaterial))
        End If
    End Sub
    Public Overrides Sub SetMaterial(ByRef el As SBCConcreteElement)
        SetConcreteMaterial(el.GetConcreteMaterial())
        SetBottomReinforcementMaterial(el.GetBottomReinforcementMaterial)
        SetTopReinforcementMaterial(el.GetTopReinforcementMaterial)
        SetStirrupReinforcementMaterial(el.GetStirrupReinforcementMaterial)
    End Sub
    Public Overrides Sub SetSection(ByRef cs As SBCSection)

        ' The type test is exact, so a class derived from SBCConcreteSection is rejected too.
        If cs.GetType IsNot GetType(SBCConcreteSection) Then
            Dim ex As New ArgumentException()
            Throw ex
        Else
            SetConcreteSection(DirectCast(cs, SBCConcreteSection))
        End If
    End Sub

   
    Public Overrides Sub StartCalculationProcess()
        CalculateMomentReinforcement()
    End Sub

    Public Overrides Sub StartSectionChangeProcess()

    End Sub
    Public Overrides Function IncreaseSection() As Integer

    End Function
    Public Overrides Function DecreaseSection() As Integer

    End Function
   
    ''' <summary>
    ''' Calculate crack width. This is an implementation of Handboken Betongkonstruktioner Chapters 6.3.2 and 6.3.3
    ''' </summary>
    ''' <remarks>
    ''' There is still room for some improvements for this method. For example we used I_2, where the shear part has not been taken into account.
    ''' </remarks>
    Public Overrides Sub CalculateCracks()

        'if maxmoment<>0 and minmoment<>0 the moment capacities are different for top and bottom.

        If Not isCracked Then
            ' Srm = -1 marks that no crack spacing was worked out. It is set here for an uncracked
            ' section and again when both pairs of moments are negligible.
            wk = 0
            Srm = -1
            Return
        End If
        ' k1 is 0.8 and becomes 1.6 for the reinforcement type "Ss 260S". k2, k3 and k4 are the
        ' coefficients of the spacing formula below.
        Dim k1top As Double = 0.8
        Dim k1bottom As Double = 0.8
        Dim k1 As Double = k1top  'Default value
        If BottomReinforcement.GetMaterialType = "Ss 260S" Then k1bottom = 1.6
        If TopReinforcement.GetMaterialType = "Ss 260S" Then k1top = 1.6
        Dim k2 As Double = 0.5      'Default value
        Dim k3 As Double = 3.4
        Dim k4 As Double = 0.425
        Dim c2, d_bars, [AS], barArea, l_barspacing As Double
        Dim nbars As Integer

        ' Called first for its side effect: it sets the field x, which heff and Srm use below.
        Dim I2_cracked As Double = GetI_2() 'Neutral line calculation with factor 2 before e
        If Math.Abs(maxMoment) > Math.Abs(minMoment) Then 'bottom reinforcement dominant
            k1 = k1bottom
            c2 = c2bottom
            d_bars = BottomReinforcement.Diameter
            [AS] = BottomReinforcementArea
            nbars = nBottomReinforcementBars
            barArea = BottomReinforcement.BarArea
            l_barspacing = getBarSpacingBottom()
            If GetConcreteSection().SectionType = "Rektangulär balk" Then
                [AS] = nbars * barArea
            ElseIf GetConcreteSection().GetSectionType() = "Platta" Then
                [AS] = barArea / l_barspacing
            End If
        Else
            k1 = k1top
            c2 = c2top
            d_bars = TopReinforcement.Diameter
            [AS] = TopReinforcementArea
            nbars = nTopReinforcementBars
            barArea = TopReinforcement.BarArea
            l_barspacing = getBarSpacingTop()
            If GetConcreteSection().SectionType = "Rektangulär balk" Then
                [AS] = nbars * barArea
            ElseIf GetConcreteSection().GetSectionType() = "Platta" Then
                [AS] = barArea / l_barspacing
            End If
        End If
        Dim heff, Acteff, roeteff, heff1 As Double
        ' heff = min(2.5*(h - d), (h - x)/3, h/2). Example: h 0.5, d 0.45 and x 0.15 give
        ' min(0.125, 0.117, 0.25) = 0.117.
        heff1 = 2.5 * (GetConcreteSection().Height - d)
        heff = (GetConcreteSection().Height - x) / 3 'In Realcodes they also use Min(Hcc-d;5*(Hcc-x)/3;Hcc/2). (Hcc-d) does not seem to Be correct. The correct value would be Hcc-(d+Fi/2).
        Dim h2_ As Double = GetConcreteSection().Height / 2
        heff = Math.Min(heff1, heff)
        heff = Math.Min(heff, h2_)
        Acteff = heff * GetConcreteSection().B ' Chapter 6.3.3.2 Ekvation 4.
        roeteff = [AS] / Acteff

        ' When the bars stand further apart than five times the cover plus half a diameter, the
        ' spacing is taken from the height of the tension zone instead.
        If l_barspacing > 5 * (c2 + d_bars / 2) Then
            Srm = 1.3 * (GetConcreteSection().Height - x)
        ElseIf roeteff = 0.0 Then
            Srm = 0.0
        Else
            ' Example: c2 0.035, bar 0.016, roeteff 0.02 and k1 0.8 give 3.4*0.035 +
            ' 0.8*0.5*0.425*0.016/0.02 = 0.119 + 0.136 = 0.255.
            Srm = k3 * c2 + k1 * k2 * k4 * d_bars / roeteff
        End If

        'Neutral line calculation with factor 1 before e
        Dim E As Double, M As Double
        ' Quasi-permanent moments are used first, with the design moments as the fallback when
        ' they are negligible. The top side moment is negated so that M is positive for either
        ' side.
        If Math.Abs(maxMomentKP) > Math.Abs(minMomentKP) Then
            E = BottomReinforcement.GetE()
            M = maxMomentKP
        Else
            E = TopReinforcement.GetE()
            M = -minMomentKP
        End If
        If Math.Abs(M) < 0.000001 Then
            If Math.Abs(maxMoment) > Math.Abs(minMoment) Then
                E = BottomReinforcement.GetE()
                M = maxMoment
            Else
                E = TopReinforcement.GetE()
                M = -minMoment
            End If
        End If
        If Math.Abs(M) < 0.000001 Then
            wk = 0
            Srm = -1
            Return
        End If
        alpha_eff = E / ConcreteMaterial.GetEcm * (1 + GetfiEffective)
        Dim alfae_ As Double = E / ConcreteMaterial.GetEcm
        Dim Steg1, Steg2, Steg3 As Double
        ' Steel stress from the cracked section: alfa_eff*M*(d - x)/I2.
        Steg1 = alpha_eff * M / GetI_2() * (d - x)
        Steg2 = 0.4
        ' Mean strain difference (stress - 0.4*fctm*(1 + alfae*roeteff))/E, never less than
        ' 0.6*stress/E.
        Steg3 = (Steg1 - Steg2 * GetConcreteMaterial().fctm * (1 + alfae_ * roeteff)) / E
        Steg3 = Math.Max(Steg3, 0.6 * Steg1 / E)
        wk = Srm * Steg3 'Note that Srm includes 1.3 or k1*k2*k4*d_bars/roeteff
    End Sub
    Public Overrides Sub CalculateMomentReinforcement()
        ' Covers must be worked out first, because the effective depths, layer spacings and
        ' maxBeamsPerLayer used below all come from them.
        CalculateConcreteCovers()
        Dim b As Double, Ac As Double, fctm As Double, fcd As Double, fyk As Double, fyd As Double = 0.0
        b = GetConcreteSection().B
        Ac = GetConcreteSection().getArea()
        fctm = GetConcreteMaterial().fctm
        fcd = GetConcreteMaterial().fcd
        fyk = TopReinforcement.fyk
        fyd = TopReinforcement.fyd

        Dim As_min As Double, As_max As Double
        Dim REKAS_top As Integer 'värdet som slutför räkningarna
        Dim REKAS_bottom As Integer 'värdet som slutför räkningarna
        Dim n_minLayer_top As Integer, n_minLayer_bottom As Integer
        Dim ARM_WIDTH As Boolean 'sant om vi inte kan fortsätta mer
        Dim as_cc As Double 'minsta centrumavstånd
        REKAS_bottom = 0
        REKAS_top = 0
        ARM_WIDTH = False
        OutOfBoundsForReinforcement = False
        as_cc = 0.01
        ' The counts and areas are cleared so each side starts from zero. This zero also makes the
        ' first pass of each loop differ from REKAS, so a loop never stops on its first pass.
        nTopReinforcementBars = 0
        nBottomReinforcementBars = 0
        TopReinforcementArea = 0.0
        BottomReinforcementArea = 0.0
        ' A user minimum area forces top reinforcement even when there is no negative moment.
        If (minMoment < 0.0 Or _
        userDefinedMinReinforcementArea_top > 0) Then

            'Övre armering
            'Vi beräknar först den erfodeliga mängden armering
            Dim j As Integer, ytter_i As Double
            Dim teta As Double, asL As Double
            nLayers_top = 1 'Minst ett lager
            fyk = TopReinforcement.fyk
            fyd = TopReinforcement.fyd
            'Take into consideration that the tensile reinforcement is placed in the bottom layer

            If GetConcreteSection.Height - c2top - TopReinforcement.Diameter / 2 < as_cc Then
                MsgBox("Reached the limit for reinforcement. Increase height")
                OutOfBoundsForReinforcement = True
                Return
            End If
            d_ök = GetConcreteSection.Height - c2top - (TopReinforcement.Diameter / 2)
            ' Minimum area is max(0.0013*b*d, 0.26*fctm/fyk*b*d). Example: b 0.3, d 0.45, fctm 2.9
            ' MPa and fyk 500 MPa give 0.26*2.9/500 = 0.00151 > 0.0013, so the area is
            ' 0.00151*0.135 = 2.04e-4.
            as_min = Math.Max(0.0013 * b * d_ök, _
                              0.26 * fctm / fyk * b * d_ök)
            as_max = 0.04 * Ac

            as_min = Math.Max(as_min, userDefinedMinReinforcementArea_top)
            If ConcreteMaterial.CalculateMinReinforcementForCrackWidthLimitation Then
                as_min = Math.Max(as_min, CalculateMinCrackReinforcement())
            End If

            ' Limit value of omega where the steel just yields as the concrete reaches its
            ' ultimate strain. Example: alfa 0.8, fyk/E = 500/200000 = 0.0025 and epsilon_cu3
            ' 0.0035 give 0.8/(1 + 0.714) = 0.467.
            ytter_i = ConcreteMaterial.alfa_compressionblock / (1 + fyk / (TopReinforcement.GetE()) / ConcreteMaterial.epsilon_cu3)

            Dim ytter_imin As Double
            Dim toggleLimitHeightOfTheCompressionZone As Boolean = False  'Not clear yet when to use this. !!!
            ' "   According to EC2 3.1.7(3) the implementation of the maximum depth of the compression zone is recommended as:
            '	•	x/d ≤ 0.45 for concrete classes ≤ C50/60;
            '	•	x/d ≤ 0.35 for concrete classes ≥C55/67."
            If toggleLimitHeightOfTheCompressionZone Then
                If ConcreteMaterial.MaterialType = "C12/15" _
                Or ConcreteMaterial.MaterialType = "C16/20" _
                Or ConcreteMaterial.MaterialType = "C20/25" _
                Or ConcreteMaterial.MaterialType = "C25/30" _
                Or ConcreteMaterial.MaterialType = "C30/37" _
                Or ConcreteMaterial.MaterialType = "C35/45" _
                Then
                    ytter_imin = 2 * ConcreteMaterial.beta_compressionblock * 0.45
                Else
                    ytter_imin = 2 * ConcreteMaterial.beta_compressionblock * 0.35
                End If
                ytter_i = Math.Min(ytter_i, ytter_imin)
            End If

            ' The area is recalculated with the effective depth of the latest bar arrangement
            ' until the bar count stops changing. Zero bars end the loop at once.
            While Not ARM_WIDTH
                teta = ytter_i * (1 - ytter_i / 2)
                'Beräkna byglarm erfolerlig i den övre hörn med nya värden As=teta*fyd*B*d
                Dim mue As Double = Math.Abs(minMoment) / fcd / b / d_ök / d_ök
                ' Example: mue 0.2 gives ome = 1 - sqrt(0.6) = 0.225. For mue above 0.5 the root
                ' of a negative number is NaN, the comparison below is then False and the
                ' compression-reinforcement branch is taken.
                Dim ome As Double = 1 - Math.Sqrt(1 - 2 * mue)
                If ome <= ytter_i Then 'Vi behöver bara byglarmering
                    TopReinforcementArea = ome * b * d_ök * fcd / fyd  'Approximativ
                    If as_min > TopReinforcementArea Then
                        minReinforcementTopDecisive = True 'Minimum reinforcement is decisive
                    Else
                        minReinforcementTopDecisive = False 'Momentstorlek is decisive
                    End If
                    TopReinforcementArea = Math.Max(as_min, TopReinforcementArea)
                    'Avsluta
                    'TEST IF STRESSES ARE CORRECT
                    Dim alfa_block As Double = ConcreteMaterial.alfa_compressionblock

                    Dim as_prov As Double = Int(TopReinforcementArea / TopReinforcement.BarArea + 1 - 0.009) * TopReinforcement.BarArea

                    ' This local x shadows the field x, so the neutral line stored by GetI_2 is
                    ' left as it is.
                    Dim x As Double = fyd * as_prov / fcd / b / alfa_block
                    x = fyd * TopReinforcementArea / fcd / b / alfa_block 'Only to allow GrasshOppa to read the correct value
                    ' Only the grade strings listed get the 0.45 limit on x/d; every other string
                    ' gets 0.35. Exceeding the limit scales ytter_i down: x 0.25 and d 0.45 give
                    ' 0.2025/0.25 = 0.81.
                    If ConcreteMaterial.MaterialType = "C12/15" _
                    Or ConcreteMaterial.MaterialType = "C16/20" _
                    Or ConcreteMaterial.MaterialType = "C20/25" _
                    Or ConcreteMaterial.MaterialType = "C25/30" _
                    Or ConcreteMaterial.MaterialType = "C30/37" _
                    Or ConcreteMaterial.MaterialType = "C35/45" Then
                        If x > 0.45 * d_ök Then
                            ytter_i = ytter_i * 0.45 * d_ök / x
                        End If
                    Else
                        If x > 0.35 * d_ök Then
                            ytter_i = ytter_i * 0.35 * d_ök / x
                        End If
                    End If

                Else
                    'Vi har fetål tryckarmering
                    TopReinforcementArea = ytter_i * b * d_ök * fcd / fyd  'Approximativ

                    ' Concrete alone carries Mc at the limit omega. The rest, M_st, is carried by
                    ' a steel couple between the two bar layers with lever arm d - ds.
                    Dim Mc As Double = teta * fcd * b * d_ök * d_ök
                    Dim M_st As Double = Math.Abs(minMoment) - Mc
                    Dim ds As Double = c2bottom + BottomReinforcement.Diameter / 2
                    If d_ök - ds < 0.01 Then
                        MsgBox("Unable to continue. Increase height")
                        OutOfBoundsForReinforcement = True
                        Return
                    End If
                    asL = M_st / (d_ök - ds) / fyd
                    ' This bar count for the opposite side is applied only after both loops, so
                    ' neither loop's convergence test sees it.
                    n_minLayer_bottom = CInt(asL / BottomReinforcement.BarArea + 0.5 - 0.009)
                    TopReinforcementArea = TopReinforcementArea + asL

                    If as_min > TopReinforcementArea Then
                        minReinforcementTopDecisive = True 'Minimum reinforcement is decisive
                    Else
                        minReinforcementTopDecisive = False 'Momentstorlek is decisive
                    End If
                    BottomReinforcementArea = Math.Max(as_min, BottomReinforcementArea)
                    TopReinforcementArea = Math.Max(as_min, TopReinforcementArea)
                End If

                REKAS_top = nTopReinforcementBars
                ' Adding 0.5 - 0.009 before CInt rounds up unless the fraction is 0.009 or less:
                ' 3.2 bars become 4, while 3.005 bars stay 3.
                nTopReinforcementBars = CInt((TopReinforcementArea / TopReinforcement.BarArea) + 0.5 - 0.009)
                If nTopReinforcementBars = 0 Then
                    Exit While
                End If
                If nTopReinforcementBars = REKAS_top Then
                    ARM_WIDTH = True
                Else
                    nLayers_top = CInt(nTopReinforcementBars / maxBarsPerLayer_top + 0.5)
                    Dim means_of_all_sums As Double = 0 'summan av ytterkant av alla rader
                    ' Full layers sit at c2 + diameter/2 + j*cc and the last layer holds the rest,
                    ' so d is the height less the mean bar distance. Example: 6 bars, 4 per layer,
                    ' c2 0.045, diameter 0.02 and cc 0.04 give (4*0.055 + 2*0.095)/6 = 0.068.
                    For j = 0 To nLayers_top - 2
                        means_of_all_sums = means_of_all_sums + maxBarsPerLayer_top * (c2top + TopReinforcement.Diameter / 2 + j * ccLayers_top)
                    Next
                    Dim last_layer As Integer = nTopReinforcementBars - (nLayers_top - 1) * maxBarsPerLayer_top
                    Dim position_of_last_layer As Double = c2top + TopReinforcement.Diameter / 2 + (nLayers_top - 1) * ccLayers_top
                    means_of_all_sums = means_of_all_sums + last_layer * position_of_last_layer

                    ' Every early return leaves OutOfBoundsForReinforcement True and skips
                    ' Calculate_I, so the stiffness stays from the previous calculation. A return
                    ' on the top side also skips the bottom side.
                    If nTopReinforcementBars > 0 And ConcreteSection.Height - means_of_all_sums / nTopReinforcementBars < as_cc Then
                        MsgBox("Reached the limit for reinforcement. Increase height")
                        OutOfBoundsForReinforcement = True
                        Return
                    End If


                    'Om As>AS,max
                    If nTopReinforcementBars * TopReinforcement.BarArea > as_max Then
                        MsgBox("As > As,max. Increase height")
                        OutOfBoundsForReinforcement = True
                        Return
                    End If
                    d_ök = ConcreteSection.Height - means_of_all_sums / nTopReinforcementBars
                End If
            End While


        Else
            'Det finns ingen tryckmoment. Vi har implementerat detta som en speciell metod
            TopReinforcementArea = 0.0
            nTopReinforcementBars = 0
            d_ök = GetConcreteSection.Height - c2top - TopReinforcement.Diameter / 2
        End If

        ''''''''''''''''''NEDRE RAD'''''''''''''''''')
        ARM_WIDTH = False
        If (maxMoment > 0 Or userDefinedMinReinforcementArea_bottom > 0) Then
            'Nedre armering
            'Vi beräknar först den erfodeliga mängden armering
            Dim j As Integer, ytter_i As Double
            Dim teta As Double, asL As Double
            nLayers_bottom = 1 'Minst ett lager
            fyk = BottomReinforcement.fyk
            fyd = BottomReinforcement.fyd
            'Take into consideration that the tensile reinforcement is placed in the bottom layer
            If GetConcreteSection.Height - c2bottom - BottomReinforcement.Diameter / 2 < as_cc Then
                MsgBox("Reached the limit for reinforcement. Increase height")
                OutOfBoundsForReinforcement = True
                Return
            End If
            d_uk = GetConcreteSection.Height - c2bottom - BottomReinforcement.Diameter / 2
            as_min = Math.Max(0.0013 * b * d_uk, _
                    0.26 * fctm / fyk * b * d_uk)
            as_max = 0.04 * Ac

            as_min = Math.Max(as_min, userDefinedMinReinforcementArea_bottom)
            If ConcreteMaterial.CalculateMinReinforcementForCrackWidthLimitation Then
                as_min = Math.Max(as_min, CalculateMinCrackReinforcement())
            End If

            ytter_i = ConcreteMaterial.alfa_compressionblock / (1 + fyk / (BottomReinforcement.GetE()) / ConcreteMaterial.epsilon_cu3)

            Dim toggleLimitHeightOfTheCompressionZone As Boolean = False 'Not sure, when to apply this.
            Dim ytter_imin As Double
            '"   According to EC2 3.1.7(3) the implementation of the maximum depth of the compression zone is recommended as:
            If toggleLimitHeightOfTheCompressionZone Then
                If ConcreteMaterial.MaterialType = "C12/15" _
                Or ConcreteMaterial.MaterialType = "C16/20" _
                Or ConcreteMaterial.MaterialType = "C20/25" _
                Or ConcreteMaterial.MaterialType = "C25/30" _
                Or ConcreteMaterial.MaterialType = "C30/37" _
                Or ConcreteMaterial.MaterialType = "C35/45" _
                Then
                    ytter_imin = 2 * ConcreteMaterial.beta_compressionblock * 0.45
                Else
                    ytter_imin = 2 * ConcreteMaterial.beta_compressionblock * 0.35
                End If
                ytter_i = Math.Min(ytter_i, ytter_imin)
            End If

            While Not ARM_WIDTH
                teta = ytter_i * (1 - ytter_i / 2)
                'Beräkna byglarm erfolerlig i den övre hörn med nya värden As=teta*fyd*B*d
                Dim mue As Double = Math.Abs(maxMoment) / fcd / b / d_uk / d_uk
                Dim ome As Double = 1 - Math.Sqrt(1 - 2 * mue)
                If ome <= ytter_i Then 'Vi behöver bara byglarmering
                    BottomReinforcementArea = ome * b * d_uk * fcd / fyd  'Approximativ
                    If as_min > BottomReinforcementArea Then
                        minReinforcementBottomDecisive = True 'Minimum reinforcement is decisive
                    Else
                        minReinforcementBottomDecisive = False 'Momentstorlek is decisive
                    End If
                    BottomReinforcementArea = Math.Max(as_min, BottomReinforcementArea)
                    BottomReinforcementArea = Math.Max(as_min, BottomReinforcementArea)
                    'Avsluta
                    'TEST IF STRESSES ARE CORRECT
                    Dim alfa_block As Double = ConcreteMaterial.alfa_compressionblock

                    Dim as_prov As Double = Int(BottomReinforcementArea / BottomReinforcement.BarArea + 1 - 0.009) * BottomReinforcement.BarArea

                    Dim x As Double = fyd * as_prov / fcd / b / alfa_block
                    If ConcreteMaterial.MaterialType = "C12/15" _
                    Or ConcreteMaterial.MaterialType = "C16/20" _
                    Or ConcreteMaterial.MaterialType = "C20/25" _
                    Or ConcreteMaterial.MaterialType = "C25/30" _
                    Or ConcreteMaterial.MaterialType = "C30/37" _
                    Or ConcreteMaterial.MaterialType = "C35/45" _
                        Then
                        If x > 0.45 * d_uk Then ytter_i = ytter_i * 0.45 * d_uk / x
                    Else
                        If x > 0.35 * d_uk Then ytter_i = ytter_i * 0.35 * d_uk / x
                    End If
                Else
                    'Vi har fetål tryckarmering
                    BottomReinforcementArea = ytter_i * b * d_uk * fcd / fyd  'Approximativ

                    Dim Mc As Double = teta * fcd * b * d_uk * d_uk
                    Dim M_st As Double = Math.Abs(maxMoment) - Mc
                    Dim ds As Double = c2top + TopReinforcement.Diameter / 2
                    If d_uk - ds < 0.01 Then
                        MsgBox("Unable to continue. Increase height")
                        OutOfBoundsForReinforcement = True
                        Return
                    End If
                    asL = M_st / (d_uk - ds) / fyd
                    n_minLayer_top = CInt(asL / TopReinforcement.BarArea + 0.5 - 0.009)
                    BottomReinforcementArea = BottomReinforcementArea + asL

                    If as_min > BottomReinforcementArea Then
                        minReinforcementBottomDecisive = True 'Minimum reinforcement is decisive
                    Else
                        minReinforcementBottomDecisive = False 'Momentstorlek is decisive
                    End If
                    BottomReinforcementArea = Math.Max(as_min, BottomReinforcementArea)
                End If
                REKAS_bottom = nBottomReinforcementBars
                nBottomReinforcementBars = CInt((BottomReinforcementArea / BottomReinforcement.BarArea) + 0.5 - 0.009)
                If nBottomReinforcementBars = 0 Then
                    Exit While
                End If

                If nBottomReinforcementBars = REKAS_bottom Then
                    ARM_WIDTH = True
                Else
                    nLayers_bottom = CInt(nBottomReinforcementBars / maxBarsPerLayer_bottom + 0.5)
                    Dim means_of_all_sums As Double = 0 'summan av ytterkant av alla rader
                    For j = 0 To nLayers_bottom - 2
                        means_of_all_sums = means_of_all_sums + maxBarsPerLayer_bottom * (c2bottom + BottomReinforcement.Diameter / 2 + j * ccLayers_bottom)
                    Next
                    Dim last_layer As Integer = nBottomReinforcementBars - (nLayers_bottom - 1) * maxBarsPerLayer_bottom
                    Dim position_of_last_layer As Double = c2bottom + BottomReinforcement.Diameter / 2 + (nLayers_bottom - 1) * ccLayers_bottom
                    means_of_all_sums = means_of_all_sums + last_layer * position_of_last_layer

                    If nBottomReinforcementBars > 0 And ConcreteSection.Height - means_of_all_sums / nBottomReinforcementBars < as_cc Then
                        MsgBox("Reached the limit for reinforcement. Increase height")
                        OutOfBoundsForReinforcement = True
                        Return
                    End If

                    'Om As>AS,max
                    If nBottomReinforcementBars * BottomReinforcement.BarArea > as_max Then
                        MsgBox("As > As,max. Increase height")
                        OutOfBoundsForReinforcement = True
                        Return
                    End If
                    d_uk = ConcreteSection.Height - means_of_all_sums / nBottomReinforcementBars
                End If
            End While

        Else
            'Det finns ingen draghållfasthet. Vi har implementerat detta som en speciell
            BottomReinforcementArea = 0
            nBottomReinforcementBars = 0
            d_uk = GetConcreteSection.Height - c2bottom - BottomReinforcement.Diameter / 2
        End If
        nBottomReinforcementBars = Math.Max(nBottomReinforcementBars, n_minLayer_bottom)
        nTopReinforcementBars = Math.Max(nTopReinforcementBars, n_minLayer_top)


        ' A Double divided by a zero area gives +Infinity rather than an exception, and the setter
        ' accepts it because it is not negative.
        sSlabReinforcement_bottom = (BottomReinforcement.BarArea / BottomReinforcementArea)
        sSlabReinforcement_top = (TopReinforcement.BarArea / TopReinforcementArea)
        ' Stiffness and cracking are updated only when both sides finish without an early return.
        Calculate_I()
    End Sub

    Public Overrides Sub CalculateShearReinforcement()
        Dim b As Double, bmin As Double, sTheta As Double, sAlfa As Double
        Dim z As Double, ny As Double, k As Double, nyCalc As Double
        Dim VRDmax As Double, Vrds As Double
        bmin = ConcreteSection.Bmin
        b = ConcreteSection.B
        sTheta = ConcreteMaterial.teta_ShearCracks
        sAlfa = StirrupReinforcement.alfa_Stirrup
        ' These are functions of the crack angle theta and the stirrup angle alfa, both in radians
        ' as Math.Tan and Math.Sin require.
        z = (1 / Math.Tan(sTheta) + 1 / Math.Tan(sAlfa)) / (1 + 1 / (Math.Tan(sTheta) ^ 2))
        ny = (1 / Math.Tan(sTheta) + 1 / Math.Tan(sAlfa)) * Math.Sin(sAlfa)
        k = 1 + 1 / Math.Tan(sAlfa)

        ' fck is held in Pa, hence the division by 1e6 to get MPa. Example: fck 30 MPa gives
        ' 0.6*(1 - 0.12) = 0.528.
        nyCalc = 0.6 * (1 - ConcreteMaterial.fck / 250 / 1000000)
        VRDmax = z * nyCalc * ConcreteMaterial.fcd * bmin * 0.9 * d
        ' The larger of the two shear force magnitudes is checked against the compression strut
        ' capacity. When it is exceeded, no stirrup spacing is set.
        If Math.Max(Math.Abs(minShearForce), maxShearForce) > VRDmax Then
            MsgBox("Livtryckbrott! Öka tvärsnitt och/eller betongkval")
            OutOfBoundsForShearforce = True
            Return
        End If
        Vrds = 0.18 / ConcreteMaterial.gamma_c

        ' The factor k is given by the expression:
        ' k = 1 + sqrt(200 / d) ≤ 2,0 with d in mm.
        ' NOTE In members with a net tensile force the section through
        ' the centroid may be used provided that the tensile force is
        ' multiplied by av/z where av is the length of the critical shear
        ' crack which may be assumed as 1,0 times the distance from
        ' the section considered to the start of the support and z may
        ' be calculated according to A.3.
        Dim kfac As Double = 1 + Math.Sqrt(200 / (d * 1000))
        kfac = Math.Min(2, kfac)
        Dim A_long As Double = 0.0 'The variable A_long corresponds to the reinforcement of the opposit side. Known as "Längsarmering i draget tvärsnitt för att kontrollera förankringen" Hand Böjd Armering SBEF 1991 p. 97
        If maxMoment > Math.Abs(minMoment) Then
            A_long = nBottomReinforcementBars * BottomReinforcement.BarArea
        Else
            A_long = nTopReinforcementBars * TopReinforcement.BarArea
        End If
        Dim sigma_a As Double = 0.0 'The variable should only be used if NED is known
        ' Tension reinforcement ratio, capped at 0.02.
        Dim b_max As Double = Math.Min(0.02, A_long / b / d) 'b_max =<0.02
        Dim fck_N As Double = ConcreteMaterial.fck / 1000000 'From N to MN/m2
        Dim sigma_a_N As Double = sigma_a / 1000000

        Dim VrdcTemp1 As Double = (Vrds * kfac * (100 * b_max * fck_N) ^ (1 / 3) + 0.15 * sigma_a_N) * b * d
        Dim VrdcTemp2 As Double = (0.035 * kfac ^ (3 / 2) * fck_N ^ 0.5 + 0.15 * sigma_a_N) * b * d

        ' The terms are in MPa times m^2, that is MN, so the factor 1e6 gives N. The second term
        ' is the lower bound of the concrete capacity.
        Vrd_c = Math.Max(VrdcTemp1, VrdcTemp2) * 1000000

        ' Below the concrete capacity, a spacing of 0 means no stirrups are required by
        ' calculation.
        If reducedShearForce < Vrd_c Then
            sStirrups = 0.0
            Return
        End If

        ' Two stirrup legs are counted per stirrup.
        Dim AS_stirrup As Double = StirrupReinforcement.BarArea * 2.0
        Dim sTemp1 As Double = StirrupReinforcement.fyd * AS_stirrup * 0.9 * d * ny / reducedShearForce
        'Nedan är 2 stickor. 850/1.15=740 enligt Betongkonstruktoner p. 693
        Dim sTemp2max As Double = Math.Min(0.75 * d * k, AS_stirrup * StirrupReinforcement.fyk / 1000000 / b / 0.08 / Math.Sqrt(ConcreteMaterial.fck / 1000000))
        sStirrups = Math.Min(sTemp2max, sTemp1)

        'Check that the stirrup distance between two stirrups is less than LimitSca*d
        Dim LimitSca As Double = Math.Max(0.75 * d, 0.6)
        Dim lbar_ytterkantyttreärmering As Double = ConcreteSection.Bmin - 2 * c2side + StirrupReinforcement.Diameter
        If lbar_ytterkantyttreärmering > LimitSca Then
            Dim nbalk As Integer = CInt(lbar_ytterkantyttreärmering / LimitSca + 1.5)
        End If

    End Sub
    Sub CalculateConcreteCovers()
        Dim acrevmin As Double
        acrevmin = ConcreteMaterial.ExposureClass.GetMinReinforcementCover(ConcreteMaterial.vct, ConcreteMaterial.LifeTime)
        Dim a1, a2, as1, as2 As Double

        ' Cover to the main bars is the bar diameter plus 10 mm, but not less than the exposure
        ' cover. For beams it must also fit the stirrup and the stirrup's own cover. Example: bar
        ' 0.016, stirrup 0.008 and exposure 0.025 give max(0.026, 0.025 + 0.008) = 0.033, rounded
        ' up to 0.035.
        as1 = TopReinforcement.Diameter + 0.01
        a1 = Math.Max(as1, acrevmin)
        If ConcreteSection.SectionType <> ConcreteSection.TypeArray(5) Then 'Den vanliga strukturen 
            as2 = StirrupReinforcement.Diameter + 0.01
            a2 = Math.Max(as2, acrevmin)

            a1 = Math.Max(a1, a2 + StirrupReinforcement.Diameter)
        End If
        'Kontrollera att a1 är ett helt antal 5 mm
        If a1 / 0.005 - Int(a1 / 0.005) = 0 Then
        Else
            ' Int truncates, so one step of 0.005 is added to round up.
            a1 = Int(a1 / 0.005) * 0.005 + 0.005 'avrunda uppåt till 5 mm 
        End If
        c2top = a1

        as1 = BottomReinforcement.Diameter + 0.01
        a1 = Math.Max(as1, acrevmin)
        If ConcreteSection.SectionType <> ConcreteSection.TypeArray(5) Then 'Den vanliga strukturen 
            as2 = StirrupReinforcement.Diameter + 0.01
            a2 = Math.Max(as2, acrevmin)

            a1 = Math.Max(a1, a2 + StirrupReinforcement.Diameter)
        End If
        'Kontrollera att a1 är ett helt antal 5 mm
        If a1 / 0.005 - Int(a1 / 0.005) = 0 Then
        Else
            a1 = Int(a1 / 0.005) * 0.005 + 0.005 'avrunda uppåt till 5 mm 
        End If
        c2bottom = a1
        ' c2side only grows here, so repeated calls never make it smaller except through the user
        ' cover below.
        c2side = Math.Max(c2side, c2bottom)

        If ConcreteSection.SectionType = ConcreteSection.TypeArray(5) Then
            c1top = c2top
            c1bottom = c2bottom
        Else
            c1top = c2top - (StirrupReinforcement.Diameter)
            c1bottom = c2bottom - (StirrupReinforcement.Diameter)
        End If

        ' A user cover replaces everything worked out above. For beams it is the stirrup cover,
        ' and the stirrup diameter is added to get the main bar cover.
        If ConcreteMaterial.userCover_c1 > 0 Then
            If ConcreteSection.SectionType = ConcreteSection.TypeArray(5) Then
                c2bottom = ConcreteMaterial.userCover_c1
                c2side = ConcreteMaterial.userCover_c1
                c2top = ConcreteMaterial.userCover_c1
                c1top = ConcreteMaterial.userCover_c1
                c1bottom = ConcreteMaterial.userCover_c1
            Else
                c2bottom = ConcreteMaterial.userCover_c1 + StirrupReinforcement.Diameter
                c2side = ConcreteMaterial.userCover_c1 + StirrupReinforcement.Diameter
                c2top = ConcreteMaterial.userCover_c1 + StirrupReinforcement.Diameter
                c1top = ConcreteMaterial.userCover_c1
                c1bottom = ConcreteMaterial.userCover_c1
            End If
        End If

        Dim hTop_k As Double = TopReinforcement.Diameter
        ' The clear gap between bars is at least the bar diameter, the largest aggregate plus 5
        ' mm, and 20 mm.
        hTop_k = Math.Max(hTop_k, ConcreteMaterial.dmax + 0.005)
        hTop_k = Math.Max(hTop_k, 0.02)
        Dim hBottom_k As Double = BottomReinforcement.Diameter
        hBottom_k = Math.Max(hBottom_k, ConcreteMaterial.dmax + 0.005)
        hBottom_k = Math.Max(hBottom_k, 0.02)
        ' The bars per layer n satisfy n*diameter + (n - 1)*gap <= B - 2*c2side, and Int
        ' truncates. Example: B 0.3, c2side 0.035, diameter 0.016 and gap 0.021 give 0.251/0.037 =
        ' 6.78, so 6 bars.
        maxBarsPerLayer_top = Int((ConcreteSection.B - 2 * c2side + hTop_k) / (TopReinforcement.Diameter + hTop_k))
        maxBarsPerLayer_bottom = Int((ConcreteSection.B - 2 * c2side + hBottom_k) / (BottomReinforcement.Diameter + hBottom_k))
        ccLayers_top = TopReinforcement.Diameter + hTop_k
        ccLayers_bottom = BottomReinforcement.Diameter + hBottom_k

    End Sub

    ''' <summary>
    ''' Moment capacity of the beam. Not calculated for concrete elements, always returns -1.
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Overrides Function MRd() As Double
        Return -1
    End Function

    ''' <summary>
    ''' Shear capacity of the beam. Not calculated for concrete elements, always returns -1.
    ''' </summary>
    ''' <returns>double</returns>
    ''' <remarks></remarks>
    Public Overrides Function VRd() As Double
        Return -1
    End Function

    ''' <summary>
    ''' Degree of utilization for a structural member
    ''' </summary>
    ''' <returns>Always 0.0 for concrete elements.</returns>
    ''' <remarks></remarks>
    Public Overrides Function U() As Double
        Return 0.0
    End Function

    ''' <summary>
    ''' The file order is fixed: section, concrete, bottom, top and stirrup reinforcement, then one
    ''' line for the bottom and one for the top user minimum area. Row counts the lines read, and
    ''' the return value is always 0.
    ''' </summary>
    Public Function ReadData(ByRef sr As System.IO.StreamReader, ByRef Row As Integer) As Integer
        ' This local shadows the field of the same name until it is passed to SetConcreteSection.
        Dim ConcreteSection As New SBCConcreteSection
        ConcreteSection.ReadData(sr, Row)
        Me.SetConcreteSection(ConcreteSection)
        Dim ConcreteGrade As New SBCConcreteMaterial
        ConcreteGrade.ReadData(sr, Row)
        Me.SetConcreteMaterial(ConcreteGrade)
        Dim ReinforcementBottom As New SBCReinforcementMaterial
        ReinforcementBottom.ReadData(sr, Row)
        Me.SetBottomReinforcementMaterial(ReinforcementBottom)
        Dim ReinforcementTop As New SBCReinforcementMaterial
        ReinforcementTop.ReadData(sr, Row)
        Me.SetTopReinforcementMaterial(ReinforcementTop)
        Dim ReinforcementStirrup As New SBCReinforcementMaterial
        ReinforcementStirrup.ReadData(sr, Row)
        Me.SetStirrupReinforcementMaterial(ReinforcementStirrup)

        Dim s As String
        s = sr.ReadLine : Row += 1
        ' Text from "//" onward is a comment and is cut off before the value is converted.
        If s.Contains("//") Then Dim i As Integer = s.IndexOf("//") : s = s.Remove(i)
        ' The string is converted implicitly to Double using the current culture. Text that is not
        ' a number raises InvalidCastException.
        Me.userDefinedMinReinforcementArea_bottom = s
        s = sr.ReadLine : Row += 1
        If s.Contains("//") Then Dim i As Integer = s.IndexOf("//") : s = s.Remove(i)
        Me.userDefinedMinReinforcementArea_top = s
        Return 0
    End Function

    Public Function CalculateMinCrackReinforcement() As Double
        Dim SRet As Double = 0.0
        'du is the distance from the centre of gravity of the tensile reinforcement to the inner 
        'face of the compression zone
        'This implementation of this method can be found in the textbook "Betongkonstruktioner" p. 439
        Dim du, fctm, Ac, ksigmaC, h, fyk, kc, krandspänningar As Double
        du = ConcreteSection.Height / 2
        fyk = TopReinforcement.fyk 'fyk only applies to one laster of reinforcement
        fctm = ConcreteMaterial.fctm

        h = ConcreteSection.Height


        ' Factor for non-uniform stresses, linear between 1 at h 0.3 and 0.65 at h 0.8: h 0.5
        ' gives 0.65 + 0.3*0.7 = 0.86.
        If h <= 0.3 Then
            krandspänningar = 1
        ElseIf h >= 0.8 Then
            krandspänningar = 0.65
        Else
            krandspänningar = 0.65 + (0.8 - h) * 0.7
        End If
        kc = 2 / 3 'kc =1 for a pure tension element
        ' fctm cancels out, so with kc = 2/3 this is always 0.4*(1 - 0.75) = 0.1 for nonzero fctm.
        ksigmaC = 0.4 * (1 - fctm * 0.5 / (kc * fctm))
        ' The tension zone is du deep over the section's width. Example: h 0.5, b 0.3, fctm 2.9 MPa
        ' and fyk 500 MPa give 0.1*0.86*2.9*0.25*0.3/500 = 3.74e-5.
        Ac = du * ConcreteSection.B
        SRet = ksigmaC * krandspänningar * fctm * Ac / fyk
        Return SRet
    End Function
End Class
