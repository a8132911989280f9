''' <summary>
''' Holds the geometry of a concrete cross-section keyed by a section-type name, and derives area,
''' self-weight and a dimension label from it. The constructor fills TypeArray with six type names
''' and sets a rectangular default. Every calculation dispatches on SectionType by comparing it with
''' those array entries, and only the rectangular entry (index 0) and the slab entry (index 5)
''' produce results; other types throw. ReadData sets the type from a text stream and, for those two
''' types, also the width and height.
''' </summary>
Public Class SBCConcreteSection
    Inherits SBCSection


    ''' <summary>
    ''' Name table indexed by the type constants; only entries 0 to 5 are filled, and each Select
    ''' Case depends on SectionType holding exactly one of these strings.
    ''' </summary>
    Public TypeArray(100) As String
    ''' <summary>
    ''' Set to 5 in the constructor, the highest filled index of TypeArray.
    ''' </summary>
    Public TypeNr As Integer 'number in selection box

    ''' <summary>
    ''' Backing fields are typed Object and converted with CDbl or CStr on read, so a numeric field
    ''' never assigned reads back as 0.
    ''' </summary>
    Private m_SectionType As Object
    Private m_Height As Object
    Private m_Bmin As Object
    Private m_B As Object
    Private m_Bw As Object
    Private m_Tf As Object

    Public Property SectionType() As String
        Get
            Return CStr(m_SectionType)
        End Get
        Set(ByVal Value As String)
            ' Only the empty string is rejected here; an unknown name is accepted and fails later
            ' in Bmin, getArea or GetXSection.
            If Value = "" Then
                Dim e As New System.Exception("Section type is nothing")
                Throw e
            End If
            m_SectionType = Value
        End Set
    End Property


    Public Property Height() As Double
        Get
            Return CDbl(m_Height)
        End Get
        Set(ByVal Value As Double)
            ' Zero and negative heights throw; the constructor default of 0.6 passes.
            If Value <= 0 Then
                Dim e As New System.Exception("Section height >0")
                Throw e
            End If
            m_Height = Value
        End Set
    End Property
    Public Property Bmin() As Double
        Get
            Const Rectangular As Integer = 0
            Const T_beam As Integer = 1
            Const I_beam As Integer = 2
            Const Circular As Integer = 3
            Const Hat_beam As Integer = 4

            ' The getter rewrites the same names the constructor stores, so the comparison below
            ' still matches even if the public TypeArray was changed from outside.
            TypeArray(Rectangular) = "Rektangulär balk"
            TypeArray(T_beam) = "T-balk"
            TypeArray(I_beam) = "I-balk"
            TypeArray(Circular) = "Circulär"
            TypeArray(Hat_beam) = "Hatt-balk"
            TypeArray(5) = "Platta"

            ' For the rectangular and slab types the result is the stored full width B; a name not
            ' in the table throws.
            Select Case SectionType
                Case TypeArray(0)
                    Bmin = CDbl(m_B)
                Case TypeArray(1), TypeArray(2), TypeArray(3), TypeArray(4)
                Case TypeArray(5)
                    Bmin = CDbl(m_B)
                Case Else
                    'Not calculateing section areas for these sections yet.
                    Dim e As New System.Exception("Section """ + SectionType + """ finns inte")
                    Throw e
            End Select
        End Get
        Set(ByVal Value As Double)
            If Value <= 0 Then
                Dim e As New System.Exception("Section width >0")
                Throw e
            End If
            m_Bmin = Value
        End Set
    End Property


    Public Property B() As Double
        Get
            Return CDbl(m_B)
        End Get
        Set(ByVal Value As Double)
            If Value <= 0 Then
                Dim e As New System.Exception("Section width >0")
                Throw e
            End If
            m_B = Value
        End Set
    End Property


    Public Property Bw() As Double
        Get
            Return CDbl(m_Bw)
        End Get
        Set(ByVal Value As Double)
            If Value <= 0 Then
                Dim e As New System.Exception("Section height >0")
                Throw e
            End If
            m_Bw = Value
        End Set
    End Property

    Public Property Tf() As Double
        Get
            Return CDbl(m_Tf)
        End Get
        Set(ByVal Value As Double)
            If Value <= 0 Then
                Dim e As New System.Exception("Section height >0")
                Throw e
            End If
            m_Tf = Value
        End Set
    End Property


    ''' <summary>
    ''' The type names are filled before SectionType is assigned because the default type is read
    ''' from TypeArray(0); B and Height then pass through their setters' positivity checks.
    ''' </summary>
    Public Sub New()
        I = 1
        TypeArray(0) = "Rektangulär balk"
        TypeArray(1) = "T-balk"
        TypeArray(2) = "I-balk"
        TypeArray(3) = "Circulär"
        TypeArray(4) = "Hatt-balk"
        TypeArray(5) = "Platta"
        TypeNr = 5

        'Default values
        SectionType = TypeArray(0)
        B = 0.3
        Height = 0.6

    End Sub


    ''' <summary>
    ''' Self-weight is area times 2400, so the default 0.3 by 0.6 rectangle gives 0.18 * 2400 = 432.
    ''' </summary>
    Public Function getWeight() As Double
        Return getArea() * 2400
    End Function
    Public Function getArea() As Double
        ' A slab's area is taken over a strip of width 1, so a slab 0.25 thick gives 0.25.
        Select Case SectionType
            Case TypeArray(0)
                Return Height * B 'Rektangulär balk
            Case TypeArray(5)
                Return Height * 1

            Case Else
                Dim e As New Exception("No area is calculated for this section type - getArea() in SBCConcreteSection")
                Throw e
        End Select
    End Function

    ''' <summary>
    ''' Dimensions are scaled by 1000, so the default section gives "b=300 h=600", and a slab always
    ''' reports b=1000.
    ''' </summary>
    Public Overrides Function GetXSection() As String
        'B*H
        Select Case SectionType
            Case TypeArray(0)
                Return "b=" & (B * 1000).ToString & " h=" & (Height * 1000).ToString
            Case TypeArray(5)
                Return "b=" & 1000.ToString & " h=" & (Height * 1000).ToString
            Case Else
                Dim e As New Exception("SectionType '" & SectionType & "' is not yet implemented - GetXSection() in SBCConcreteSection")
                Throw e
        End Select
    End Function

    ''' <summary>
    ''' Always throws; the section level does not supply a moment of inertia.
    ''' </summary>
    Public Overrides Function GetI(ByVal bz As Boolean) As Double
        Dim e As New Exception("GetI should be used in SBCConcreteElement, not in SBCConcreteSection")
        Throw e

    End Function

    ''' <summary>
    ''' Reads the type line and then, only for the rectangular and slab types, a width line and a
    ''' height line; other types consume just one line.
    ''' </summary>
    Public Function ReadData(ByRef sr As System.IO.StreamReader, ByRef Row As Integer) As Integer
        Dim ln As String = sr.ReadLine()
        Row += 1
        ' Anything from "//" onward is treated as a trailing comment and dropped before parsing.
        If ln.Contains("//") Then
            Dim p As Integer = ln.IndexOf("//")
            ln = ln.Remove(p)
        End If
        SectionType = ln.Trim
        If SectionType = TypeArray(0) Or SectionType = TypeArray(5) Then
            ln = sr.ReadLine
            Row += 1
            If ln.Contains("//") Then
                Dim p As Integer = ln.IndexOf("//")
                ln = ln.Remove(p)
            End If
            ' CDbl parses using the current culture, and the B and Height setters then reject
            ' values that are zero or negative.
            B = CDbl(ln)
            ln = sr.ReadLine
            Row += 1
            If ln.Contains("//") Then
                Dim p As Integer = ln.IndexOf("//")
                ln = ln.Remove(p)
            End If
            Height = CDbl(ln)

        End If

    End Function

End Class
