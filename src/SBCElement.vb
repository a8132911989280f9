''' <summary>
''' Base class for a beam element that stores analysis results (moments, shear forces and
''' deflections with their extremes and load combinations) and design inputs. The design operations
''' are overridable stubs that return neutral values such as -1, an empty string or Nothing, for
''' subclasses to replace. Each instance gets a sequential ID from a shared counter that the
''' constructor increments. The effective depth d is routed to either the top or the bottom depth
''' depending on which moment extreme dominates, so maxMoment and minMoment should be set before d
''' is read or written.
''' </summary>
Public Class SBCElement
    ''' <summary>
    ''' Assigned through SetSection and returned unchanged by GetSection.
    ''' </summary>
    Protected section As SBCSection
    ''' <summary>
    ''' Defaults to 1 until SetEI is called; GetEI returns it as stored.
    ''' </summary>
    Protected EI As Double = 1

    Public Qd_Load As Double ' Denna används vid linjär direkt statisk analys endast

    Public FreeLoad As Double
    Public BoundedLoad As Double


    Public ConcentratedMoment As Double

    Public Moment, maxMoment, minMoment As Double
    Public maxMomentKP, minMomentKP As Double
    Public maxMomentLC, minMomentLC As Double 'läggs in värden här för kontroll vid utskrift av båda.
    ' sparar också grundkombinationerna

    Public Moment_kvasi As Double
    Public Moment_frequent As Double
    Public Moment_caracteristik As Double

    Public ShearForce As Double = 0
    Public maxShearForce As Double = 0
    Public minShearForce As Double = 0
    Public maxShearForceLC, minShearForceLC As Double
    Public reducedShearForce As Double


    Public Deflection As Double = 0
    Public maxDeflection As Double = 0
    Public minDeflection As Double = 0
    Public maxDeflectionLC, minDeflectionLC As Double 'läggs in värden här för kontroll vid utskrift av båda.

    ''' <summary>
    ''' These start at -10^12 rather than 0, so any realistic value exceeds the starting value; the
    ''' constructor resets them to the same figure.
    ''' </summary>
    Public maxOFs As Double = -10 ^ 12
    Public maxUFs As Double = -10 ^ 12

    Public maxOFsLC, maxUFsLC As Double

    Public Angle As Double = 0
    Public isJoint As Boolean = False

    Public ID As Integer
    ''' <summary>
    ''' Shared by all instances; the constructor increments it and then copies it to ID, so the
    ''' first element created gets ID 1.
    ''' </summary>
    Public Shared elementCounter As Integer = 0

    ''' <summary>
    ''' Stored as Object, so a flag that was never set reads back as False through CBool.
    ''' </summary>
    Private m_OutOfBoundsForShearforce, m_OutOfBoundsForReinforcement As Object
    Public Property OutOfBoundsForShearforce() As Boolean
        Get
            Return CBool(m_OutOfBoundsForShearforce)
        End Get
        Set(ByVal Value As Boolean)
            m_OutOfBoundsForShearforce = Value
        End Set
    End Property
    Public Property OutOfBoundsForReinforcement() As Boolean
        Get
            Return CBool(m_OutOfBoundsForReinforcement)
        End Get
        Set(ByVal Value As Boolean)
            m_OutOfBoundsForReinforcement = Value
        End Set
    End Property

    Private m_d_ök As Double
    Private m_d_uk As Double
    Public Property d_ök() As Double
        Get
            Return m_d_ök
        End Get
        Set(ByVal Value As Double)
            ' Both depths reject zero and negative values; they stay 0 until they are set.
            If Value <= 0 Then
                Throw New Exception("d >0")
            End If
            m_d_ök = Value
        End Set
    End Property
    Public Property d_uk() As Double
        Get
            Return m_d_uk
        End Get
        Set(ByVal Value As Double)
            If Value <= 0 Then
                Throw New Exception("d >0")
            End If
            m_d_uk = Value
        End Set
    End Property

    Private m_d As Double = 900
    Public Property d() As Double
        Get
            ' Returns the bottom depth when |maxMoment| exceeds |minMoment|, and otherwise the top
            ' depth. With maxMoment 50 and minMoment -80 it gives d_ök. A tie, including both at 0
            ' on a new element, also gives d_ök.
            If Math.Abs(maxMoment) > Math.Abs(minMoment) Then
                Return m_d_uk
            Else
                Return m_d_ök
            End If

        End Get
        Set(ByVal Value As Double)
            ' Unlike the d_ök and d_uk setters, a non-positive value is ignored without an error.
            ' A valid value goes to whichever depth the getter would currently return.
            If Value <= 0 Then
                Exit Property
            End If
            If Math.Abs(maxMoment) > Math.Abs(minMoment) Then
                m_d_uk = Value
            Else
                m_d_ök = Value
            End If
        End Set
    End Property


    Private m_CrackIncl As Double
    Public Property CrackIncl() As Double
        Get
            Return m_CrackIncl
        End Get
        Set(ByVal Value As Double)
            If Value <= 0 Then
                Throw New Exception("CrackIncl >0")
            End If
            m_CrackIncl = Value
        End Set
    End Property

    Public Sub New()
        isJoint = False
        Moment = 0
        maxMoment = 0
        minMoment = 0

        ShearForce = 0
        maxShearForce = 0
        minShearForce = 0

        maxOFs = -10 ^ 12
        maxUFs = -10 ^ 12

        Deflection = 0
        maxDeflection = 0
        minDeflection = 0

        Angle = 0
        isJoint = False

        ' The shared counter is incremented before it is copied, so IDs start at 1 and increase
        ' with each element built.
        elementCounter = elementCounter + 1
        ID = elementCounter

    End Sub


    Public Overridable Sub SetEI(ByVal input As Double)
        EI = input
    End Sub

    Public Overridable Function GetWeight() As Double
        Return 0
    End Function

    Public Overridable Function GetEI() As Double
        Return EI
    End Function

    Public Overridable Sub SetMaterial(ByRef m As SBCMaterial)
        'ska lämnas öppen
    End Sub

    ''' <summary>
    ''' In the base class this overload always throws; only a subclass that overrides it can accept
    ''' a concrete element.
    ''' </summary>
    Public Overridable Sub SetMaterial(ByRef m As SBCConcreteElement)
        Throw New Exception("Trying to 'SetMaterial' by elemnent from a none Concrete Element")
    End Sub

    Public Overridable Function GetMaterial() As String
        Return "No material set"
    End Function

    Public Overridable Sub SetSection(ByRef s As SBCSection)
        section = s
    End Sub

    Public Overridable Function GetSection() As SBCSection
        Return section
    End Function

    Public Overridable Sub StartSectionChangeProcess()
    End Sub

    Public Overridable Sub StartCalculationProcess()
    End Sub

   
    ''' <summary>
    ''' With no body, the base class returns the Integer default of 0.
    ''' </summary>
    Public Overridable Function IncreaseSection() As Integer
    End Function

    ''' <summary>
    ''' Like IncreaseSection, this returns 0 in the base class.
    ''' </summary>
    Public Overridable Function DecreaseSection() As Integer
    End Function

    Public Overridable Sub CalculateMomentReinforcement()
    End Sub

    Public Overridable Sub CalculateCracks()
    End Sub

    Public Overridable Sub CalculateShearReinforcement()

    End Sub

    ''' <summary>
    ''' The capacity stubs in this block return -1, a value no real capacity takes, to show that
    ''' none was computed.
    ''' </summary>
    Public Overridable Function MRd() As Double
        Return -1
    End Function
    Public Overridable Function VRd() As Double
        Return -1
    End Function
    Public Overridable Function NbRd(ByVal bz As Boolean, ByVal Lcr As Double) As Double
        Return -1
    End Function

    Public Overridable Function U() As Double
        Return -1
    End Function
    Public Overridable Function UN(ByVal N As Double, ByVal bz As Boolean, ByVal Lcr As Double) As Double
        Return -1
    End Function

    ''' <summary>
    ''' An empty string means the element reports no reinforcement.
    ''' </summary>
    Public Overridable Function GetReinforcementTop() As String
        Return ""
    End Function

    Public Overridable Function GetReinforcementBottom() As String
        Return ""
    End Function

    Public Overridable Function GetConcreteElement() As SBCConcreteElement
        Return Nothing
    End Function

    Public Overridable Function GetSteelMaterial() As SBCSteelMaterial
        Return Nothing
    End Function

    Public Overridable Function GetTimberMaterial() As SBCTimberMaterial
        Return Nothing
    End Function

    Public Overridable Sub setJoint(ByVal bJoint As Boolean)
        isJoint = bJoint
    End Sub

    ''' <summary>
    ''' Returns the signed extreme with the larger magnitude; with maxShearForce 30 and
    ''' minShearForce -45 it returns -45, and a tie returns minShearForce.
    ''' </summary>
    Public Overridable Function GetAbsMaxShear() As Double
        If Math.Abs(maxShearForce) > Math.Abs(minShearForce) Then
            Return maxShearForce
        End If
        Return minShearForce
    End Function

End Class
