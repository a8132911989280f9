''' <summary>
''' Steel sections: the section dialog opens with its art; sizes from the lists, stepping,
''' grade changes and weights.
''' </summary>
<TestFixture>
Public Class SteelSectionTests

    <Test>
    Public Sub SectionDialogOpens()
        Using dlg As New SteelSection_dlg
            Assert.IsNotNull(dlg.HSQ_PictureBox.Image)
        End Using
    End Sub

    ''' <summary>
    ''' A section chosen by type and size as the dialog does, set on a 6 m span as the Profil menu does.
    ''' </summary>
    Private Shared Function SteelBeam(ByVal type As String, ByVal size As String, ByVal grade As String) As SBCBeam
        Dim section As New SBCSteelSection
        section.SetSectionType(type)
        section.SetSectionDim(size)
        Dim material As New SBCSteelMaterial
        material.setGrade(grade)
        Dim element As New SBCSteelElement
        element.SetSteelMaterial(material)
        element.SetSteelSection(section)
        Dim beam As SBCBeam = BeamTests.SpanBeam("6")
        beam.SetSteelElement(element, -1, -1)
        Return beam
    End Function

    <Test>
    Public Sub SizeGivesSectionValuesAndResistance()
        Dim beam As SBCBeam = SteelBeam("IPE", "200", "S 355")
        Dim element As SBCSteelElement = beam.ElementArray(beam.startElementIndex)
        Dim section As SBCSteelSection = element.GetSteelSection
        Assert.AreEqual(0.002848, section.GetA, 0.000002)
        Assert.AreEqual(0.00001943, section.GetI(True), 0.00000001)
        Assert.AreEqual(0.0001943, section.Wel, 0.0000002)
        Assert.AreEqual(0.0002206, section.Wpl, 0.0000002)
        Assert.AreEqual(22.4, element.GetWeight, 0.05)
        beam.AddDistributedLoad("10", False)
        beam.Calculate(False)
        Assert.AreEqual(45000, BeamTests.MaxMoment(beam), 45)
        Assert.AreEqual(78300, element.MRd, 300)
    End Sub

    ''' <summary>
    ''' UNE flanges slope and the tables give t at b/2: UNE 200 has the standard I 1910 cm4, Wel
    ''' 191 cm3 and Wpl 228 cm3, and in S235 MRd 53.6 kNm.
    ''' </summary>
    <Test>
    Public Sub UneSizeGivesStandardStrongAxisValues()
        Dim element As SBCSteelElement = SteelBeam("UNE", "200", "S 235").ElementArray(0)
        Dim section As SBCSteelSection = element.GetSteelSection
        Assert.AreEqual(0.0000191, section.GetI(True), 0.0000191 * 0.01)
        Assert.AreEqual(0.000191, section.Wel, 0.000191 * 0.01)
        Assert.AreEqual(0.000228, section.Wpl, 0.000228 * 0.01)
        Assert.AreEqual(53580, element.MRd, 53580 * 0.01)
    End Sub

    ''' <summary>
    ''' HEA 240 is class 2 in S355 and HEA 260 class 3, so the class must follow the new size.
    ''' </summary>
    <Test>
    Public Sub IncreaseSectionStepsToNextSize()
        Dim beam As SBCBeam = SteelBeam("HEA", "240", "S 355")
        Assert.AreEqual(744.6 * 355, beam.ElementArray(0).MRd, 1000)
        Assert.AreEqual(1, beam.IncreaseSection())
        Assert.AreEqual("HEA260", beam.BeamSection)
        Assert.AreEqual(836.4 * 355, beam.ElementArray(0).MRd, 1000)
    End Sub

    <Test>
    Public Sub GradeChangeRecomputesSectionClass()
        Dim beam As SBCBeam = SteelBeam("HEA", "260", "S 235")
        Assert.AreEqual(919.8 * 235, beam.ElementArray(0).MRd, 1000)
        Dim s460 As New SBCSteelMaterial
        s460.setGrade("S 460 N/NL")
        beam.ChangeSteelmaterial(s460)
        Assert.AreEqual(385000, beam.ElementArray(0).MRd, 1000)
    End Sub

    ''' <summary>
    ''' HSQ and rail sections read from a file, h 300, flanges 200 x 10 and 150 x 12, webs 8: the
    ''' HSQ top flange lies between its two webs and the rail web stands under its top flange. They
    ''' weigh A times 7850 kg/m3 and buckle about the weak axis on the curves of welded sections.
    ''' </summary>
    <TestCase("HSQ", 0.00844, 0.000739077, 0.34)>
    <TestCase("Rälsprofil", 0.00612, 0.000632454, 0.49)>
    Public Sub PlateSectionWeighsItsArea(ByVal type As String, ByVal area As Double, ByVal Wel As Double, ByVal alfa As Double)
        Dim section As New SBCSteelSection
        Using sr As New System.IO.StreamReader(New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(type & vbLf & "300 200 150 10 12 8" & vbLf & "True" & vbLf)))
            section.ReadData(sr, 0)
        End Using
        Assert.AreEqual(area, section.GetA, 0.0000001)
        Assert.AreEqual(Wel, section.Wel, 0.000000001)
        Assert.AreEqual(section.GetA * 7850, section.GetWeight, 0.000001)
        Assert.AreEqual(alfa, section.alfa(False, 235000000.0))
    End Sub

    <TestCase("IPE")>
    <TestCase("HEA")>
    <TestCase("HEB")>
    <TestCase("HEM")>
    <TestCase("UPE")>
    <TestCase("UNE")>
    <TestCase("VKR BxB")>
    <TestCase("VKR HxB")>
    <TestCase("KKR BxB")>
    <TestCase("KKR HxB")>
    Public Sub EveryListedSizeHasSectionValues(ByVal type As String)
        Dim section As New SBCSteelSection
        section.SetSectionType(type)
        For i As Integer = 0 To section.DimNr
            section.SetSectionDim(section.DimArray(i))
            Assert.AreEqual(type & section.DimArray(i), section.GetXSection)
            Assert.Greater(section.GetA, 0, section.GetXSection)
            Assert.Greater(section.GetI(True), 0, section.GetXSection)
            Assert.Greater(section.Wel, 0, section.GetXSection)
            Assert.Greater(section.Wpl, section.Wel, section.GetXSection)
        Next
    End Sub

End Class
