Public Class SBCBeam
    Private Utility As New SBCUtilities
    ''' <summary>
    ''' Most loops run 0 To nElements inclusive, so nElements + 1 elements take part. SetConsoleLeft
    ''' and SetConsoleRight raise this count by the console elements, and the arrays sized 2 *
    ''' nElements leave room for that growth.
    ''' </summary>
    Public nElements = 2400 'Number of elements the beam is divided into
    ''' <summary>
    ''' Recomputed as the modelled length over nElements whenever supports change, e.g. a 6 m beam
    ''' gives 6 / 2400 = 0.0025 m. Throughout the class, the element holding a coordinate x is Int(x
    ''' / dx).
    ''' </summary>
    Public dx As Double    ' Length of each element
    Private nSegments As Short
    ''' <summary>
    ''' Only the first nLoads entries are live. Each add method writes at index nLoads and then
    ''' increments it, and CreateLoadFromLoadCombination starts again from 0.
    ''' </summary>
    Public loadArray(SBCDefinitions.MAX_LOADS) As SBCLoad 'Maximum 100 loads
    ''' <summary>
    ''' Gets this beam passed in. SumUpAllDistributedLoads adds its bounded and free intensities to
    ''' every element, and changeSpanLength shifts its category coordinates together with the
    ''' supports.
    ''' </summary>
    Public eurocodeLoad As New SBCEurocodeLoadCombination(Me)
    Public nLoads As Short
    Public LastLoadWidth As String = "1.2" 'Width of load in meter
    Public nSupports As Short
    ''' <summary>
    ''' The first nSupports entries are live and ordered by position from 0. A fixed end adds a stub
    ''' support at index 0 or at nSupports - 1, and a console keeps its tip at the end index with
    ''' support type 0.
    ''' </summary>
    Public supportArray(SBCDefinitions.MAX_SUPPORTS) As SBCSupport
    ''' <summary>
    ''' Sized 2 * nElements + 1 so that console elements can be appended without reallocating. The
    ''' setters replace elements wholesale, carrying only isJoint over.
    ''' </summary>
    Public ElementArray() As SBCElement = New SBCElement(2 * nElements) {}
    Private MaxMomentiElement As Short
    Public maxCrackSize_Concrete As Double
    Public nJoints As Short
    ''' <summary>
    ''' Only the first nJoints entries are live. addJoint and RemoveJointAtPosition keep them sorted
    ''' ascending, in beam coordinates that already include ConsoleLeft.
    ''' </summary>
    Public JointPositionsArray(100) As Double
    ''' <summary>
    ''' Full modelled length including both consoles. Calculate maps a position to an element as
    ''' Int(nElements * position / theoreticalLength).
    ''' </summary>
    Public theoreticalLength As Double
    ''' <summary>
    ''' Calculate builds its envelope only from startElementIndex to endElementIndex. A fixed end
    ''' moves the bound six elements inward, and a left console moves the start past its added
    ''' elements.
    ''' </summary>
    Public startElementIndex As Short = 0
    Public endElementIndex As Short = 2400
    ''' <summary>
    ''' Console length in m. Stored load, joint and support positions carry this offset, and
    ''' WriteData subtracts it before writing.
    ''' </summary>
    Public ConsoleLeft As Double = 0.0 'Console left on the beam
    Public ConsoleRight As Double = 0.0 'Console right on the beam
    ''' <summary>
    ''' Number of elements in the right console or fixed stub. CalculateBeamDeflectionAndAngle
    ''' divides the EI of right console elements, counted from the end, when ConsoleRight is
    ''' positive.
    ''' </summary>
    Public extraElementsOnRightSide As Short
    Public extraElementsOnLeftSide As Short
    ''' <summary>
    ''' The steel and timber setters clear this flag unless they are applied to the whole beam. UN,
    ''' NbRd and the MaxUN step in Calculate test it before any buckling check.
    ''' </summary>
    Private constant_stiffness As Boolean = True
    Private m_OutOfBoundsForShearforce As Object
    ''' <summary>
    ''' Fills the element slots with plain elements, so the material setters can read isJoint from
    ''' each slot before replacing it.
    ''' </summary>
    Public Sub New()
        Dim i As Short
        For i = 0 To 2 * nElements - 1
            ElementArray(i) = New SBCElement()
        Next
        ' No axial force by default, so Calculate leaves MaxUN at 0 and does not fold it into
        ' MaxUtilizationRatio.
        NEd = 0.0
    End Sub
    ''' <summary>
    ''' Calculate clears this at the start of each pass and raises it when any element reports its
    ''' own flag. Once raised, the concrete steps are skipped for the remaining elements of that
    ''' pass.
    ''' </summary>
    Public Property OutOfBoundsForShearforce As Boolean
        Get
            Return m_OutOfBoundsForShearforce
        End Get
        Set(ByVal value As Boolean)
            m_OutOfBoundsForShearforce = value
        End Set
    End Property
    Private m_OutOfBoundsForReinforcement As Object
    Public Property OutOfBoundsForReinforcement As Boolean
        Get
            Return m_OutOfBoundsForReinforcement
        End Get
        Set(ByVal value As Boolean)
            m_OutOfBoundsForReinforcement = value
        End Set
    End Property
    ''' <summary>
    ''' Axial design force. When it is positive, Calculate computes the buckling unity factor per
    ''' element and reports the larger of that and the bending utilization.
    ''' </summary>
    Private m_NEd As Double
    Public Property NEd As Double
        Get
            Return m_NEd
        End Get
        Set(ByVal value As Double)
            m_NEd = value
        End Set
    End Property
    ''' <summary>
    ''' Passed on to the element's UN and NbRd together with Lcr.
    ''' </summary>
    Public braced_z As Boolean = True
    ''' <summary>
    ''' Returns the element unity factor for combined axial force and bending, using Lcr as the
    ''' buckling length. When stiffness is not constant along the beam, or Lcr is not positive, it
    ''' shows a message instead.
    ''' </summary>
    Public Function UN() As Double
        'Calculates the bearing capacity when the dominant stress is the moment stress.
        '2004-12-01, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT:
        '-----------------------------------------------------------------
        'OUTPUT: UN(double) - Unity factor

        'LIMITATIONS: It is not possible to calculate the unity factor when the material is concrete
        '=================================================================

        If Me.constant_stiffness And (Lcr() > 0) Then
            'to get sure that the the max moment in the beam is in an element wirh consist area
            Return (Me.ElementArray(MaxMomentiElement).UN(Me.NEd, Me.braced_z, Lcr))
        Else
            MsgBox("Bärförmåga med avseende på instabilitet (knäckning) kan bara göras på element med konstant styvhet i varje fack.")
            ' A value of -1 means no result, so callers must test for it before comparing it with
            ' other utilizations.
            Return (-1)
        End If
    End Function
    ''' <summary>
    ''' Uses the same gate as UN. It reads element 0 only, which is enough because the gate requires
    ''' one section set over the whole beam.
    ''' </summary>
    Public Function NbRd() As Double
        'Calculates the bearing capacity when the dominant stress is the moment stress.
        '2004-12-01, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT:
        '-----------------------------------------------------------------
        'OUTPUT: NbRd(double) - Max bärförmåga

        'LIMITATIONS: It is not possible to calculate the unity factor when the material is concrete
        '=================================================================

        If Me.constant_stiffness And (Lcr() > 0) Then
            Return (Me.ElementArray(0).NbRd(Me.braced_z, Me.Lcr))
        Else
            MsgBox("Bärförmåga med avseende på instabilitet (knäckning) kan bara göras på element med konstant styvhet i varje fack.")
            Return (-1)
        End If
    End Function
    ''' <summary>
    ''' Returns the buckling length, found from the first real span and the end conditions. k skips
    ''' index 0 when that slot holds a fixed-end stub or a console tip. Examples with a 4 m span:
    ''' fixed left end with three supports gives 0.7 * 4 = 2.8 m; both ends fixed with four supports
    ''' gives 0.5 * 4 = 2 m; hinged at both ends gives 4 m.
    ''' </summary>
    Public Function Lcr() As Double
        Dim k As Short = If(hasFixedSupportLeft Or hasConsoleLeft, 1, 0) ' First real support; a stub or console tip is index 0
        ' With a fixed left end, supportArray(0) is the stub 6 * dx left of support 1, so the span
        ' measured here is the one from support 1 to support 2.
        Dim DeflectionL As Double = supportArray(k + 1).position - supportArray(k).position 'Längden som ger nedböjning.

        'Description: Returns the buckling length
        '2004-12-04, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT:
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS: -
        '=================================================================

        'Consoles does not count
        'Fixed at one end, console at the other
        If ((Me.nSupports = 3) And (Me.hasFixedSupportLeft And Me.hasConsoleRight)) Or (Me.hasFixedSupportRight And Me.hasConsoleLeft) Then
            ' Fixed at one end and free at the other gives twice the span length.
            Return (DeflectionL * 2)
            'Both ends fixed 
        ElseIf ((Me.nSupports = 4) And ((Me.hasFixedSupportLeft And Me.hasFixedSupportRight))) Then
            Return (DeflectionL * 0.5)
            'One end fixed
        ElseIf ((Me.nSupports = 3) And ((Me.hasFixedSupportLeft Or Me.hasFixedSupportRight))) Then
            Return (DeflectionL * 0.7)
        Else 'Both hinges
            Return (DeflectionL * 1)
        End If
    End Function
    '=========================================================================================================================
    '       Set the load data
    '===========================================================================================================================
    Public Sub SetElement(ByVal sg As SBCElement, ByVal starts As Double, ByVal ends As Double)
        ' Sets the material and cross section for the beam

        'To change one element use e.g. BalkRef.ElementArray(0).SetMaterial(Steel)
        '2004-12-04, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT: Set the parameters = -1 if you want to set all the segments to the same value
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS: -
        '=================================================================
        Dim i As Short 'N/A

        ' Only a whole-beam call (starts < 0) changes anything; other ranges leave the elements as
        ' they are. Each element is rebuilt with the given EI, and an element already marked as a
        ' joint keeps its flag.
        If (starts < 0) Then
            For i = 0 To nElements
                Dim se As SBCElement = New SBCElement
                se.SetEI(sg.GetEI())
                If Not Me.ElementArray(i) Is Nothing = True Then
                    se.isJoint = Me.ElementArray(i).isJoint
                    ' A joint element gets EI / 8000, so the joint stays softer than its
                    ' neighbours after the rebuild.
                    If se.isJoint Then se.SetEI(sg.GetEI() / 8000)
                End If
                ElementArray(i) = se
            Next i
        End If
    End Sub
    Public BeamSection As String  'IS USED WHEN PRINTING DIAGRAMS
    Public BeamMaterial As String 'IS USED WHEN PRINTING DIAGRAMS
    ''' <summary>
    ''' Applies the grade to elements 0 through nElements and restarts each element's calculation,
    ''' since section class depends on the grade. BeamMaterial ends up as the text of the last
    ''' element's material.
    ''' </summary>
    Public Sub ChangeSteelmaterial(ByRef sg As SBCSteelMaterial)
        Dim i As Short

        For i = 0 To nElements
            Me.ElementArray(i).SetMaterial(sg)
            Me.ElementArray(i).StartCalculationProcess() ' The section class depends on the grade
            Me.BeamMaterial = ElementArray(i).GetMaterial ' Used for making Diagrams
        Next
    End Sub
    ''' <summary>
    ''' Same as the steel version but without restarting the element calculation. Elements keep
    ''' their section.
    ''' </summary>
    Public Sub ChangeTimbermaterial(ByRef sg As SBCTimberMaterial)
        Dim i As Short

        For i = 0 To nElements
            Me.ElementArray(i).SetMaterial(sg)
            Me.BeamMaterial = ElementArray(i).GetMaterial ' Used for making Diagrams
        Next
    End Sub
    ''' <summary>
    ''' Runs in two passes: every element first starts its section-change process, and only then
    ''' does each one step up. Returns -1 at the first element that returns -1, 1 if any element
    ''' returned 1, and otherwise 0.
    ''' </summary>
    Public Function IncreaseSection() As Integer
        Dim i As Integer
        Dim returnValue As Integer

        For i = 0 To nElements
            Me.ElementArray(i).StartSectionChangeProcess()
        Next

        For i = 0 To nElements
            Dim tempint As Integer
            tempint = Me.ElementArray(i).IncreaseSection()
            Me.BeamSection = ElementArray(i).GetSection().GetXSection ' Used for making Diagrams
            ' An early -1 leaves the elements after i at their old section, while those before
            ' them have already stepped.
            If (tempint = -1) Then
                Return -1
            End If
            If (tempint = 1) Then
                returnValue = 1
            End If
        Next
        Return returnValue
    End Function
    ''' <summary>
    ''' Mirror of IncreaseSection with the same two passes and return codes, stepping each element
    ''' down instead.
    ''' </summary>
    Public Function DecreaseSection() As Integer
        Dim i As Integer
        Dim returnValue As Integer

        For i = 0 To Me.nElements
            Me.ElementArray(i).StartSectionChangeProcess()
        Next

        For i = 0 To Me.nElements
            Dim tempint As Integer
            tempint = Me.ElementArray(i).DecreaseSection()
            Me.BeamSection = ElementArray(i).GetSection().GetXSection
            If (tempint = -1) Then
                Return -1
            End If
            If (tempint = 1) Then
                returnValue = 1
            End If
        Next
        Return returnValue
    End Function
    ''' <summary>
    ''' Clears constant_stiffness unless starts &lt; 0. In that case it builds a fresh steel element
    ''' per slot, copying material and section and keeping the slot's joint flag, and sets
    ''' constant_stiffness again.
    ''' </summary>
    Public Sub SetSteelElement(ByVal sg As SBCSteelElement, ByVal starts As Double, ByVal ends As Double)
        ' Sets the material and cross section for the beam

        'To change one element use e.g. BalkRef.ElementArray(0).SetMaterial(Steel)
        '2004-12-04, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT: Set the parameters = -1 if you want to set all the segments to the same value
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS: -
        '=================================================================
        Dim i As Short 'N/A
        constant_stiffness = False
        If (starts < 0) Then
            constant_stiffness = True
            For i = 0 To nElements
                Dim se As SBCSteelElement = New SBCSteelElement
                se.SetSteelMaterial(sg.GetSteelMaterial)
                se.SetSteelSection(sg.GetSteelSection)
                se.isJoint = Me.ElementArray(i).isJoint
                Me.ElementArray(i) = se
            Next i
            Me.BeamSection = sg.GetSteelSection.GetXSection
            ' A section loaded other than parallel to its height gets the prefix " Liggande " in
            ' the diagram label.
            If sg.GetSteelSection.Load_Parallel_to_Height = False Then Me.BeamSection = " Liggande " + Me.BeamSection
            Me.BeamMaterial = sg.GetMaterial ' Used for making Diagrams
        End If
    End Sub
    ''' <summary>
    ''' Timber counterpart of SetSteelElement with the same whole-beam rule and the same
    ''' constant_stiffness handling.
    ''' </summary>
    Public Sub SetTimberElement(ByVal sg As SBCTimberElement, ByVal starts As Double, ByVal ends As Double)
        ' Sets the material and cross section for the beam

        'To change one element use e.g. BalkRef.ElementArray(0).SetMaterial(Steel)
        '2004-12-04, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT: Set the parameters = -1 if you want to set all the segments to the same value
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS: -
        '=================================================================
        Dim i As Short 'N/A
        constant_stiffness = False
        If (starts < 0) Then
            constant_stiffness = True
            For i = 0 To nElements
                Dim se As SBCTimberElement = New SBCTimberElement
                se.SetTimberMaterial(sg.GetTimberMaterial)
                se.SetTimberSection(sg.GetTimberSection)
                se.isJoint = Me.ElementArray(i).isJoint
                Me.ElementArray(i) = se
            Next i
            Me.BeamSection = sg.GetTimberSection.GetXSection
            Me.BeamMaterial = sg.GetMaterial ' Used for making Diagrams
        End If
    End Sub
    ''' <summary>
    ''' Unlike the steel and timber setters, this one leaves constant_stiffness as it was. The
    ''' labels are set again after the If, so even a call with a partial range updates the diagram
    ''' text.
    ''' </summary>
    Public Sub SetConcreteElement(ByVal element As SBCConcreteElement, ByVal starts As Double, ByVal ends As Double)
        ' Sets the material and cross section for the beam

        'To change one element use e.g. BalkRef.ElementArray(0).SetMaterial(Steel)
        '2004-12-04, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT: Set the parameters = -1 if you want to set all the segments to the same value
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS: -
        '=================================================================
        Dim i As Short 'N/A
        If (starts < 0) Then
            For i = 0 To nElements
                Dim se As SBCConcreteElement = New SBCConcreteElement
                se.SetConcreteMaterial(element.GetConcreteMaterial)
                se.SetTopReinforcementMaterial(element.GetTopReinforcementMaterial)
                se.SetBottomReinforcementMaterial(element.GetBottomReinforcementMaterial)
                se.SetStirrupReinforcementMaterial(element.GetStirrupReinforcementMaterial)
                se.userDefinedMinReinforcementArea_top = element.userDefinedMinReinforcementArea_top
                se.userDefinedMinReinforcementArea_bottom = element.userDefinedMinReinforcementArea_bottom
                se.SetConcreteSection(element.GetConcreteSection)
                se.isJoint = Me.ElementArray(i).isJoint
                Me.ElementArray(i) = se
            Next i
            Me.BeamSection = element.GetSection.GetXSection
            Me.BeamMaterial = element.GetMaterial ' Used for making Diagrams
        End If
        Me.BeamSection = element.GetSection.GetXSection
        Me.BeamMaterial = element.GetMaterial ' Used for making Diagrams
    End Sub
    ''' <summary>
    ''' End supports start at -1e9 and +1e9 because Calculate takes Math.Max and Math.Min of their
    ''' reactions. Inner supports start at 0 because Calculate adds each load case's reaction onto
    ''' them.
    ''' </summary>
    Public Sub ResetSupportReactions()
        Dim i As Integer
        For i = 0 To Me.nSupports - 1
            If (i = 0) Or (i = Me.nSupports - 1) Then
                Me.supportArray(i).maxSupportReactionVertikal = -1.0E+9
                Me.supportArray(i).minSupportReactionVertikal = 1.0E+9
            Else
                Me.supportArray(i).maxSupportReactionVertikal = 0
                Me.supportArray(i).minSupportReactionVertikal = 0
            End If
        Next
    End Sub

    ''' <summary>
    ''' Beam-wide maxima from the last Calculate. The moment, shear and deflection maxima are
    ''' absolute values, taken over the envelope range only.
    ''' </summary>
    Public maxMoment As Double
    Public maxShearForce As Double
    Public maxDeflection As Double
    Public maxLoadintensity As Double
    Public MaxMomentResistance As Double
    Public MaxShearResistance As Double
    Public MaxUtilizationRatio As Double
    Public MaxUN As Double
    ''' <summary>
    ''' The LC twins hold the envelope across load combinations.
    ''' UpdateDimValInLoadCombinationCalculations widens them, and
    ''' PutDimValFromLoadCombinationCalculationsToBeamForPlotting copies them back into the fields
    ''' above.
    ''' </summary>
    Public maxMomentLC As Double
    Public maxShearForceLC As Double
    Public maxDeflectionLC As Double
    Public maxLoadintensityLC As Double
    Public MaxMomentResistanceLC As Double
    Public MaxShearResistanceLC As Double
    Public MaxUtilizationRatioLC As Double
    Public MaxUNLC As Double

    ''' <summary>
    ''' Call this before the first combination. Element extrema start at 0, so the moment, shear and
    ''' deflection envelopes always include zero, while maxOFsLC and maxUFsLC start at -1e12 so that
    ''' any real value replaces them.
    ''' </summary>
    Public Sub ResetForLoadCombinationCalculations()
        Dim i As Integer
        For i = 0 To Me.nSupports - 1
            Me.supportArray(i).maxSupportReactionVertikalForPlotting = -1.0E+9
            Me.supportArray(i).minSupportReactionVertikalForPlotting = 1.0E+9
        Next

        For i = 0 To Me.nElements
            Me.ElementArray(i).minMomentLC = 0
            Me.ElementArray(i).maxMomentLC = 0
            Me.ElementArray(i).minShearForceLC = 0
            Me.ElementArray(i).maxShearForceLC = 0
            Me.ElementArray(i).maxOFsLC = -1.0E+12
            Me.ElementArray(i).maxUFsLC = -1.0E+12
            Me.ElementArray(i).minDeflectionLC = 0
            Me.ElementArray(i).maxDeflectionLC = 0
        Next
        Me.maxMomentLC = 0
        Me.maxShearForceLC = 0
        Me.MaxMomentResistanceLC = 0
        Me.MaxShearResistanceLC = 0
        Me.MaxUtilizationRatioLC = 0
        Me.MaxUNLC = 0
        Me.maxDeflectionLC = 0
    End Sub
    ''' <summary>
    ''' Copies the current element moment extremes into the KP fields. It must run right after the
    ''' Calculate of the quasi-permanent combination, before another Calculate resets them.
    ''' </summary>
    Public Sub UpdateDimValForKvasiPermanentLoadCombination()
        Dim i As Integer
        For i = 0 To Me.nElements
            Me.ElementArray(i).minMomentKP = Me.ElementArray(i).minMoment
            Me.ElementArray(i).maxMomentKP = Me.ElementArray(i).maxMoment
        Next

    End Sub
    ''' <summary>
    ''' Call after each combination's Calculate to widen the LC envelopes with that run's results.
    ''' Deflections count only when ServiceLimitstate is set, so ultimate-limit runs leave the
    ''' deflection envelope unchanged.
    ''' </summary>
    Public Sub UpdateDimValInLoadCombinationCalculations()
        Dim i As Integer
        For i = 0 To Me.nSupports - 1
            If (Me.supportArray(i).maxSupportReactionVertikal > Me.supportArray(i).maxSupportReactionVertikalForPlotting) Then Me.supportArray(i).maxSupportReactionVertikalForPlotting = Me.supportArray(i).maxSupportReactionVertikal
            If (Me.supportArray(i).minSupportReactionVertikal < Me.supportArray(i).minSupportReactionVertikalForPlotting) Then Me.supportArray(i).minSupportReactionVertikalForPlotting = Me.supportArray(i).minSupportReactionVertikal
        Next
        For i = 0 To Me.nElements
            If (Me.ElementArray(i).minMoment < Me.ElementArray(i).minMomentLC) Then Me.ElementArray(i).minMomentLC = Me.ElementArray(i).minMoment
            If (Me.ElementArray(i).maxMomentLC < Me.ElementArray(i).maxMoment) Then Me.ElementArray(i).maxMomentLC = Me.ElementArray(i).maxMoment
            If (Me.ElementArray(i).minShearForceLC > Me.ElementArray(i).minShearForce) Then Me.ElementArray(i).minShearForceLC = Me.ElementArray(i).minShearForce
            If (Me.ElementArray(i).maxShearForceLC < Me.ElementArray(i).maxShearForce) Then Me.ElementArray(i).maxShearForceLC = Me.ElementArray(i).maxShearForce
            If (Me.ElementArray(i).maxOFsLC < Me.ElementArray(i).maxOFs) Then Me.ElementArray(i).maxOFsLC = Me.ElementArray(i).maxOFs
            If (Me.ElementArray(i).maxUFsLC < Me.ElementArray(i).maxUFs) Then Me.ElementArray(i).maxUFsLC = Me.ElementArray(i).maxUFs
            If (Me.ServiceLimitstate) Then
                If (Me.ElementArray(i).minDeflectionLC > Me.ElementArray(i).minDeflection) Then Me.ElementArray(i).minDeflectionLC = Me.ElementArray(i).minDeflection
                If (Me.ElementArray(i).maxDeflectionLC < Me.ElementArray(i).maxDeflection) Then Me.ElementArray(i).maxDeflectionLC = Me.ElementArray(i).maxDeflection
            End If
        Next i
        If (Me.maxMomentLC < Me.maxMoment) Then Me.maxMomentLC = Me.maxMoment
        If (Me.maxShearForceLC < Me.maxShearForce) Then Me.maxShearForceLC = Me.maxShearForce
        If (Me.MaxMomentResistanceLC < Me.MaxMomentResistance) Then Me.MaxMomentResistanceLC = Me.MaxMomentResistance
        If (Me.MaxShearResistanceLC < Me.MaxShearResistance) Then Me.MaxShearResistanceLC = Me.MaxShearResistance
        If (Me.MaxUtilizationRatioLC < Me.MaxUtilizationRatio) Then Me.MaxUtilizationRatioLC = Me.MaxUtilizationRatio
        If (Me.MaxUNLC < Me.MaxUN) Then Me.MaxUNLC = Me.MaxUN
        If (Me.ServiceLimitstate) Then
            If (Me.maxDeflectionLC < Me.maxDeflection) Then Me.maxDeflectionLC = Me.maxDeflection
        End If
    End Sub

    ''' <summary>
    ''' Call after the last combination. It overwrites the single-run results that plotting and
    ''' reporting read with the LC envelopes.
    ''' </summary>
    Public Sub PutDimValFromLoadCombinationCalculationsToBeamForPlotting()
        Dim i As Integer
        For i = 0 To Me.nSupports - 1
            Me.supportArray(i).maxSupportReactionVertikal = Me.supportArray(i).maxSupportReactionVertikalForPlotting
            Me.supportArray(i).minSupportReactionVertikal = Me.supportArray(i).minSupportReactionVertikalForPlotting
        Next
        For i = 0 To Me.nElements
            Me.ElementArray(i).minMoment = Me.ElementArray(i).minMomentLC
            Me.ElementArray(i).maxMoment = Me.ElementArray(i).maxMomentLC
            Me.ElementArray(i).minShearForce = Me.ElementArray(i).minShearForceLC
            Me.ElementArray(i).maxShearForce = Me.ElementArray(i).maxShearForceLC
            Me.ElementArray(i).maxOFs = Me.ElementArray(i).maxOFsLC
            Me.ElementArray(i).maxUFs = Me.ElementArray(i).maxUFsLC
            Me.ElementArray(i).minDeflection = Me.ElementArray(i).minDeflectionLC
            Me.ElementArray(i).maxDeflection = Me.ElementArray(i).maxDeflectionLC
        Next i
        Me.maxMoment = Me.maxMomentLC
        Me.maxShearForce = Me.maxShearForceLC
        Me.MaxMomentResistance = Me.MaxMomentResistanceLC
        Me.MaxShearResistance = Me.MaxShearResistanceLC
        Me.MaxUtilizationRatio = Me.MaxUtilizationRatioLC
        Me.MaxUN = Me.MaxUNLC
        Me.maxDeflection = Me.maxDeflectionLC
    End Sub
    ''' <summary>
    ''' Clears every joint flag from element 0 to nElements - 1. A joint element first takes EI back
    ''' from its right neighbour. Calculate calls this before reapplying joints from
    ''' JointPositionsArray, so the EI reduction is not applied twice.
    ''' </summary>
    Public Sub ResetJoints()
        Dim i As Integer 'N/A

        For i = 0 To Me.nElements - 1
            ' An EI-only element keeps its joint in EI, which is given back from the next element.
            If Me.ElementArray(i).isJoint Then Me.ElementArray(i).SetEI(Me.ElementArray(i + 1).GetEI())
            Me.ElementArray(i).isJoint = False
        Next
    End Sub
    ''' <summary>
    ''' True if any stored load is bounded, or if any Eurocode category is named "Egentyngd".
    ''' Calculate uses this to choose how free-span reactions combine into the minimum at inner
    ''' supports.
    ''' </summary>
    Public Function hasBoundedLoad() As Boolean
        Dim i As Integer
        For i = 0 To Me.nLoads - 1
            If (Me.loadArray(i).isaFreeLoad = False) Then Return True
        Next
        For i = 0 To Me.eurocodeLoad.nLoadCategories - 1
            If (Me.eurocodeLoad.loadCategoriesArray(i).CategoryName = "Egentyngd") Then Return True
        Next
        Return False
    End Function
    '=========================================================
    'Setting up supports
    '=========================================================
    Public Sub setNewSupports(ByRef s As String, ByVal IsColumn As Boolean)
        ' The tokens are span lengths, not positions: positions accumulate from 0. Tokens
        ' containing + are summed, and tokens with * or x expand into repeated spans before the
        ' string is rebuilt, so s is returned in expanded form. Example: "4 5" gives supports at
        ' 0, 4 and 9, nSupports 3, totalLength 9 and dx = 9 / 2400 = 0.00375.
        Dim sa(101) As String ' Will handle 100 supports
        Dim i As Short ' N/A
        Dim res As String

        'Description: Set string containing the position of supports, e.g.:
        'Lägg till stöden SSnummer  vare sig stöden ligger i fält eller leder
        '2004-12-01, v. 1.0
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT: string s containing the position of supports delimeted by blank
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS: Max 100 supports (= 99 segments)
        '=================================================================

        sa = Split(s, " ")

        'Expand number of spans 2x4=2 2 2 2
        For i = 0 To sa.Length - 1
            If sa(i).Contains("+") Then
                Utility.SumUpValuesInString(sa(i))
            End If
            If sa(i).Contains("*") Then
                Utility.GenerateMultipleValues(sa(i))
            End If
            If sa(i).Contains("x") Then
                sa(i) = sa(i).Replace("x", "*")
                Utility.GenerateMultipleValues(sa(i))
            End If
        Next
        res = ""
        For i = 0 To sa.Length - 2
            res = res + sa(i)
            res = res + " "
        Next
        res = res + sa(sa.Length - 1)
        s = res
        'end of expanding number of spans
        Utility.CleanUpStringForReading(s)
        sa = Split(s, " ")
        ' nSegments is the number of spans, and there is always one more support than spans.
        nSegments = sa.Length
        nSupports = nSegments + 1

        ' A column builds its supports like a beam. With more than two supports it only shows a
        ' message and leaves supportArray as it was.
        If IsColumn = False Then
            supportArray(0) = New SBCSupport()
            supportArray(0).position = 0
            For i = 1 To nSegments
                supportArray(i) = New SBCSupport()
                supportArray(i).position = Utility.strToDouble(sa(i - 1)) + supportArray(i - 1).position
                ' Every new support starts as type 1. The console and fixed-end setters later
                ' change the end types to 0 or 2.
                supportArray(i).SetSupportType(1)
                totalLength = supportArray(i).position  ' The length of the run
                theoreticalLength = totalLength
            Next
            dx = totalLength / nElements
        Else
            If nSupports > 2 Then
                MsgBox("The column can not have more then one span or two supports")
            Else
                'End of error checking
                supportArray(0) = New SBCSupport()
                supportArray(0).position = 0
                For i = 1 To nSegments
                    supportArray(i) = New SBCSupport()
                    supportArray(i).position = Utility.strToDouble(sa(i - 1)) + supportArray(i - 1).position
                    supportArray(i).SetSupportType(1)
                    totalLength = supportArray(i).position  ' The length of the run
                    theoreticalLength = totalLength
                Next
                dx = totalLength / nElements
            End If
        End If
    End Sub
    ''' <summary>
    ''' Tokens come in pairs of support number and settlement in mm. For example, "2 5" gives
    ''' support 2 a forcedDeflection of 0.005 m. With a fixed left end the numbers shift up by one
    ''' to pass over the stub at index 0.
    ''' </summary>
    Public Sub setSupportDeflections(ByRef s As String)
        ' SET EXTERN SUPPORT DEFLECTIONS
        Dim sa(101) As String ' Will handle 100 supports
        Dim i, ns As Short ' N/A
        sa = Split(s, " ")

        sa = Split(s, " ")
        ' Integer division counts complete pairs, so an odd token count drops the last value after
        ' the message.
        ns = sa.Length \ 2   'number of settlements
        If (sa.Length - 2 * ns) > 0 Then
            MsgBox("Support settlement must be given in pairs, support and setting. Last value is skipped")
        End If
        For i = 0 To ns - 1
            Dim sn As Short
            ' Convert.ToInt16 throws on text that is not an integer, and nothing in this method
            ' catches it.
            sn = Convert.ToInt16(sa(i * 2))
            If (hasFixedSupportLeft) Then sn = sn + 1
            Dim d As Double
            d = Utility.strToDouble(sa(i * 2 + 1)) / 1000 ' Reducing mm to m
            supportArray(sn).forcedDeflection = d
        Next i
    End Sub
    ''' <summary>
    ''' A negative pos adds a support -pos to the left of the beam start: every support, load and
    ''' joint shifts right by -pos, and the new support sits at 0. A pos beyond totalLength appends
    ''' at the end. Any other pos is inserted in position order. Example: supports at 0 and 6 with
    ''' pos -0.015 become 0, 0.015 and 6.015.
    ''' </summary>
    Public Sub addSupport(ByVal pos As Double)
        Dim i As Integer

        '  Tillaggskontroll - enbart stöd - flyttas till Beam
        nSegments += 1
        ' The count grows first, so the new slot is the last index and the shift loops below can
        ' move entries into it.
        nSupports += 1
        supportArray(nSupports - 1) = New SBCSupport()
        If (pos < 0) Then 'Flyttar balk vänster
            For i = (nSupports - 1) To 1 Step -1
                supportArray(i).position = supportArray(i - 1).position - pos
                supportArray(i).forcedDeflection = supportArray(i - 1).forcedDeflection
                supportArray(i).SetSupportType(supportArray(i - 1).GetSupportType)
            Next
            supportArray(0).position = 0
            For i = 0 To nLoads - 1
                loadArray(i).StartPosition -= pos
                loadArray(i).EndPosition -= pos
            Next i
            For i = 0 To nJoints
                JointPositionsArray(i) -= pos
            Next i
            ' totalLength leaves out both consoles and theoreticalLength adds them back. dx
            ' follows theoreticalLength, so it grows slightly with the added length.
            totalLength = supportArray(nSupports - 1).position - ConsoleRight - ConsoleLeft
            theoreticalLength = totalLength + ConsoleLeft + ConsoleRight
            dx = theoreticalLength / nElements
            Return
        End If
        If (pos > totalLength) Then
            ' ConsoleLeft is added because stored positions are measured from the console tip.
            supportArray(nSupports - 1).position = pos + ConsoleLeft
            totalLength = supportArray(nSupports - 1).position - ConsoleLeft
            theoreticalLength = totalLength + ConsoleLeft + ConsoleRight
            dx = theoreticalLength / nElements
        Else 'Lägger till balkstöd i mitten
            i = nSupports - 1
            ' Moves supports one slot right while pos lies left of the previous one. Example:
            ' supports 0, 4 and 9 with pos 6 end as 0, 4, 6 and 9, with the 9 m object now in slot
            ' 3.
            While (pos < supportArray(i - 1).position)
                supportArray(i) = supportArray(i - 1)
                i -= 1
            End While
            supportArray(i) = New SBCSupport() ' The moved one now stands in slot i + 1
            supportArray(i).position = pos
        End If
    End Sub

    ''' <summary>
    ''' Handles three cases. Removing support 0 drops the first span: loads and joints shift left by
    ''' the old support 1 position, clipped at 0, and joints left of it are removed. Removing the
    ''' last support clips loads at the new end and removes joints beyond it. An inner support is
    ''' dropped by moving later supports one slot left, keeping length and dx.
    ''' </summary>
    Public Sub removeSupport(ByVal k As Integer)
        Dim i As Integer
        If ((k < 0) Or (k > Me.nSupports - 1)) Then Throw New Exception("Out of range in removeSupport")
        If (k = 0) Then
            For i = 0 To Me.nLoads - 1
                ' Example: with support 1 at 4 m, a load from 2 to 6 m becomes 0 to 2 m, and one
                ' from 1 to 3 m ends at 0 to 0.
                Me.loadArray(i).EndPosition = Math.Max(0.0, Me.loadArray(i).EndPosition - supportArray(1).position)
                Me.loadArray(i).StartPosition = Math.Max(0.0, Me.loadArray(i).StartPosition - supportArray(1).position)
            Next
            ' Runs backward because RemoveJointAtPosition moves the last joint into the freed slot
            ' and re-sorts the list.
            For i = Me.nJoints - 1 To 0 Step -1
                If Me.JointPositionsArray(i) < supportArray(1).position Then
                    Me.RemoveJointAtPosition(Me.JointPositionsArray(i))
                Else
                    Me.JointPositionsArray(i) -= supportArray(1).position
                End If
            Next
            ' Captured before the loop, because the loop overwrites supportArray(1).position when
            ' i reaches 1.
            Dim mpos As Object = supportArray(1).position
            For i = 0 To Me.nSupports - 2
                Me.supportArray(i).position = Me.supportArray(i + 1).position - mpos
                Me.supportArray(i).forcedDeflection = Me.supportArray(i + 1).forcedDeflection
                Me.supportArray(i).SetSupportType(Me.supportArray(i + 1).GetSupportType)
            Next
            Me.nSegments -= 1
            Me.nSupports -= 1
            Me.totalLength = Me.supportArray(Me.nSupports - 1).position - Me.ConsoleRight
            Me.theoreticalLength = Me.totalLength + Me.ConsoleLeft + Me.ConsoleRight
            dx = Me.theoreticalLength / nElements
        ElseIf (k = Me.nSupports - 1) Then 'Last Span
            For i = 0 To Me.nLoads - 1
                Me.loadArray(i).EndPosition = Math.Min(Me.supportArray(k - 1).position, Me.loadArray(i).EndPosition)
            Next
            For i = 0 To Me.nJoints - 1
                If Me.JointPositionsArray(i) > Me.supportArray(k - 1).position Then
                    Me.RemoveJointAtPosition(Me.JointPositionsArray(i))
                End If
            Next
            Me.nSegments -= 1
            Me.nSupports -= 1
            Me.totalLength = Me.supportArray(Me.nSupports - 1).position - Me.ConsoleLeft
            Me.theoreticalLength = Me.totalLength + Me.ConsoleLeft + Me.ConsoleRight
            dx = Me.theoreticalLength / nElements
        Else
            For i = k To (Me.nSupports - 2)
                Me.supportArray(i).position = Me.supportArray(i + 1).position
                Me.supportArray(i).forcedDeflection = Me.supportArray(i + 1).forcedDeflection
                Me.supportArray(i).SetSupportType(Me.supportArray(i + 1).GetSupportType)
            Next
            Me.nSegments -= 1
            Me.nSupports -= 1
        End If
    End Sub
    ''' <summary>
    ''' Moves one support only. Length, dx, loads and order are not updated, so callers must keep
    ''' supports sorted and inside the beam.
    ''' </summary>
    Public Sub moveSupport(ByVal iSupport As Integer, ByVal lengthMoved As Double)
        Me.supportArray(iSupport).position += lengthMoved
    End Sub
    '=========================================================
    'Added for version 8.3
    '=========================================================
    Public Sub changeSpanLength(ByVal iSupport As Integer, ByVal lengthAdjustment As Double)
        ' Changes span iSupport, between supports iSupport - 1 and iSupport, by lengthAdjustment
        ' metres. Joints are taken off first and added back last, because addJoint reduces EI at
        ' element indices that depend on dx, and dx changes here. Loads and Eurocode categories at
        ' or right of the old support position move with it.
        Dim i As Integer ' N/A

        'Description: Adjusts the length of the span between support(iSupport) and support(iSupport-1)
        '2004-12-04, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT: iSupport, tells which support should be moved
        '       lengthAdjustment, length which should be added (if positive) or removed (if negative) (in m)
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS:
        '=================================================================

        'We change the beam as we want, the loadcategory which starts beneath the second support is increased 
        'other loadcategories are supposed to be at right place

        Dim nJ As Integer = Me.nJoints
        ' Saves the joint positions before removal, since RemoveJointAtPosition reorders the live
        ' array.
        Dim arrJointPosition(nJoints) As Double
        'Remove joints
        For i = Me.nJoints - 1 To 0 Step -1
            arrJointPosition(i) = Me.JointPositionsArray(i)
            Me.RemoveJointAtPosition(Me.JointPositionsArray(i))
        Next

        'Move all covering supports
        For i = iSupport To Me.nSupports - 1
            ' Every support from iSupport on moves, so only span iSupport changes length and later
            ' spans keep theirs. Example: supports 0, 4 and 9 with iSupport 1 and +1 become 0, 5
            ' and 10.
            Me.supportArray(i).position += lengthAdjustment
        Next

        Me.totalLength = Me.supportArray(Me.nSupports - 1).position - Me.ConsoleLeft
        Me.theoreticalLength = Me.totalLength + Me.ConsoleLeft + Me.ConsoleRight
        dx = Me.theoreticalLength / nElements

        '---------------------------------------------------------------
        'Move the loads to the right place
        '---------------------------------------------------------------
        'Update Loads
        For i = 0 To Me.nLoads - 1
            ' The old support position is the new one minus lengthAdjustment, and load ends at or
            ' right of it move. Example: support 1 moved from 4 to 5 turns a load from 2 to 6 into
            ' 2 to 7, and a load from 1 to 3 stays.
            If (Me.loadArray(i).StartPosition >= (Me.supportArray(iSupport).position - lengthAdjustment)) _
            Then Me.loadArray(i).StartPosition += lengthAdjustment
            If (Me.loadArray(i).EndPosition >= (Me.supportArray(iSupport).position - lengthAdjustment)) _
            Then Me.loadArray(i).EndPosition += lengthAdjustment
            ' Load ends past the new totalLength are clipped, which matters when the span shrinks.
            Me.loadArray(i).EndPosition = Math.Min(Me.loadArray(i).EndPosition, Me.totalLength)
        Next
        'Update eurocode categories
        For i = 0 To Me.eurocodeLoad.nLoadCategories - 1
            ' Eurocode categories follow the same threshold and clipping rule as the loads above.
            If (Me.eurocodeLoad.loadCategoriesArray(i).LoadStartCoordinate >= (Me.supportArray(iSupport).position - lengthAdjustment)) _
            Then Me.eurocodeLoad.loadCategoriesArray(i).LoadStartCoordinate += lengthAdjustment
            If (Me.eurocodeLoad.loadCategoriesArray(i).LoadEndCoordinate >= (Me.supportArray(iSupport).position - lengthAdjustment)) _
            Then Me.eurocodeLoad.loadCategoriesArray(i).LoadEndCoordinate += lengthAdjustment
            Me.eurocodeLoad.loadCategoriesArray(i).LoadEndCoordinate = Math.Min(Me.eurocodeLoad.loadCategoriesArray(i).LoadEndCoordinate, Me.totalLength)
        Next

        'Add the joints again, less the console that addJoint adds to the stored positions
        For i = 0 To nJ - 1
            If (arrJointPosition(i) >= (Me.supportArray(iSupport).position - lengthAdjustment)) Then
                Me.addJoint((arrJointPosition(i) + lengthAdjustment - Me.ConsoleLeft).ToString)
            Else
                Me.addJoint((arrJointPosition(i) - Me.ConsoleLeft).ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' removeSupport shifts the supports after iSpan down into slot iSpan, and changeSpanLength
    ''' then pulls them left by the removed length. Example: supports 0, 4, 9 and 12 with span 2
    ''' removed become 0, 4 and 12, then 0, 4 and 7. iSpan must be at least 1, since support iSpan -
    ''' 1 is read.
    ''' </summary>
    Public Sub removeSpan(ByVal iSpan As Integer)
        Dim lengthMissing As Double = Me.supportArray(iSpan).position - Me.supportArray(iSpan - 1).position
        Me.removeSupport(iSpan)
        Me.changeSpanLength(iSpan, -lengthMissing)
    End Sub

    Public Sub changeSupportType(ByVal i As Integer, ByVal type As Short)
        Me.supportArray(i).SetSupportType(type)
    End Sub

    '============================================================
    'Defining loads
    '============================================================
    Public Sub CreateLoadFromLoadCombination(ByVal ELA As SBCEurocodeLoadArray)
        ' Rebuilds loadArray from one combination, starting from nLoads = 0. A self-weight row
        ' becomes a whole-beam distributed load of StartLoad times element 0's weight over 100. A
        ' distributed row becomes the four-value text AddDistributedLoad parses. Rows of other
        ' types are skipped.
        Dim i As Integer
        Dim text As String
        Me.nLoads = 0
        For i = 0 To ELA.nLoads - 1
            If (ELA.loadArray(i).LoadType = SBCDefinitions.SELFWEIGHT_LOAD) Then
                text = (ELA.loadArray(i).StartLoad * Me.ElementArray(0).GetWeight() / 100).ToString
                Debug.WriteLine(text)
                Me.AddDistributedLoad(text, ELA.loadArray(i).isaFreeLoad)
            ElseIf (ELA.loadArray(i).LoadType = SBCDefinitions.DISTRIBUTED_LOAD) Then
                ' Divides by 1000 because AddDistributedLoad multiplies intensities by 1000.
                ' Example: 5000 and 3000 from 0 to 4 give "5 3 0 4", the two-intensity form with
                ' positions.
                text = (ELA.loadArray(i).StartLoad / 1000).ToString
                text += " "
                text += (ELA.loadArray(i).EndLoad / 1000).ToString
                text += " "
                text += ELA.loadArray(i).StartPosition.ToString
                text += " "
                text += ELA.loadArray(i).EndPosition.ToString
                Debug.WriteLine(text)
                Me.AddDistributedLoad(text, ELA.loadArray(i).isaFreeLoad)
            End If
        Next
    End Sub
    ''' <summary>
    ''' The token count picks the form. One intensity covers the whole beam inside any console or
    ''' stub. Two give a linear load over the whole beam. Three are an intensity and two positions.
    ''' Four are two intensities and two positions. Intensities are multiplied by 1000 and positions
    ''' get ConsoleLeft added.
    ''' </summary>
    Public Sub AddDistributedLoad(ByVal s As String, ByVal bFreeLoad As Boolean)

        'Description: Set string containing the load intensities according to
        '*Tack-laster: LASTINT-A LASTINT-B STARTosition ELLER
        'LASTINT-A LASTINT-A SLUTLÄGE ELLER
        'LASTINT FRITTLIGGANDEn
        'Positive load is forces direct down onto the beam
        '2004-12-01, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT: string s containing the load intensitie and it start and end positions
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS: Max 100 loads
        '=================================================================

        Dim sa(100) As String ' Will handle up to 100 loadsubstrings
        Dim StringLength As Short ' Number of loads
        Dim Point As Double

        ' The new load is written at nLoads but counted only at the end. An early Exit Sub below
        ' therefore leaves it uncounted, and the next add overwrites it.
        loadArray(nLoads) = New SBCLoad()

        loadArray(nLoads).LoadType = SBCDefinitions.DISTRIBUTED_LOAD
        loadArray(nLoads).isaFreeLoad = bFreeLoad

        sa = Split(s, " ")
        StringLength = sa.Length

        If (StringLength = 1) Then
            '=======================================================================================
            '=======================================================================================
            ' Fall 1: Tack-last om du bara skriver lastintensiten: LASTINT     Tack-last, hel balk
            '=======================================================================================

            loadArray(nLoads).StartPosition = Me.ConsoleLeft + extraSegmentLengthLeft
            loadArray(nLoads).EndPosition = Me.totalLength + Me.ConsoleLeft - extraSegmentLengthRight
            ' Example: "3.5" becomes 3500 at both ends, from the console or stub edge to the
            ' matching edge on the right.
            loadArray(nLoads).StartLoad = Utility.strToDouble(sa(0)) * 1000
            loadArray(nLoads).EndLoad = loadArray(nLoads).StartLoad
        ElseIf (StringLength = 2) Then
            '=======================================================================================
            '=======================================================================================
            ' Fall 2: Tack-laster om du bara skriver lastintensiteten:
            ' LASTINT1 LASTINT2     Tack-last, hel balk
            '=======================================================================================

            loadArray(nLoads).StartPosition = Me.ConsoleLeft + extraSegmentLengthLeft
            loadArray(nLoads).EndPosition = Me.totalLength + Me.ConsoleLeft - extraSegmentLengthLeft - extraSegmentLengthRight
            loadArray(nLoads).StartLoad = Utility.strToDouble(sa(0)) * 1000
            loadArray(nLoads).EndLoad = Utility.strToDouble(sa(1)) * 1000
        ElseIf (StringLength = 3) Then
            '=======================================================================================
            '=======================================================================================
            ' Fall 3: Tack-laster om du bara skriver lastintensiteten: LASTINT    - mellanstalning 
            ' STARTPos_mm EL_SLUTLÄGE EL MP_L    Tack-last, mp till vänster slutposition eller mp för att ange slutpostion
            '=======================================================================================

            ' Omvandlar balklängder till medelbjälklängder om sådanan ska skrivas in
            If (Utility.ConvertToCoordinate(Me, sa(1)) = 1) Then Exit Sub
            If (Utility.ConvertToCoordinate(Me, sa(2)) = 1) Then Exit Sub
            ' Positions may come in either order, and Min and Max sort them. Example: "4 6 2"
            ' places 4000 from 2 to 6 m, plus ConsoleLeft.
            loadArray(nLoads).StartPosition = Math.Min(Utility.strToDouble(sa(1)), Utility.strToDouble(sa(2))) + Me.ConsoleLeft
            loadArray(nLoads).EndPosition = Math.Max(Utility.strToDouble(sa(1)), Utility.strToDouble(sa(2))) + Me.ConsoleLeft
            loadArray(nLoads).StartLoad = Utility.strToDouble(sa(0)) * 1000
            loadArray(nLoads).EndLoad = loadArray(nLoads).StartLoad
        ElseIf (StringLength = 4) Then
            '=======================================================================================
            '=======================================================================================
            ' Fall 4: Tack-laster: skriv lastintensiteten: LASTINT -- STARTPos_int EL MP_int SLUTLÄGE_int EL MP_l  Tack-last, mp till höger
            'Adderar balklängden om medelbjälklängder anges
            '=======================================================================================

            ' Omvandlar balklängder till medelbjälklängder om sådanan ska skrivas in
            If (Utility.ConvertToCoordinate(Me, sa(2)) = 1) Then Exit Sub
            ' Here any nonzero result abandons the load, not only 1.
            If (Utility.ConvertToCoordinate(Me, sa(3)) <> 0) Then Exit Sub
            ' Justera här för utvändiga medelbjälklängder  
            loadArray(nLoads).StartPosition = Math.Min(Utility.strToDouble(sa(2)), Utility.strToDouble(sa(3))) + Me.ConsoleLeft + extraSegmentLengthLeft
            loadArray(nLoads).EndPosition = Math.Max(Utility.strToDouble(sa(2)), Utility.strToDouble(sa(3))) + Me.ConsoleLeft
            ' The intensities follow their positions when those are typed right to left.
            If (Utility.strToDouble(sa(2)) > Utility.strToDouble(sa(3))) Then sa = New String() {sa(1), sa(0)}
            loadArray(nLoads).StartLoad = Utility.strToDouble(sa(0)) * 1000
            loadArray(nLoads).EndLoad = Utility.strToDouble(sa(1)) * 1000
        End If
        ' A reversed pair is swapped. A zero-length load is widened by one dx, because the element
        ' range Int(start / dx) to Int(end / dx) - 1 would otherwise be empty.
        If (loadArray(nLoads).StartPosition > loadArray(Me.nLoads).EndPosition) Then
            Point = loadArray(nLoads).StartPosition
            loadArray(nLoads).StartPosition = loadArray(Me.nLoads).EndPosition
            loadArray(nLoads).EndPosition = Point
        ElseIf (loadArray(nLoads).StartPosition = loadArray(Me.nLoads).EndPosition) Then
            loadArray(nLoads).EndPosition += dx
        End If
        Me.nLoads += 1
        ' Every distributed load is spread onto the elements again, so display values include the
        ' new one at once.
        Me.SumUpAllDistributedLoads()
    End Sub
    ''' <summary>
    ''' Tokens come in pairs of load in kN and position; each pair becomes a point load in N at
    ''' position + ConsoleLeft. A three-token string with an x describes a row of equal loads.
    ''' Example: "10 1 3x2" becomes "10 1 10 3 10 5", three 10 kN loads at 1, 3 and 5 m.
    ''' </summary>
    Public Sub AddPointLoad(ByVal s As String, ByVal bFreeLoad As Boolean)
        Dim sa(100) As String ' Will handle up to 100 loadsubstrings
        Dim StringLength As Short ' Number of loads
        Dim tl, tl2, totload As Double
        Dim totnumber, i As Short

        sa = Split(s, " ")
        If (sa.Length = 3 And s.Contains("x")) Then

            ' Fall 8: Laster om du dessutom anger  LASTINT  BALKLÄNGD TOTAL_P_LÄNGD
            s = s.Replace("x", " ")
            sa = Split(s, " ")
            totload = CDbl(sa(0))
            tl = CDbl(sa(1))
            totnumber = CShort(sa(2))
            tl2 = CDbl(sa(3))
            s = ""
            For i = 0 To totnumber - 1
                s = s + totload.ToString
                s = s + " "
                s = s + (tl + i * tl2).ToString
                If (i < totnumber - 1) Then s = s + " "
            Next
        ElseIf (s.Contains("x")) Then
            MsgBox("Multipla laster ges med 'LAST  STARTKOORD  ANTALxS-AVSTÅND' utan mellanslag runt x")
        End If

        sa = Split(s, " ")
        ' Integer division counts complete pairs, so an unpaired last token is dropped after the
        ' message.
        StringLength = sa.Length \ 2

        If ((sa.Length - 2 * StringLength) > 0) Then
            MsgBox("Loads must be given in pairs, load and distance. Last value is skipped")
        End If
        For i = 0 To StringLength - 1
            loadArray(nLoads) = New SBCLoad()
            loadArray(nLoads).LoadType = SBCDefinitions.POINT_LOAD
            loadArray(nLoads).isaFreeLoad = bFreeLoad
            tl = Utility.strToDouble(sa(i * 2)) * 1000 'kN --> N
            ' An abandoned coordinate stops the loop, and pairs handled before it stay added.
            If (Utility.ConvertToCoordinate(Me, sa(i * 2 + 1)) = 1) Then
                Exit Sub
            End If
            tl2 = Utility.strToDouble(sa(i * 2 + 1)) + Me.ConsoleLeft
            loadArray(nLoads).StartLoad = tl
            loadArray(nLoads).StartPosition = tl2
            loadArray(nLoads).EndLoad = tl
            loadArray(nLoads).EndPosition = tl2
            nLoads += 1
        Next
    End Sub


    ''' <summary>
    ''' The first token is the moment in kNm and each further token a position. Each position
    ''' becomes one moment load of value times 1000. Example: "5 2 4" adds 5000 at 2 m and at 4 m,
    ''' each plus ConsoleLeft.
    ''' </summary>
    Public Sub AddConcentratedMomentLoad(ByVal s As String, ByVal bFreeLoad As Boolean)
        Dim sa(100) As String ' Will handle up to 100 loadsubstrings
        Dim Na As Short ' Number of loads

        sa = Split(s, " ")

        Na = sa.Length - 1

        If (Na = 0) Then
            MsgBox("Moment och minst en position måste ges")
        Else
            Dim i As Short
            For i = 0 To Na - 1
                loadArray(nLoads) = New SBCLoad()
                loadArray(nLoads).LoadType = SBCDefinitions.MOMENT_LOAD
                ' Moment loads are always bounded, and bFreeLoad is not read. SetupLoadCase
                ' clears the concentrated moments in the free-load cases.
                loadArray(nLoads).isaFreeLoad = False
                Dim tl As Double = Utility.strToDouble(sa(0))
                Dim tl2 As Double = Utility.strToDouble(sa(i + 1)) + Me.ConsoleLeft
                loadArray(nLoads).StartLoad = tl * 1000
                loadArray(nLoads).StartPosition = tl2
                loadArray(nLoads).EndLoad = tl * 1000
                loadArray(nLoads).EndPosition = tl2
                nLoads += 1
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole analysis and fills element envelopes, support reactions and the beam maxima.
    ''' The optional argument is not read; Me.ServiceLimitstate decides the limit-state branches.
    ''' Concrete repeats the full pass three times (istart = 3), and other materials run it once.
    ''' Each pass rebuilds joint stiffness and element loads, solves each load case, stores its
    ''' moment, shear and deflection per element, and then envelopes the cases.
    ''' </summary>
    Public Sub Calculate(Optional ByVal ServiceLimitState As Boolean = False)


        'Description: Calculate the beam according to Hookes law
        '2004-12-02, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT: -
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS: -
        '=================================================================

        If (Me.nSupports - Me.nJoints) < 2 Then
            MsgBox("Mekanism - Lägg till stöd eller ta bort leder")
            Exit Sub
        End If

        Dim istart As Integer

        Dim q() As Short
        Dim moments_in_the_beam(,) As Double
        Dim shear_forces_in_the_beam(,) As Double
        Dim basic_deflections(,) As Double

        istart = 1
        If (Material = "Concrete") Then
            istart = 3
            Me.OutOfBoundsForReinforcement = False
            Me.OutOfBoundsForShearforce = False
        End If
        Dim load_iteration As Integer
        load_iteration = 0

        Dim j As Short
        Dim Ra_iteration_1 As Double
        Dim Rb_iteration_1 As Double

        Dim Ra_it_2_3 As Double
        Dim Rb_it_2_3 As Double
        Dim l As Short
        Dim temp As Short
        Dim ett, s, i As Short

        Dim deflectionAtSupports() As Double
        Dim j1, j2 As Short
        For load_iteration = 1 To istart
            OutOfBoundsForReinforcement = False
            OutOfBoundsForShearforce = False

            maxCrackSize_Concrete = 0
            ' A beam without supports has no length, so there is nothing to calculate.
            If (totalLength <= 0) Then Exit Sub

            ReDim q(nSupports)
            ReDim deflectionAtSupports(Me.nSupports)
            ' qa holds the flexibility matrix, the deflection at each support from a unit load at
            ' each inner support. kp receives the solved inner reactions.
            Dim qa(Me.nSupports, Me.nSupports) As Double
            Dim kp(Me.nSupports) As Double
            ReDim moments_in_the_beam(nSupports, nElements)
            ReDim shear_forces_in_the_beam(nSupports, nElements)
            ReDim basic_deflections(nSupports, nElements)
            ' Make the support positions right fore the support load calculation
            For j = 0 To nSupports - 1
                deflectionAtSupports(j) = 0
                kp(j) = 0
                ' Element index of each support. Example: a support at 4 m on a 10 m
                ' theoreticalLength gives Int(2400 * 0.4) = 960.
                q(j) = Int(nElements * supportArray(j).position / theoreticalLength)

                'Check which elements that covers the supports, solved now with the load matrix q
                For l = 0 To nSupports
                    qa(j, l) = 0
                Next
            Next

            ResetSupportReactions()
            ResetJoints()
            For j = 0 To nJoints - 1
                Dim k As Short
                Dim newStiffness As Double
                k = Int(nElements * JointPositionsArray(j) / theoreticalLength)
                ' ResetJoints above restored the EI reduced in the previous pass, so this division
                ' by 800000 is not applied twice.
                newStiffness = Me.ElementArray(k + 1).GetEI / 800000
                Me.ElementArray(k).SetEI(newStiffness) ' Can not handle two joints next to each other
                Me.ElementArray(k).setJoint(True)
            Next

            ' Fills Qd_Load, BoundedLoad, FreeLoad and ConcentratedMoment from loadArray.
            ' SetupLoadCase then picks from these per case.
            SetupFiniteElementLoads()

            ' Case 0 carries all bounded loads and case k the free load of span k. Results go into
            ' row temp of the three result arrays, nSegments + 1 rows in all.
            For temp = 0 To nSegments
                If (SetupLoadCase(temp) = False) Then

                End If
                ' A first pass treats the beam as simply supported between its end supports, to
                ' find the load deflection at each inner support.
                CalculateBeamMomentAndShear(True)
                CalculateBeamDeflectionAndAngle()
                Dim ap() As Double
                ReDim ap(nSupports)
                ap(0) = 0
                ap(nSupports - 1) = 0
                Dim qt As Double
                ' ap(s) is how far support s settles relative to the straight line between the
                ' settled end supports; the end supports get 0. Example: end settlements 0 and
                ' 0.010 m on a 10 m beam, with a support at 5 m settling 0.002 m, give ap = 0.002
                ' - 0.005 = -0.003 m. Only case 0 takes the settlement, so the envelope counts it once.
                qt = supportArray(0).forcedDeflection - supportArray(nSupports - 1).forcedDeflection
                For s = 1 To nSupports - 2
                    If (temp = 0) Then ap(s) = -supportArray(0).forcedDeflection + (qt / totalLength) * supportArray(s).position + supportArray(s).forcedDeflection
                Next
                For s = 0 To nSupports - 1
                    ' The load deflection at each support minus its prescribed settlement. The
                    ' solved reactions must cancel exactly this.
                    deflectionAtSupports(s) = Me.ElementArray(q(s)).Deflection - ap(s)
                Next

                ' Each inner support in turn gets a unit load with every other load and moment
                ' cleared. The resulting deflections at all supports form row ett of qa.
                For ett = 1 To nSegments - 1
                    For s = 0 To nElements
                        Me.ElementArray(s).Qd_Load = 0
                        Me.ElementArray(s).ConcentratedMoment = 0
                    Next
                    Me.ElementArray(q(ett)).Qd_Load = 1
                    CalculateBeamMomentAndShear(False)
                    CalculateBeamDeflectionAndAngle()
                    For s = 0 To nSegments
                        qa(ett, s) = Me.ElementArray(q(s)).Deflection
                    Next
                Next
                ' Solves for the nSegments - 1 inner reactions over indices 1 to nSegments - 1;
                ' the end supports need no unknowns because deflection is already zero there.
                Solve(nSegments - 1, deflectionAtSupports, qa, kp)
                For i = 1 To Me.nSupports - 2
                    Me.supportArray(i).SupportReactionVertikal = kp(i)
                    ' Case 0 adds to both inner extremes. A free case adds only positive reactions
                    ' to the maximum; with bounded loads present, only negative reactions lower
                    ' the minimum. Example: case 0 gives 10 and two spans give 4 and -1, so the
                    ' maximum is 14 and the minimum 9.
                    If (temp = 0) Then
                        Me.supportArray(i).maxSupportReactionVertikal += kp(i)
                        Me.supportArray(i).minSupportReactionVertikal += kp(i)
                    Else
                        If (kp(i) > 0) Then
                            Me.supportArray(i).maxSupportReactionVertikal += kp(i)
                        End If
                        ' With only free loads the minimum has no bounded base. It starts at the
                        ' first reaction found, sums consecutive negative ones, and otherwise
                        ' keeps the smaller value.
                        If (hasBoundedLoad() = False) Then 'Means that there is only free loads
                            If (Me.supportArray(i).minSupportReactionVertikal = 0) Then
                                Me.supportArray(i).minSupportReactionVertikal = kp(i)
                            ElseIf ((Me.supportArray(i).minSupportReactionVertikal < 0) And (kp(i) < 0)) Then
                                Me.supportArray(i).minSupportReactionVertikal += kp(i)
                            Else
                                Me.supportArray(i).minSupportReactionVertikal = Math.Min(Me.supportArray(i).minSupportReactionVertikal, kp(i))
                            End If
                        Else
                            If (kp(i) < 0) Then Me.supportArray(i).minSupportReactionVertikal += kp(i)
                        End If
                    End If
                Next

                'We are now ready to calculate the moment, shearforce and deflection due to the loads

                SetupFiniteElementLoads() ' Puts back the concentrated moments the unit-load pass took off
                ' The unit-load runs overwrote Qd_Load, so the case is loaded again before the
                ' final pass.
                SetupLoadCase(temp)
                ' Inner reactions act against the load, so each is subtracted from the element
                ' over its support before the final moment and shear.
                For ett = 1 To nSegments - 1
                    'Adding the support forces to the load
                    Me.ElementArray(q(ett)).Qd_Load = Me.ElementArray(q(ett)).Qd_Load - kp(ett)
                Next
                ' Ra and Rb are read right after this call, because the deflection routine below
                ' overwrites them.
                CalculateBeamMomentAndShear(False)
                ' Each free case's end reaction is reported as case 0 plus that case, and the end
                ' supports keep the extremes. Example: Ra 20 in case 0 and 5 and -3 for two spans
                ' gives a maximum of 25 and a minimum of 17.
                If (temp = 0) Then
                    Ra_iteration_1 = Ra
                    Rb_iteration_1 = Rb
                    Ra_it_2_3 = Ra
                    Rb_it_2_3 = Rb
                Else
                    Ra_it_2_3 = Ra_iteration_1 + Ra
                    Rb_it_2_3 = Rb_iteration_1 + Rb
                End If
                Me.supportArray(0).maxSupportReactionVertikal = Math.Max(Me.supportArray(0).maxSupportReactionVertikal, Ra_it_2_3)
                Me.supportArray(0).minSupportReactionVertikal = Math.Min(Me.supportArray(0).minSupportReactionVertikal, Ra_it_2_3)
                Me.supportArray(Me.nSupports - 1).maxSupportReactionVertikal = Math.Max(Me.supportArray(Me.nSupports - 1).maxSupportReactionVertikal, Rb_it_2_3)
                Me.supportArray(Me.nSupports - 1).minSupportReactionVertikal = Math.Min(Me.supportArray(Me.nSupports - 1).minSupportReactionVertikal, Rb_it_2_3)


                'Making moments_in_the_beam needed for plotting diagram properweise
                CalculateBeamDeflectionAndAngle()
                Dim temp2 As Double
                For s = 0 To nElements
                    moments_in_the_beam(temp, s) = Me.ElementArray(s).Moment
                    shear_forces_in_the_beam(temp, s) = Me.ElementArray(s).ShearForce
                    ' Case 0 adds back the straight-line settlement between the end supports,
                    ' which the flexibility solution took out. Example: settlements 0 and 0.010 m
                    ' on a 10 m beam give 0.005 m added at 5 m.
                    temp2 = If(temp = 0, Me.supportArray(0).forcedDeflection - (qt / totalLength) * s * dx, 0)
                    basic_deflections(temp, s) = Me.ElementArray(s).Deflection + temp2
                Next

            Next temp
            ' At a fixed end the support and its stub carry a couple between them, so the end
            ' reaction is the beam's end shear, enveloped over the free-load spans as at an inner support.
            For s = 0 To 1
                ' i is the support next to the stub and l the element at the fixed end. The right
                ' end uses endElementIndex - 1 and a negative sign.
                If ((s = 0 And hasFixedSupportLeft) Or (s = 1 And hasFixedSupportRight)) Then
                    i = If(s = 0, 1, nSupports - 2)
                    l = If(s = 0, startElementIndex, endElementIndex - 1)
                    Dim sign As Double = If(s = 0, 1.0, -1.0)
                    ' Row 0 is the bounded case. Each free span adds its end shear only when that
                    ' raises the maximum or lowers the minimum.
                    Me.supportArray(i).maxSupportReactionVertikal = sign * shear_forces_in_the_beam(0, l)
                    Me.supportArray(i).minSupportReactionVertikal = sign * shear_forces_in_the_beam(0, l)
                    For j = 1 To nSegments
                        Me.supportArray(i).maxSupportReactionVertikal += Math.Max(0, sign * shear_forces_in_the_beam(j, l))
                        Me.supportArray(i).minSupportReactionVertikal += Math.Min(0, sign * shear_forces_in_the_beam(j, l))
                    Next
                End If
            Next


            Dim mt(nElements) As Double 'Momentets utan last
            Dim qs(nElements) As Double 'Tväkraft
            Dim nd(nElements) As Double 'Nedböjning
            Dim OFs, UFs As Double

            'Reset max and min value for all elements
            For temp = 0 To nElements
                mt(temp) = 0
                qs(temp) = 0
                nd(temp) = 0
                Me.ElementArray(temp).minMoment = 0
                Me.ElementArray(temp).maxMoment = 0
                Me.ElementArray(temp).minShearForce = 0
                Me.ElementArray(temp).maxShearForce = 0
                ' Set to -1e12 so the first OFs and UFs always replace them, while moments, shears
                ' and deflections start at 0 and so their envelopes include zero.
                Me.ElementArray(temp).maxOFs = -1.0E+12
                Me.ElementArray(temp).maxUFs = -1.0E+12
                Me.ElementArray(temp).minDeflection = 0
                Me.ElementArray(temp).maxDeflection = 0
            Next
            Me.maxMoment = 0
            Me.maxShearForce = 0
            Me.MaxMomentResistance = 0
            Me.MaxShearResistance = 0
            Me.MaxUtilizationRatio = 0
            Me.MaxUN = 0
            Me.maxDeflection = 0

            'Calculate the max and min values for all elements
            Dim dim_of_ir As Short
            dim_of_ir = Math.Pow(2, Me.nSegments)
            ' Only elements from startElementIndex to endElementIndex enter the envelope. Console
            ' and stub elements outside that range keep the zeros set above.
            For temp = Me.startElementIndex To Me.endElementIndex
                mt(temp) = moments_in_the_beam(0, temp) 'No Load case
                Me.ElementArray(temp).maxMoment = Math.Max(mt(temp), Me.ElementArray(temp).maxMoment)
                Me.ElementArray(temp).minMoment = Math.Min(mt(temp), Me.ElementArray(temp).minMoment)
                qs(temp) = shear_forces_in_the_beam(0, temp) 'No Load case
                Me.ElementArray(temp).maxShearForce = Math.Max(qs(temp), Me.ElementArray(temp).maxShearForce)
                Me.ElementArray(temp).minShearForce = Math.Min(qs(temp), Me.ElementArray(temp).minShearForce)
                ' OFs and UFs are the moment over the lever arm 0.9·d (d in m, as the concrete element keeps it) plus
                ' half the shear over tan(CrackIncl), with CrackIncl in degrees. OFs uses the
                ' negated moment. Example: moment 100000, d 0.45 m, shear 200000 and 45 degrees
                ' give UFs = 100000 / 0.405 + 200000 / 2 ≈ 346914.
                OFs = -1.0 * mt(temp) / (0.9 * Me.ElementArray(temp).d) + Math.Abs(qs(temp)) / (2.0 * Math.Tan(Me.ElementArray(temp).CrackIncl / 180 * Math.PI))
                Me.ElementArray(temp).maxOFs = Math.Max(OFs, Me.ElementArray(temp).maxOFs)

                UFs = mt(temp) / (0.9 * Me.ElementArray(temp).d) + Math.Abs(qs(temp)) / (2.0 * Math.Tan(Me.ElementArray(temp).CrackIncl / 180 * Math.PI))
                Me.ElementArray(temp).maxUFs = Math.Max(UFs, Me.ElementArray(temp).maxUFs)

                nd(temp) = basic_deflections(0, temp)
                Me.ElementArray(temp).maxDeflection = Math.Max(nd(temp), Me.ElementArray(temp).maxDeflection)
                Me.ElementArray(temp).minDeflection = Math.Min(nd(temp), Me.ElementArray(temp).minDeflection)

                ' Adds the bounded case to chosen subsets of free spans, not to every subset. With
                ' three spans, j1 = 1 tries {1}, {1,2}, {1,2,3}, {1,2} and {1,3}, and j1 = 3 tries
                ' {3}, {3,1}, {3,1,2}, {3,1} and {3,2}.
                For j1 = 1 To nSegments
                    mt(temp) = (moments_in_the_beam(0, temp) + moments_in_the_beam(j1, temp))
                    Me.ElementArray(temp).maxMoment = Math.Max(mt(temp), Me.ElementArray(temp).maxMoment)
                    Me.ElementArray(temp).minMoment = Math.Min(mt(temp), Me.ElementArray(temp).minMoment)

                    qs(temp) = (shear_forces_in_the_beam(0, temp) + shear_forces_in_the_beam(j1, temp))
                    Me.ElementArray(temp).maxShearForce = Math.Max(qs(temp), Me.ElementArray(temp).maxShearForce)
                    Me.ElementArray(temp).minShearForce = Math.Min(qs(temp), Me.ElementArray(temp).minShearForce)
                    OFs = -1.0 * mt(temp) / (0.9 * Me.ElementArray(temp).d) + Math.Abs(qs(temp)) / (2.0 * Math.Tan(Me.ElementArray(temp).CrackIncl / 180 * Math.PI))
                    Me.ElementArray(temp).maxOFs = Math.Max(OFs, Me.ElementArray(temp).maxOFs)

                    UFs = mt(temp) / (0.9 * Me.ElementArray(temp).d) + Math.Abs(qs(temp)) / (2.0 * Math.Tan(Me.ElementArray(temp).CrackIncl / 180 * Math.PI))
                    Me.ElementArray(temp).maxUFs = Math.Max(UFs, Me.ElementArray(temp).maxUFs)
                    nd(temp) = basic_deflections(0, temp) + basic_deflections(j1, temp)
                    Me.ElementArray(temp).maxDeflection = Math.Max(nd(temp), Me.ElementArray(temp).maxDeflection)
                    Me.ElementArray(temp).minDeflection = Math.Min(nd(temp), Me.ElementArray(temp).minDeflection)

                    ' Cumulative run of neighbouring spans from j1 to the right: mt keeps adding
                    ' row j2.
                    For j2 = j1 + 1 To nSegments
                        mt(temp) += moments_in_the_beam(j2, temp)
                        Me.ElementArray(temp).maxMoment = Math.Max(mt(temp), Me.ElementArray(temp).maxMoment)
                        Me.ElementArray(temp).minMoment = Math.Min(mt(temp), Me.ElementArray(temp).minMoment)

                        qs(temp) += shear_forces_in_the_beam(j2, temp)
                        Me.ElementArray(temp).maxShearForce = Math.Max(qs(temp), Me.ElementArray(temp).maxShearForce)
                        Me.ElementArray(temp).minShearForce = Math.Min(qs(temp), Me.ElementArray(temp).minShearForce)
                        OFs = -1.0 * mt(temp) / (0.9 * Me.ElementArray(temp).d) + Math.Abs(qs(temp)) / (2.0 * Math.Tan(Me.ElementArray(temp).CrackIncl / 180 * Math.PI))
                        Me.ElementArray(temp).maxOFs = Math.Max(OFs, Me.ElementArray(temp).maxOFs)

                        UFs = mt(temp) / (0.9 * Me.ElementArray(temp).d) + Math.Abs(qs(temp)) / (2.0 * Math.Tan(Me.ElementArray(temp).CrackIncl / 180 * Math.PI))
                        Me.ElementArray(temp).maxUFs = Math.Max(UFs, Me.ElementArray(temp).maxUFs)
                        nd(temp) += basic_deflections(j2, temp)
                        Me.ElementArray(temp).maxDeflection = Math.Max(nd(temp), Me.ElementArray(temp).maxDeflection)
                        Me.ElementArray(temp).minDeflection = Math.Min(nd(temp), Me.ElementArray(temp).minDeflection)
                    Next

                    ' Pairs of span j1 with each span to its right.
                    For j2 = (j1 + 1) To nSegments
                        mt(temp) = (moments_in_the_beam(0, temp) + moments_in_the_beam(j1, temp) + moments_in_the_beam(j2, temp))
                        Me.ElementArray(temp).maxMoment = Math.Max(mt(temp), Me.ElementArray(temp).maxMoment)
                        Me.ElementArray(temp).minMoment = Math.Min(mt(temp), Me.ElementArray(temp).minMoment)

                        qs(temp) = (shear_forces_in_the_beam(0, temp) + shear_forces_in_the_beam(j1, temp) + shear_forces_in_the_beam(j2, temp))
                        Me.ElementArray(temp).maxShearForce = Math.Max(qs(temp), Me.ElementArray(temp).maxShearForce)
                        Me.ElementArray(temp).minShearForce = Math.Min(qs(temp), Me.ElementArray(temp).minShearForce)
                        OFs = -1.0 * mt(temp) / (0.9 * Me.ElementArray(temp).d) + Math.Abs(qs(temp)) / (2.0 * Math.Tan(Me.ElementArray(temp).CrackIncl / 180 * Math.PI))
                        Me.ElementArray(temp).maxOFs = Math.Max(OFs, Me.ElementArray(temp).maxOFs)

                        UFs = mt(temp) / (0.9 * Me.ElementArray(temp).d) + Math.Abs(qs(temp)) / (2.0 * Math.Tan(Me.ElementArray(temp).CrackIncl / 180 * Math.PI))
                        Me.ElementArray(temp).maxUFs = Math.Max(UFs, Me.ElementArray(temp).maxUFs)
                        nd(temp) = (basic_deflections(0, temp) + basic_deflections(j1, temp) + basic_deflections(j2, temp))
                        Me.ElementArray(temp).maxDeflection = Math.Max(nd(temp), Me.ElementArray(temp).maxDeflection)
                        Me.ElementArray(temp).minDeflection = Math.Min(nd(temp), Me.ElementArray(temp).minDeflection)
                    Next
                    ' Resets to case 0 plus j1, then adds spans 1 up to j1 - 1 cumulatively, so
                    ' spans 1 through j1 are tried together.
                    mt(temp) = (moments_in_the_beam(0, temp) + moments_in_the_beam(j1, temp))
                    qs(temp) = (shear_forces_in_the_beam(0, temp) + shear_forces_in_the_beam(j1, temp))
                    nd(temp) = (basic_deflections(0, temp) + basic_deflections(j1, temp))
                    For j2 = 1 To j1 - 1
                        mt(temp) += moments_in_the_beam(j2, temp)
                        Me.ElementArray(temp).maxMoment = Math.Max(mt(temp), Me.ElementArray(temp).maxMoment)
                        Me.ElementArray(temp).minMoment = Math.Min(mt(temp), Me.ElementArray(temp).minMoment)

                        qs(temp) += shear_forces_in_the_beam(j2, temp)
                        Me.ElementArray(temp).maxShearForce = Math.Max(qs(temp), Me.ElementArray(temp).maxShearForce)
                        Me.ElementArray(temp).minShearForce = Math.Min(qs(temp), Me.ElementArray(temp).minShearForce)
                        OFs = -1.0 * mt(temp) / (0.9 * Me.ElementArray(temp).d) + Math.Abs(qs(temp)) / (2.0 * Math.Tan(Me.ElementArray(temp).CrackIncl / 180 * Math.PI))
                        Me.ElementArray(temp).maxOFs = Math.Max(OFs, Me.ElementArray(temp).maxOFs)

                        UFs = mt(temp) / (0.9 * Me.ElementArray(temp).d) + Math.Abs(qs(temp)) / (2.0 * Math.Tan(Me.ElementArray(temp).CrackIncl / 180 * Math.PI))
                        Me.ElementArray(temp).maxUFs = Math.Max(UFs, Me.ElementArray(temp).maxUFs)
                        nd(temp) += basic_deflections(j2, temp)
                        Me.ElementArray(temp).maxDeflection = Math.Max(nd(temp), Me.ElementArray(temp).maxDeflection)
                        Me.ElementArray(temp).minDeflection = Math.Min(nd(temp), Me.ElementArray(temp).minDeflection)
                    Next


                    ' Pairs of span j1 with each span to its left.
                    For j2 = 1 To j1 - 1

                        mt(temp) = moments_in_the_beam(0, temp) + moments_in_the_beam(j1, temp) + moments_in_the_beam(j2, temp)
                        Me.ElementArray(temp).maxMoment = Math.Max(mt(temp), Me.ElementArray(temp).maxMoment)
                        Me.ElementArray(temp).minMoment = Math.Min(mt(temp), Me.ElementArray(temp).minMoment)

                        qs(temp) = shear_forces_in_the_beam(0, temp) + shear_forces_in_the_beam(j1, temp) + shear_forces_in_the_beam(j2, temp)
                        Me.ElementArray(temp).maxShearForce = Math.Max(qs(temp), Me.ElementArray(temp).maxShearForce)
                        Me.ElementArray(temp).minShearForce = Math.Min(qs(temp), Me.ElementArray(temp).minShearForce)
                        OFs = -1.0 * mt(temp) / (0.9 * Me.ElementArray(temp).d) + Math.Abs(qs(temp)) / (2.0 * Math.Tan(Me.ElementArray(temp).CrackIncl / 180 * Math.PI))
                        Me.ElementArray(temp).maxOFs = Math.Max(OFs, Me.ElementArray(temp).maxOFs)

                        UFs = mt(temp) / (0.9 * Me.ElementArray(temp).d) + Math.Abs(qs(temp)) / (2.0 * Math.Tan(Me.ElementArray(temp).CrackIncl / 180 * Math.PI))
                        Me.ElementArray(temp).maxUFs = Math.Max(UFs, Me.ElementArray(temp).maxUFs)
                        nd(temp) = basic_deflections(0, temp) + basic_deflections(j1, temp) + basic_deflections(j2, temp)
                        Me.ElementArray(temp).maxDeflection = Math.Max(nd(temp), Me.ElementArray(temp).maxDeflection)
                        Me.ElementArray(temp).minDeflection = Math.Min(nd(temp), Me.ElementArray(temp).minDeflection)
                    Next
                Next j1
                ' End max & min mt, qs, tn for all cases of loads
                If (Me.hasFixedSupportLeft) And (temp * dx < Me.supportArray(1).position) Then
                ElseIf (Me.hasFixedSupportRight) And ((temp + 2) * dx > Me.supportArray(Me.nSupports - 2).position) Then
                Else
                    ' Reached only outside the fixed-end stubs. On the right, the temp + 2 test
                    ' also leaves out the element just left of the inner fixed support. The beam
                    ' maxima take absolute values of both envelope sides.
                    maxMoment = Math.Max(Me.maxMoment, Math.Abs(ElementArray(temp).maxMoment))
                    maxMoment = Math.Max(Me.maxMoment, Math.Abs(ElementArray(temp).minMoment))
                    maxShearForce = Math.Max(Me.maxShearForce, Math.Abs(ElementArray(temp).maxShearForce))
                    maxShearForce = Math.Max(Me.maxShearForce, Math.Abs(ElementArray(temp).minShearForce))
                    maxDeflection = Math.Max(maxDeflection, Math.Abs(ElementArray(temp).maxDeflection))
                    maxDeflection = Math.Max(maxDeflection, Math.Abs(ElementArray(temp).minDeflection))
                End If

                ' The concrete steps run per element only while no element in this pass has
                ' reported out of bounds.
                If (Me.OutOfBoundsForReinforcement = False) And (Me.OutOfBoundsForShearforce = False) And (Me.Material = "Concrete") Then

                    ' OBS kan bara hantera armering för alla lastfall, lastfallet kan öka konstantutslaget
                    If (Not Me.ServiceLimitstate) Then
                        ' At the ultimate limit state, cracks are computed only without Eurocode
                        ' loads. With Eurocode loads the crack width is reported as 0.
                        Me.ElementArray(temp).CalculateMomentReinforcement() ' No need to calculate reinforcement to find utilization ratio
                        If (Me.hasEuroCodeLoad = False) Then
                            Me.ElementArray(temp).CalculateCracks()
                            Me.maxCrackSize_Concrete = Math.Max(Me.maxCrackSize_Concrete, Me.ElementArray(temp).GetConcreteElement().wk)
                        Else
                            Me.maxCrackSize_Concrete = 0
                        End If
                    Else
                        Me.ElementArray(temp).CalculateCracks()
                        Me.maxCrackSize_Concrete = Math.Max(Me.maxCrackSize_Concrete, Me.ElementArray(temp).GetConcreteElement().wk)
                    End If
                    Dim temp_b As Boolean = True  ' Set to true to use reduced shear force close to support
                    Dim k As Integer = 0
                    ' Near the closest real support (console tips skipped), design shear is
                    ' reduced by the load within 2d of it, weighted from 1 at the support down to
                    ' 0 at 2d. Example: d 0.45 m, dx 0.0025 and a support at element 960 give, for
                    ' element 970, the loads on elements 970 to 1320.
                    If (temp_b And (temp <> 0) And (temp <> nElements)) Then
                        Dim minDistance_to_support As Double = 999999.9
                        Dim tempDistanceToSupport As Double = 999999.9
                        Dim chosen_support_number As Integer
                        For k = 0 To Me.nSupports - 1
                            If (k = 0) And (Me.ConsoleLeft > 0) Then
                                Continue For
                            End If
                            If (k = (Me.nSupports - 1)) And (Me.ConsoleRight > 0) Then
                                Continue For
                            End If
                            tempDistanceToSupport = Math.Abs(Me.supportArray(k).position - (temp * dx))
                            If (tempDistanceToSupport < minDistance_to_support) Then
                                minDistance_to_support = tempDistanceToSupport
                                ' Stored as the element index of that support, not as a distance.
                                chosen_support_number = Int(Me.supportArray(k).position / Me.dx)
                            End If
                        Next

                        ' The larger magnitude of the two envelope sides is used as the design
                        ' shear.
                        Dim VEd As Double = Math.Max(Me.ElementArray(temp).maxShearForce, Math.Abs(Me.ElementArray(temp).minShearForce))
                        Dim VEd_r As Double = 0
                        Dim effektivhöjd As Double = Me.ElementArray(temp).d
                        If (minDistance_to_support < (2 * effektivhöjd)) Then
                            Dim element1, element2 As Integer
                            element1 = Math.Min(temp, chosen_support_number)
                            element2 = Math.Max(temp, chosen_support_number)
                            If (temp > chosen_support_number) Then
                                element1 = temp
                                element2 = Math.Min(Me.nElements, (chosen_support_number + (2 * effektivhöjd) / Me.dx))
                                VEd_r = 0
                                For i = element1 To element2
                                    Dim tu = ((i - chosen_support_number) * Me.dx)
                                    Dim tulast As Double = (Me.ElementArray(Math.Round(i)).BoundedLoad + Me.ElementArray(Math.Round(i)).FreeLoad)
                                    ' tu / (2 d) is the fraction of the 2d zone; an element at tu
                                    ' = d counts at half its load.
                                    VEd_r += tulast * (1 - (tu / 2 / effektivhöjd))
                                Next
                            Else
                                element1 = Math.Max(0, (chosen_support_number - (2 * effektivhöjd) / Me.dx))
                                element2 = temp
                                VEd_r = 0
                                For i = element1 To element2
                                    Dim tu = (chosen_support_number - i) * Me.dx
                                    Dim tulast As Double = (Me.ElementArray(Math.Round(i)).BoundedLoad + Me.ElementArray(Math.Round(i)).FreeLoad)
                                    VEd_r += tulast * (1 - (tu / 2 / effektivhöjd))
                                Next
                            End If
                        Else
                            VEd_r = 0
                        End If
                        Me.ElementArray(temp).reducedShearForce = VEd - VEd_r
                    End If

                    ' Shear reinforcement is skipped on the first six or the last seven elements
                    ' when that end is fixed, since those belong to the stub.
                    If (temp < 6) And (Me.hasFixedSupportLeft) Then
                    ElseIf (temp > (Me.nElements - 7)) And (Me.hasFixedSupportRight) Then
                    Else
                        If (Not Me.ServiceLimitstate) Then
                            Me.ElementArray(temp).CalculateShearReinforcement() ' No need to calculate reinforcement to find utilization ratio
                        End If
                    End If
                    ' The element flags lift onto the beam flags, which stops the concrete block
                    ' for the remaining elements.
                    If Me.ElementArray(temp).OutOfBoundsForReinforcement = True Then
                        Me.OutOfBoundsForReinforcement = True
                    End If
                    If Me.ElementArray(temp).OutOfBoundsForShearforce = True Then
                        Me.OutOfBoundsForShearforce = True
                    End If
                End If
                ' A fixed right end's stub elements carry the stub's shear: U leaves them out, as Mmax and Vmax do above.
                If (Me.hasFixedSupportRight) And ((temp + 2) * dx > Me.supportArray(Me.nSupports - 2).position) Then Continue For
                MaxMomentResistance = Math.Max(MaxMomentResistance, Me.ElementArray(temp).MRd())
                MaxShearResistance = Math.Max(MaxShearResistance, Me.ElementArray(temp).VRd())
                MaxUtilizationRatio = Math.Max(MaxUtilizationRatio, Me.ElementArray(temp).U())
                ' MaxUN is computed only with axial force and a single section along the beam, the
                ' same gate UN uses.
                If (Me.NEd > 0 And Me.constant_stiffness) Then MaxUN = Math.Max(MaxUN, Me.ElementArray(temp).UN(Me.NEd, Me.braced_z, Lcr))
            Next
        Next
        ' With axial force, the reported utilization is the larger of the bending and buckling
        ' figures.
        If (Me.NEd > 0) Then MaxUtilizationRatio = Math.Max(MaxUtilizationRatio, MaxUN)
        System.Diagnostics.Debug.WriteLine("BERÄKNING")
        System.Diagnostics.Debug.WriteLine("=========")
        System.Diagnostics.Debug.Write("maxMoment = ")
        System.Diagnostics.Debug.WriteLine(Me.maxMoment)
        System.Diagnostics.Debug.Write("maxShearForce = ")
        System.Diagnostics.Debug.WriteLine(Me.maxShearForce)
        System.Diagnostics.Debug.Write("maxDeflection = ")
        System.Diagnostics.Debug.WriteLine(Me.maxDeflection)
        System.Diagnostics.Debug.Write("MaxMomentResistance = ")
        System.Diagnostics.Debug.WriteLine(Me.MaxMomentResistance)
        System.Diagnostics.Debug.Write("MaxShearResistance = ")
        System.Diagnostics.Debug.WriteLine(Me.MaxShearResistance)
        System.Diagnostics.Debug.Write("MaxUtilizationRatio = ")
        System.Diagnostics.Debug.WriteLine(Me.MaxUtilizationRatio)
        System.Diagnostics.Debug.Write("NEd = ")
        System.Diagnostics.Debug.WriteLine(Me.NEd)
        System.Diagnostics.Debug.Write("bz = ")
        System.Diagnostics.Debug.WriteLine(Me.braced_z)
    End Sub

    Public Ma As Double
    Public Mb As Double
    Public P() As Double = New Double(2 * nElements) {}
    ''' <summary>
    ''' Shared scratch values: CalculateBeamMomentAndShear leaves the end reactions here, and
    ''' CalculateBeamDeflectionAndAngle overwrites them, so Calculate reads them in between.
    ''' </summary>
    Public Ra As Double
    Public Rb As Double
    ''' <summary>
    ''' Distance between the end supports without the consoles. theoreticalLength adds the consoles
    ''' back.
    ''' </summary>
    Public totalLength As Double
    Public Rp As Double
    Public Pf As Double
    Public Mpf() As Double = New Double(2 * nElements) {}
    Public Mp() As Double = New Double(2 * nElements) {}

    ''' <summary>
    ''' Discrete statics over elements. Ra totals the element loads and Rb their first moment in
    ''' element units. Dividing Rb by nElements gives the right reaction of a simply supported beam,
    ''' and Ra minus that gives the left. Moment then accumulates shear times dx from the left.
    ''' Example: 1000 at element 600 of 2400 gives Rb = 600000 / 2400 = 250 and Ra = 750.
    ''' </summary>
    Private Sub CalculateBeamMomentAndShear(ByVal firstIteration As Boolean)
        Dim i As Short
        Ra = 0
        Rb = 0
        Rp = 0

        For i = 0 To nElements
            Rp += Me.ElementArray(i).ConcentratedMoment
            Rb += i * Me.ElementArray(i).Qd_Load
            Ra += Me.ElementArray(i).Qd_Load
        Next
        If (firstIteration) Then
            Rb /= nElements
            ' Concentrated moments add a couple Rp / theoreticalLength that moves reaction from
            ' the left end to the right.
            Ra = Ra - Rb - Rp / theoreticalLength
            Rb = Rb + Rp / theoreticalLength
            ' Double Beam simplyfied t
            P(0) = -Ra
            Pf = Rb
        Else
            ' The later passes include the end moments Ma and Mb in the same equilibrium.
            Rb = Rb / nElements + (Ma + Mb + Rp) / theoreticalLength
            Ra -= Rb
        End If

        ' Shear is taken just right of element 0's own load, and each later element drops by its
        ' load.
        Me.ElementArray(0).ShearForce = Ra - Me.ElementArray(0).Qd_Load
        If firstIteration Then
            Me.ElementArray(0).Moment = Mpf(0)
        Else
            Me.ElementArray(0).Moment = Ma
        End If
        For i = 1 To nElements
            ElementArray(i).Moment = ElementArray(i - 1).Moment _
            + ElementArray(i - 1).ShearForce * dx _
            + ElementArray(i).ConcentratedMoment
            Me.ElementArray(i).ShearForce = ElementArray(i - 1).ShearForce - ElementArray(i).Qd_Load
        Next i
    End Sub

    ''' <summary>
    ''' Runs moment reinforcement element by element for concrete only. It stops at the first
    ''' element that raises either flag and lifts that flag onto the beam.
    ''' </summary>
    Private Sub CalculateReinforcement()
        Dim i As Integer
        If (Me.Material <> "Concrete") Then Exit Sub
        If (Not Me.OutOfBoundsForReinforcement) And (Not Me.OutOfBoundsForShearforce) Then
            For i = 0 To nElements
                Me.ElementArray(i).CalculateMomentReinforcement()
                If Me.ElementArray(i).OutOfBoundsForReinforcement = True Then
                    Me.OutOfBoundsForReinforcement = True
                    Exit For
                End If
                If Me.ElementArray(i).OutOfBoundsForShearforce = True Then
                    Me.OutOfBoundsForShearforce = True
                    Exit For
                End If
            Next
        End If
    End Sub


    'Finds the deflection and the angle in each element
    Private Sub CalculateBeamDeflectionAndAngle()
        ' Conjugate-beam integration: each element's curvature M / EI times dx acts as a load. The
        ' reaction formula from CalculateBeamMomentAndShear gives the start angle Ra, and
        ' deflection and angle then integrate from the left. Left or right console elements have
        ' their EI divided by 800000 in both loops.
        Dim El_average As Double
        Dim i As Short
        Ra = 0
        Rb = 0
        Rp = 0

        For i = 0 To nElements
            El_average = ElementArray(i).GetEI()
            ' The test is on ConsoleLeft, so elements of a fixed-end stub keep their EI in this
            ' routine.
            If ConsoleLeft > 0 And i < extraElementsOnLeftSide Then
                El_average = El_average / 800000 'Add console moments
            ElseIf ConsoleRight > 0 And i > (nElements - extraElementsOnRightSide) Then
                El_average = El_average / 800000 'Add console moments
            End If
            Rp += Mpf(i)
            Rb += i * ElementArray(i).Moment / El_average * dx
            Ra += ElementArray(i).Moment / El_average * dx
        Next
        Rb /= nElements
        Ra = Ra - Rb - Rp / theoreticalLength
        Rb = Rb + Rp / theoreticalLength

        ' Double Beam simplyfied t
        P(0) = -Ra
        Pf = Rb
        ElementArray(0).Angle = Ra - ElementArray(0).Moment / ElementArray(0).GetEI() * dx
        ElementArray(0).Deflection = Mpf(0)
        For i = 1 To nElements
            El_average = ElementArray(i).GetEI()
            If ConsoleLeft > 0 And i < extraElementsOnLeftSide Then
                El_average = El_average / 800000 'Add console moments
            ElseIf ConsoleRight > 0 And i > (nElements - extraElementsOnRightSide) Then
                El_average = El_average / 800000 'Add console moments
            End If
            ElementArray(i).Deflection = ElementArray(i - 1).Deflection + ElementArray(i - 1).Angle * dx + Mpf(i)
            ElementArray(i).Angle = ElementArray(i - 1).Angle - ElementArray(i).Moment / El_average * dx
        Next i
    End Sub

    ''' <summary>
    ''' Clears and rebuilds element loads from loadArray alone. Distributed loads vary linearly from
    ''' StartLoad to EndLoad over their elements. Point loads and moments go whole to element
    ''' Int(position / dx), clamped to 0 through nElements.
    ''' </summary>
    Private Sub SetupFiniteElementLoads()

        Dim stepsize As Double
        Dim startstep, endstep As Short
        Dim i1, i, j1 As Short

        For i1 = 0 To nElements
            Me.ElementArray(i1).Qd_Load = 0
            Me.ElementArray(i1).FreeLoad = 0
            Me.ElementArray(i1).BoundedLoad = 0
            Me.ElementArray(i1).ConcentratedMoment = 0
        Next

        For i = 0 To nLoads - 1

            If loadArray(i).LoadType = SBCDefinitions.DISTRIBUTED_LOAD Then
                ' A distributed load covers elements Int(start/dx) to Int(end/dx) - 1, up to the
                ' beam's end, each carrying its intensity times dx. Example: 5000 N/m with dx
                ' 0.0025 m puts 12.5 on each element.
                startstep = Math.Max(0, Int(loadArray(i).StartPosition / dx))
                ' The last element a distributed load touches is one before Int(end / dx), capped
                ' at endElementIndex, so a right stub gets no distributed load.
                endstep = Math.Min(endElementIndex, Int(loadArray(i).EndPosition / dx)) - 1

                For j1 = startstep To endstep
                    If (startstep - endstep) = 0 Then
                        stepsize = 0
                    Else
                        ' stepsize is the change per element. Example: 4000 to 2000 over elements
                        ' 400 to 799 gives 2000 / -399, about -5.01.
                        stepsize = (loadArray(i).StartLoad - loadArray(i).EndLoad) / (startstep - endstep)
                    End If

                    Me.ElementArray(j1).Qd_Load += (loadArray(i).StartLoad + j1 * stepsize) * dx
                    If loadArray(i).isaFreeLoad Then
                        Me.ElementArray(j1).FreeLoad += (loadArray(i).StartLoad + (j1 - startstep) * stepsize) * dx
                    Else
                        Me.ElementArray(j1).BoundedLoad += (loadArray(i).StartLoad + (j1 - startstep) * stepsize) * dx
                    End If
                Next

            ElseIf loadArray(i).LoadType = SBCDefinitions.POINT_LOAD Then
                ' Negative or too-large positions are clamped onto the first or last element, so a
                ' point load is never dropped.
                j1 = Int(loadArray(i).StartPosition / dx)
                If j1 < 0 Then
                    j1 = 0
                ElseIf j1 > Me.nElements Then
                    j1 = Me.nElements
                End If
                Me.ElementArray(j1).Qd_Load += loadArray(i).StartLoad
                If loadArray(i).isaFreeLoad Then
                    Me.ElementArray(j1).FreeLoad += loadArray(i).StartLoad
                Else
                    Me.ElementArray(j1).BoundedLoad += loadArray(i).StartLoad
                End If
            ElseIf loadArray(i).LoadType = SBCDefinitions.MOMENT_LOAD Then
                j1 = Int(loadArray(i).StartPosition / dx)
                If j1 < 0 Then
                    j1 = 0
                ElseIf j1 > Me.nElements Then
                    j1 = Me.nElements
                End If
                Me.ElementArray(j1).ConcentratedMoment += loadArray(i).StartLoad
            End If
        Next
    End Sub

    Private Function SetupLoadCase(ByVal iLoadedSegment As Short) As Boolean
        Dim foundplasticity As Boolean
        Dim i, j1, j2 As Short 'N/A
        'Description: Set the load definitions for all elements
        '2004-12-04, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT: 0=All loads
        '       >0 only the load for the segment specified
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS:
        '=================================================================

        If (iLoadedSegment > nSegments + 1) Then
            MsgBox("Error in SetupFiniteElementLoads()")
            Return (False)
        End If
        If iLoadedSegment < 0 Then
            Return True
        End If
        ' Case 0 is all bounded loads on the whole beam. Case k > 0 is the free load of span k
        ' only, between supports k - 1 and k; the element over an inner support belongs to the
        ' span on its right. Calculate does not use the result.
        If (iLoadedSegment = 0) Then
            For i = 0 To nElements
                ElementArray(i).Qd_Load = ElementArray(i).BoundedLoad
                foundplasticity = True
            Next
            SetupLoadCase = foundplasticity
            Exit Function
        End If

        ' Determine which elements are affected
        j1 = supportArray(iLoadedSegment - 1).position / dx
        j2 = supportArray(iLoadedSegment).position / dx
        For i = 0 To nElements
            If (i < j1) Then
                ElementArray(i).Qd_Load = 0
            ElseIf (i > j2 Or (i = j2 And iLoadedSegment < nSegments)) Then
                ElementArray(i).Qd_Load = 0
            Else
                ElementArray(i).Qd_Load = ElementArray(i).FreeLoad
                If (ElementArray(i).Qd_Load <> 0) Then foundplasticity = True
            End If
            ' Free-load cases carry no concentrated moments.
            ElementArray(i).ConcentratedMoment = 0
        Next
        Return foundplasticity

    End Function


    ''' <summary>
    ''' Rebuilds BoundedLoad and FreeLoad per element from distributed loads only; point loads and
    ''' moments are not spread here. Each element from 0 to nElements - 1 then also gets the
    ''' Eurocode intensities times dx, and maxLoadintensity records the largest magnitude.
    ''' </summary>
    Public Sub SumUpAllDistributedLoads()
        'Dealing with the loads that can be put on 10 digits, forcing the program to use a load intensity for all elements
        Dim j1, i, b As Double

        Dim maxt, istart, iend As Short
        For j1 = 0 To nElements
            Me.ElementArray(j1).Qd_Load = 0
            Me.ElementArray(j1).BoundedLoad = 0
            Me.ElementArray(j1).FreeLoad = 0 'Eurocodeloads (the diagram is showing the combined load)
        Next

        For i = 0 To nLoads - 1

            If loadArray(i).LoadType = SBCDefinitions.DISTRIBUTED_LOAD Then
                istart = Math.Max(0, Int(loadArray(i).StartPosition / dx))
                iend = Math.Min(nElements, Int(loadArray(i).EndPosition / dx)) - 1

                For j1 = istart To iend
                    If (istart - iend) = 0 Then
                        b = 0
                    Else
                        b = (loadArray(i).StartLoad - loadArray(i).EndLoad) / (istart - iend)
                    End If
                    If loadArray(i).isaFreeLoad Then
                        Me.ElementArray(j1).FreeLoad += (loadArray(i).StartLoad + (j1 - istart) * b) * dx
                    Else
                        Me.ElementArray(j1).BoundedLoad += (loadArray(i).StartLoad + (j1 - istart) * b) * dx
                    End If
                Next
            End If
        Next

        istart = 0
        maxt = nElements - 1
        Dim tempQdBoundedLoad As Double = Me.eurocodeLoad.Qd_boundedLoad ' Separating each load class
        Dim tempQdfreeLoad As Double = Me.eurocodeLoad.Qd_FreeLoad
        For j1 = istart To maxt
            Me.ElementArray(j1).Qd_Load += (tempQdBoundedLoad + tempQdfreeLoad) * totalLength / nElements
            Me.ElementArray(j1).FreeLoad += tempQdfreeLoad * dx
            Me.ElementArray(j1).BoundedLoad += tempQdBoundedLoad * dx
        Next

        ' This maximum is in N per element, not per metre. GetLoadIntensityAtPosition converts
        ' element values by dividing by dx.
        Me.maxLoadintensity = 0
        For j1 = 0 To Me.nElements
            Me.maxLoadintensity = Math.Max(Me.maxLoadintensity, Math.Abs(Me.ElementArray(j1).BoundedLoad + Me.ElementArray(j1).FreeLoad))
        Next
    End Sub

    ''' <summary>
    ''' Gaussian elimination without pivoting on rows and columns 1 to n, then back substitution
    ''' into P(1) to P(n); index 0 is never touched. On Error Resume Next continues past any runtime
    ''' error, so Solve never throws. Example: n = 1 (three supports) skips elimination and gives
    ''' P(1) = b(1) / a(1, 1).
    ''' </summary>
    Private Sub Solve(ByVal n As Short, ByRef b() As Double, ByRef a(,) As Double, ByRef P() As Double)
        ' A value = 0 => 2. supports may not have the same x-coordinate
        ' A value = 1 => Equal number of segments and number of supports, one value is redundant

        On Error GoTo L0
        Dim q, z, i1, s, k, jk1 As Integer
        Dim alfa As Double

        ' The last row needs no elimination, so pivots run only to n - 1.
        s = n - 1
        ' k = row
        ' s = coloumn
        For k = 1 To s
            For q = k + 1 To n
                alfa = (-1.0) * a(q, k) / a(k, k)
                b(q) = b(q) + alfa * b(k)
                For z = 1 To n
                    a(q, z) += alfa * a(k, z)
                Next z
            Next q
        Next k

        P(n) = b(n) / a(n, n)

        ' Back substitution runs from row n - 1 up to row 1, using the P values already found to
        ' the right.
        For k = 1 To (n - 1)
            jk1 = n - k
            P(jk1) = b(jk1)
            For i1 = 1 To k
                P(jk1) -= P(jk1 + i1) * a(jk1, jk1 + i1)
            Next i1
            P(jk1) = P(jk1) / a(jk1, jk1)
        Next k

        Exit Sub
L0:     Resume Next
    End Sub

    '==========================================================================
    'Read/write data connected to the beam
    '==========================================================================

    Public ProjectName As String
    Public Littera As String
    Public ServiceLimitstate As Boolean = False
    Public LastWasServiceLimitstate As Boolean = False
    Public Description As String
    Public checkedBy As String
    Public performedBy As String
    ''' <summary>
    ''' Compared with the texts "Concrete", "Steel" and "Timber". An empty value means elements
    ''' carrying EI only.
    ''' </summary>
    Public Material As String = ""
    Public SafetyClass As Short = 3
    Public hasEuroCodeLoad As Boolean
    ''' <summary>
    ''' Reads the file section by section. A line containing "-META DATA", "-SUPPORTS", "-LOADS",
    ''' "-EUROCODE LOADS", "-JOINTS", "-CONCRETE", "-STEEL", "-TIMBER" or "-EI" hands the reader to
    ''' the matching parser, which consumes its rows and advances data_row_number. Counts come from
    ''' the last token of the header line, and most lines lose any text after //.
    ''' </summary>
    Public Sub ReadData(ByVal FilePath As String, Optional ByVal autosaved As Integer = 0)

        'Description: Reads the beam data from a file
        '2004-12-02, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT: autosaved = 0 marks the beam as saved to FilePath and shows read errors
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS: -
        '=================================================================

        If (FilePath = Nothing) Then
            Exit Sub
        End If
        Try
            Using objReader As New System.IO.StreamReader(FilePath)
                Dim data_row_number As Integer = 0
                Dim count As Integer
                Dim a_string_line As String = ""
                Dim array_string_elements() As String
                Dim i As Integer

                ReDim array_string_elements(SBCDefinitions.MAX_VALUES_IN_ROW)

                ' The first line is the save header. An empty file makes ReadLine return Nothing,
                ' and Contains then throws into the Catch.
                a_string_line = objReader.ReadLine()
                ' Ta bort kommentaren
                If a_string_line.Contains("//") Then
                    count = a_string_line.IndexOf("//")
                    a_string_line = a_string_line.Remove(count)
                End If
                data_row_number += 1

                ' Every If is tested in turn on the current line, so a section's parser must leave
                ' a_string_line on a line no later test matches.
                Do While (Not a_string_line Is Nothing)
                    If a_string_line.Contains("-META DATA") Then
                        a_string_line = objReader.ReadLine()
                        data_row_number += 1
                        If a_string_line.Contains("//") Then
                            count = a_string_line.IndexOf("//")
                            a_string_line = a_string_line.Remove(count)
                        End If
                        Me.ProjectName = a_string_line.Trim
                        a_string_line = objReader.ReadLine()
                        data_row_number += 1
                        If a_string_line.Contains("//") Then
                            count = a_string_line.IndexOf("//")
                            a_string_line = a_string_line.Remove(count)
                        End If
                        Me.Description = a_string_line.Trim
                        a_string_line = objReader.ReadLine()
                        data_row_number += 1
                        If a_string_line.Contains("//") Then
                            count = a_string_line.IndexOf("//")
                            a_string_line = a_string_line.Remove(count)
                        End If
                        Me.Littera = a_string_line.Trim
                        a_string_line = objReader.ReadLine()
                        data_row_number += 1
                        If a_string_line.Contains("//") Then
                            count = a_string_line.IndexOf("//")
                            a_string_line = a_string_line.Remove(count)
                        End If
                        Me.performedBy = a_string_line.Trim
                        a_string_line = objReader.ReadLine()
                        data_row_number += 1
                        If a_string_line.Contains("//") Then
                            count = a_string_line.IndexOf("//")
                            a_string_line = a_string_line.Remove(count)
                        End If
                        Me.checkedBy = a_string_line.Trim

                    End If
                    ' Reads the Supports
                    If (a_string_line.Contains("-SUPPORTS")) Then
                        array_string_elements = Split(a_string_line, " ")
                        nSupports = array_string_elements(array_string_elements.Length - 1)
                        nSegments = nSupports - 1
                        totalLength = 0

                        For i = 0 To nSupports - 1
                            supportArray(i) = New SBCSupport()
                            supportArray(i).ReadData(objReader, data_row_number)
                            ' The maximum position gives the length, so the supports need not be
                            ' written in order.
                            totalLength = Math.Max(totalLength, supportArray(i).position) 'We do not need to requir sorted supports
                        Next

                        dx = totalLength / nElements
                        theoreticalLength = totalLength
                        'Redundant Reading the next line of data
                        a_string_line = objReader.ReadLine()
                        data_row_number += 1
                        If a_string_line.Contains("//") Then
                            count = a_string_line.IndexOf("//")
                            a_string_line = a_string_line.Remove(count)
                        End If
                        ' This row holds the two end flags WriteData writes. It is split but not
                        ' used further; end types come from the supports' own types after the
                        ' loop.
                        array_string_elements = Split(a_string_line, " ")
                    End If
                    ' Reads the loads
                    If (a_string_line.Contains("-LOADS")) Then
                        array_string_elements = Split(a_string_line, " ")
                        nLoads = array_string_elements(array_string_elements.Length - 1)
                        For i = 0 To Me.nLoads - 1
                            loadArray(i) = New SBCLoad()
                            loadArray(i).ReadData(objReader, data_row_number)
                        Next
                    End If
                    ' Reads the EurocodeLoads
                    If (a_string_line.Contains("-EUROCODE LOADS")) Then
                        array_string_elements = Split(a_string_line, " ")
                        Dim nLoadCategories As Integer = array_string_elements(array_string_elements.Length - 1)
                        Dim masterloadCategory As SBCEuroCodeLoadCategory
                        Dim iResult As Integer
                        a_string_line = objReader.ReadLine()
                        data_row_number += 1
                        ' The safety class line is converted as read, without removing a //
                        ' comment, so it must be written bare, as WriteData does.
                        Me.SafetyClass = a_string_line
                        a_string_line = objReader.ReadLine()
                        data_row_number += 1
                        ' The text before // converts implicitly to the limit-state setting.
                        Me.eurocodeLoad.ReversibleLimitState = Split(a_string_line, "//")(0).Trim
                        ' Files that mention "Self weight" on this row carry the BeamSelfWeight
                        ' value on the next row; files without it skip that row.
                        If a_string_line.Contains("Self weight") Then
                            a_string_line = objReader.ReadLine()
                            data_row_number += 1
                            Me.eurocodeLoad.BeamSelfWeight = Split(a_string_line, "//")(0).Trim
                        End If
                        Me.hasEuroCodeLoad = True
                        For i = 0 To nLoadCategories - 1
                            masterloadCategory = New SBCEuroCodeLoadCategory
                            ' A nonzero result is the row number where the category could not be
                            ' read. The category is still added.
                            iResult = masterloadCategory.ReadData(objReader, data_row_number)
                            If iResult <> 0 Then
                                MsgBox("Error in row: " + iResult.ToString())
                            End If
                            Me.eurocodeLoad.addCategory(masterloadCategory)
                        Next
                    End If
                    'Defined the joints
                    If (a_string_line.Contains("-JOINTS")) Then
                        'Redundant row, the number of joints that are defined
                        a_string_line = objReader.ReadLine()
                        If a_string_line Is Nothing Then
                            Exit Do
                        End If
                        If a_string_line.Contains("//") Then
                            count = a_string_line.IndexOf("//")
                            a_string_line = a_string_line.Remove(count)
                        End If
                        data_row_number += 1
                        Utility.CleanUpStringForReading(a_string_line)
                        ' Joints are added before any console exists. SetConsoleLeft after the
                        ' loop shifts them together with the loads and supports.
                        Me.addJoint(a_string_line)
                    End If
                    If (a_string_line.Contains("-CONCRETE")) Then
                        Dim element As New SBCConcreteElement()
                        element.ReadData(objReader, data_row_number)
                        ' The stirrup angle follows in a new version; older files end before it.
                        Dim alfa As String = objReader.ReadLine()
                        If alfa IsNot Nothing AndAlso alfa.Contains("Stirrup angle") Then
                            data_row_number += 1
                            element.GetStirrupReinforcementMaterial.alfa_Stirrup = Split(alfa, "//")(0)
                        End If
                        ' starts = -1 applies the read section to the whole beam.
                        Me.SetConcreteElement(element, -1, -1)
                        Material = "Concrete"
                    End If
                    If (a_string_line.Contains("-STEEL")) Then
                        Dim element As New SBCSteelElement()
                        element.ReadData(objReader, data_row_number)
                        Me.SetSteelElement(element, -1, -1)
                        Material = "Steel"
                    End If
                    If (a_string_line.Contains("-TIMBER")) Then
                        Dim element As New SBCTimberElement()
                        element.ReadData(objReader, data_row_number)
                        Me.SetTimberElement(element, -1, -1)
                        Material = "Timber"
                    End If
                    If (a_string_line.Contains("-EI")) Then
                        Dim element As New SBCElement()
                        ' The raw line converts implicitly to a number. There is no // removal
                        ' here.
                        element.SetEI(objReader.ReadLine())
                        data_row_number += 1
                        Me.SetElement(element, -1, -1)
                    End If

                    ' read the next line of data
                    a_string_line = objReader.ReadLine()
                    If a_string_line Is Nothing Then
                        Exit Do
                    End If
                    If a_string_line.Contains("//") Then
                        count = a_string_line.IndexOf("//")
                        a_string_line = a_string_line.Remove(count)
                    End If
                    data_row_number += 1
                Loop
                objReader.Close()


            End Using
            ' Type 0 at an end means a console and type 2 a fixed end. Each setter toggles its
            ' flag, reshapes supports and elements, and runs Calculate, so a beam read with such
            ' ends calculates more than once.
            If supportArray(0).GetSupportType = 0 Then
                SetConsoleLeft(True)
            ElseIf supportArray(0).GetSupportType = 2 Then
                SetFixedSupportLeft(True)
            End If

            If supportArray(nSupports - 1).GetSupportType = 0 Then
                SetConsoleRight(True)
            ElseIf supportArray(nSupports - 1).GetSupportType = 2 Then
                SetFixedSupportRight(True)
            End If

            ' autosaved = 0 marks the beam as saved to this path. Any other value loads it
            ' silently, also on error.
            Me.Calculate()
            If autosaved = 0 Then 'Set this beam to an saved file
                isSaved = True
                Me.filePath = FilePath
            End If
        Catch ex As Exception
            Dim message As String = "The file could not be read:" + ex.Message
            If autosaved = 0 Then
                MsgBox(message)
            End If
        End Try
    End Sub
    Public isSaved As Boolean = True
    Public filePath As String
    ''' <summary>
    ''' Writes the sections ReadData parses, in file coordinates. ConsoleLeft and the fixed stub
    ''' length come off every support after the first, every load and every joint, and are added
    ''' back after each write, so the beam is unchanged afterwards. Only one of "-LOADS" and
    ''' "-EUROCODE LOADS" is written, and plain loads take precedence. Unlike ReadData, any failure
    ''' is always reported.
    ''' </summary>
    Public Sub WriteData(ByVal FilePath As String, Optional ByVal autosaved As Integer = 0)

        'Description: Write the datas for the beam to a file
        '2004-12-02, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT: -
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS: -
        '=================================================================

        If (FilePath = Nothing) Then
            Exit Sub
        End If
        Try

            Using objwriter As New System.IO.StreamWriter(FilePath)
                Dim i As Integer
                objwriter.Write("Last saved from SB-balk: ")
                objwriter.WriteLine(DateTime.Now)
                objwriter.WriteLine("-----------------------")
                objwriter.WriteLine("-META DATA  ")
                objwriter.Write(ProjectName)
                objwriter.WriteLine("   //Projekt")
                objwriter.Write(Description)
                objwriter.WriteLine("   //Ärende ")
                objwriter.Write(Littera)
                objwriter.WriteLine("   //Littera ")
                objwriter.Write(performedBy)
                objwriter.WriteLine("   //Utfärdad av ")
                objwriter.Write(checkedBy)
                objwriter.WriteLine("   //Kontrollerad av")

                'Reduce the number of supports with the number which is don in the beginning of the calculations
                objwriter.Write("-SUPPORTS  ")
                Dim NumberOfSupportsToWrite As Integer = Me.nSupports

                ' Stub supports are not written. Example: a two-span beam with a fixed left end
                ' holds four supports but writes three.
                If hasFixedSupportLeft Then NumberOfSupportsToWrite -= 1
                If hasFixedSupportRight Then NumberOfSupportsToWrite -= 1
                objwriter.WriteLine(NumberOfSupportsToWrite) 'Remove the number supports which are fixed = one springs which presents torsional moment to be handled in future program version 
                For i = 0 To Me.nSupports - 1
                    If i = 0 And Me.hasFixedSupportLeft Then
                        Continue For
                    End If
                    If i = (Me.nSupports - 1) And Me.hasFixedSupportRight Then
                        Continue For
                    End If
                    If i > 0 Then
                        ' Example: with ConsoleLeft 1.5 m, a support stored at 5.5 m is written as
                        ' 4 m. The last support also loses ConsoleRight.
                        Me.supportArray(i).position -= (Me.ConsoleLeft + Me.extraSegmentLengthLeft)
                        If i = (Me.nSupports - 1) Then Me.supportArray(i).position -= Me.ConsoleRight
                    End If
                    Me.supportArray(i).WriteData(objwriter)
                    If i > 0 Then
                        Me.supportArray(i).position += (Me.ConsoleLeft + Me.extraSegmentLengthLeft)
                        If i = (Me.nSupports - 1) Then Me.supportArray(i).position += Me.ConsoleRight
                    End If
                Next i
                ' The end flag line that ReadData reads and skips.
                If Not Me.ConsoleLeft = 0 Then
                    objwriter.Write(" 1")
                ElseIf Me.hasFixedSupportLeft Then
                    objwriter.Write("2")
                Else
                    objwriter.Write(" 0")
                End If
                If Not Me.ConsoleRight = 0 Then
                    objwriter.WriteLine(" 1") '1 = konsol
                ElseIf Me.hasFixedSupportRight Then
                    objwriter.WriteLine("2") '2 = fast inspänning
                Else
                    objwriter.WriteLine(" 0") '0 = fast upplägg
                End If

                If Me.nLoads > 0 Then
                    'Write laddata
                    objwriter.Write("-LOADS  ")
                    objwriter.WriteLine(Me.nLoads)
                    For i = 0 To nLoads - 1
                        Me.loadArray(i).StartPosition -= (Me.ConsoleLeft + Me.extraSegmentLengthLeft)
                        Me.loadArray(i).EndPosition -= (Me.ConsoleLeft + Me.extraSegmentLengthLeft)
                        loadArray(i).WriteData(objwriter)
                        Me.loadArray(i).StartPosition += (Me.ConsoleLeft + Me.extraSegmentLengthLeft)
                        Me.loadArray(i).EndPosition += (Me.ConsoleLeft + Me.extraSegmentLengthLeft)
                    Next
                ElseIf (Me.eurocodeLoad.nLoadCategories > 0) Then
                    'Write laddata
                    objwriter.Write("-EUROCODE LOADS  ")
                    objwriter.WriteLine(Me.eurocodeLoad.nLoadCategories)
                    ' Written bare, because ReadData converts this row directly without removing a
                    ' // comment.
                    objwriter.WriteLine(Me.SafetyClass)
                    objwriter.Write(Me.eurocodeLoad.ReversibleLimitState)
                    objwriter.WriteLine("// ReversibleLimitState, Self weight on next row, new version")
                    objwriter.Write(Me.eurocodeLoad.BeamSelfWeight)
                    objwriter.WriteLine("// BeamSelfWeight")
                    For i = 0 To Me.eurocodeLoad.nLoadCategories - 1
                        Me.eurocodeLoad.loadCategoriesArray(i).WriteData(objwriter)
                    Next

                End If
                If (Me.nJoints > 0) Then
                    objwriter.Write("-JOINTS  ")
                    objwriter.WriteLine(Me.nJoints)
                    For i = 0 To Me.nJoints - 1
                        ' Joint positions go on one line separated by spaces, the form addJoint
                        ' parses on reading.
                        Me.JointPositionsArray(i) -= (Me.ConsoleLeft + Me.extraSegmentLengthLeft)
                        objwriter.Write(Me.JointPositionsArray(i))
                        objwriter.Write("   ")
                        Me.JointPositionsArray(i) += (Me.ConsoleLeft + Me.extraSegmentLengthLeft)
                    Next i
                    objwriter.WriteLine("   // m from left beam end")
                End If
                'Write the material data and the cross section data
                objwriter.WriteLine("-MATERIAL DATA")
                If Me.Material = "Concrete" Then
                    objwriter.WriteLine("-CONCRETE")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetConcreteSection.SectionType)
                    objwriter.WriteLine("//Section ")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetConcreteSection.B)
                    objwriter.WriteLine("// Width")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetConcreteSection.Height)
                    objwriter.WriteLine("//Height")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetConcreteMaterial.GetMaterialType)
                    objwriter.WriteLine("// Comment")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetConcreteMaterial.vct)
                    objwriter.WriteLine("// vct")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetConcreteMaterial.LifeTime)
                    objwriter.WriteLine("// LifeTime")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetConcreteMaterial.dmax)
                    objwriter.WriteLine("// dmax, Creep value on next row, new version")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetConcreteMaterial.creepValue)
                    objwriter.WriteLine("// creep value, Cover and teta on next rows, new version")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetConcreteMaterial.userCover_c1)
                    objwriter.WriteLine("// Cover c1")
                    ' The angle is kept in radians and written in degrees.
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetConcreteMaterial.teta_ShearCracks * 180 / Math.PI)
                    objwriter.WriteLine("// teta ShearCracks")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetConcreteMaterial.ExposureClass.ExposureClass)
                    objwriter.WriteLine("// ExposureClass")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetBottomReinforcementMaterial.GetMaterialType)
                    objwriter.WriteLine("// Bottom Reinforcement Material")
                    ' Diameters are kept in metres and written in millimetres.
                    objwriter.Write(CDbl(Me.ElementArray(0).GetConcreteElement.GetBottomReinforcementMaterial.Diameter) * 1000)
                    objwriter.WriteLine("// Diameter")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetTopReinforcementMaterial.GetMaterialType)
                    objwriter.WriteLine("// Top Reinforcement Material")
                    objwriter.Write(CDbl(Me.ElementArray(0).GetConcreteElement.GetTopReinforcementMaterial.Diameter) * 1000)
                    objwriter.WriteLine("// Diameter")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetStirrupReinforcementMaterial.GetMaterialType())
                    objwriter.WriteLine("// Stirrup Reinforcement Material")
                    objwriter.Write(CDbl(Me.ElementArray(0).GetConcreteElement.GetStirrupReinforcementMaterial.Diameter) * 1000)
                    objwriter.WriteLine("// Diameter")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.userDefinedMinReinforcementArea_bottom)
                    objwriter.WriteLine("// Min reinforcement Bottom")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.userDefinedMinReinforcementArea_top)
                    objwriter.WriteLine("// Min reinforcement Top")
                    objwriter.Write(Me.ElementArray(0).GetConcreteElement.GetStirrupReinforcementMaterial.alfa_Stirrup * 180 / Math.PI)
                    objwriter.WriteLine("// Stirrup angle, new version")
                ElseIf Me.Material = "Steel" Then
                    objwriter.WriteLine("-STEEL")
                    objwriter.WriteLine(Me.ElementArray(0).GetSteelMaterial.MaterialType)
                    Dim comment As String = Me.ElementArray(0).GetSection.GetXSection
                    Dim xsection As String = Me.ElementArray(0).GetSection.GetSectionType
                    ' The section type is written alone on one line, and the rest of the section
                    ' label on the next.
                    Dim tempstring As String = comment.Remove(0, xsection.Length)
                    objwriter.WriteLine(xsection)
                    objwriter.WriteLine(tempstring)
                    objwriter.Write(Me.ElementArray(0).GetSection.Load_Parallel_to_Height)
                ElseIf Me.Material = "Timber" Then
                    objwriter.WriteLine("-TIMBER")
                    objwriter.WriteLine(Me.ElementArray(0).GetTimberMaterial.MaterialType)
                    objwriter.WriteLine(Me.ElementArray(0).GetTimberMaterial.Grade)
                    objwriter.WriteLine(Me.ElementArray(0).GetTimberMaterial.LoadDurationClass)
                    objwriter.WriteLine(Me.ElementArray(0).GetTimberMaterial.ServiceClass)
                    Dim xsection As String = Me.ElementArray(0).GetSection.GetXSection
                    objwriter.WriteLine(xsection)
                    objwriter.Write(Me.ElementArray(0).GetSection.Load_Parallel_to_Height)
                Else
                    objwriter.WriteLine("-EI")
                    objwriter.Write(Me.ElementArray(0).GetEI)
                End If
                objwriter.Close()

                ' Only a save with autosaved = 0 changes isSaved and filePath, so autosaves leave
                ' the user's file state untouched.
                If autosaved = 0 Then 'Set this beam to an saved file
                    isSaved = True
                    Me.filePath = FilePath
                End If
            End Using

        Catch ex As Exception
            Dim message As String = "The file could not be written:" + ex.Message
            MsgBox(message)
        End Try

    End Sub
    ''' <summary>
    ''' Positions are separated by spaces and measured from the beam start, and ConsoleLeft is added
    ''' to each. The element holding each joint gets EI divided by 800000 and the joint flag. The
    ''' whole request is refused if supports minus existing joints minus new ones drops below 2.
    ''' Example: 3 supports, no joints and two new joints leaves 1, so nothing is added.
    ''' </summary>
    Public Sub addJoint(ByVal inputstring As String)
        Dim existingJoints As Short
        Dim sa(101) As String
        Dim i, nj As Short

        'Description: Add joints at all positions in the string parsed
        '2004-12-02, v. 1.0, Rev.: , Checked by:
        '-----------------------------------------------------------------
        '================== Changes/Other Comments =======================

        'INPUT-JTextsträngen som anger vare sig stöden ligger i fält eller leder
        '-----------------------------------------------------------------
        'OUTPUT: -

        'LIMITATIONS: -
        '=================================================================

        sa = Split(inputstring, " ")
        nj = sa.Length     'number of joints
        existingJoints = nSupports - nJoints
        If (existingJoints - nj < 2) Then
            If (nj = 1) Then
                MsgBox("Leden ger mekanism!")
            Else
                MsgBox("Lederna ger mekanism, minska antalet leder!")
            End If
            Exit Sub
        End If
        For i = 0 To sa.Length - 1

            ' Joints added before an abandoned position stay, but the sort at the end is not
            ' reached.
            If Utility.ConvertToCoordinate(Me, sa(i)) = 1 Then
                Exit Sub
            End If
            JointPositionsArray(nJoints) = Utility.strToDouble(sa(i)) + Me.ConsoleLeft 'does use the left point of the beam  as zero reference 
            'Jointstiffnessreduction, reduces the beams moi If joints is defined
            Dim temp_moi As Double = ElementArray(Int(JointPositionsArray(nJoints) / dx)).GetEI()
            ElementArray(Int(JointPositionsArray(nJoints) / dx)).SetEI(temp_moi / 800000)
            ElementArray(Int(JointPositionsArray(nJoints) / dx)).isJoint = True
            nJoints += 1
        Next
        ' Sorting keeps the positions ascending, which the other joint loops and WriteData rely
        ' on.
        SortArray(JointPositionsArray, nJoints)
    End Sub

    ''' <summary>
    ''' Matches on exact Double equality, so callers pass a value read from JointPositionsArray. The
    ''' element's EI is multiplied back by 800000, the last joint fills the freed slot, and the list
    ''' is re-sorted; only the first match is removed.
    ''' </summary>
    Public Sub RemoveJointAtPosition(ByVal position As Double)
        Dim i As Short
        For i = 0 To nJoints - 1
            If JointPositionsArray(i) = position Then
                'Reset the EI value and set the is Joint variable to false
                Dim temp_moi As Double = ElementArray(Int(JointPositionsArray(i) / dx)).GetEI()
                ElementArray(Int(JointPositionsArray(i) / dx)).SetEI(temp_moi * 800000)
                ElementArray(Int(JointPositionsArray(i) / dx)).isJoint = False
                JointPositionsArray(i) = JointPositionsArray(nJoints - 1) ' The last takes its place
                nJoints -= 1
                Me.SortArray(JointPositionsArray, nJoints)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Bubble sort of the first nVal entries in place. nVal = 0 does nothing, because Do While on 0
    ''' is false. Example: {3, 1, 2} becomes {1, 3, 2} and then {1, 2, 3} in the first pass.
    ''' </summary>
    Public Sub SortArray(ByRef v() As Double, ByVal nVal As Short)
        ' input are nval elements in a double vector v
        ' output, the vector is sorted in ascending order
        Dim j As Short
        Dim i As Short
        Dim temp As Double

        If (nVal < 0) Then
            Exit Sub
        End If

        j = nVal

        Do While (j)
            j -= 1
            For i = 0 To j - 1
                If (v(i + 1) < v(i)) Then
                    temp = v(i)
                    v(i) = v(i + 1)
                    v(i + 1) = temp
                End If
            Next i
        Loop

    End Sub
    ''' <summary>
    ''' Fixed ends are modelled by a stub support six elements outside the beam, with the real end
    ''' support marked type 2.
    ''' </summary>
    Public hasFixedSupportLeft, hasFixedSupportRight As Boolean
    ''' <summary>
    ''' Length of each fixed-end stub, 6 * dx when set and 0 otherwise. WriteData removes it from
    ''' written positions.
    ''' </summary>
    Public extraSegmentLengthLeft, extraSegmentLengthRight As Double
    ''' <summary>
    ''' Toggles the flag; the argument is not read. Turning it on adds a stub support 6 * dx left of
    ''' the beam through addSupport with a negative position, shifting every support, load and joint
    ''' right, and marks the old first support as type 2. Example: a 6 m beam with dx 0.0025 gets a
    ''' 0.015 m stub, length 6.015 m and dx 6.015 / 2400.
    ''' </summary>
    Public Sub SetFixedSupportLeft(ByVal FixedLeft As Boolean)
        hasFixedSupportLeft = Not hasFixedSupportLeft
        If (hasFixedSupportLeft) Then
            extraSegmentLengthLeft = 6 * Me.dx
            addSupport(-extraSegmentLengthLeft)
            Me.supportArray(1).SetSupportType(2)
            Me.startElementIndex = 6
            Me.extraElementsOnLeftSide = 6
        Else 'Removing left support
            ' Turning it off removes the stub at index 0, which also shifts positions back, and
            ' returns the new first support to type 1.
            extraSegmentLengthLeft = 0
            removeSupport(0)
            supportArray(0).SetSupportType(1)
            Me.startElementIndex = 0
            Me.extraElementsOnLeftSide = 0
        End If
        Calculate()
        Me.isSaved = False
    End Sub
    ''' <summary>
    ''' Toggles the flag; the argument is not read. Turning it on appends a support at totalLength +
    ''' 6 * dx, marks the old last support as type 2, and moves endElementIndex six elements in.
    ''' Turning it off removes that support and restores the end.
    ''' </summary>
    Public Sub SetFixedSupportRight(ByVal FixedRight As Boolean)
        hasFixedSupportRight = Not hasFixedSupportRight
        If (hasFixedSupportRight) Then
            extraSegmentLengthRight = 6 * Me.dx
            addSupport(totalLength + extraSegmentLengthRight)
            Me.supportArray(nSupports - 2).SetSupportType(2)
            Me.endElementIndex = Me.nElements - 6
            Me.extraElementsOnRightSide = 6
        Else 'Removing right support
            extraSegmentLengthRight = 0
            removeSupport(nSupports - 1)
            supportArray(nSupports - 1).SetSupportType(1)
            Me.endElementIndex = Me.nElements
            Me.extraElementsOnRightSide = 0
        End If
        Calculate()
        Me.isSaved = False
    End Sub
    Public hasConsoleLeft As Boolean = False
    Public hasConsoleRight As Boolean = False
    ''' <summary>
    ''' Toggles the flag; the argument is not read. Turning it on makes the first span a console:
    ''' ConsoleLeft becomes its length, that many elements are added in front, and loads, joints and
    ''' supports after the first shift right while support 0 stays at 0. Example: a 1.5 m first span
    ''' with dx 0.0025 adds 600 elements and moves support 1 from 1.5 to 3 m.
    ''' </summary>
    Public Sub SetConsoleLeft(ByVal console As Boolean)
        hasConsoleLeft = Not hasConsoleLeft
        Dim i As Short 'N/A
        If (hasConsoleLeft) Then
            'alfa Spetsfast radera, dvs ingen hänsyn till extra element
            'Set the support as a console left
            supportArray(0).SetSupportType(0)
            extraElementsOnLeftSide = supportArray(1).position / dx
            ConsoleLeft = supportArray(1).position
            theoreticalLength += ConsoleLeft
            Me.startElementIndex = Me.extraElementsOnLeftSide
            Me.endElementIndex = Me.endElementIndex + Me.extraElementsOnLeftSide
            ' nElements grows here, and the arrays allocated as 2 * nElements + 1 give room for
            ' the extra elements.
            Me.nElements = Me.nElements + Me.extraElementsOnLeftSide

            ' move loads

            For i = 0 To nLoads - 1
                loadArray(i).StartPosition += ConsoleLeft
                loadArray(i).EndPosition += ConsoleLeft
            Next
            'Update joint positions (+ console left)
            For i = 0 To nJoints - 1
                JointPositionsArray(i) += ConsoleLeft
            Next i
            'Move the supports
            supportArray(0).position = 0
            For i = 1 To (nSupports - 1)
                supportArray(i).position += ConsoleLeft
            Next
            'Create a temp elementArray
            Dim tempSGArray() As SBCElement
            ReDim tempSGArray(Me.nElements + 1)
            ' The new console elements copy the material and section of element 0. The others are
            ' copied from the old index less extraElementsOnLeftSide.
            For i = 0 To Me.extraElementsOnLeftSide
                If (Me.Material = "Concrete") Then
                    tempSGArray(i) = New SBCConcreteElement()
                    Dim tempElement As SBCElement = tempSGArray(i)
                    tempElement.SetMaterial(ElementArray(0))
                    tempElement.SetSection(ElementArray(0).GetSection())
                ElseIf (Me.Material = "Timber") Then
                    tempSGArray(i) = New SBCTimberElement()
                    Dim tempElement As SBCElement = tempSGArray(i)
                    tempElement.SetMaterial(ElementArray(0).GetTimberMaterial())
                    tempElement.SetSection(ElementArray(0).GetSection())
                ElseIf (Me.Material = "Steel") Then
                    tempSGArray(i) = New SBCSteelElement()
                    Dim tempElement As SBCElement = tempSGArray(i)
                    tempElement.SetMaterial(ElementArray(0).GetSteelMaterial())
                    tempElement.SetSection(ElementArray(0).GetSection())
                Else
                    tempSGArray(i) = New SBCElement()
                    tempSGArray(i).SetEI(ElementArray(0).GetEI())
                End If
            Next
            'Copy the values in elementArray
            For i = Me.extraElementsOnLeftSide To Me.nElements
                If (Me.Material = "Concrete") Then
                    tempSGArray(i) = New SBCConcreteElement()
                    Dim tempElement As SBCElement = tempSGArray(i)
                    tempElement.SetMaterial(ElementArray(i - Me.extraElementsOnLeftSide))
                    tempElement.SetSection(ElementArray(i - Me.extraElementsOnLeftSide).GetSection())
                ElseIf (Me.Material = "Timber") Then
                    tempSGArray(i) = New SBCTimberElement()
                    Dim tempElement As SBCElement = tempSGArray(i)
                    tempElement.SetMaterial(ElementArray(i - Me.extraElementsOnLeftSide).GetTimberMaterial())
                    tempElement.SetSection(ElementArray(i - Me.extraElementsOnLeftSide).GetSection())
                ElseIf (Me.Material = "Steel") Then
                    tempSGArray(i) = New SBCSteelElement()
                    Dim tempElement As SBCElement = tempSGArray(i)
                    tempElement.SetMaterial(ElementArray(i - Me.extraElementsOnLeftSide).GetSteelMaterial())
                    tempElement.SetSection(ElementArray(i - Me.extraElementsOnLeftSide).GetSection())
                Else
                    tempSGArray(i) = New SBCElement()
                    tempSGArray(i).SetEI(ElementArray(i - Me.extraElementsOnLeftSide).GetEI())
                End If
                ' EI is copied after the material, so each moved element keeps its joint-reduced
                ' stiffness, if any.
                tempSGArray(i).SetEI(ElementArray(i - Me.extraElementsOnLeftSide).GetEI())
            Next
            'Now data should be replaced to the class array elementArray
            For i = 0 To Me.nElements
                ElementArray(i) = tempSGArray(i)
            Next

        Else
            'alfa Spetsfast radera, dvs ingen hänsyn till extra element
            'Set the support as a simple support
            supportArray(0).SetSupportType(1)
            extraElementsOnLeftSide = supportArray(1).position / dx / 2.0
            ' Turning it off shifts loads, joints and supports back left by ConsoleLeft.
            theoreticalLength -= ConsoleLeft
            For i = 0 To nLoads - 1
                loadArray(i).StartPosition -= ConsoleLeft
                loadArray(i).EndPosition -= ConsoleLeft
            Next
            'Update joint positions (- console left)
            For i = 0 To nJoints - 1
                JointPositionsArray(i) -= ConsoleLeft
            Next i
            'Move the supports
            supportArray(0).position = 0
            For i = 1 To (nSupports - 1)
                supportArray(i).position -= ConsoleLeft
            Next
            'Create a temp elementArray
            Dim tempSGArray() As SBCElement
            ReDim tempSGArray(Me.nElements + Me.extraElementsOnLeftSide)
            ' Only EI is moved back: the existing element objects take the EI of the element
            ' startElementIndex places to their right.
            For i = 0 To Me.nElements - Me.startElementIndex
                tempSGArray(i) = New SBCElement
                tempSGArray(i).SetEI(ElementArray(i + Me.startElementIndex).GetEI())
            Next
            For i = 0 To Me.nElements - Me.startElementIndex
                ElementArray(i).SetEI(tempSGArray(i).GetEI())
            Next
            Me.startElementIndex = 0
            Me.endElementIndex = Me.endElementIndex - Me.extraElementsOnLeftSide
            Me.nElements = Me.nElements - Me.extraElementsOnLeftSide
            ConsoleLeft = 0
            extraElementsOnLeftSide = 0
        End If
        Calculate()
        Me.isSaved = False
    End Sub

    Public Sub SetConsoleRight(ByVal console As Boolean)
        ' Toggles. The console length is the last span, and the last support moves out by that
        ' length. Only EI is carried over; the added elements take the EI of the last beam element.
        hasConsoleRight = Not hasConsoleRight
        Dim i As Short 'N/A
        If (hasConsoleRight) Then
            'alfa Spetsfast radera, dvs ingen hänsyn till extra element
            'Set the support as a console right
            supportArray(nSupports - 1).SetSupportType(0)
            ' Example: supports at 0, 4 and 5.5 m give a ConsoleRight of 1.5 m. With dx 0.0025
            ' this adds 600 elements and moves the last support to 7 m.
            ConsoleRight = supportArray(nSupports - 1).position - supportArray(nSupports - 2).position
            extraElementsOnRightSide = ConsoleRight / dx 'The next supports's position will be changed
            theoreticalLength += ConsoleRight

            Me.startElementIndex = Me.extraElementsOnLeftSide
            ' endElementIndex marks the first console element, so Calculate's envelope stops
            ' before the console.
            Me.endElementIndex = Me.nElements
            Me.nElements = Me.endElementIndex + Me.extraElementsOnRightSide
            supportArray(nSupports - 1).position += ConsoleRight

            'Create a temp elementArray
            Dim tempSGArray() As SBCElement
            ReDim tempSGArray(Me.nElements + Me.extraElementsOnRightSide)
            For i = 0 To Me.endElementIndex - 1
                tempSGArray(i) = New SBCElement
                tempSGArray(i).SetEI(ElementArray(i).GetEI())
            Next
            ' New added elements
            For i = 0 To Me.extraElementsOnRightSide - 1
                tempSGArray(Me.endElementIndex + i) = New SBCElement()
                tempSGArray(Me.endElementIndex + i).SetEI(ElementArray(Me.endElementIndex - 1).GetEI())
            Next
            For i = 0 To Me.nElements - 1
                ElementArray(i).SetEI(tempSGArray(i).GetEI())
            Next
        Else
            'alfa Spetsfast radera, dvs ingen hänsyn till extra element
            'Set the support as a simple support
            supportArray(nSupports - 1).SetSupportType(1)
            theoreticalLength -= ConsoleRight
            supportArray(nSupports - 1).position -= ConsoleRight

            Me.endElementIndex = Me.nElements - Me.extraElementsOnRightSide
            Me.nElements = Me.endElementIndex

            ConsoleRight = 0
            extraElementsOnRightSide = 0
        End If
        Calculate()
        Me.isSaved = False
    End Sub
    ''' <summary>
    ''' Collects positions where the selected distributed loads start or end, and where point loads
    ''' act, then sorts the first nBreakPoints. An end is listed one dx early, at the last element
    ''' the load covers. A position already among the first i entries is skipped. breakPoints must
    ''' hold two entries per load.
    ''' </summary>
    Public Sub GetLoadBreakPoints(ByRef breakPoints() As Double, ByRef nBreakPoints As Integer, ByVal wantBoundedLoad As Boolean, ByVal wantFreeLoad As Boolean)
        Dim i, j, preLoad As Short
        Dim newPosition, copy As Boolean
        nBreakPoints = 0
        For i = 0 To nLoads - 1
            If (Me.loadArray(i).LoadType = SBCDefinitions.DISTRIBUTED_LOAD) Then
                If (wantBoundedLoad And (Me.loadArray(i).isaFreeLoad = False)) Or (wantFreeLoad And loadArray(i).isaFreeLoad) Then
                    If (i = 0) Then 'First Breakpoints are at the beginning and the end
                        breakPoints(0) = loadArray(0).StartPosition
                        breakPoints(1) = loadArray(0).EndPosition - Me.dx
                        nBreakPoints += 2
                    Else
                        newPosition = False
                        copy = False
                        preLoad = i - 1
                        For j = 0 To preLoad
                            If breakPoints(j) = Me.loadArray(i).StartPosition Then
                                newPosition = True
                            ElseIf breakPoints(j) = Me.loadArray(i).EndPosition Then
                                copy = True
                            End If
                        Next
                        If Not newPosition Then
                            breakPoints(nBreakPoints) = Me.loadArray(i).StartPosition
                            nBreakPoints += 1
                        End If
                        If Not copy Then
                            breakPoints(nBreakPoints) = Me.loadArray(i).EndPosition - Me.dx
                            nBreakPoints += 1
                        End If
                    End If
                End If
                'IS Point loads
            ElseIf (Me.loadArray(i).LoadType = SBCDefinitions.POINT_LOAD) Then
                newPosition = False
                preLoad = i - 1
                For j = 0 To preLoad
                    If breakPoints(j) = Me.loadArray(i).StartPosition Then
                        newPosition = True
                    End If
                Next
                If Not newPosition Then
                    breakPoints(nBreakPoints) = Me.loadArray(i).StartPosition
                    nBreakPoints += 1
                End If
            End If
        Next
        ' Sort breakpoints
        Me.SortArray(breakPoints, nBreakPoints)
    End Sub
    ''' <summary>
    ''' Returns the element load at x converted to kN/m: N per element divided by dx, then by 1000.
    ''' Example: 12.5 N on a 0.0025 m element gives 5000 N/m, returned as 5. Positions past the last
    ''' element return 0.
    ''' </summary>
    Public Function GetLoadIntensityAtPosition(ByVal xCoordinate As Double, ByVal wantBoundedLoad As Boolean, ByVal wantFreeLoad As Boolean) As Double
        If (Int(xCoordinate / Me.dx) > Me.nElements) Then Return 0
        Dim total As Double = 0
        If (wantBoundedLoad) Then
            total += Me.ElementArray(Int(xCoordinate / Me.dx)).BoundedLoad
        End If
        If (wantFreeLoad) Then
            total += Me.ElementArray(Int(xCoordinate / Me.dx)).FreeLoad
        End If
        Dim total2 As Double
        total2 = (total) / dx 'Makes N per element to N/m
        Return total2 / 1000.0  'Makes N/m to kN/m
    End Function
    ' Snabb instyllning för bugfix
    Public Sub dCalc(ByVal dind As Double, ByVal ci As Double)
        ' Sets effective depth, converted from mm to m, and CrackIncl in degrees on every element,
        ' in the units Calculate's OFs and UFs expect, then recalculates.
        Dim i As Integer
        For i = 0 To Me.nElements
            Me.ElementArray(i).d = dind / 1000 ' mm to m
            Me.ElementArray(i).CrackIncl = ci
        Next
        Calculate()
    End Sub
    ''' <summary>
    ''' Builds a tab-separated table of the Eurocode categories: header, one row per category, then
    ''' notes on beam self weight, safety class and the deflection combination. Returns an empty
    ''' string when there are no categories.
    ''' </summary>
    Public Function PrintECLoads() As String
        Dim reportString As String
        Dim reportStringFirstPart As String = ""
        Dim reportStringLastPart As String = ""
        Dim i As Integer
        If (Me.eurocodeLoad.nLoadCategories > 0) Then
            reportStringLastPart = "Lasttyp" + vbTab + vbTab + vbTab + "Qdkar" + vbTab + vbTab + "Startläge" + vbTab + vbTab + "Slutläge" + vbTab + vbTab + "Startbredd" + vbTab + vbTab + "Slutbredd" + vbCrLf
            reportStringLastPart += "--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------"
            For i = 0 To Me.eurocodeLoad.nLoadCategories - 1
                ' Each row starts with vbCrLf, and the 25-character cut below counts those two
                ' characters too.
                reportStringFirstPart += vbCrLf
                If (Me.eurocodeLoad.loadCategoriesArray(i).CategoryName = "Egentyngd") Then
                    reportStringFirstPart += Me.eurocodeLoad.loadCategoriesArray(i).CategoryName

                    'Fix the standard width of text, max text is 25 letters
                    If (reportStringFirstPart.Length > 25) Then reportStringFirstPart = reportStringFirstPart.Substring(0, 23)

                    reportStringFirstPart += vbTab + vbTab + Me.eurocodeLoad.loadCategoriesArray(i).q_kar.ToString
                    reportStringFirstPart += " kN/m^2" + vbTab
                ElseIf (Me.eurocodeLoad.loadCategoriesArray(i).CategoryName = "Snölast") Then
                    reportStringFirstPart += Me.eurocodeLoad.loadCategoriesArray(i).CategoryName
                    reportStringFirstPart += "-"
                    reportStringFirstPart += Me.eurocodeLoad.loadCategoriesArray(i).CategoryDescription
                    reportStringFirstPart += "   "

                    'Fix the standard width of text, max text is 25 letters
                    If (reportStringFirstPart.Length > 25) Then
                        reportStringFirstPart = reportStringFirstPart.Substring(0, 23)
                    End If

                    ' Snow rows report q_kar times shapeCoefficient; the other rows report q_kar
                    ' alone.
                    reportStringFirstPart += vbTab + (Me.eurocodeLoad.loadCategoriesArray(i).q_kar * Me.eurocodeLoad.loadCategoriesArray(i).shapeCoefficient).ToString
                    reportStringFirstPart += " kN/m^2" + vbTab

                ElseIf (Me.eurocodeLoad.loadCategoriesArray(i).CategoryName = "Nyttig last") Then
                    reportStringFirstPart += Me.eurocodeLoad.loadCategoriesArray(i).SubCategoryName
                    reportStringFirstPart += "-"
                    reportStringFirstPart += Me.eurocodeLoad.loadCategoriesArray(i).CategoryDescription
                    reportStringFirstPart += "   "

                    'Fix the standard width of text, max text is 25 letters
                    If (reportStringFirstPart.Length > 25) Then reportStringFirstPart = reportStringFirstPart.Substring(0, 23)

                    reportStringFirstPart += vbTab + Me.eurocodeLoad.loadCategoriesArray(i).q_kar.ToString
                    reportStringFirstPart += " kN/m^2" + vbTab


                ElseIf (Me.eurocodeLoad.loadCategoriesArray(i).CategoryName = "Egen last") Then
                    reportStringFirstPart += Me.eurocodeLoad.loadCategoriesArray(i).SubCategoryName

                    reportStringFirstPart += "   "

                    'Fix the standard width of text, max text is 25 letters
                    If (reportStringFirstPart.Length > 25) Then
                        reportStringFirstPart = reportStringFirstPart.Substring(0, 23)
                    End If

                    reportStringFirstPart += vbTab + Me.eurocodeLoad.loadCategoriesArray(i).q_kar.ToString
                    reportStringFirstPart += " kN/m^2" + vbTab
                Else
                    reportStringFirstPart += Me.eurocodeLoad.loadCategoriesArray(i).CategoryName
                    reportStringFirstPart += "-"
                    reportStringFirstPart += Me.eurocodeLoad.loadCategoriesArray(i).CategoryDescription
                    reportStringFirstPart += "   "

                    If (reportStringFirstPart.Length > 25) Then reportStringFirstPart = reportStringFirstPart.Substring(0, 23)

                    reportStringFirstPart += vbTab + Me.eurocodeLoad.loadCategoriesArray(i).q_kar.ToString
                    reportStringFirstPart += " kN/m^2" + vbTab
                End If
                reportStringFirstPart += Me.eurocodeLoad.loadCategoriesArray(i).LoadStartCoordinate.ToString
                reportStringFirstPart += " m"
                reportStringFirstPart += vbTab + vbTab + vbTab
                reportStringFirstPart += Me.eurocodeLoad.loadCategoriesArray(i).LoadEndCoordinate.ToString
                reportStringFirstPart += " m"
                reportStringFirstPart += vbTab + vbTab
                reportStringFirstPart += Me.eurocodeLoad.loadCategoriesArray(i).LoadWidthAtStart.ToString
                reportStringFirstPart += " m"
                reportStringFirstPart += vbTab + vbTab + vbTab
                reportStringFirstPart += Me.eurocodeLoad.loadCategoriesArray(i).LoadWidthAtEnd.ToString
                reportStringFirstPart += " m"
                reportStringLastPart += reportStringFirstPart
                reportStringFirstPart = ""
            Next i

            If (Me.eurocodeLoad.BeamSelfWeight) Then
                reportStringLastPart += vbCrLf + "Balkens egentyngd ingår utöver egentyngden ovan"
            Else
                reportStringLastPart += vbCrLf + "Balkens egentyngd EJ meräknad"
            End If
            reportStringFirstPart += vbCrLf
            reportStringFirstPart += "Lastkombinationer SS-EN 1990,Ekv 6.10a och 6.10b med Säkerhetsklass: " + Me.SafetyClass.ToString + vbCrLf
            If (Me.eurocodeLoad.ReversibleLimitState) Then
                reportStringFirstPart += "Nedböjning beräknad för frekvent lastkombination"
            Else
                reportStringFirstPart += "Nedböjning beräknad för krakteristisk lastkombination"
            End If
        End If
        ' LastPart holds the header and rows and FirstPart the closing notes, so the table comes
        ' first despite the names.
        reportString = reportStringLastPart + reportStringFirstPart
        Return (reportString)
    End Function
End Class
