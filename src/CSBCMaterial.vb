''' <summary>
''' Holds material and section data for a structural calculation: a base material with an elastic
''' modulus, a reinforcing-bar material, a section with a moment of inertia, and a structural-steel
''' material. Both material subclasses store strengths in MPa and their getters multiply by 1e6, so
''' callers read pascals, and E is likewise stored in pascals. Each material picks its values
''' through setGrade, which maps an exact grade string to strengths and throws ArgumentException for
''' any other string; the reinforcement class also refills its diameter table from the grade.
''' ReadData takes grade lines from a stream, cuts text from "//" on, passes the trimmed rest to
''' setGrade and advances the caller's row counter for each line read.
''' </summary>
Public Class SBCMaterial
    'This could be the basis for e.g
    Protected E As Double = 1

    Public Overridable Function GetE() As Double
        Return E
    End Function


    ''' <summary>
    ''' The base returns a placeholder text; both subclasses override it to return their
    ''' MaterialType.
    ''' </summary>
    Public Overridable Function GetMaterialType() As String
        Return ("no material set")
    End Function

End Class

Public Class SBCReinforcementMaterial
    Inherits SBCMaterial
    ''' <summary>
    ''' Grades offered by this class fill indices 0 to 5, and GradeNr holds the last filled index
    ''' rather than a count.
    ''' </summary>
    Public GradeArray(100) As String
    Public GradeNr As Integer
    ''' <summary>
    ''' Standard bar diameters in millimetres for the current grade. Only the first nDiameters
    ''' entries belong to it, because SetStandardDiameters overwrites without clearing: going from
    ''' an eight-diameter grade to a seven-diameter grade leaves the old value at index 7.
    ''' </summary>
    Public DiameterArray(10) As Integer
    Public nDiameters As Integer
    Private m_alfa_Stirrup

    ''' <summary>
    ''' The setter takes degrees and accepts 10 to 90 inclusive, throwing otherwise; the getter
    ''' returns radians, so setting 90 reads back as about 1.5708.
    ''' </summary>
    Public Property alfa_Stirrup() As Double
        Get
            alfa_Stirrup = m_alfa_Stirrup * Math.PI / 180
        End Get

        Set(ByVal Value As Double)
            If (Value < 10 _
               Or Value > 90) Then
                Dim MyException As _
                New System.Exception("10 deg < alfa_Stirrup  < 90 deg")
                Throw MyException
            End If
            m_alfa_Stirrup = Value
        End Set
    End Property

    Private m_Diameter As String
    ''' <summary>
    ''' Held as a string in metres; numbers assigned here become text, and arithmetic on it in
    ''' BarArea and ReadData depends on implicit conversion back to a number.
    ''' </summary>
    Public Property Diameter() As String
        Get
            Diameter = m_Diameter
        End Get

        Set(ByVal Value As String)
            m_Diameter = Value
        End Set
    End Property

    Private m_BarArea As String
    Public Property BarArea() As String
        Get
            ' Computed from m_Diameter on each read rather than from the value the setter stores:
            ' a diameter of 0.012 m gives 0.012 * 0.012 * π / 4 ≈ 1.131e-4 m².
            BarArea = (m_Diameter * m_Diameter * Math.PI / 4)
        End Get
        Set(ByVal Value As String)
            m_BarArea = Value
        End Set
    End Property

    Private m_MaterialType As String
    Public Property MaterialType() As String
        Get
            MaterialType = m_MaterialType
        End Get
        Set(ByVal Value As String)
            m_MaterialType = Value
        End Set
    End Property

    ''' <summary>
    ''' Divisor used by fyd, defaulting to 1.15; the setter rejects zero and negative values.
    ''' </summary>
    Private m_gamma_s As Double = 1.15
    Public Property gamma_s() As Double
        Get
            gamma_s = m_gamma_s
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0) Then
                Dim MyException As _
                New System.Exception("yield strength >0")
                Throw MyException
            End If
            m_gamma_s = Value
        End Set
    End Property

    ''' <summary>
    ''' Yield value in MPa, -1 until setGrade or the setter assigns it. The setter takes MPa while
    ''' the getter returns pascals: setGrade("B500B") stores 500 and fyk reads 5e8.
    ''' </summary>
    Private m_fyk As Double = -1
    Public Property fyk() As Double
        Get
            fyk = m_fyk * 1000000
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0) Then
                Dim MyException As _
                New System.Exception("yield strength >0")
                Throw MyException
            End If
            m_fyk = Value
        End Set
    End Property

    Public Property fyd() As Double
        Get
            ' Recomputed on every read, in pascals: B500B with the default divisor gives 5e8 /
            ' 1.15 ≈ 4.348e8.
            fyd = fyk / gamma_s
        End Get
        Set(ByVal Value As Double)

        End Set
    End Property

    ''' <summary>
    ''' Stored in MPa like m_fyk, but setGrade in this class never sets it, so fu reads -1e6 until
    ''' its setter is used.
    ''' </summary>
    Private m_fu As Double = -1
    Public Property fu() As Double
        Get
            fu = m_fu * 1000000
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0) Then
                Dim MyException As New System.Exception("ultimate strength >0")
                Throw MyException
            End If
            m_fu = Value
        End Set
    End Property

    Public Sub New()
        ' 200000 MPa expressed in pascals.
        E = 200000.0 * 1000000
        GradeArray(0) = "Ss 260S"
        GradeArray(1) = "B500B"
        GradeArray(2) = "Ks 600S"
        GradeArray(3) = "Ns 500"
        GradeArray(4) = "Nps 500"
        GradeArray(5) = "B500B-nät"

        ' Last index used above: six grades at indices 0 to 5.
        GradeNr = 5
        ' setGrade has to run before the next line, because it fills DiameterArray through
        ' SetStandardDiameters; for Ss 260S, DiameterArray(0) becomes 6 and Diameter becomes 0.006
        ' m.
        setGrade(GradeArray(0))
        Diameter = DiameterArray(0) / 1000
        ' Passes through the range-checked setter; 90 is the highest value it accepts.
        alfa_Stirrup = 90
    End Sub

    Public Sub setGrade(ByVal sg As String)

        ' Assigned before the name is checked, so an unknown string still replaces MaterialType,
        ' then ArgumentException is thrown with fyk and the diameter table left unchanged.
        MaterialType = sg

        Select Case sg
            Case "Ss 260S"
                m_fyk = 260
            Case "B500B"
                m_fyk = 500
            Case "Ks 600S"
                m_fyk = 600
            Case "Ns 500"
                m_fyk = 500
            Case "Nps 500"
                m_fyk = 500
            Case "B500B-nät"
                m_fyk = 500
            Case Else
                Dim MyException As New ArgumentException()
                Throw MyException
        End Select

        ' Reached only after a match above; its own Select covers the same six names.
        SetStandardDiameters(sg)
    End Sub

    Public Overrides Function GetMaterialType() As String
        Return MaterialType
    End Function

    Public Overrides Function GetE() As Double
        Return E
    End Function

    ''' <summary>
    ''' Sets nDiameters and the leading DiameterArray entries, in millimetres, for one of the six
    ''' grade names; any other name throws ArgumentException and changes nothing.
    ''' </summary>
    Public Sub SetStandardDiameters(ByVal material As String)

        Select Case material
            Case "Ss 260S"
                nDiameters = 8
                DiameterArray(0) = 6
                DiameterArray(1) = 8
                DiameterArray(2) = 10
                DiameterArray(3) = 12
                DiameterArray(4) = 16
                DiameterArray(5) = 20
                DiameterArray(6) = 25
                DiameterArray(7) = 32

            Case "B500B"
                nDiameters = 7
                DiameterArray(0) = 8
                DiameterArray(1) = 10
                DiameterArray(2) = 12
                DiameterArray(3) = 16
                DiameterArray(4) = 20
                DiameterArray(5) = 25
                DiameterArray(6) = 32

            Case "Ks 600S"
                nDiameters = 7
                DiameterArray(0) = 6
                DiameterArray(1) = 8
                DiameterArray(2) = 10
                DiameterArray(3) = 12
                DiameterArray(4) = 16
                DiameterArray(5) = 20
                DiameterArray(6) = 25

            Case "Ns 500"
                nDiameters = 8
                DiameterArray(0) = 5
                DiameterArray(1) = 6
                DiameterArray(2) = 7
                DiameterArray(3) = 8
                DiameterArray(4) = 9
                DiameterArray(5) = 10
                DiameterArray(6) = 11
                DiameterArray(7) = 12

            Case "Nps 500"
                nDiameters = 8
                DiameterArray(0) = 5
                DiameterArray(1) = 6
                DiameterArray(2) = 7
                DiameterArray(3) = 8
                DiameterArray(4) = 9
                DiameterArray(5) = 10
                DiameterArray(6) = 11
                DiameterArray(7) = 12

            Case "B500B-nät"
                nDiameters = 7
                DiameterArray(0) = 8
                DiameterArray(1) = 10
                DiameterArray(2) = 12
                DiameterArray(3) = 16
                DiameterArray(4) = 20
                DiameterArray(5) = 25
                DiameterArray(6) = 32

            Case Else
                Dim MyException As New ArgumentException()
                Throw MyException
        End Select
    End Sub

    ''' <summary>
    ''' Reads two lines: the grade name, then the diameter in mm. Text from "//" on is dropped.
    ''' Whatever remains of the first line, trimmed, must match a grade name exactly.
    ''' </summary>
    Function ReadData(ByRef sr As System.IO.StreamReader, ByRef Row As Integer) As Integer
        Dim temp As String = ""
        temp = sr.ReadLine
        Row += 1
        If temp.Contains("//") Then
            Dim column As Integer
            column = temp.IndexOf("//")
            ' Keeps only what precedes the first "//": "B500B  // grade" becomes "B500B  ", which
            ' trims to "B500B".
            temp = temp.Remove(column)
        End If
        ' An unknown grade throws here, after one line has been consumed and Row advanced.
        setGrade(temp.Trim)

        temp = sr.ReadLine
        Row += 1
        If temp.Contains("//") Then
            Dim column As Integer
            column = temp.IndexOf("//")
            temp = temp.Remove(column)
        End If
        ' Stored as text first; the division below converts it to a number, so a line reading 12
        ' yields 0.012 m.
        Diameter = temp
        'convert from mm to m when reading file
        Diameter = Diameter / 1000
    End Function

