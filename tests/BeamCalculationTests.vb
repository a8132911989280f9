''' <summary>
''' Results of the calculation for moment loads, settlements, consoles, fixed ends, joints and
''' Eurocode loads. EI is 1.755e7 Nm²; deflection is positive downward.
''' </summary>
<TestFixture>
Public Class BeamCalculationTests

    <TestCase("6", -1666.7, -5000, 5000)>
    <TestCase("6 6", -1770.8, -5312.5, 4687.5)>
    Public Sub MomentLoadGivesReactionsAndMoments(ByVal spans As String, ByVal rLeft As Double, ByVal mLeft As Double, ByVal mRight As Double)
        Dim beam As SBCBeam = BeamTests.EIBeam(spans)
        beam.AddConcentratedMomentLoad("10 3", False)
        beam.Calculate(False)
        Assert.AreEqual(rLeft, beam.supportArray(0).maxSupportReactionVertikal, 10)
        Dim atLoad As Integer = Int(3 / beam.dx)
        Assert.AreEqual(mLeft, beam.ElementArray(atLoad - 1).minMoment, 20)
        Assert.AreEqual(mRight, beam.ElementArray(atLoad + 1).maxMoment, 20)
    End Sub

    <TestCase("6 6", "10", "1 10", 31100, 0.0112)>
    <TestCase("6 6", "", "1 10", 14625, 0.01)>
    <TestCase("6", "", "1 10", 0, 0.01)>
    Public Sub SettlementIsCountedOnce(ByVal spans As String, ByVal load As String, ByVal settlement As String, ByVal moment As Double, ByVal deflection As Double)
        Dim beam As SBCBeam = BeamTests.EIBeam(spans)
        If load <> "" Then beam.AddDistributedLoad(load, False)
        beam.setSupportDeflections(settlement)
        beam.Calculate(False)
        Assert.AreEqual(moment, BeamTests.MaxMoment(beam), 100)
        Assert.AreEqual(deflection, BeamTests.MaxDeflection(beam), 0.0001)
    End Sub

    ''' <summary>
    ''' A load of 10 kN/m on span L = 6 and console a = 2 lifts the tip by wa(L³ - 4a²L - 3a³)/24EI;
    ''' a point load P at the tip lowers it by Pa²(L + a)/3EI.
    ''' </summary>
    <TestCase("6 2", False, "10", -0.004558)>
    <TestCase("6 2", False, "10 8", 0.006078)>
    <TestCase("2 6", True, "10", -0.004558)>
    Public Sub ConsoleTipDeflection(ByVal spans As String, ByVal left As Boolean, ByVal load As String, ByVal deflection As Double)
        Dim beam As SBCBeam = BeamTests.EIBeam(spans)
        If left Then beam.SetConsoleLeft(True) Else beam.SetConsoleRight(True)
        If load.Contains(" ") Then beam.AddPointLoad(load, False) Else beam.AddDistributedLoad(load, False)
        beam.Calculate(False)
        Dim tip As SBCElement = beam.ElementArray(If(left, beam.startElementIndex, beam.endElementIndex - 1))
        ' One of the two is the start value 0.
        Assert.AreEqual(deflection, tip.minDeflection + tip.maxDeflection, 0.00005)
    End Sub

    ''' <summary>
    ''' A varying load typed right to left keeps each intensity at its position: 10 kN/m at 0
    ''' falling to 0 at 6 m gives 20 and 10 kN. A free point load over the middle support goes to
    ''' that support once.
    ''' </summary>
    <TestCase("6", "0 10 6 0", False, New Double() {20000, 10000})>
    <TestCase("6 6", "10 6", True, New Double() {0, 10000, 0})>
    Public Sub LoadsGiveTheirReactions(ByVal spans As String, ByVal load As String, ByVal freePointLoad As Boolean, ByVal reactions() As Double)
        Dim beam As SBCBeam = BeamTests.EIBeam(spans)
        If freePointLoad Then beam.AddPointLoad(load, True) Else beam.AddDistributedLoad(load, False)
        beam.Calculate(False)
        Assert.AreEqual(reactions, Enumerable.Range(0, beam.nSupports).Select(Function(i) Math.Round(beam.supportArray(i).maxSupportReactionVertikal / 100) * 100).ToArray())
    End Sub

    ''' <summary>
    ''' Three values are one pair and a skipped value, as five are two pairs and one.
    ''' </summary>
    <Test>
    Public Sub OddCountsSkipTheLastValue()
        Dim beam As SBCBeam = BeamTests.EIBeam("4 3 3")
        MainWindowDialogTests.WhenShown(Of Form)(Sub(m) m.Close())
        beam.AddPointLoad("10 3 5", False)
        MainWindowDialogTests.WhenShown(Of Form)(Sub(m) m.Close())
        beam.setSupportDeflections("1 10 2")
        Assert.AreEqual(1, beam.nLoads)
        Assert.AreEqual(3, beam.loadArray(0).StartPosition, 0.000001)
        Assert.AreEqual(0.01, beam.supportArray(1).forcedDeflection)
    End Sub

    <TestCase("6", False, 4.2)>
    <TestCase("2 6", True, 6.0)>
    Public Sub BucklingLengthIsTakenOverTheRealSpan(ByVal spans As String, ByVal consoleLeft As Boolean, ByVal lcr As Double)
        Dim beam As SBCBeam = BeamTests.EIBeam(spans)
        If consoleLeft Then beam.SetConsoleLeft(True) Else beam.SetFixedSupportLeft(True)
        Assert.AreEqual(lcr, beam.Lcr(), 0.001)
    End Sub

    Private Shared Function SupportTypes(ByVal beam As SBCBeam) As String
        Return String.Join(",", Enumerable.Range(0, beam.nSupports).Select(Function(i) beam.supportArray(i).GetSupportType()))
    End Function

    <Test>
    Public Sub FixedEndsKeepTheirSupportTypes()
        Dim beam As SBCBeam = BeamTests.EIBeam("6")
        beam.SetFixedSupportRight(True)
        beam.SetFixedSupportLeft(True)
        Assert.AreEqual("1,2,2,1", SupportTypes(beam))
        beam.SetFixedSupportLeft(False)
        beam.SetFixedSupportRight(False)
        Assert.AreEqual("1,1", SupportTypes(beam))
    End Sub

    <Test>
    Public Sub RemovedSupportTakesItsSettlementLoadsAndJoints()
        Dim beam As SBCBeam = BeamTests.EIBeam("6 6 6")
        beam.setSupportDeflections("2 10")
        beam.removeSupport(1)
        Assert.AreEqual(0.01, beam.supportArray(1).forcedDeflection)
        beam = BeamTests.EIBeam("6 6 6")
        beam.AddDistributedLoad("10", False)
        beam.addJoint("15")
        beam.removeSupport(3)
        Assert.AreEqual(12, beam.loadArray(0).EndPosition, 0.000001)
        Assert.AreEqual(0, beam.nJoints)
    End Sub

    ''' <summary>
    ''' With a 2 m console on the left, the joint typed at 3 m is stored at 5 m and stays there
    ''' when a later span grows.
    ''' </summary>
    <TestCase("6 6 6 6 6 6", False, True, 1, New Double() {3, 9})>
    <TestCase("6 6 6 6 6 6", False, False, 1, New Double() {3, 10, 16})>
    <TestCase("2 6 6 6", True, False, 2, New Double() {5, 12, 18})>
    Public Sub JointsFollowSupportAndSpanEdits(ByVal spans As String, ByVal consoleLeft As Boolean, ByVal removeFirstSupport As Boolean, ByVal support As Integer, ByVal joints() As Double)
        Dim beam As SBCBeam = BeamTests.EIBeam(spans)
        If consoleLeft Then beam.SetConsoleLeft(True)
        beam.addJoint("3 9 15")
        If removeFirstSupport Then beam.removeSupport(0) Else beam.changeSpanLength(support, 1)
        Assert.AreEqual(joints, beam.JointPositionsArray.Take(beam.nJoints).ToArray())
    End Sub

    <Test>
    Public Sub SupportAddedInsideTheBeamTakesItsPlace()
        Dim beam As SBCBeam = BeamTests.EIBeam("6 6")
        beam.addSupport(3)
        Assert.AreEqual({0.0, 3, 6, 12}, Enumerable.Range(0, beam.nSupports).Select(Function(i) beam.supportArray(i).position).ToArray())
        Assert.AreEqual(12, beam.totalLength, 0.000001)
    End Sub

    <Test>
    Public Sub LoadBreakPointsAreSorted()
        Dim beam As SBCBeam = BeamTests.EIBeam("6")
        beam.AddPointLoad("10 5 10 2", False)
        Dim points(10) As Double
        Dim n As Integer
        beam.GetLoadBreakPoints(points, n, True, False)
        Assert.AreEqual({2.0, 5}, points.Take(n).ToArray())
    End Sub

    ''' <summary>
    ''' An EI-only beam keeps its joints in the elements' EI; "Ta bort alla" after a fixed end has
    ''' moved three joints must leave a beam that calculates as one without joints.
    ''' </summary>
    <Test>
    Public Sub RemovingAllJointsLeavesNoHinge()
        Dim beam As SBCBeam = BeamTests.EIBeam("6 6 6 6")
        Dim plain As SBCBeam = BeamTests.EIBeam("6 6 6 6")
        beam.addJoint("3 9 15")
        For Each b As SBCBeam In {beam, plain}
            b.AddDistributedLoad("10", False)
            b.SetFixedSupportLeft(True)
        Next
        plain.Calculate(False)
        MainWindowTests.Handle(MainWindowTests.MainWindow(beam), "TaBortAllaToolStripMenuItem_Click", EventArgs.Empty)
        Assert.AreEqual(BeamTests.MaxMoment(plain), BeamTests.MaxMoment(beam), 1)
    End Sub

    ''' <summary>
    ''' A concrete beam of 6 + 6 m under 100 kN/m: over the middle support the compression steel
    ''' asks for between three and three and a half 16 mm bars, and four are placed.
    ''' </summary>
    <Test>
    Public Sub CompressionBarsAreCountedUp()
        Dim beam As SBCBeam = MainWindowTests.ConcreteBeam("6 6")
        beam.AddDistributedLoad("100", False)
        beam.Calculate(False)
        Assert.AreEqual(4, beam.ElementArray(beam.nElements \ 2).GetConcreteElement().nBottomReinforcementBars)
    End Sub

    ''' <summary>
    ''' 1 m of 300 x 500 in C30/37 under 1300 kN/m: 650 kN of shear crushes the struts, whose
    ''' capacity at θ 45° over the lever arm 0.9d is 0.5 · 0.528 · 20 MPa · 0.3 · 0.9 · 0.447 = 637 kN.
    ''' </summary>
    <Test>
    Public Sub ShearBeyondTheStrutsIsRefused()
        Dim beam As SBCBeam = MainWindowTests.ConcreteBeam("1")
        beam.AddDistributedLoad("1300", False)
        Dim closeMessages As EventHandler = Sub() Array.ForEach(Application.OpenForms.OfType(Of Form).Where(Function(m) m.Visible).ToArray(), Sub(m) m.Close())
        AddHandler Application.Idle, closeMessages
        beam.Calculate(False)
        RemoveHandler Application.Idle, closeMessages
        Assert.IsTrue(beam.OutOfBoundsForShearforce)
    End Sub

    Private Shared Sub AddCategory(ByVal beam As SBCBeam, ByVal category As String, ByVal subCategory As String)
        Dim cat As New SBCEuroCodeLoadCategory
        If category = "Egentyngd" Then cat.SetSelfWeight(1.0) Else cat.SetCategory(category, subCategory)
        cat.LoadStartCoordinate = 0
        cat.LoadEndCoordinate = beam.totalLength
        cat.LoadWidthAtStart = 1
        cat.LoadWidthAtEnd = 1
        cat.LoadWidth = 1
        beam.eurocodeLoad.addCategory(cat)
    End Sub


    ''' <summary>
    ''' Self-weight 1 kN/m and six imposed loads on 6 + 6 m: the smallest combination at the middle
    ''' support is self-weight alone in service, 1.25 · 1 · 6 = 7.5 kN.
    ''' </summary>
    <Test>
    Public Sub ManyEurocodeCategoriesCalculate()
        Dim beam As SBCBeam = BeamTests.EIBeam("6 6")
        AddCategory(beam, "Egentyngd", "")
        For Each subCategory As String In {"A1", "B", "C1", "C2", "C3", "C4"}
            AddCategory(beam, "Nyttig last", subCategory)
        Next
        MainWindowTests.CalculateBeam(beam)
        Assert.AreEqual(7, beam.eurocodeLoad.nLoadCategories)
        Assert.AreEqual(7500, beam.supportArray(1).minSupportReactionVertikal, 20)
    End Sub

    ''' <summary>
    ''' Service combinations alone, self weight and one imposed load: the one frequent combination
    ''' and no self-weight-only one.
    ''' </summary>
    <Test>
    Public Sub ServiceCombinationsBuiltFirstHaveOnePerLeadingLoad()
        Dim beam As SBCBeam = BeamTests.EIBeam("6")
        AddCategory(beam, "Egentyngd", "")
        AddCategory(beam, "Nyttig last", "B")
        beam.eurocodeLoad.SetQd_ServiceLimitState()
        Assert.AreEqual(1, beam.eurocodeLoad.nLoadCombinations)
    End Sub

End Class
