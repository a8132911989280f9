''' <summary>
''' Timber beam element that derives weight, bending stiffness, a depth factor kh and design
''' capacities from its timber material and section. Design strengths follow kmod · characteristic
''' value / gammaM, and capacities multiply them by section properties. U and UN divide the
''' element's stored extreme moment and shear by those capacities. Material and section come from
''' the typed setters, from SetMaterial/SetSection (which reject other runtime types), or from
''' ReadData, which reads the material block and then the section block from one stream. Section
''' change requests pass straight to the section object.
''' </summary>
Public Class SBCTimberElement
    Inherits SBCElement
    Protected TimberMaterial As SBCTimberMaterial
    Protected TimberSection As SBCTimberSection

    Sub New()
        EI = 1
    End Sub
    Overrides Function GetWeight() As Double
        Return Me.GetTimberSection.A() * Me.GetTimberMaterial.fimean
    End Function
    Overrides Function GetEI() As Double
        If isJoint Then
            ' Joint elements divide the stiffness by a fixed constant; both branches use
            ' GetI(True).
            Return TimberMaterial.GetE() * TimberSection.GetI(True) / 800000.0
        Else
            Return TimberMaterial.GetE() * TimberSection.GetI(True)
        End If
    End Function

    Public Overrides Function GetMaterial() As String
        Return Me.GetTimberMaterial().Grade
    End Function

    Overrides Function GetTimberMaterial() As SBCTimberMaterial
        Return TimberMaterial
    End Function
    Overrides Function GetSection() As SBCSection
        Return TimberSection
    End Function

    Function GetTimberSection() As SBCTimberSection
        Return TimberSection
    End Function

    ''' <summary>
    ''' Changes the grade on the material object already held, so one must be assigned first. That
    ''' object may also be referenced by whoever passed it in.
    ''' </summary>
    Sub SetTimberMaterial(ByVal sg As String)
        TimberMaterial.setGrade(sg)
    End Sub

    Sub SetTimberMaterial(ByRef sg As SBCTimberMaterial)
        TimberMaterial = sg
    End Sub
    Sub SetTimberSection(ByRef s As SBCTimberSection)
        TimberSection = s
    End Sub
    'Dessa två kan man göra polymorfa men visa lokala
    Overrides Sub SetMaterial(ByRef sg As SBCMaterial)
        ' The runtime types are compared exactly, so a subclass of SBCTimberMaterial is also
        ' rejected. A Nothing argument throws NullReferenceException at GetType.
        If sg.GetType IsNot GetType(SBCTimberMaterial) Then
            Dim e As New System.ArgumentException
            Throw e
        End If
        SetTimberMaterial(CType(sg, SBCTimberMaterial))
    End Sub
    Overrides Sub SetSection(ByRef ss As SBCSection)
        If ss.GetType IsNot GetType(SBCTimberSection) Then
            Dim e As New System.ArgumentException
            Throw e
        End If
        SetTimberSection(CType(ss, SBCTimberSection))
    End Sub


#Region "Dimensioning"
    ''' <summary>
    ''' This element caches no results, so nothing needs resetting before a calculation.
    ''' </summary>
    Overrides Sub StartCalculationProcess()
        'Do nothing
    End Sub
    Overrides Sub StartSectionChangeProcess()
        TimberSection.StartChangeProcess()
    End Sub
    Overrides Function IncreaseSection() As Integer
        Return TimberSection.IncreaseSection
    End Function
    Overrides Function DecreaseSection() As Integer
        Return TimberSection.DecreaseSection
    End Function

    Function kh() As Double
        If TimberMaterial.MaterialType = "Solid timber" Then
            ' h is compared with 150/1000, so it is in metres. Example: h = 0.1 gives 1.5^0.2 ≈
            ' 1.084. The 1.3 cap applies below about 0.040 m.
            If TimberSection.rectangular And TimberSection.h < 150 / 1000.0 Then
                Return Math.Min((150 / 1000.0 / TimberSection.h) ^ 0.2, 1.3)
            Else
                Return 1
            End If
        ElseIf TimberMaterial.MaterialType = "Glued laminated timber" Then
            ' Example: h = 0.3 gives 2^0.1 ≈ 1.072. The 1.1 cap applies below about 0.231 m.
            If TimberSection.rectangular And TimberSection.h < 600 / 1000.0 Then
                Return Math.Min((600 / 1000.0 / TimberSection.h) ^ 0.1, 1.1)
            Else
                Return 1
            End If
        Else
            Return 1
        End If
    End Function

    Overrides Function MRd() As Double
        Dim fmd As Double
        ' kh enters the bending strength, so shallow rectangular sections gain up to the caps
        ' above.
        fmd = Me.TimberMaterial.kmod * Me.kh * Me.TimberMaterial.fmk / Me.TimberMaterial.gammaM
        Return Me.TimberSection.W() * fmd
    End Function
    Overrides Function VRd() As Double
        Dim fvd As Double
        fvd = Me.TimberMaterial.kmod * Me.TimberMaterial.fvk / Me.TimberMaterial.gammaM()
        ' Only rectangular solid or glued laminated sections use b·0.67·h in place of A. Every
        ' case divides by 1.5.
        If Me.TimberSection.rectangular Then
            If Me.TimberMaterial.MaterialType = "Solid timber" Or Me.TimberMaterial.MaterialType = "Glued laminated timber" Then
                Return Me.TimberSection.b * 0.67 * Me.TimberSection.h * fvd / 1.5
            Else
                Return Me.TimberSection.A * fvd / 1.5
            End If
        Else
            Return Me.TimberSection.A * fvd / 1.5
        End If
    End Function
    Overrides Function NbRd(ByVal bz As Boolean, ByVal Lcr As Double) As Double
        Dim fcd As Double
        fcd = Me.TimberMaterial.kmod * Me.TimberMaterial.fck / Me.TimberMaterial.gammaM
        Return Me.TimberSection.A * fcd * Me.kc(bz, Lcr)
    End Function
    Overrides Function U() As Double
        Dim u1 As Double
        Dim u2 As Double
        ' Extreme moments of 12 and -15 with an MRd of 20 give u1 = 0.75. The larger of the moment
        ' and shear ratios is returned.
        u1 = Math.Max(Math.Abs(Me.maxMoment), Math.Abs(Me.minMoment)) / Me.MRd
        u2 = Math.Max(Math.Abs(Me.maxShearForce), Math.Abs(Me.minShearForce)) / Me.VRd
        Return Math.Max(u1, u2)
    End Function
    Overrides Function UN(ByVal NEd As Double, ByVal bz As Boolean, ByVal Lcr As Double) As Double
        Dim fcd As Double
        Dim fmd As Double
        Dim sigma_c_0_d As Double
        fcd = Me.TimberMaterial.kmod * Me.TimberMaterial.fck / Me.TimberMaterial.gammaM
        fmd = Me.TimberMaterial.kmod * Me.kh * Me.TimberMaterial.fmk / Me.TimberMaterial.gammaM
        ' The axial stress ratio is added to a bending ratio. With bz True, bending uses W and fmd
        ' directly. Otherwise it uses km times the moment over MRd. Both paths include kh.
        sigma_c_0_d = NEd / Me.TimberSection.A
        If bz Then
            Return sigma_c_0_d / (fcd * Me.kc(bz, Lcr)) + Math.Max(Math.Abs(Me.maxMoment), Math.Abs(Me.minMoment)) / Me.TimberSection.W / fmd
        Else
            'Obs skall verkligen z ha överbalkens kmod?
            Return sigma_c_0_d / (fcd * Me.kc(bz, Lcr)) + Me.TimberSection.km * Math.Max(Math.Abs(Me.maxMoment), Math.Abs(Me.minMoment)) / Me.MRd
        End If
    End Function
    ''' <summary>
    ''' Buckling factor. The slenderness Lcr/i is made relative with sqrt(fck/E0_05). Example:
    ''' relative slenderness 1.0 and beta_c 0.2 give Ktemp = 1.07 and kc ≈ 0.69. The result is
    ''' capped at 1, which a stocky member below relative slenderness 0.3 reaches.
    ''' </summary>
    Private Function kc(ByVal bz As Boolean, ByVal Lcr As Double) As Double
        Dim i As Double
        Dim Lam As Double
        Dim k As Double
        ' Radius of gyration about the axis that bz selects through GetI.
        i = Math.Sqrt(Me.TimberSection.GetI(bz) / TimberSection.A)
        Lam = Lcr / i
        k = Lam / System.Math.PI * Math.Sqrt(Me.TimberMaterial.fck / Me.TimberMaterial.E0_05)
        Dim Ktemp As Double
        Ktemp = 0.5 * (1 + Me.TimberMaterial.beta_c * (k - 0.3) + k * k)
        Return Math.Min(1, 1 / (Ktemp + Math.Sqrt(Ktemp * Ktemp - k * k)))
    End Function
#End Region
    ''' <summary>
    ''' Material lines are read before section lines, and Row passes by reference so it counts
    ''' across both blocks. The inner return values are not examined, and this function returns the
    ''' default 0.
    ''' </summary>
    Function ReadData(ByRef sr As IO.StreamReader, ByRef Row As Integer) As Integer
        Dim tTimberMaterial As New SBCTimberMaterial
        tTimberMaterial.ReadData(sr, Row)
        Me.SetTimberMaterial(tTimberMaterial)

        Dim tTimberSection As New SBCTimberSection
        tTimberSection.ReadData(sr, Row)
        Me.SetTimberSection(tTimberSection)
    End Function
End Class
