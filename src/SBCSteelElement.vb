''' <summary>
''' Combines a steel material and a steel section into one structural element and turns their
''' properties into weight, stiffness and design resistances. MRd (bending), VRd (shear) and NbRd
''' (buckling) all read the material's fy, and MRd and CHI also use the cross-section class the
''' section computes from fy. U and UN turn the element's stored extreme moments and shear forces,
''' inherited fields, into utilization ratios; UN also adds an axial force with interaction factors.
''' A material and a section must both be set, through the setters or ReadData, before stiffness or
''' any resistance is asked for, since these calculations read both. Section sizing and change steps
''' are handed to the section object.
''' </summary>
Public Class SBCSteelElement : Inherits SBCElement

    Protected SteelMaterial As SBCSteelMaterial
    Protected SteelSection As SBCSteelSection

    Private gammaM0 As Double = 1 'npa vo Class SBCSteelElement pre togo S235
    Private gammaM1 As Double = 1 'npa vo Class SBCSteelElement pre togo S235

    Sub New()
        EI = 1.0 ' aby netvorilo nulovy prvok a OpenSees nechodil
    End Sub

    ''' <summary>
    ''' Weight comes from the section alone; the material plays no part here.
    ''' </summary>
    Public Overrides Function GetWeight() As Double
        Return GetSteelSection.GetWeight
    End Function

    ''' <summary>
    ''' Stiffness is E times the second moment of area from GetI(True). Joint elements return the
    ''' same product divided by 8·10^5, so they are far less stiff in bending than a member with the
    ''' same section.
    ''' </summary>
    Public Overrides Function GetEI() As Double

        If Me.isJoint Then
            Return SteelMaterial.GetE() * SteelSection.GetI(True) / (8 * 10 ^ 5)
        Else

            Return SteelMaterial.GetE() * SteelSection.GetI(True)
        End If


    End Function

    'Material
    Public Overrides Function GetMaterial() As String
        ' Returns the grade name held by the material object, so a material must already be
        ' assigned.
        Return GetSteelMaterial.MaterialType
    End Function
    Public Overrides Function GetSteelMaterial() As SBCSteelMaterial
        Return Me.SteelMaterial
    End Function

    'Sekcia
    Public Overrides Function GetSection() As SBCSection
        Return Me.SteelSection
    End Function

    Public Function GetSteelSection() As SBCSteelSection
        Return Me.SteelSection
    End Function

    'Pomocna metoda pre nastavenie hodnot materialu
    Public Sub SetSteelMaterial(ByVal sg As String)
        ' Changes the grade on the material object already held instead of replacing that object.
        Me.SteelMaterial.setGrade(sg)
    End Sub

    Public Sub SetSteelMaterial(ByRef sg As SBCSteelMaterial)
        Me.SteelMaterial = sg
    End Sub

    Public Sub SetSteelSection(ByRef s As SBCSteelSection)
        Me.SteelSection = s
    End Sub


    Public Overrides Sub SetMaterial(ByRef sg As SBCMaterial)

        ' Compares exact runtime types, so a subclass of SBCSteelMaterial is also rejected with an
        ' ArgumentException.
        If Not (sg.GetType Is GetType(SBCSteelMaterial)) Then
            Dim noSteelMaterial As New ArgumentException
            Throw noSteelMaterial
        End If

        SetSteelMaterial(sg)

    End Sub

    Public Overrides Sub SetSection(ByRef ss As SBCSection)

        ' Exact type match as in SetMaterial: any other section type, subclasses included, throws.
        If Not (ss.GetType Is GetType(SBCSteelSection)) Then
            Dim noSteelSection As New ArgumentException
            Throw noSteelSection
        End If

        SetSteelSection(ss)


    End Sub

    Public Overrides Sub StartCalculationProcess()
        SteelSection.StartCalculationProcess()
    End Sub

    Public Overrides Sub StartSectionChangeProcess()
        SteelSection.StartChangeProcess()
    End Sub

    ''' <summary>
    ''' The step result is returned from the section unchanged; DecreaseSection works the same way.
    ''' </summary>
    Public Overrides Function IncreaseSection() As Integer
        Return SteelSection.IncreaseSection()
    End Function

    Public Overrides Function DecreaseSection() As Integer
        Return SteelSection.DecreaseSection()
    End Function

    Public Overrides Function MRd() As Double

        Dim fy As Double 'pevnost oceli
        Dim Msl As Double
        Dim Mwf As Double
        Dim MVRd As Double
        Dim XsectionClass As Integer 'trieda norezneho prierezu

        fy = SteelMaterial.fy
        XsectionClass = SteelSection.CalcXSectionClass(SteelMaterial.fy)

        If XsectionClass < 3 Then 'prierez triedy 1 alebo 2

            ' Class 1 and 2 sections use the plastic modulus, so the full plastic moment is
            ' available.
            Msl = (SteelSection.Wpl() * fy) / (Me.gammaM0)

            ' The shear ratio is the larger absolute extreme shear divided by VRd. Bending is
            ' reduced only when this ratio exceeds 0.5.
            If 0.5 < System.Math.Max(System.Math.Abs(maxShearForce), System.Math.Abs(minShearForce)) / VRd() Then
                Mwf = (SteelSection.Wf * fy) / (Me.gammaM0)
                ' Worked example: a ratio of 0.75 gives (2·0.75 − 1)² = 0.25, so MRd = Mwf +
                ' 0.75·(Msl − Mwf). At a ratio of 0.5 the factor is 1, and at 1.0 only the flange
                ' part Mwf remains.
                MVRd = Mwf + (Msl - Mwf) * (1 - ((2 * System.Math.Max(System.Math.Abs(maxShearForce), System.Math.Abs(minShearForce))) / VRd() - 1) ^ 2)
                MRd = Mwf + (Msl - Mwf) * (1 - ((2 * System.Math.Max(System.Math.Abs(maxShearForce), System.Math.Abs(minShearForce))) / VRd() - 1) ^ 2)
            Else
                MRd = Msl
            End If

        ElseIf XsectionClass = 3 Then 'prierez triedy 3
            ' Class 3 sections use the elastic modulus Wel instead of Wpl.
            MRd = (SteelSection.Wel() * fy) / (gammaM0)
        ElseIf XsectionClass = 4 Then 'prierez triedy 4
        End If

    End Function

    Public Overrides Function NbRd(ByVal bz As Boolean, ByVal Lcr As Double) As Double
        Dim XsectionClass As Integer 'trieda norezneho prierezu
        Dim reductionFactor As Double


        XsectionClass = SteelSection.CalcXSectionClass(SteelMaterial.fy)
        reductionFactor = CHI(bz, Lcr)

        ' Design buckling resistance is CHI times the area times fy, divided by gammaM1.
        Return CHI(bz, Lcr) * SteelSection.GetA() * SteelMaterial.fy / gammaM1


    End Function


    Private Function CHI(ByVal bz As Boolean, ByVal Lcr As Double) As Double

        Dim fi As Double
        Dim lambda1 As Double
        Dim Lambdak As Double
        Dim XsectionClass As Integer 'trieda norezneho prierezu

        XsectionClass = SteelSection.CalcXSectionClass(SteelMaterial.fy)

        'bz ak sa jedna o y os
        If bz Then
            If XsectionClass < 4 Then 'rozmer triedy 1 2 alebo 3
                ' The reference slenderness depends only on E and fy. For example, E = 210000 and
                ' fy = 235 give π·√893.6 ≈ 93.9.
                lambda1 = Math.PI * Math.Sqrt(SteelMaterial.GetE / SteelMaterial.fy)
                ' Lcr and rx must share a length unit so that Lambdak is dimensionless.
                Lambdak = Lcr / SteelSection.rx * 1 / lambda1
                ' At Lambdak = 0.2 the alfa term vanishes, fi = 0.52 and CHI = 1.0, so there is no
                ' buckling reduction.
                fi = 0.5 * (1 + SteelSection.alfa(bz, SteelMaterial.fy) * (Lambdak - 0.2) + Lambdak * Lambdak)
                ' Worked example: Lambdak = 1.0 with alfa = 0.34 gives fi = 0.5·(1 + 0.272 + 1) =
                ' 1.136, √(1.136² − 1) ≈ 0.539, so CHI ≈ 1/1.675 ≈ 0.60.
                CHI = 1 / (fi + Math.Sqrt(fi * fi - Lambdak * Lambdak))
            Else 'rozmer triedy 4
            End If
        Else
            If XsectionClass < 4 Then 'rozmer triedy 1 2 alebo 3
                lambda1 = Math.PI * Math.Sqrt(SteelMaterial.GetE / SteelMaterial.fy)
                ' With bz false the slenderness uses ry, and alfa is asked for that axis too.
                Lambdak = Lcr / SteelSection.ry * 1 / lambda1
                fi = 0.5 * (1 + SteelSection.alfa(bz, SteelMaterial.fy) * (Lambdak - 0.2) + Lambdak * Lambdak)
                CHI = 1 / (fi + Math.Sqrt(fi * fi - Lambdak * Lambdak))
            Else 'rozmer triedy 4
            End If

        End If

    End Function

    Public Overrides Function VRd() As Double
        Dim lambdaw As Double
        Dim tauw As Double

        lambdaw = Me.SteelSection.LambdaW(Me.SteelMaterial.fy)

        ' The three ranges join without a jump. At lambdaw = 0.8 the factor is 1, and at 1.2 both
        ' 1 − 0.625·0.4 and 0.9/1.2 give 0.75.
        If lambdaw < 0.8 Then
            tauw = Me.SteelMaterial.fy / (System.Math.Sqrt(3))
        ElseIf lambdaw < 1.2 Then
            tauw = (1 - 0.625 * (lambdaw - 0.8)) * Me.SteelMaterial.fy / (System.Math.Sqrt(3))
        Else
            tauw = (0.9 / lambdaw) * Me.SteelMaterial.fy / (System.Math.Sqrt(3))
        End If


        ' Shear resistance is the shear area times the reduced shear strength fy/√3, divided by
        ' gammaM1.
        VRd = SteelSection.Av * tauw / gammaM1
    End Function

    Public Overrides Function U() As Double
        Dim mm, vv As Double

        ' Each ratio uses the larger absolute value of the stored maximum and minimum, so the sign
        ' of the internal force does not matter.
        mm = System.Math.Max(System.Math.Abs(maxMoment), System.Math.Abs(minMoment)) / MRd()
        vv = System.Math.Max(System.Math.Abs(maxShearForce), System.Math.Abs(minShearForce)) / VRd()
        Return System.Math.Max(mm, vv)
    End Function

    Public Overrides Function UN(ByVal NEd As Double, ByVal bz As Boolean, ByVal Lcr As Double) As Double

        ' The four combinations of bz and Load_Parallel_to_Height cover every case, so one branch
        ' always returns.
        If bz And SteelSection.Load_Parallel_to_Height Then
            ' Axial ratio NEd/NbRd plus the moment ratio scaled by the interaction factor that
            ' fits the axis and load direction.
            Return (NEd / NbRd(bz, Lcr)) + (kyy(NEd, bz, Lcr) * System.Math.Max(System.Math.Abs(maxMoment), System.Math.Abs(minMoment))) / MRd()
        ElseIf Not bz And SteelSection.Load_Parallel_to_Height Then
            Return (NEd / NbRd(bz, Lcr)) + (kzy() * System.Math.Max(System.Math.Abs(maxMoment), System.Math.Abs(minMoment))) / MRd()
        ElseIf Not bz And Not SteelSection.Load_Parallel_to_Height Then
            Return (NEd / NbRd(bz, Lcr)) + (kzz(NEd, bz, Lcr) * System.Math.Max(System.Math.Abs(maxMoment), System.Math.Abs(minMoment))) / MRd()
        ElseIf bz And Not SteelSection.Load_Parallel_to_Height Then
            Return (NEd / NbRd(bz, Lcr)) + (kyz(NEd, bz, Lcr) * System.Math.Max(System.Math.Abs(maxMoment), System.Math.Abs(minMoment))) / MRd()
        End If

    End Function

    Private Function kyy(ByVal NEd As Double, ByVal bz As Boolean, ByVal Lcr As Double) As Double
        Dim NCR As Double 'kriticka sila
        Dim lambdam As Double
        Dim mcm As Double
        Dim mLT As Double

        ' The Euler critical force π²EI/Lcr² always uses GetI(True), whatever the value of bz.
        NCR = Me.SteelMaterial.GetE * Me.SteelSection.GetI(True) * Math.PI * Math.PI / Lcr / Lcr

        lambdam = 1 + 0.03 * NEd / NCR
        mcm = SteelSection.Wel / SteelSection.Wpl
        mLT = 1

        ' Combined with the return expression, the factor (1 − NEd/NCR) cancels, leaving
        ' lambdam/(1 − CHI·NEd/NCR)/mcm.
        kyy = (1 - NEd / NCR) / (1 - CHI(bz, Lcr) * NEd / NCR)
        System.Diagnostics.Debug.Write("kyy = ")
        System.Diagnostics.Debug.WriteLine(lambdam * mLT * kyy / (1 - NEd / NCR) / mcm)

        Return (lambdam * mLT * kyy / (1 - NEd / NCR) / mcm)


    End Function
    Private Function kzy() As Double
        ' A fixed interaction factor, independent of the axial force and length.
        Return 1.5
    End Function
    Private Function kzz(ByVal NEd As Double, ByVal bz As Boolean, ByVal Lcr As Double) As Double
        Return 1
    End Function
    Private Function kyz(ByVal NEd As Double, ByVal bz As Boolean, ByVal Lcr As Double) As Double
        Return 1
    End Function


    Public Function ReadData(ByRef sr As System.IO.StreamReader, ByRef Row As Integer) As Integer

        ' The material block is read before the section block, so the stream must hold them in
        ' that order. Both calls share the same reader and Row.
        Dim newMaterial As New SBCSteelMaterial
        newMaterial.ReadData(sr, Row)
        SetSteelMaterial(newMaterial)

        Dim newSection As New SBCSteelSection
        newSection.ReadData(sr, Row)
        SetSteelSection(newSection)

    End Function

End Class
