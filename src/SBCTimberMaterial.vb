''' <summary>
''' Describes a timber material for structural design checks: the characteristic strengths,
''' stiffnesses and densities of one strength class, plus the partial and modification factors that
''' depend on material type, service class and load duration class. ReadData or setGrade fills the
''' backing fields in MPa and sets MaterialType; the strength and stiffness getters scale them to
''' Pa. gammaM, beta_c, kdef, kmod and GetE then branch on the shared MaterialType, ServiceClass and
''' LoadDurationClass strings. A grade must be chosen before any strength is read, otherwise the
''' getters return 0 and the factor functions fall through to their defaults.
''' </summary>
Public Class SBCTimberMaterial
    Inherits SBCMaterial

    ''' <summary>
    ''' 101 slots, of which the constructor fills indices 0 to 14 in the same order as the Case
    ''' labels in setGrade; the rest stay Nothing.
    ''' </summary>
    Public GradeArray(100) As String
    ''' <summary>
    ''' Holds 14, the highest filled index of GradeArray, not the number of grades (15), so a loop
    ''' over the grades runs 0 To GradeNr inclusive.
    ''' </summary>
    Public GradeNr As Integer
    Public Sub New()
        ' Goes through the ServiceClass setter, so it is validated like any other assignment; it
        ' stays "3" until a caller or ReadData changes it.
        ServiceClass = "3"

        ' Each name here must match a Case in setGrade exactly, otherwise choosing it from this
        ' list makes setGrade throw ArgumentException.
        GradeArray(0) = "C14"
        GradeArray(1) = "C18"
        GradeArray(2) = "C24"
        GradeArray(3) = "C30"
        GradeArray(4) = "C35"
        GradeArray(5) = "GL24c"
        GradeArray(6) = "GL28c"
        GradeArray(7) = "GL32c"
        GradeArray(8) = "GL36c"
        GradeArray(9) = "GL24h"
        GradeArray(10) = "GL28h"
        GradeArray(11) = "GL32h"
        GradeArray(12) = "GL36h"
        GradeArray(13) = "L40s"
        GradeArray(14) = "L40c"
        GradeNr = 14
    End Sub

    ''' <summary>
    ''' Stored without validation; gammaM, beta_c, kdef and kmod compare it against the exact
    ''' strings "Solid timber", "Glued laminated timber" and (beta_c only) "LVL", and setGrade
    ''' overwrites it for every known grade.
    ''' </summary>
    Public Property MaterialType() As String
        Get
            Return m_MaterialType
        End Get
        Set(ByVal Value As String)
            m_MaterialType = Value
        End Set
    End Property
    Private m_MaterialType As String
    Public Property ServiceClass() As String
        Get
            Return m_ServiceClass
        End Get
        Set(ByVal Value As String)
            ' Only the exact strings "1", "2" and "3" pass, so " 2" or "2.0" is rejected; ReadData
            ' trims first. A rejected value shows a message box and keeps the previous value, no
            ' exception is raised, and the caller can tell only by reading the property back.
            If Value = "1" Or Value = "2" Or Value = "3" Then
                m_ServiceClass = Value
            Else
                MsgBox("Klimatklassen måste vara 1, 2 eller 3.")
            End If
        End Set
    End Property
    Private m_ServiceClass As String
    Public Property LoadDurationClass() As String
        Get
            Return m_LoadDurationClass
        End Get
        Set(ByVal Value As String)
            ' These five Swedish names are the same strings kmod matches on; any other value is
            ' refused with a message box and the old value (Nothing on a new object) is kept.
            If Value = "Permanent" Or Value = "Lång" Or Value = "Medellång" Or Value = "Kort" Or Value = "Momentan" Then
                m_LoadDurationClass = Value
            Else
                MsgBox("Klimatklassen måste vara Permanent, Lång, Medellång, Kort eller Momentan.")
            End If
        End Set
    End Property
    Private m_LoadDurationClass As String
    Public Property Grade() As String
        Get
            Return m_Grade
        End Get
        Set(ByVal Value As String)
            'Strength classes for timber (C) shall be in accordance with Table 4.1
            'Typical designations for glue laminated timber (GL) are given in Table 4.2.
            'Strength classes for LVL are given in Table 4.3
            m_Grade = Value
        End Set
    End Property
    Private m_Grade As String
    Public Property fmk() As Double
        Get
            ' The backing field holds MPa and the getter returns Pa, while the setter stores its
            ' argument unscaled, so the setter takes MPa: fmk = 24 reads back as 2.4E+07.
            fmk = m_fmk * 1.0E+06 'Unit= Pa
        End Get
        Set(ByVal Value As Double)
            ' Not (Value > 0.0) rejects zero, negatives and also NaN, because every comparison
            ' with NaN is False.
            If Not (Value > 0.0) Then
                Dim tempE As New Exception("yield strength >0")
                Throw tempE
            End If
            m_fmk = Value
        End Set
    End Property
    Private m_fmk As Double
    ''' <summary>
    ''' Returns 1.3 for solid timber and 1.25 for glued laminated timber; for any other
    ''' MaterialType, including "LVL" or Nothing, it returns -1, so a caller must check for a
    ''' negative result before dividing by it.
    ''' </summary>
    Public Function gammaM() As Double

        'Table 2.2
        If MaterialType = "Solid timber" Then
            Return 1.3
        ElseIf MaterialType = "Glued laminated timber" Then
            Return 1.25
        Else
            Return -1
        End If
    End Function
    Public Property ftk() As Double
        Get
            ' Same MPa-to-Pa scaling as fmk: C24 stores 14 and this returns 1.4E+07.
            ftk = m_ftk * 1.0E+06
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0.0) Then
                Dim tempE As New Exception("yield strength >0")
                Throw tempE
            End If
            m_ftk = Value
        End Set
    End Property
    Private m_ftk As Double
    Public Property ft90k() As Double
        Get
            ft90k = m_ft90k * 1.0E+06
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0.0) Then
                Dim tempE As New Exception("yield strength >0")
                Throw tempE
            End If
            m_ft90k = Value
        End Set
    End Property
    Private m_ft90k As Double
    Public Property fck() As Double
        Get
            fck = m_fck * 1.0E+06
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0.0) Then
                Dim tempE As New Exception("yield strength >0")
                Throw tempE
            End If
            m_fck = Value
        End Set
    End Property
    Private m_fck As Double
    Public Property fc90k() As Double
        Get
            ' Scaled like the other strengths; C14 stores 2.0 and this returns 2.0E+06.
            Return m_fc90k * 1.0E+06
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0.0) Then
                Dim tempE As New Exception("Characteristic compressive strength perpendicular to the grain >0")
                Throw tempE
            End If
            m_fc90k = Value
        End Set
    End Property
    Private m_fc90k As Double
    Public Property fvk() As Double
        Get
            Return m_fvk * 1.0E+06
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0.0) Then
                Dim tempE As New Exception("Characteristic panel shear strength >0")
                Throw tempE
            End If
            m_fvk = Value
        End Set
    End Property
    Private m_fvk As Double
    Public Property E0_05() As Double
        Get
            ' Stiffness values follow the same rule: C24 stores 7400 and this returns 7.4E+09.
            Return m_E0_05 * 1.0E+06
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0.0) Then
                Dim tempE As New Exception("Fifth percentile value of modulus of elasticity >0")
                Throw tempE
            End If
            m_E0_05 = Value
        End Set
    End Property
    Private m_E0_05 As Double
    Public Property Emean() As Double
        Get
            Return m_Emean * 1.0E+06
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0.0) Then
                Dim tempE As New Exception("Mean value of modulus of elasticity >0")
                Throw tempE
            End If
            m_Emean = Value
        End Set
    End Property
    Private m_Emean As Double
    Public Property E90mean() As Double
        Get
            Return m_E90mean * 1.0E+06
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0.0) Then
                Dim tempE As New Exception("Mean value of modulus of elasticity perpendicular to the grai >0")
                Throw tempE
            End If
            m_E90mean = Value
        End Set
    End Property
    Private m_E90mean As Double
    Public Property Gmean() As Double
        Get
            Return m_Gmean * 1.0E+06
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0.0) Then
                Dim tempE As New Exception("Mean value of shear modulus >0")
                Throw tempE
            End If
            m_Gmean = Value
        End Set
    End Property
    Private m_Gmean As Double
    Public Property fi0_05() As Double
        Get
            ' Unlike the strength and stiffness getters, the densities are returned exactly as
            ' stored, with no factor, so C24 gives 350.
            Return m_fi0_05
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0.0) Then
                Dim tempE As New Exception("'Characteristic density >0")
                Throw tempE
            End If
            m_fi0_05 = Value
        End Set
    End Property
    Private m_fi0_05 As Double
    Public Property fimean() As Double
        Get
            Return m_fimean
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0.0) Then
                Dim tempE As New Exception("'Mean density >0")
                Throw tempE
            End If
            m_fimean = Value
        End Set
    End Property
    Private m_fimean As Double

    ''' <summary>
    ''' Replaces all twelve values and MaterialType for a known grade name. It writes the backing
    ''' fields directly, so the setters' positive-value checks are not run, and it is the only place
    ''' the m_ fields are filled besides those setters.
    ''' </summary>
    Public Sub setGrade(ByVal sg As String)
        Grade = sg
        Select Case sg
            ' The five C grades take every value from Table 4.1 and are typed as solid timber,
            ' which selects the solid-timber branches of gammaM, beta_c, kdef and kmod.
            Case "C14"
                'Table 4.1 Strength classes for timber (C)
                m_fmk = 14
                m_ftk = 8
                m_ft90k = 0.4
                m_fck = 16
                m_fc90k = 2.0
                m_fvk = 1.7
                m_E0_05 = 4700
                m_Emean = 7000
                m_E90mean = 230
                m_Gmean = 440
                m_fi0_05 = 290
                m_fimean = 350
                MaterialType = "Solid timber"
            Case "C18"
                'Table 4.1 Strength classes for timber (C)
                m_fmk = 18
                m_ftk = 11
                m_ft90k = 0.5
                m_fck = 18
                m_fc90k = 2.2
                m_fvk = 2.0
                m_E0_05 = 6000
                m_Emean = 9000
                m_E90mean = 300
                m_Gmean = 560
                m_fi0_05 = 320
                m_fimean = 380
                MaterialType = "Solid timber"
            Case "C24"
                'Table 4.1 Strength classes for timber (C)
                m_fmk = 24
                m_ftk = 14
                m_ft90k = 0.5
                m_fck = 21
                m_fc90k = 2.5
                m_fvk = 2.5
                m_E0_05 = 7400
                m_Emean = 11000
                m_E90mean = 370
                m_Gmean = 690
                m_fi0_05 = 350
                m_fimean = 420
                MaterialType = "Solid timber"
            Case "C30"
                'Table 4.1 Strength classes for timber (C)
                m_fmk = 30
                m_ftk = 18
                m_ft90k = 0.6
                m_fck = 23
                m_fc90k = 2.7
                m_fvk = 3.0
                m_E0_05 = 8000
                m_Emean = 12000
                m_E90mean = 400
                m_Gmean = 750
                m_fi0_05 = 380
                m_fimean = 460
                MaterialType = "Solid timber"
            Case "C35"
                'Table 4.1 Strength classes for timber (C)
                m_fmk = 35
                m_ftk = 21
                m_ft90k = 0.6
                m_fck = 25
                m_fc90k = 2.8
                m_fvk = 3.4
                m_E0_05 = 8700
                m_Emean = 13000
                m_E90mean = 430
                m_Gmean = 810
                m_fi0_05 = 400
                m_fimean = 480
                MaterialType = "Solid timber"
            ' In the glulam rows ft90k and E90mean are marked Assumed, and the characteristic and
            ' mean densities are set to the same number.
            Case "GL24c"
                m_fmk = 24        'Table 4.2
                m_ftk = 14        'Table 4.2
                m_ft90k = 0.35    'Assumed
                m_fck = 21        'Table 4.2
                m_fc90k = 2.4     'Table 4.2
                m_fvk = 2.2       'Table 4.2
                m_E0_05 = 9400    'Table 4.2
                m_Emean = 11600   'Table 4.2
                m_E90mean = 320   'Assumed
                m_Gmean = 590     'Table 4.2
                m_fi0_05 = 350    'Table 4.2
                m_fimean = 350    'Table 4.2
                MaterialType = "Glued laminated timber"
            Case "GL28c"
                m_fmk = 28        'Table 4.2
                m_ftk = 16.5      'Table 4.2
                m_ft90k = 0.4     'Assumed
                m_fck = 24        'Table 4.2
                m_fc90k = 2.7     'Table 4.2
                m_fvk = 2.7       'Table 4.2
                m_E0_05 = 10200   'Table 4.2
                m_Emean = 12600   'Table 4.2
                m_E90mean = 390   'Assumed
                m_Gmean = 720     'Table 4.2
                m_fi0_05 = 380    'Table 4.2
                m_fimean = 380    'Table 4.2
                MaterialType = "Glued laminated timber"
            Case "GL32c"
                m_fmk = 32        'Table 4.2
                m_ftk = 19.5      'Table 4.2
                m_ft90k = 0.45    'Assumed
                m_fck = 26.5      'Table 4.2
                m_fc90k = 3       'Table 4.2
                m_fvk = 3.2       'Table 4.2
                m_E0_05 = 11100   'Table 4.2
                m_Emean = 13700   'Table 4.2
                m_E90mean = 420   'Assumed
                m_Gmean = 780     'Table 4.2
                m_fi0_05 = 410    'Table 4.2
                m_fimean = 410    'Table 4.2
                MaterialType = "Glued laminated timber"
            Case "GL36c"
                m_fmk = 36        'Table 4.2
                m_ftk = 22.5      'Table 4.2
                m_ft90k = 0.5     'Assumed
                m_fck = 29        'Table 4.2
                m_fc90k = 3.3     'Table 4.2
                m_fvk = 3.8       'Table 4.2
                m_E0_05 = 11900   'Table 4.2
                m_Emean = 14700   'Table 4.2
                m_E90mean = 460   'Assumed
                m_Gmean = 850     'Table 4.2
                m_fi0_05 = 430    'Table 4.2
                m_fimean = 430    'Table 4.2
                MaterialType = "Glued laminated timber"
            Case "GL24h"
                m_fmk = 24        'Table 4.2
                m_ftk = 16.5      'Table 4.2
                m_ft90k = 0.4     'Assumed
                m_fck = 24        'Table 4.2
                m_fc90k = 2.7     'Table 4.2
                m_fvk = 2.7       'Table 4.2
                m_E0_05 = 9400    'Table 4.2
                m_Emean = 11600   'Table 4.2
                m_E90mean = 390   'Assumed
                m_Gmean = 720     'Table 4.2
                m_fi0_05 = 380    'Table 4.2
                m_fimean = 380    'Table 4.2
                MaterialType = "Glued laminated timber"
            Case "GL28h"
                m_fmk = 28        'Table 4.2
                m_ftk = 19.5      'Table 4.2
                m_ft90k = 0.45    'Assumed
                m_fck = 26.5      'Table 4.2
                m_fc90k = 3       'Table 4.2
                m_fvk = 3.2       'Table 4.2
                m_E0_05 = 10200   'Table 4.2
                m_Emean = 12600   'Table 4.2
                m_E90mean = 420   'Assumed
                m_Gmean = 780     'Table 4.2
                m_fi0_05 = 410    'Table 4.2
                m_fimean = 410    'Table 4.2
                MaterialType = "Glued laminated timber"
            Case "GL32h"
                m_fmk = 32        'Table 4.2
                m_ftk = 22.5      'Table 4.2
                m_ft90k = 0.5     'Assumed
                m_fck = 29        'Table 4.2
                m_fc90k = 3.3     'Table 4.2
                m_fvk = 3.8       'Table 4.2
                m_E0_05 = 11100   'Table 4.2
                m_Emean = 13700   'Table 4.2
                m_E90mean = 420   'Assumed
                m_Gmean = 850     'Table 4.2
                m_fi0_05 = 430    'Table 4.2
                m_fimean = 430    'Table 4.2
                MaterialType = "Glued laminated timber"
            Case "GL36h"
                m_fmk = 36        'Table 4.2
                m_ftk = 26        'Table 4.2
                m_ft90k = 0.6     'Assumed
                m_fck = 31        'Table 4.2
                m_fc90k = 3.6     'Table 4.2
                m_fvk = 4.3       'Table 4.2
                m_E0_05 = 11900   'Table 4.2
                m_Emean = 14700   'Table 4.2
                m_E90mean = 460   'Assumed
                m_Gmean = 910     'Table 4.2
                m_fi0_05 = 450    'Table 4.2
                m_fimean = 450    'Table 4.2
                MaterialType = "Glued laminated timber"
            ' Both L40 grades are typed "Glued laminated timber", so gammaM, kdef, kmod and beta_c
            ' treat them as glulam, and setGrade never produces the "LVL" type that beta_c tests
            ' for.
            Case "L40s"
                m_fmk = 30        'Table 4.3
                m_ftk = 22.5      'Table 4.3
                m_ft90k = 0.4     'Assumed
                m_fck = 29        'Table 4.3
                m_fc90k = 2.7     'Table 4.3
                m_fvk = 3.5       'Table 4.3
                m_E0_05 = 11100   'Table 4.3
                m_Emean = 13200   'Table 4.3
                m_E90mean = 410   'Assumed
                m_Gmean = 760     'Table 4.3
                m_fi0_05 = 430    'Table 4.3
                m_fimean = 430    'Table 4.3
                MaterialType = "Glued laminated timber"
            Case "L40c"
                m_fmk = 30.8      'Table 4.3
                m_ftk = 17.6      'Table 4.3
                m_ft90k = 0.4     'Assumed
                m_fck = 25.4      'Table 4.3
                m_fc90k = 2.7     'Table 4.3
                m_fvk = 3.5       'Table 4.3
                m_E0_05 = 11500   'Table 4.3
                m_Emean = 13000   'Table 4.3
                m_E90mean = 410   'Assumed
                m_Gmean = 760     'Table 4.3
                m_fi0_05 = 400    'Table 4.3
                m_fimean = 400    'Table 4.3
                MaterialType = "Glued laminated timber"
            Case Else
                ' Reached for any name without a matching Case, including Nothing, an empty string
                ' or a name with extra spaces; the exception carries no message, and Grade has
                ' already been set to the rejected name.
                Dim tempe As New ArgumentException
                Throw tempe
        End Select

    End Sub
    ''' <summary>
    ''' Divides the mean modulus in Pa by 1 + kdef. For C24 in service class 3: 11000 MPa gives
    ''' 1.1E+10 Pa, kdef is 2.0, and the result is 1.1E+10 / 3 ≈ 3.67E+09 Pa.
    ''' </summary>
    Public Overrides Function GetE() As Double
        Return Emean / (1 + kdef)
    End Function
    ''' <summary>
    ''' Returns 0.2 for solid timber and 0.1 for glued laminated timber or LVL; for any other
    ''' MaterialType no Return runs, so the function yields 0, the default Double.
    ''' </summary>
    Public Function beta_c() As Double
        'beta_c Advancement factor for LVL and glulam, defined in table 2.10 (-)
        '    Solid = 0.2
        '    GL32 0.1
        '    LVL 0.1
        Const Solid As Double = 0.2
        ' Used for every glued laminated grade, not only GL32, because the branch tests only
        ' MaterialType.
        Const GL32 As Double = 0.1
        Const LVL As Double = 0.1

        If MaterialType = "Solid timber" Then
            Return Solid
        ElseIf MaterialType = "Glued laminated timber" Then
            Return GL32
        ElseIf MaterialType = "LVL" Then
            Return LVL
        End If

    End Function
    ''' <summary>
    ''' The factor depends only on the service class and is the same for solid and glued laminated
    ''' timber: "2" gives 0.8, so GetE divides Emean by 1.8. Any other MaterialType or ServiceClass
    ''' string yields 0, which leaves GetE equal to Emean.
    ''' </summary>
    Public Function kdef() As Double
        '         kdef Deformation factor (-), defined in table 3.1 Deformation factor
        '        Material      Service class
        '        1             2       3
        '
        '        steel             0       0       0
        '        concrete          0       0       0
        '        timber            0.6     0.8     2.0
        '        glulam            0.6     0.8     2.0


        Const k_Def_1 As Double = 0.6
        Const k_Def_2 As Double = 0.8
        Const k_Def_3 As Double = 2.0
        If MaterialType = "Solid timber" Then
            Select Case ServiceClass
                Case "1"
                    Return k_Def_1
                Case "2"
                    Return k_Def_2
                Case "3"
                    Return k_Def_3
            End Select
        ElseIf MaterialType = "Glued laminated timber" Then
            Select Case ServiceClass
                Case "1"
                    Return k_Def_1
                Case "2"
                    Return k_Def_2
                Case "3"
                    Return k_Def_3
            End Select
        End If
    End Function

    ''' <summary>
    ''' Chooses the factor by MaterialType, then ServiceClass, then LoadDurationClass. If any of the
    ''' three is unmatched, for example LoadDurationClass never set, no Return runs and the result
    ''' is 0.
    ''' </summary>
    Public Function kmod() As Double
        'kmod 
        '    type of material
        '    service class
        '    load duration class

        Const kmod_SC1_Instantaneous As Double = 1.1
        Const kmod_SC1_Short As Double = 0.9
        Const kmod_SC1_Medium As Double = 0.8
        Const kmod_SC1_Long As Double = 0.7
        Const kmod_SC1_Permanent As Double = 0.6

        ' The service class 2 values are identical to service class 1; only class 3 is lower.
        Const kmod_SC2_Instantaneous As Double = 1.1
        Const kmod_SC2_Short As Double = 0.9
        Const kmod_SC2_Medium As Double = 0.8
        Const kmod_SC2_Long As Double = 0.7
        Const kmod_SC2_Permanent As Double = 0.6

        ' Example: a C24 member in service class "3" with load duration "Kort" returns 0.7.
        Const kmod_SC3_Instantaneous As Double = 0.9
        Const kmod_SC3_Short As Double = 0.7
        Const kmod_SC3_Medium As Double = 0.65
        Const kmod_SC3_Long As Double = 0.55
        Const kmod_SC3_Permanent As Double = 0.5


        ' The solid and glued laminated branches return the same constants for every combination,
        ' so the material type matters here only in that other types get 0.
        If MaterialType = "Solid timber" Then

            Select Case ServiceClass
                Case "1"
                    'Första klimatklassen
                    Select Case LoadDurationClass
                        Case "Permanent"
                            Return kmod_SC1_Permanent
                        Case "Lång"
                            Return kmod_SC1_Long
                        Case "Medellång"
                            Return kmod_SC1_Medium
                        Case "Kort"
                            Return kmod_SC1_Short
                        Case "Momentan"
                            Return kmod_SC1_Instantaneous
                    End Select
                Case "2"
                    'Andra klimatklassen
                    Select Case LoadDurationClass
                        Case "Permanent"
                            Return kmod_SC2_Permanent
                        Case "Lång"
                            Return kmod_SC2_Long
                        Case "Medellång"
                            Return kmod_SC2_Medium
                        Case "Kort"
                            Return kmod_SC2_Short
                        Case "Momentan"
                            Return kmod_SC2_Instantaneous
                    End Select
                Case "3"
                    'Tredje klimatklassen
                    Select Case LoadDurationClass
                        Case "Permanent"
                            Return kmod_SC3_Permanent
                        Case "Lång"
                            Return kmod_SC3_Long
                        Case "Medellång"
                            Return kmod_SC3_Medium
                        Case "Kort"
                            Return kmod_SC3_Short
                        Case "Momentan"
                            Return kmod_SC3_Instantaneous
                    End Select
            End Select

        ElseIf MaterialType = "Glued laminated timber" Then

            Select Case ServiceClass
                Case "1"
                    'Första klimatklassen
                    Select Case LoadDurationClass
                        Case "Permanent"
                            Return kmod_SC1_Permanent
                        Case "Lång"
                            Return kmod_SC1_Long
                        Case "Medellång"
                            Return kmod_SC1_Medium
                        Case "Kort"
                            Return kmod_SC1_Short
                        Case "Momentan"
                            Return kmod_SC1_Instantaneous
                    End Select
                Case "2"
                    'Andra klimatklassen
                    Select Case LoadDurationClass
                        Case "Permanent"
                            Return kmod_SC2_Permanent
                        Case "Lång"
                            Return kmod_SC2_Long
                        Case "Medellång"
                            Return kmod_SC2_Medium
                        Case "Kort"
                            Return kmod_SC2_Short
                        Case "Momentan"
                            Return kmod_SC2_Instantaneous
                    End Select
                Case "3"
                    'Tredje klimatklassen
                    Select Case LoadDurationClass
                        Case "Permanent"
                            Return kmod_SC3_Permanent
                        Case "Lång"
                            Return kmod_SC3_Long
                        Case "Medellång"
                            Return kmod_SC3_Medium
                        Case "Kort"
                            Return kmod_SC3_Short
                        Case "Momentan"
                            Return kmod_SC3_Instantaneous
                    End Select
            End Select
        End If
    End Function
    ''' <summary>
    ''' Reads four lines in a fixed order: material type, grade, load duration class, service class.
    ''' Row is advanced once per line so the caller can locate input errors. No value is assigned to
    ''' the function, so it returns 0.
    ''' </summary>
    Public Function ReadData(ByRef sr As System.IO.StreamReader, ByRef Row As Integer) As Integer
        Dim tempstring As String

        ' At the end of the stream ReadLine returns Nothing, and the Contains call that follows
        ' throws NullReferenceException.
        tempstring = sr.ReadLine
        Row = Row + 1
        ' Only the text before "//" is kept, trimmed, so "C24 // comment" leaves "C24".
        If tempstring.Contains("//") Then
            Dim i As Integer = tempstring.IndexOf("//")
            tempstring = tempstring.Remove(i)
        End If
        ' For any known grade this value is overwritten by setGrade on the next line, so the grade
        ' line, not this one, decides the material type.
        MaterialType = tempstring.Trim


        tempstring = sr.ReadLine
        Row = Row + 1
        If tempstring.Contains("//") Then
            Dim i As Integer = tempstring.IndexOf("//")
            tempstring = tempstring.Remove(i)
        End If
        ' An unknown grade throws ArgumentException here after Row has already been counted, and
        ' the last two lines stay unread in the stream.
        setGrade(tempstring.Trim)
        tempstring = sr.ReadLine
        Row = Row + 1
        If tempstring.Contains("//") Then
            Dim i As Integer = tempstring.IndexOf("//")
            tempstring = tempstring.Remove(i)
        End If
        ' A value outside the five accepted names shows a message box and leaves LoadDurationClass
        ' unchanged, which is Nothing on a new object, so kmod then returns 0.
        LoadDurationClass = tempstring.Trim

        tempstring = sr.ReadLine
        Row = Row + 1
        If tempstring.Contains("//") Then
            Dim i As Integer = tempstring.IndexOf("//")
            tempstring = tempstring.Remove(i)
        End If
        ' "2 // klimat" is cut to "2 " and trimmed to "2", which the setter accepts; anything else
        ' keeps the constructor's default of "3".
        ServiceClass = tempstring.Trim


    End Function

End Class