End Class


Public Class SBCSection

    Protected I As Double = 1 'I is the momemnt of inertia

    ''' <summary>
    ''' Every assignment, including the one in the constructor, writes the new value to the debug
    ''' output.
    ''' </summary>
    Protected m_Load_Parallel_to_Height As Boolean
    Public Property Load_Parallel_to_Height() As Boolean
        Get
            Load_Parallel_to_Height = m_Load_Parallel_to_Height
        End Get
        Set(ByVal Value As Boolean)
            m_Load_Parallel_to_Height = Value
            Debug.Write("Load_Parallel_to_Height= ")
            Debug.WriteLine(m_Load_Parallel_to_Height)
        End Set
    End Property

    Public Sub New()
        Load_Parallel_to_Height = True
    End Sub

    Public Overridable Function GetXSection() As String
        Return "EItype"
    End Function

    Public Overridable Function GetSectionType() As String

    End Function

    Public Overridable Function GetI(ByVal bz As Boolean) As Double
        Return I
    End Function

End Class

Public Class SBCSteelMaterial
    Inherits SBCMaterial
    ''' <summary>
    ''' Filled at indices 0 to 32, with index 32 assigned out of sequence; GradeNr = 32 is the last
    ''' filled index and the later entries stay Nothing.
    ''' </summary>
    Public GradeArray(100) As String
    Public GradeNr As Integer
    Private m_MaterialType As String
    Public Property MaterialType() As String
        Get
            MaterialType = m_MaterialType
        End Get
        Set(ByVal Value As String)
            m_MaterialType = Value
        End Set
    End Property

    ''' <summary>
    ''' Yield value in MPa, -1 until setGrade or the setter assigns it; the getter returns pascals,
    ''' so S 355 reads 3.55e8.
    ''' </summary>
    Private m_fy As Double = -1
    Public Property fy() As Double
        Get
            fy = m_fy * 1000000
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0) Then
                Dim MyException As _
                New System.Exception("yield strength >0")
                Throw MyException
            End If
            m_fy = Value
        End Set
    End Property

    ''' <summary>
    ''' setGrade sets this together with m_fy, both in MPa.
    ''' </summary>
    Private m_fu As Double = -1
    Public Property fu() As Double
        Get
            fu = m_fu * 1000000
        End Get
        Set(ByVal Value As Double)
            If Not (Value > 0) Then
                Dim MyException As New System.Exception("ultimate strength >0")
                Throw MyException
            End If
            m_fu = Value
        End Set
    End Property

    ''' <summary>
    ''' Lists grades but selects none, so fy and fu read -1e6 until setGrade runs.
    ''' </summary>
    Public Sub New()
        ' 210000 MPa in pascals.
        E = 210000.0 * 1000000
        GradeArray(0) = "S 235"
        GradeArray(1) = "S 275"
        GradeArray(2) = "S 355"
        GradeArray(3) = "S 450"

        GradeArray(4) = "S 275 N/NL"
        GradeArray(5) = "S 355 N/NL"
        GradeArray(6) = "S 420 N/NL"
        GradeArray(7) = "S 460 N/NL"

        GradeArray(8) = "S 275 M/ML"
        GradeArray(9) = "S 355 M/ML"
        GradeArray(10) = "S 420 M/ML"
        GradeArray(11) = "S 460 M/ML"

        GradeArray(12) = "S 235 W"
        GradeArray(13) = "S 355 W"

        GradeArray(32) = "S 460 Q/QL/QL1"

        GradeArray(14) = "S 235 H"
        GradeArray(15) = "S 275 H"
        GradeArray(16) = "S 355 H"

        GradeArray(17) = "S 275 NH/NLH"
        GradeArray(18) = "S 355 NH/NLH"
        GradeArray(19) = "S 460 NH/NLH"

        GradeArray(20) = "S 275 MH/MLH"
        GradeArray(21) = "S 355 MH/MLH"
        GradeArray(22) = "S 420 MH/MLH"
        GradeArray(23) = "S 460 MH/MLH"

        GradeArray(24) = "S 315MC"
        GradeArray(25) = "S 355MC"
        GradeArray(26) = "S 420MC"
        GradeArray(27) = "S 460MC"

        GradeArray(28) = "S 260NC"
        GradeArray(29) = "S 315NC"
        GradeArray(30) = "S 355NC"
        GradeArray(31) = "S 420NC"

        GradeNr = 32
    End Sub

    Public Sub setGrade(ByVal sg As String)

        ' Set before the name is checked, so an unknown string still replaces MaterialType before
        ' ArgumentException is thrown, leaving fy and fu as they were.
        MaterialType = sg

        Select Case sg
            Case "S 235"
                m_fy = 235 'MPa
                m_fu = 360

            Case "S 275"
                m_fy = 275 'MPa
                m_fu = 430

            Case "S 355"
                m_fy = 355 'MPa
                m_fu = 510

            Case "S 450"
                m_fy = 440 'MPa
                m_fu = 550

            Case "S 275 N/NL"
                m_fy = 275 'MPa
                m_fu = 390

            Case "S 355 N/NL"
                m_fy = 355 'MPa
                m_fu = 490

            Case "S 420 N/NL"
                m_fy = 420 'MPa
                m_fu = 520

            Case "S 460 N/NL"
                m_fy = 460 'MPa
                m_fu = 540

            Case "S 275 M/ML"
                m_fy = 275 'MPa
                m_fu = 370

            Case "S 355 M/ML"
                m_fy = 355 'MPa
                m_fu = 470

            Case "S 420 M/ML"
                m_fy = 420 'MPa
                m_fu = 520

            Case "S 460 M/ML"
                m_fy = 460 'MPa
                m_fu = 540

            Case "S 235 W"
                m_fy = 235 'MPa
                m_fu = 360

            Case "S 355 W"
                m_fy = 355 'MPa
                m_fu = 510

            Case "S 460 Q/QL/QL1"
                m_fy = 460 'MPa
                m_fu = 570

            Case "S 235 H"
                m_fy = 235 'MPa
                m_fu = 360

            Case "S 275 H"
                m_fy = 275 'MPa
                m_fu = 430

            Case "S 355 H"
                m_fy = 355 'MPa
                m_fu = 510

            Case "S 275 NH/NLH"
                m_fy = 275 'MPa
                m_fu = 370

            Case "S 355 NH/NLH"
                m_fy = 355 'MPa
                m_fu = 470

            Case "S 460 NH/NLH"
                m_fy = 460 'MPa
                m_fu = 550

            Case "S 275 MH/MLH"
                m_fy = 275 'MPa
                m_fu = 360

            Case "S 355 MH/MLH"
                m_fy = 355 'MPa
                m_fu = 470

            Case "S 420 MH/MLH"
                m_fy = 420 'MPa
                m_fu = 500

            Case "S 460 MH/MLH"
                m_fy = 460 'MPa
                m_fu = 530

            Case "S 315MC"
                m_fy = 315 'MPa
                m_fu = 390

            Case "S 355MC"
                m_fy = 355 'MPa
                m_fu = 430

            Case "S 420MC"
                m_fy = 420 'MPa
                m_fu = 480

            Case "S 460MC"
                m_fy = 460 'MPa
                m_fu = 520

            Case "S 260NC"
                m_fy = 260 'MPa
                m_fu = 370

            Case "S 315NC"
                m_fy = 315 'MPa
                m_fu = 430

            Case "S 355NC"
                m_fy = 355 'MPa
                m_fu = 470

            Case "S 420NC"
                m_fy = 420 'MPa
                m_fu = 530

            Case Else
                Dim MyException As New ArgumentException()
                Throw MyException
        End Select
    End Sub

    ''' <summary>
    ''' Reads one line, drops text from "//" on, and sets the grade from what remains, trimmed.
    ''' </summary>
    Function ReadData(ByRef sr As System.IO.StreamReader, ByRef Row As Integer) As Integer
        Dim temp As String = ""
        temp = sr.ReadLine
        Row += 1
        If temp.Contains("//") Then
            Dim column As Integer
            column = temp.IndexOf("//")
            temp = temp.Remove(column)
        End If

        ' An unknown grade throws ArgumentException after the line has been consumed and Row
        ' advanced.
        setGrade(temp.Trim)

    End Function

End Class
