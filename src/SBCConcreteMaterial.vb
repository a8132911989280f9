''' <summary>
''' Holds the properties of one concrete grade for the structural calculations. setGrade fills a
''' table of strengths, stiffness, strain limits, shrinkage values and stress-block factors from one
''' of fourteen grade labels. The public properties expose these values and scale the stresses by
''' 10^6 when they are read. The constructor fills GradeArray with the labels, selects C25/30 and
''' sets defaults for aggregate size, lifetime, creep, shear-crack angle and crack criterion.
''' ReadData reads a grade and the remaining settings line by line from a text stream, then passes
''' the same stream and row counter on to the exposure-class object. Every backing field is typed
''' Object, so values are boxed and converted back to Double or Integer by the getters.
''' </summary>
Public Class SBCConcreteMaterial
    Inherits SBCMaterial
    ''' <summary>
    ''' Returns the grade label last passed to setGrade, such as "C25/30" after construction.
    ''' </summary>
    Public Overrides Function GetMaterialType() As String
        Return MaterialType
    End Function

    ''' <summary>
    ''' The Young's modulus reported to the base class is the mean modulus Ecm, already scaled, so
    ''' C25/30 gives 31000 × 10^6 = 3.1E10.
    ''' </summary>
    Public Overrides Function GetE() As Double
        Return Ecm
    End Function

    ''' <summary>
    ''' Divides the scaled Ecm by alpha_eff. For C25/30 with alpha_eff = 3 the result is 3.1E10 / 3
    ''' ≈ 1.03E10. An alpha_eff of zero yields positive infinity, because this is Double division.
    ''' </summary>
    Public Function GetE_eff(ByVal alpha_eff As Double) As Double
        Return Ecm / alpha_eff
    End Function

    ''' <summary>
    ''' Returns the same scaled value as GetE, under its own name.
    ''' </summary>
    Public Function GetEcm() As Double
        Return Ecm
    End Function

    ''' <summary>
    ''' Declared with upper bound 100, so it has 101 slots. The constructor fills only indices 0 to
    ''' 13 and leaves the rest Nothing.
    ''' </summary>
    Public GradeArray(100) As String
    ''' <summary>
    ''' Highest filled index of GradeArray, so a loop from 0 to GradeNr visits exactly the fourteen
    ''' defined labels.
    ''' </summary>
    Public GradeNr As Integer

    Public ExposureClass As SBCConcreteEnvironmentExposureClass

    Public Sub New()

        ' Each label must equal a Case string in setGrade character for character, or selecting
        ' that entry throws.
        GradeArray(0) = "C12/15"
        GradeArray(1) = "C16/20"
        GradeArray(2) = "C20/25"
        GradeArray(3) = "C25/30"
        GradeArray(4) = "C30/37"
        GradeArray(5) = "C35/45"
        GradeArray(6) = "C40/50"
        GradeArray(7) = "C45/55"
        GradeArray(8) = "C50/60"
        GradeArray(9) = "C55/67"
        GradeArray(10) = "C60/75"
        GradeArray(11) = "C70/85"
        GradeArray(12) = "C80/95"
        GradeArray(13) = "C90/105"

        GradeNr = 13
        ' Index 3 selects C25/30 as the default grade. setGrade also sets gamma_c and alpha_cc,
        ' which fcd needs before it can be read.
        setGrade(GradeArray(3))

        ' Must exist before ReadData runs, since ReadData ends by handing the stream to it.
        ExposureClass = New SBCConcreteEnvironmentExposureClass

        ' The defaults go through the property setters, so they pass the same range checks as
        ' values read from a file.
        dmax = 0.016
        vct = 1.0

        ' Lifetime 100, creep value 3.0 and a crack angle of 45 degrees, which is the upper end of
        ' the allowed range.
        LifeTime = 100
        creepValue = 3.0
        teta_ShearCracks = 45.0
        CrackCriteria = 0

    End Sub

    ''' <summary>
    ''' Accepts values from 0 to 7 inclusive and throws otherwise. The value is stored exactly as
    ''' given.
    ''' </summary>
    Property creepValue() As Double
        Get
            Return m_creepValue
        End Get
        Set(ByVal Value As Double)
            If (Value < 0 Or Value > 7) Then
                Dim ex As Exception = New Exception("LifeTime >0")
                Throw ex
            End If

            m_creepValue = Value

        End Set
    End Property

    ''' <summary>
    ''' Stored in degrees but returned in radians, so the 45 degree default reads back as π/4 ≈
    ''' 0.7854. The setter expects degrees and accepts 22.5 to 45 inclusive, so feeding the getter's
    ''' radian result back into the setter throws.
    ''' </summary>
    Property teta_ShearCracks() As Double
        Get
            Return m_teta_ShearCracks * Math.PI / 180
        End Get
        Set(ByVal Value As Double)
            If (Value < 22.5 Or Value > 45.0) Then
                Dim ex As Exception = New Exception("22.5 deg < teta_ShearCracks  < 45 deg")
                Throw ex
            End If

            m_teta_ShearCracks = Value

        End Set
    End Property

    ''' <summary>
    ''' Must be a positive whole number. When ReadData assigns it from text, the text is converted
    ''' to Integer before this check runs.
    ''' </summary>
    Property LifeTime() As Integer
        Get
            Return m_LifeTime
        End Get
        Set(ByVal Value As Integer)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("LifeTime >0")
                Throw ex
            End If

            m_LifeTime = Value

        End Set
    End Property

    ''' <summary>
    ''' Plain fields with no checks. The constructor sets CrackCriteria to 0, and the Boolean starts
    ''' as False.
    ''' </summary>
    Public CrackCriteria As Integer
    Public CalculateMinReinforcementForCrackWidthLimitation As Boolean

    ''' <summary>
    ''' Not set by the constructor, so until a value is assigned the Object field is Nothing and the
    ''' getter converts it to 0.0. Zero is accepted; only negative values throw.
    ''' </summary>
    Property userCover_c1() As Double
        Get
            Return m_userCover_c1
        End Get
        Set(ByVal Value As Double)
            If (Value < 0.0) Then
                Dim ex As Exception = New Exception("m_userCover_c1 >0")
                Throw ex
            End If

            m_userCover_c1 = Value

        End Set
    End Property

    'maksimalna veličina zrna agregata

    Property vct() As Double
        Get
            ' Any positive value is accepted. The constructor's default is 1.0.
            Return m_vct
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_alpha_cc >0")
                Throw ex
            End If

            m_vct = Value

        End Set
    End Property

    Property dmax() As Double
        Get
            ' Must be strictly positive. The constructor's default is 0.016.
            Return m_dmax
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_alpha_cc >0")
                Throw ex
            End If

            m_dmax = Value

        End Set
    End Property


    '###################################################
    ' za debettalk 8.0 i dalje
    '###################################################

    Property alpha_cc() As Double
        Get
            ' Every setGrade call resets this to 1.0. A custom value must therefore be assigned
            ' after the grade is chosen, including after ReadData.
            Return m_alpha_cc
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_alpha_cc >0")
                Throw ex
            End If

            m_alpha_cc = Value

        End Set
    End Property


    Property fck() As Double
        Get
            ' The field holds the strength in N/mm², and the getter multiplies it by 10^6 to
            ' return N/m²; C25/30 stores 25 and returns 2.5E7. The setter stores its argument
            ' unscaled, so it must be given in N/mm². Assigning the getter's result back would
            ' make the value a million times larger.
            Return (m_fck * 10 ^ 6)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("compression strength >0")
                Throw ex
            End If

            m_fck = Value

        End Set
    End Property

    Property fcm() As Double
        Get
            ' Uses the same units as fck: stored in N/mm² and read back multiplied by 10^6. C25/30
            ' stores 33 and returns 3.3E7.
            Return (m_fcm * 10 ^ 6)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("average compression strength >0")
                Throw ex
            End If

            m_fcm = Value

        End Set
    End Property

    Property fcd() As Double
        Get
            ' The design strength is computed on every read from alpha_cc, fck and gamma_c, so it
            ' follows any change to them. For C25/30 with the reset factors: 1.0 × 2.5E7 / 1.5 ≈
            ' 1.667E7. The setter stores nothing, so the value can only change through its inputs.
            Return (m_alpha_cc * fck / gamma_c)
        End Get
        Set(ByVal Value As Double)

        End Set
    End Property

    'debettalk 8      Donja karakteristična vlačna čvrstoća betona pri centričnom vlaku %5 fractil
    'debettalk 9.0    Donja karakteristična vlačna čvrstoća betona pri savijanju %5 fractil
    Property fctk005() As Double
        Get
            ' Scaled by 10^6 on read like the other stresses, so C25/30 returns 1.8E6. The setter
            ' expects N/mm².
            Return (m_fctk005 * 10 ^ 6)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("5% tension strength >0")
                Throw ex
            End If

            m_fctk005 = Value

        End Set
    End Property

    'debettalk 8      Gornja karakteristična vlačna čvrstoća betona pri centričnom vlaku %5 fractil
    'debettalk 9.0    Gornja karakteristična vlačna čvrstoća betona pri savijanju %5 fractil
    Property fctk095() As Double
        Get
            ' C25/30 stores 3.3 and returns 3.3E6. The setter again expects N/mm².
            Return (m_fctk095 * 10 ^ 6)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("95% tension strength >0")
                Throw ex
            End If

            m_fctk095 = Value

        End Set
    End Property


    'debettalk 8      Srednja vlačna čvrstoća betona pri centričnom vlaku (m_fctm)
    'debettalk 9.0    Srednja vlačna čvrstoća betona pri savijanju (m_fctm)
    Property fctm() As Double
        Get
            ' C25/30 stores 2.6 and returns 2.6E6 after scaling.
            Return (m_fctm * 10 ^ 6)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("average tension strength >0")
                Throw ex
            End If

            m_fctm = Value

        End Set
    End Property


    Property Ecm() As Double
        Get
            ' Also stored in N/mm² and scaled by 10^6, so the table's 31000 for C25/30 becomes
            ' 3.1E10. GetE and GetEcm return this value.
            Return (m_Ecm * 10 ^ 6)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("Average Young's module >0")
                Throw ex
            End If

            m_Ecm = Value

        End Set
    End Property

    Property gamma_c() As Double
        Get
            ' A plain factor, not scaled. setGrade resets it to 1.5 on every call.
            Return (m_gamma_c)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("partial coefficient concrete >0")
                Throw ex
            End If

            m_gamma_c = Value

        End Set
    End Property

    Property gamma_cE() As Double
        Get
            ' setGrade resets this to 1.2 on every call.
            Return (m_gamma_cE)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("partial coefficient Young's module >0")
                Throw ex
            End If

            m_gamma_cE = Value

        End Set
    End Property

    Property epsilon_c2() As Double
        Get
            ' Strains are unitless and returned as stored, without the 10^6 factor applied to
            ' stresses.
            Return (m_epsilon_c2)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_epsilon_c2 >0")
                Throw ex
            End If

            m_epsilon_c2 = Value

        End Set
    End Property

    Property epsilon_cu2() As Double
        Get
            Return (m_epsilon_cu2)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_epsilon_cu2 >0")
                Throw ex
            End If

            m_epsilon_cu2 = Value

        End Set
    End Property

    Property epsilon_c3() As Double
        Get
            ' The table gives 0.00175 up to C50/60 and larger values above it, up to 0.0023 for
            ' C90/105.
            Return (m_epsilon_c3)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_epsilon_c >0")
                Throw ex
            End If

            m_epsilon_c3 = Value

        End Set
    End Property


    Property epsilon_cu3() As Double
        Get
            Return (m_epsilon_cu3)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_epsilon_cu3 >0")
                Throw ex
            End If

            m_epsilon_cu3 = Value

        End Set
    End Property

    Property epsilon_cu() As Double
        Get
            ' Reads and writes the same field as epsilon_cu3, so a change made through either name
            ' shows up in the other. C25/30 gives 0.0035.
            Return (m_epsilon_cu3)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("ultimate compression >0")
                Throw ex
            End If

            m_epsilon_cu3 = Value

        End Set
    End Property

    Property epsilon_ctu() As Double
        Get
            ' setGrade writes 0 straight to the field and skips this positive check. After any
            ' grade change the getter therefore returns 0 until a positive value is assigned here.
            Return (m_epsilon_ctu)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("ultimate compression >0")
                Throw ex
            End If

            m_epsilon_ctu = Value

        End Set
    End Property


    Property nKoefficient() As Double
        Get
            ' The table gives 2.0 up to C50/60, then lower values down to 1.4 for C80/95 and
            ' C90/105.
            Return (m_nKoefficient)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_nKoefficient >0")
                Throw ex
            End If

            m_nKoefficient = Value
        End Set
    End Property

    Property epsilon_cdi_cemS() As Double
        Get
            ' The S, N and R variants are kept side by side. For every grade R > N > S; for
            ' example, C25/30 gives 0.000304, 0.000378 and 0.00052.
            Return (m_epsilon_cdi_cemS)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_epsilon_cdi_cemS >0")
                Throw ex
            End If

            m_epsilon_cdi_cemS = Value
        End Set
    End Property

    Property epsilon_cdi_cemN() As Double
        Get
            Return (m_epsilon_cdi_cemN)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_epsilon_cdi_cemN >0")
                Throw ex
            End If

            m_epsilon_cdi_cemN = Value
        End Set
    End Property

    Property epsilon_cdi_cemR() As Double
        Get
            Return (m_epsilon_cdi_cemR)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_epsilon_cdi_cemR >0")
                Throw ex
            End If

            m_epsilon_cdi_cemR = Value
        End Set
    End Property

    Property epsilon_ca() As Double
        Get
            ' Grows with grade, from 0.000005 for C12/15 to 0.0002 for C90/105.
            Return (m_epsilon_ca)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_epsilon_ca >0")
                Throw ex
            End If

            m_epsilon_ca = Value
        End Set
    End Property

    Property beta_fcm() As Double
        Get
            ' Falls steadily with grade, from 3.76 for C12/15 to 1.7 for C90/105.
            Return (m_beta_fcm)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_beta_fcm >0")
                Throw ex
            End If

            m_beta_fcm = Value
        End Set
    End Property

    'C50/60
    Property alfa_compressionblock() As Double
        Get
            ' Constant at 0.81 up to C50/60, then reduced grade by grade to 0.583 for C90/105.
            Return (m_alfa_compressionblock)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_alfa_compressionbliock >0")
                Throw ex
            End If

            m_alfa_compressionblock = Value
        End Set
    End Property


    'C50/60
    Property beta_compressionblock() As Double
        Get
            ' Constant at 0.416 up to C50/60, then reduced to 0.353 for C90/105.
            Return (m_beta_compressionblock)
        End Get
        Set(ByVal Value As Double)
            If (Value <= 0) Then
                Dim ex As Exception = New Exception("m_beta_compressionblock >0")
                Throw ex
            End If

            m_beta_compressionblock = Value
        End Set
    End Property

    '12 - 22.5 to 45 deg
    Private m_creepValue As Object
    ''' <summary>
    ''' Holds degrees; only the getter converts to radians.
    ''' </summary>
    Private m_teta_ShearCracks As Object
    Private m_LifeTime As Object
    Private m_userCover_c1 As Object

    'Maximal size of aggregate
    Private m_vct As Object
    Private m_dmax As Object

    ' DOO 8    Koeficijent koji ovisi o trajanju nanošenja opterećenja i utjecaju vlage u trenutku opterećenja konstrukcije 
    Private m_alpha_cc As Object

    ' DOO 8 \ 9.0    Karakteristična tlačna čvrstoća betona u N/mm2 određena na valjku
    Private m_fck As Object

    ' čvrstoća betona na tlak - berehova
    ' DOO 8 \ 9.0    Srednja tlačna čvrstoća betona
    Private m_fcm As Object

    'debettalk 8      Donja karakteristična vlačna čvrstoća betona pri centričnom vlaku %5 fractil
    'debettalk 9.0    Donja karakteristična vlačna čvrstoća betona pri savijanju %5 fractil
    Private m_fctk005 As Object

    'debettalk 8      Gornja karakteristična vlačna čvrstoća betona pri centričnom vlaku %5 fractil
    'debettalk 9.0    Gornja karakteristična vlačna čvrstoća betona pri savijanju %5 fractil
    Private m_fctk095 As Object

    'debettalk 8      Srednja vlačna čvrstoća betona pri centričnom vlaku (m_fctm)
    'debettalk 9.0    Srednja vlačna čvrstoća betona pri savijanju (fctmfl)
    Private m_fctm As Object


    ' DOO 8 \ 9.0    Srednja vrijednost modula elasticiteta betona (sek.) u tlaku za nerazpucani poprečni presjek
    Private m_Ecm As Object

    ''' <summary>
    ''' Like every backing field here, this is typed Object. The setGrade assignments store boxed
    ''' Doubles, which the Double properties convert back on read.
    ''' </summary>
    Private m_gamma_c As Object
    Private m_gamma_cE As Object

    Private m_epsilon_c2 As Object
    Private m_epsilon_cu2 As Object

    Private m_epsilon_c3 As Object
    Private m_epsilon_cu3 As Object

    Private m_epsilon_ctu As Object

    Private m_nKoefficient As Object

    Private m_epsilon_cdi_cemS As Object
    Private m_epsilon_cdi_cemN As Object
    Private m_epsilon_cdi_cemR As Object

    ' DOO 8 \ 9.0    Srednja vrijednost koeficijenta skupljanja uslijed samo hidratacije cementa u vremenu t
    Private m_epsilon_ca As Object

    Private m_beta_fcm As Object

    'C50/60
    Private m_alfa_compressionblock As Object
    Private m_beta_compressionblock As Object

    Property MaterialType As String
        Get
            ' Plain storage with no check. setGrade writes the label here before looking it up.
            Return m_MaterialType
        End Get
        Set(ByVal value As String)
            m_MaterialType = value
        End Set
    End Property

    Dim m_MaterialType As String

    ''' <summary>
    ''' Fills every table-driven field for the grade named by sg. Before that it resets
    ''' MaterialType, gamma_c, gamma_cE, epsilon_ctu and alpha_cc, replacing any values set earlier.
    ''' Because these assignments come before the Select, an unknown label still changes them, while
    ''' the table fields keep the previous grade's values when ArgumentException is thrown.
    ''' </summary>
    Public Sub setGrade(ByVal sg As String)

        MaterialType = sg

        m_gamma_c = 1.5
        m_gamma_cE = 1.2

        m_epsilon_ctu = 0

        m_alpha_cc = 1.0

        ' The whole string must match, so callers must pass a bare label such as "C25/30".
        ' ReadData trims the line for this reason.
        Select Case sg

            Case "C12/15"
                m_fctk005 = 1.1
                m_fctm = 1.6
                m_fctk095 = 2.0
                m_fck = 12.0
                m_fcm = 20.0
                m_Ecm = 27000.0
                m_epsilon_c2 = 0.002
                m_epsilon_cu2 = 0.0035
                m_epsilon_c3 = 0.00175
                m_epsilon_cu3 = 0.0035
                m_nKoefficient = 2.0
                m_epsilon_cdi_cemS = 0.00036
                m_epsilon_cdi_cemN = 0.000441
                m_epsilon_cdi_cemR = 0.0006
                m_epsilon_ca = 0.000005
                m_beta_fcm = 3.76
                m_alfa_compressionblock = 0.81
                m_beta_compressionblock = 0.416

            Case "C16/20"
                m_fctk005 = 1.3
                m_fctm = 1.9
                m_fctk095 = 2.5
                m_fck = 16.0
                m_fcm = 24.0
                m_Ecm = 29000.0
                m_epsilon_c2 = 0.002
                m_epsilon_cu2 = 0.0035
                m_epsilon_c3 = 0.00175
                m_epsilon_cu3 = 0.0035
                m_nKoefficient = 2.0
                m_epsilon_cdi_cemS = 0.000342
                m_epsilon_cdi_cemN = 0.000421
                m_epsilon_cdi_cemR = 0.000574
                m_epsilon_ca = 0.000015
                m_beta_fcm = 3.43
                m_alfa_compressionblock = 0.81
                m_beta_compressionblock = 0.416

            Case "C20/25"
                m_fctk005 = 1.5
                m_fctm = 2.2
                m_fctk095 = 2.9
                m_fck = 20
                m_fcm = 28
                m_Ecm = 30000.0
                m_epsilon_c2 = 0.002
                m_epsilon_cu2 = 0.0035
                m_epsilon_c3 = 0.00175
                m_epsilon_cu3 = 0.0035
                m_nKoefficient = 2.0
                m_epsilon_cdi_cemS = 0.000325
                m_epsilon_cdi_cemN = 0.000401
                m_epsilon_cdi_cemR = 0.00055
                m_epsilon_ca = 0.000025
                m_beta_fcm = 3.18
                m_alfa_compressionblock = 0.81
                m_beta_compressionblock = 0.416

            ' The default grade. After scaling, these values give fck 2.5E7, fcm 3.3E7 and Ecm
            ' 3.1E10.
            Case "C25/30"
                m_fctk005 = 1.8
                m_fctm = 2.6
                m_fctk095 = 3.3
                m_fck = 25
                m_fcm = 33
                m_Ecm = 31000.0
                m_epsilon_c2 = 0.002
                m_epsilon_cu2 = 0.0035
                m_epsilon_c3 = 0.00175
                m_epsilon_cu3 = 0.0035
                m_nKoefficient = 2.0
                m_epsilon_cdi_cemS = 0.000304
                m_epsilon_cdi_cemN = 0.000378
                m_epsilon_cdi_cemR = 0.00052
                m_epsilon_ca = 0.0000375
                m_beta_fcm = 2.93
                m_alfa_compressionblock = 0.81
                m_beta_compressionblock = 0.416

            Case "C30/37"
                m_fctk005 = 2
                m_fctm = 2.9
                m_fctk095 = 3.8
                m_fck = 30.0
                m_fcm = 38.0
                m_Ecm = 33000.0
                m_epsilon_c2 = 0.002
                m_epsilon_cu2 = 0.0035
                m_epsilon_c3 = 0.00175
                m_epsilon_cu3 = 0.0035
                m_nKoefficient = 2.0
                m_epsilon_cdi_cemS = 0.000285
                m_epsilon_cdi_cemN = 0.000356
                m_epsilon_cdi_cemR = 0.000492
                m_epsilon_ca = 0.00005
                m_beta_fcm = 2.73
                m_alfa_compressionblock = 0.81
                m_beta_compressionblock = 0.416

            Case "C35/45"
                m_fctk005 = 2.2
                m_fctm = 3.2
                m_fctk095 = 4.2
                m_fck = 35.0
                m_fcm = 43
                m_Ecm = 34000.0
                m_epsilon_c2 = 0.002
                m_epsilon_cu2 = 0.0035
                m_epsilon_c3 = 0.00175
                m_epsilon_cu3 = 0.0035
                m_nKoefficient = 2.0
                m_epsilon_cdi_cemS = 0.000267
                m_epsilon_cdi_cemN = 0.000335
                m_epsilon_cdi_cemR = 0.000466
                m_epsilon_ca = 0.0000625
                m_beta_fcm = 2.56
                m_alfa_compressionblock = 0.81
                m_beta_compressionblock = 0.416

            Case "C40/50"
                m_fctk005 = 2.5
                m_fctm = 3.5
                m_fctk095 = 4.6
                m_fck = 40.0
                m_fcm = 48
                m_Ecm = 35000.0
                m_epsilon_c2 = 0.002
                m_epsilon_cu2 = 0.0035
                m_epsilon_c3 = 0.00175
                m_epsilon_cu3 = 0.0035
                m_nKoefficient = 2.0
                m_epsilon_cdi_cemS = 0.00025
                m_epsilon_cdi_cemN = 0.000315
                m_epsilon_cdi_cemR = 0.000441
                m_epsilon_ca = 0.000075
                m_beta_fcm = 2.43
                m_alfa_compressionblock = 0.81
                m_beta_compressionblock = 0.416

            Case "C45/55"
                m_fctk005 = 2.7
                m_fctm = 3.8
                m_fctk095 = 4.9
                m_fck = 45.0
                m_fcm = 53
                m_Ecm = 36000.0
                m_epsilon_c2 = 0.002
                m_epsilon_cu2 = 0.0035
                m_epsilon_c3 = 0.00175
                m_epsilon_cu3 = 0.0035
                m_nKoefficient = 2.0
                m_epsilon_cdi_cemS = 0.000235
                m_epsilon_cdi_cemN = 0.000297
                m_epsilon_cdi_cemR = 0.000418
                m_epsilon_ca = 0.0000875
                m_beta_fcm = 2.31
                m_alfa_compressionblock = 0.81
                m_beta_compressionblock = 0.416

            Case "C50/60"
                m_fctk005 = 2.9
                m_fctm = 4.1
                m_fctk095 = 5.3
                m_fck = 50.0
                m_fcm = 58
                m_Ecm = 37000.0
                m_epsilon_c2 = 0.002
                m_epsilon_cu2 = 0.0035
                m_epsilon_c3 = 0.00175
                m_epsilon_cu3 = 0.0035
                m_nKoefficient = 2.0
                m_epsilon_cdi_cemS = 0.00022
                m_epsilon_cdi_cemN = 0.00028
                m_epsilon_cdi_cemR = 0.000395
                m_epsilon_ca = 0.0001
                m_beta_fcm = 2.21
                m_alfa_compressionblock = 0.81
                m_beta_compressionblock = 0.416

            ' From this grade on, the strain limits, n and the stress-block factors vary by grade
            ' instead of keeping the values used up to C50/60. For example, epsilon_cu2 drops from
            ' 0.0035 to 0.0031.
            Case "C55/67" 'C55/67
                m_fctk005 = 3.0
                m_fctm = 4.2
                m_fctk095 = 5.5
                m_fck = 55.0
                m_fcm = 63
                m_Ecm = 38000.0
                m_epsilon_c2 = 0.0022
                m_epsilon_cu2 = 0.0031
                m_epsilon_c3 = 0.0018
                m_epsilon_cu3 = 0.0031
                m_nKoefficient = 1.75
                m_epsilon_cdi_cemS = 0.000206
                m_epsilon_cdi_cemN = 0.000263
                m_epsilon_cdi_cemR = 0.000374
                m_epsilon_ca = 0.0001125
                m_beta_fcm = 2.12
                m_alfa_compressionblock = 0.742
                m_beta_compressionblock = 0.392

            Case "C60/75" 'C60/75
                m_fctk005 = 3.1
                m_fctm = 4.4
                m_fctk095 = 5.7
                m_fck = 60.0
                m_fcm = 68
                m_Ecm = 39000.0
                m_epsilon_c2 = 0.0023
                m_epsilon_cu2 = 0.0029
                m_epsilon_c3 = 0.0019
                m_epsilon_cu3 = 0.0029
                m_nKoefficient = 1.6
                m_epsilon_cdi_cemS = 0.000193
                m_epsilon_cdi_cemN = 0.000248
                m_epsilon_cdi_cemR = 0.000354
                m_epsilon_ca = 0.000125
                m_beta_fcm = 2.04
                m_alfa_compressionblock = 0.695
                m_beta_compressionblock = 0.377

            Case "C70/85" 'C70/85
                m_fctk005 = 3.2
                m_fctm = 4.6
                m_fctk095 = 6.0
                m_fck = 70.0
                m_fcm = 78
                m_Ecm = 41000.0
                m_epsilon_c2 = 0.0024
                m_epsilon_cu2 = 0.0027
                m_epsilon_c3 = 0.002
                m_epsilon_cu3 = 0.0027
                m_nKoefficient = 1.45
                m_epsilon_cdi_cemS = 0.00017
                m_epsilon_cdi_cemN = 0.00022
                m_epsilon_cdi_cemR = 0.000317
                m_epsilon_ca = 0.00015
                m_beta_fcm = 1.9
                m_alfa_compressionblock = 0.637
                m_beta_compressionblock = 0.362

            Case "C80/95" 'C80/95
                m_fctk005 = 3.4
                m_fctm = 4.8
                m_fctk095 = 6.3
                m_fck = 80.0
                m_fcm = 88
                m_Ecm = 42000.0
                m_epsilon_c2 = 0.0025
                m_epsilon_cu2 = 0.0026
                m_epsilon_c3 = 0.0022
                m_epsilon_cu3 = 0.0026
                m_nKoefficient = 1.4
                m_epsilon_cdi_cemS = 0.000149
                m_epsilon_cdi_cemN = 0.000195
                m_epsilon_cdi_cemR = 0.000284
                m_epsilon_ca = 0.000175
                m_beta_fcm = 1.79
                m_alfa_compressionblock = 0.599
                m_beta_compressionblock = 0.355

            Case "C90/105" 'C90/105
                m_fctk005 = 3.5
                m_fctm = 5.0
                m_fctk095 = 6.6
                m_fck = 90.0
                m_fcm = 98
                m_Ecm = 44000.0
                m_epsilon_c2 = 0.0026
                m_epsilon_cu2 = 0.0026
                m_epsilon_c3 = 0.0023
                m_epsilon_cu3 = 0.0026
                m_nKoefficient = 1.4
                m_epsilon_cdi_cemS = 0.000131
                m_epsilon_cdi_cemN = 0.000173
                m_epsilon_cdi_cemR = 0.000255
                m_epsilon_ca = 0.0002
                m_beta_fcm = 1.7
                m_alfa_compressionblock = 0.583
                m_beta_compressionblock = 0.353


            ' Reached for any label not listed above, including an empty, untrimmed or differently
            ' written one.
            Case Else

                Throw New ArgumentException()

        End Select

    End Sub

    ''' <summary>
    ''' Reads a fixed sequence of lines: grade, vct, life time, dmax (optionally marked for creep),
    ''' the creep value if marked (optionally marked for cover and teta), the cover in m and teta
    ''' in degrees if marked, then the exposure-class block. Row is passed ByRef and gains one
    ''' per line read, so the caller can report the position.
    ''' </summary>
    Public Function ReadData(ByRef sr As System.IO.StreamReader, ByRef Row As Integer) As Integer

        Dim s As String

        ' ReadLine returns Nothing at the end of the stream, and the Contains call below then
        ' throws. The input must therefore hold every expected line.
        s = sr.ReadLine()
        Row += 1

        ' Everything from the first "//" onward is dropped, so a line can carry a trailing note.
        ' For example, "C25/30 // grade" becomes "C25/30 ".
        If s.Contains("//") Then
            Dim i As Integer = s.IndexOf("//")
            s = s.Remove(i)
        End If

        ' The remaining text, trimmed, must match a grade label exactly. Otherwise setGrade throws
        ' ArgumentException.
        setGrade(s.Trim)

        s = sr.ReadLine()
        Row += 1

        If s.Contains("//") Then
            Dim i As Integer = s.IndexOf("//")
            s = s.Remove(i)
        End If

        ' The remaining text is converted implicitly to Double, using the current culture, before
        ' the setter's positive check. Text that is not a number throws during the conversion.
        vct = s

        s = sr.ReadLine()
        Row += 1

        If s.Contains("//") Then
            Dim i As Integer = s.IndexOf("//")
            s = s.Remove(i)
        End If

        ' The text is converted to Integer, so a fractional entry is rounded before the positive
        ' check runs.
        LifeTime = s

        s = sr.ReadLine()
        Row += 1

        ' The marker is searched for before the comment is stripped, so "Creep" can sit in the
        ' trailing note of the dmax line.
        Dim hasCreep As Boolean = False
        If s.Contains("Creep") Then
            hasCreep = True
        End If

        If s.Contains("//") Then
            Dim i As Integer = s.IndexOf("//")
            s = s.Remove(i)
        End If

        ' Converted and checked the same way as vct: the value must be a number greater than zero.
        dmax = s

        If hasCreep Then
            s = sr.ReadLine()
            Row += 1
            ' The creep line may in turn mark the cover and teta rows that follow it, new version.
            Dim hasCover As Boolean = s.Contains("Cover")

            If s.Contains("//") Then
                Dim i As Integer = s.IndexOf("//")
                s = s.Remove(i)
            End If

            ' The text before "//" must convert to a number from 0 to 7, or the setter throws.
            creepValue = s
            If hasCover Then
                ' Each of these two lines is read directly, with no Nothing check. Split keeps the
                ' text before the first "//", and that text is converted to Double. The cover is
                ' read first and teta second; teta is given in degrees, as its setter expects.
                userCover_c1 = Split(sr.ReadLine(), "//")(0)
                teta_ShearCracks = Split(sr.ReadLine(), "//")(0)
                ' Counted once for both reads, so Row is advanced only after both values are
                ' accepted.
                Row += 2
            End If

        Else
            ' Files without the marker get the constructor's default again, which replaces any
            ' creep value set earlier.
            creepValue = 3.0
        End If

        ' Row is passed on ByRef, so the exposure block continues the line count from this point.
        ExposureClass.ReadData(sr, Row)

    End Function

End Class
