''' <summary>
''' Collects the loads of one load case in a fixed array filled from index 0, with nLoads acting as
''' both the count and the next free slot. Each Add method creates a load, sets its type and
''' free-load flag, advances nLoads and returns the new load for the caller to fill in.
''' </summary>
Public Class SBCEurocodeLoadArray

    ''' <summary>
    ''' Declared with upper bound MAX_LOADS, so it holds MAX_LOADS + 1 slots.
    ''' </summary>
    Public loadArray(SBCDefinitions.MAX_LOADS) As SBCLoad
    Public nLoads As Int16
    Public LoadCaseDescription As String
    Public ServiceLimitState As Boolean



    Private m_SelfWeightFactor As Double
    Public Property SelfWeightFactor() As Double
        Get
            Return m_SelfWeightFactor
        End Get
        Set(ByVal Value As Double)
            If Value <= 0 Then
                Throw New Exception("SelfWeightFactor >0")
            End If
            m_SelfWeightFactor = Value
        End Set
    End Property

    Public Function AddDistributedLoad(ByVal bFreeLoad As Boolean) As SBCLoad
        loadArray(nLoads) = New SBCLoad
        loadArray(nLoads).LoadType = SBCDefinitions.DISTRIBUTED_LOAD
        loadArray(nLoads).isaFreeLoad = bFreeLoad
        nLoads += 1
        Return loadArray(nLoads - 1)

    End Function

    Public Function AddSelfWeightLoad() As SBCLoad
        loadArray(nLoads) = New SBCLoad
        loadArray(nLoads).LoadType = SBCDefinitions.SELFWEIGHT_LOAD
        loadArray(nLoads).isaFreeLoad = False
        nLoads += 1
        Return loadArray(nLoads - 1)
    End Function

End Class
