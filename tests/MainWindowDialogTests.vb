''' <summary>
''' The main window's small dialogs, driven as their callers drive them, and the main window's
''' handlers behind the licence check.
''' </summary>
<TestFixture>
Public Class MainWindowDialogTests

    ''' <summary>
    ''' Answers the next dialog of type T that opens: act fills it in and clicks.
    ''' </summary>
    Public Shared Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        Dim h As EventHandler = Nothing
        h = Sub()
                Dim dlg As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
                If dlg Is Nothing Then Exit Sub
                RemoveHandler Application.Idle, h
                act(dlg)
            End Sub
        AddHandler Application.Idle, h
    End Sub

    <Test>
    Public Sub GenericInputReturnsTextAsTyped()
        Dim radioShown As Boolean = True
        Dim dlg As New GenericInput_dlg
        WhenShown(Of GenericInput_dlg)(Sub(d)
                                           radioShown = d.FreeLoadRadio.Visible
                                           d.Input_Textbox.Text = "2*4 3,5"
                                           d.OK_Button.PerformClick()
                                       End Sub)
        Assert.AreEqual(DialogResult.OK, dlg.ShowDialog())
        Assert.AreEqual("2*4 3,5", dlg.Input_Textbox.Text)
        Assert.IsFalse(radioShown)
    End Sub

    <Test>
    Public Sub AxialLoadIsTypedInKiloNewtons()
        Dim dlg As New AxialLoad_Dlg
        WhenShown(Of AxialLoad_Dlg)(Sub(d)
                                        d.N_TextBox.Text = "150"
                                        d.Braced_z_CheckBox.Checked = False
                                        d.OK_Button.PerformClick()
                                    End Sub)
        Assert.AreEqual(DialogResult.OK, dlg.ShowDialog())
        Assert.AreEqual(150000.0, dlg.N)
        Assert.IsFalse(dlg.b_z)
    End Sub

    <Test>
    Public Sub MetaDataOkWritesBackToTheBeam()
        Dim dlg As New MetaData_Dlg
        dlg.Beam = New SBCBeam
        dlg.Beam.Littera = "B1"
        WhenShown(Of MetaData_Dlg)(Sub(d)
                                       d.ProjectName_TextBox.Text = "Skolan"
                                       d.checkedBy_TextBox.Text = d.Littera_TextBox.Text & "/KA"
                                       d.OK_Button.PerformClick()
                                   End Sub)
        dlg.ShowDialog()
        Assert.AreEqual("Skolan", dlg.Beam.ProjectName)
        Assert.AreEqual("B1/KA", dlg.Beam.checkedBy)
    End Sub

End Class

''' <summary>
''' The main window behind the licence check: constructed, not shown, given its beam as Load does.
''' </summary>
<TestFixture>
Public Class MainWindowTests

    Public Shared Function MainWindow(ByVal beam As SBCBeam) As ValviVan_mainform
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-us")
        Dim f As New ValviVan_mainform
        f.Beam = beam
        f.sideMargin = 100
        f.topPosBeam = f.Height * 0.2
        f.topPosDiagrams = f.Height * 0.65
        f.CurtailmentLeader = -1.0
        f.SK3ToolStripMenuItem.Checked = True
        Return f
    End Function

    ''' <summary>
    ''' Runs one of a window's private handlers as its event would.
    ''' </summary>
    Public Shared Sub Handle(ByVal f As Form, ByVal handler As String, ByVal e As EventArgs)
        Try
            f.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f, e})
        Catch ex As Reflection.TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    ''' <summary>
    ''' Calculates the beam as Beräkna does, through the window's CalculateBeam.
    ''' </summary>
    Public Shared Sub CalculateBeam(ByVal beam As SBCBeam)
        Using f As ValviVan_mainform = MainWindow(beam)
            GetType(ValviVan_mainform).GetMethod("CalculateBeam", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
        End Using
    End Sub

    Public Shared Function Field(ByVal f As ValviVan_mainform, ByVal name As String) As Object
        Return GetType(ValviVan_mainform).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    Public Shared Function ConcreteBeam(ByVal spans As String) As SBCBeam
        Dim beam As SBCBeam = BeamTests.SpanBeam(spans)
        Dim el As New SBCConcreteElement
        Dim c As New SBCConcreteMaterial
        c.setGrade("C30/37")
        el.SetConcreteMaterial(c)
        Dim bars() As SBCReinforcementMaterial = {New SBCReinforcementMaterial, New SBCReinforcementMaterial, New SBCReinforcementMaterial}
        For Each r As SBCReinforcementMaterial In bars
            r.setGrade("B500B")
            r.Diameter = 0.016
        Next
        el.SetTopReinforcementMaterial(bars(0))
        el.SetBottomReinforcementMaterial(bars(1))
        el.SetStirrupReinforcementMaterial(bars(2))
        Dim sec As New SBCConcreteSection
        sec.Height = 0.5
        el.SetConcreteSection(sec)
        beam.Material = "Concrete"
        beam.SetConcreteElement(el, -1, -1)
        Return beam
    End Function

    Private Shared Function LoadedBeam(ByVal spans As String) As SBCBeam
        Dim beam As SBCBeam = BeamTests.EIBeam(spans)
        beam.AddDistributedLoad("10", False)
        beam.Calculate(False)
        Return beam
    End Function

    ''' <summary>
    ''' M / 0.9d at mid span with no shear: 45 kNm over 0.9 · 0.45 m, and on concrete over the
    ''' concrete element's own d, 0.5 m less cover and half a bar, 0.447 m.
    ''' </summary>
    <TestCase(False, "111.1 kN")>
    <TestCase(True, "111.9 kN")>
    Public Sub CurtailmentMarksThePositionLookedAt(ByVal concrete As Boolean, ByVal force As String)
        Dim beam As SBCBeam = If(concrete, ConcreteBeam("6"), LoadedBeam("6"))
        If concrete Then
            beam.AddDistributedLoad("10", False)
            MainWindowTests.CalculateBeam(beam)
        End If
        Dim f As ValviVan_mainform = MainWindow(beam)
        Dim leader As Double
        Dim shown As String = ""
        MainWindowDialogTests.WhenShown(Of Curtailment_dlg)(Sub(d)
                                                                d.d_TextBox.Text = "450"
                                                                d.Calculate_Button.PerformClick()
                                                                d.Position_TrackBar.Value = d.Position_TrackBar.Maximum \ 2
                                                                leader = f.CurtailmentLeader
                                                                shown = d.Bottom_Label.Text
                                                                d.OK_Button.PerformClick()
                                                            End Sub)
        f.DragkraftsbehovToolStripMenuItem.PerformClick()
        Assert.AreEqual(3.0, leader, 0.01)
        StringAssert.Contains("behov " & force, shown)
        Assert.AreEqual(-1.0, f.CurtailmentLeader)
    End Sub

    <Test>
    Public Sub ClickLeftOfTheSpanLabelsOpensNoEdit()
        Dim f As ValviVan_mainform = MainWindow(LoadedBeam("6 6"))
        Dim labels() As Integer = Field(f, "SpanLengthTextPosition_X")
        labels(0) = 300
        labels(1) = 600
        Dim y As Integer = f.topPosBeam + 40
        GetType(ValviVan_mainform).GetField("SpanLengthTextPosition_Y", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, y)
        Handle(f, "ValviVan_mainform_MouseClick", New MouseEventArgs(MouseButtons.Left, 1, 20, y + 5, 0))
        Assert.IsFalse(Field(f, "ScreenInputTextBoxIsOpen"))
    End Sub

    <Test>
    Public Sub ArrowKeysShowWhatARightClickShows()
        Dim f As ValviVan_mainform = MainWindow(LoadedBeam("2 6"))
        Handle(f, "KonsolVänsterToolStripMenuItem_Click", EventArgs.Empty)
        f.Beam.Calculate(False)
        f.xScale = (f.Width - 2 * f.sideMargin) / f.Beam.totalLength
        Handle(f, "ValviVan_mainform_MouseClick", New MouseEventArgs(MouseButtons.Right, 1, 400, f.topPosBeam, 0))
        Dim clicked() As String = {f.leadTextMax, f.leadTextMin}
        Handle(f, "ValviVan_mainform_KeyDown", New KeyEventArgs(Keys.H))
        Handle(f, "ValviVan_mainform_KeyDown", New KeyEventArgs(Keys.V))
        Assert.AreEqual(clicked, {f.leadTextMax, f.leadTextMin})
    End Sub

    ''' <summary>
    ''' A concrete beam with a fixed left end, saved as a file (with its default safety class 3).
    ''' </summary>
    Private Shared Function SavedBeam(ByVal path As String) As String
        Dim beam As SBCBeam = ConcreteBeam("6")
        beam.SetFixedSupportLeft(True)
        beam.WriteData(path, 0)
        Return path
    End Function

    <Test>
    Public Sub OpenSyncsTheFixedEndAndSafetyClassTicks()
        Dim f As ValviVan_mainform = MainWindow(New SBCBeam)
        f.SK1ToolStripMenuItem.Checked = True
        f.SK3ToolStripMenuItem.Checked = False
        Dim path As String = SavedBeam(IO.Path.GetTempFileName())
        ' Mono's file dialog falls back to the desktop folder, which a new machine does not have.
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", IO.Path.GetTempPath())
        MainWindowDialogTests.WhenShown(Of Form)(Sub(d)
                                                     d.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                                     d.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                                                 End Sub)
        f.ÖppnaToolStripMenuItem.PerformClick()
        Assert.IsTrue(f.FastInspVänsterToolStripMenuItem.Checked)
        Assert.AreEqual({False, False, True}, {f.SK1ToolStripMenuItem.Checked, f.SK2ToolStripMenuItem.Checked, f.SK3ToolStripMenuItem.Checked})
    End Sub

    ''' <summary>
    ''' Arkiv → Ny on a beam of safety class 1, the span dialog cancelled: the new beam's class 3 is ticked.
    ''' </summary>
    <Test>
    Public Sub NewBeamTicksItsSafetyClass()
        Dim f As ValviVan_mainform = MainWindow(New SBCBeam With {.SafetyClass = 1, .isSaved = True})
        f.SK1ToolStripMenuItem.Checked = True
        f.SK3ToolStripMenuItem.Checked = False
        MainWindowDialogTests.WhenShown(Of GenericInput_dlg)(Sub(d) d.Cancel_Button.PerformClick())
        Handle(f, "NyToolStripMenuItem_Click", EventArgs.Empty)
        Assert.AreEqual({False, False, True}, {f.SK1ToolStripMenuItem.Checked, f.SK2ToolStripMenuItem.Checked, f.SK3ToolStripMenuItem.Checked})
    End Sub

    ''' <summary>
    ''' Enter opens the newest autosave, a concrete beam of safety class 3, after class 1 was ticked.
    ''' </summary>
    <Test>
    Public Sub EnterRestoresTheConcreteSectionAndBars()
        Dim f As ValviVan_mainform = MainWindow(New SBCBeam)
        f.SK1ToolStripMenuItem.Checked = True
        f.SK3ToolStripMenuItem.Checked = False
        Dim dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim cwd As String = Environment.CurrentDirectory
        SavedBeam(IO.Path.Combine(dir, "Autosaved0.sbb"))
        IO.File.WriteAllText(IO.Path.Combine(dir, "AutoSavedCounter"), "0")
        Environment.CurrentDirectory = dir
        Try
            Handle(f, "ValviVan_mainform_KeyDown", New KeyEventArgs(Keys.Enter))
        Finally
            Environment.CurrentDirectory = cwd
        End Try
        Assert.AreEqual(0.5, Field(f, "ConcreteSection").Height)
        Assert.AreEqual(0.016, CDbl(Field(f, "TopReinforcementMaterial").Diameter), 0.0001)
        Assert.AreEqual({False, False, True}, {f.SK1ToolStripMenuItem.Checked, f.SK2ToolStripMenuItem.Checked, f.SK3ToolStripMenuItem.Checked})
    End Sub

    ''' <summary>
    ''' New spans keep a ticked console that they can carry. One that they cannot is refused with
    ''' the Konsol item's message and its tick cleared, and the new spans are calculated without it.
    ''' </summary>
    <TestCase("2 6", "KonsolVänster", "6 6", 180000, False)>
    <TestCase("4 3 3", "KonsolHöger", "5", 31250, True)>
    <TestCase("4 3 3", "KonsolHöger", "4 4", 80000, False)>
    Public Sub NewSpansKeepTheConsole(ByVal spans As String, ByVal console As String, ByVal newSpans As String, ByVal moment As Double, ByVal refused As Boolean)
        Dim f As ValviVan_mainform = MainWindow(BeamTests.EIBeam(spans))
        f.Beam.AddDistributedLoad("10", False)
        Handle(f, console & "ToolStripMenuItem_Click", EventArgs.Empty)
        MainWindowDialogTests.WhenShown(Of GenericInput_dlg)(Sub(d)
                                                                 d.Input_Textbox.Text = newSpans
                                                                 d.OK_Button.PerformClick()
                                                             End Sub)
        Dim shown As Boolean = False
        Dim closeMessage As EventHandler = Sub()
                                               Dim m As Form = Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(o) o.Visible AndAlso TypeOf o IsNot GenericInput_dlg)
                                               If m Is Nothing Then Exit Sub
                                               shown = True
                                               m.Close()
                                           End Sub
        AddHandler Application.Idle, closeMessage
        f.NyaSpännvidderToolStripMenuItem.PerformClick()
        RemoveHandler Application.Idle, closeMessage
        Dim b As SBCBeam = f.Beam
        Assert.AreEqual(refused, shown)
        Assert.AreEqual(Not refused, f.KonsolVänsterToolStripMenuItem.Checked Or f.KonsolHögerToolStripMenuItem.Checked)
        Assert.AreEqual(Not refused, b.hasConsoleLeft Or b.hasConsoleRight)
        ' The 6 m console carries 10 kN/m: -10 · 6² / 2 kNm over its support; the single 5 m span 10 · 5² / 8 kNm;
        ' "4 4" carries the load to its 8 m end only: -10 · 4² / 2 kNm.
        Assert.AreEqual(moment, Enumerable.Range(b.startElementIndex, b.endElementIndex - b.startElementIndex).Max(Function(i) Math.Max(-b.ElementArray(i).minMoment, b.ElementArray(i).maxMoment)), 200)
    End Sub

    ''' <summary>
    ''' "4 3 3" with both consoles is the 10 m beam whichever end is set first, and taking the left
    ''' console off again leaves the beam with the right console alone.
    ''' </summary>
    <Test>
    Public Sub ConsolesGiveTheSameBeamInEitherOrder()
        Dim beams As New List(Of SBCBeam)
        For Each order As String() In {New String() {"KonsolHöger", "KonsolVänster"}, New String() {"KonsolVänster", "KonsolHöger"}, New String() {"KonsolHöger", "KonsolVänster", "KonsolVänster"}, New String() {"KonsolHöger"}}
            Dim f As ValviVan_mainform = MainWindow(BeamTests.EIBeam("4 3 3", 1))
            f.Beam.AddDistributedLoad("10", False)
            For Each item As String In order
                Handle(f, item & "ToolStripMenuItem_Click", EventArgs.Empty)
            Next
            beams.Add(f.Beam)
        Next
        Assert.AreEqual(10, (beams(0).endElementIndex - beams(0).startElementIndex) * beams(0).dx, 0.000001)
        For k As Integer = 0 To 2 Step 2
            Assert.AreEqual(beams(k + 1).endElementIndex - beams(k + 1).startElementIndex, beams(k).endElementIndex - beams(k).startElementIndex)
            Assert.AreEqual(beams(k + 1).nElements, beams(k).nElements)
            Assert.AreEqual(BeamTests.MaxDeflection(beams(k + 1)), BeamTests.MaxDeflection(beams(k)), 1)
        Next
    End Sub

    ''' <summary>
    ''' A console that leaves a mechanism, counting neither the other end's console tip nor the
    ''' stub of a fixed end at its own end, is refused with a message and leaves the ends as they
    ''' were; a console at the other end of a fixed end is allowed.
    ''' </summary>
    <TestCase("4 4", "KonsolVänster", "KonsolHöger", True)>
    <TestCase("5", "FastInspHöger", "KonsolHöger", True)>
    <TestCase("4 4", "KonsolVänster FastInspHöger", "KonsolHöger", True)>
    <TestCase("5", "FastInspVänster", "KonsolVänster", True)>
    <TestCase("5", "FastInspHöger", "KonsolVänster", False)>
    Public Sub ConsoleThatGivesAMechanismIsRefused(ByVal spans As String, ByVal before As String, ByVal console As String, ByVal refused As Boolean)
        Dim f As ValviVan_mainform = MainWindow(BeamTests.EIBeam(spans))
        f.Beam.AddDistributedLoad("10", False)
        For Each item As String In before.Split(" "c)
            Handle(f, item & "ToolStripMenuItem_Click", EventArgs.Empty)
        Next
        Dim ends As Func(Of Boolean()) = Function() {f.Beam.hasConsoleLeft, f.Beam.hasFixedSupportLeft, f.Beam.hasConsoleRight, f.Beam.hasFixedSupportRight}
        Dim was() As Boolean = ends()
        Dim shown As Boolean = False
        ' A console that is allowed shows no message, so only a refusal is answered.
        If refused Then MainWindowDialogTests.WhenShown(Of Form)(Sub(m)
                                                                      shown = True
                                                                      m.Close()
                                                                  End Sub)
        Handle(f, console & "ToolStripMenuItem_Click", EventArgs.Empty)
        Assert.AreEqual(refused, shown)
        Assert.AreEqual(refused, was.SequenceEqual(ends()))
    End Sub

    ''' <summary>
    ''' A fixed right end's reaction is the beam's end shear (a frame calculation gives 16.09 kN
    ''' for "4 3 3", and 9.08 / 6.55 kN for "5 4" with a free 2 kN/m from 1 to 7 m), the shear
    ''' diagram ends there, scaled to the beam's Vmax, and a right click on the end shows it.
    ''' </summary>
    <TestCase("4 3 3", "", 16090, 16090)>
    <TestCase("5 4", "2 1 7", 9080, 6550)>
    Public Sub FixedRightEndShowsItsReaction(ByVal spans As String, ByVal freeLoad As String, ByVal rMax As Double, ByVal rMin As Double)
        Dim f As ValviVan_mainform = MainWindow(BeamTests.EIBeam(spans, 1))
        f.Beam.AddDistributedLoad(If(freeLoad = "", "10", "5"), False)
        If freeLoad <> "" Then f.Beam.AddDistributedLoad(freeLoad, True)
        Handle(f, "FastInspHögerToolStripMenuItem_Click", EventArgs.Empty)
        Dim support As SBCSupport = f.Beam.supportArray(f.Beam.nSupports - 2)
        Assert.AreEqual(rMax, support.maxSupportReactionVertikal, 60)
        Assert.AreEqual(rMin, support.minSupportReactionVertikal, 60)
        Assert.AreEqual(f.Beam.maxShearForce / f.Beam.maxMoment, f.momentScale / f.shearScale, 0.01 * f.Beam.maxShearForce / f.Beam.maxMoment)
        Handle(f, "ValviVan_mainform_MouseClick", New MouseEventArgs(MouseButtons.Right, 1, f.Width - f.sideMargin, f.topPosBeam, 0))
        StringAssert.Contains("V= " & Math.Round(-support.maxSupportReactionVertikal / 1000, 1) & "kN", f.leadTextMin)
    End Sub

    ''' <summary>
    ''' Normalkraft asks for the axial load on a single span, and refuses two spans with a left
    ''' console and a fixed right end.
    ''' </summary>
    <TestCase("6", "", True)>
    <TestCase("2 4 4", "KonsolVänster FastInspHöger", False)>
    Public Sub AxialLoadIsAskedOnlyOfAColumn(ByVal spans As String, ByVal ends As String, ByVal asked As Boolean)
        Dim f As ValviVan_mainform = MainWindow(BeamTests.EIBeam(spans))
        f.Beam.AddDistributedLoad("10", False)
        For Each item As String In ends.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Handle(f, item & "ToolStripMenuItem_Click", EventArgs.Empty)
        Next
        Dim shown As Form = Nothing
        MainWindowDialogTests.WhenShown(Of Form)(Sub(d)
                                                     shown = d
                                                     d.Close()
                                                 End Sub)
        Handle(f, "NormalkraftToolStripMenuItem_Click", EventArgs.Empty)
        Assert.AreEqual(asked, TypeOf shown Is AxialLoad_Dlg)
    End Sub

    ''' <summary>
    ''' A timber beam, "5 4" with a free 2 kN/m from 1 to 7 m, fixed at its right end, is as utilised
    ''' as the same beam mirrored and fixed at its left end.
    ''' </summary>
    <Test>
    Public Sub FixedEndGivesTheSameUtilisationOnEitherSide()
        Dim U As New List(Of Double)
        For Each side As String In {"Höger", "Vänster"}
            Dim f As ValviVan_mainform = MainWindow(DialogTests.TimberBeam(If(side = "Höger", "5 4", "4 5"), {"115", "315"}))
            f.Beam.AddDistributedLoad(If(side = "Höger", "2 1 7", "2 2 8"), True)
            Handle(f, "FastInsp" & side & "ToolStripMenuItem_Click", EventArgs.Empty)
            U.Add(f.Beam.MaxUtilizationRatio)
        Next
        Assert.AreEqual(U(1), U(0), 0.001)
    End Sub

    ''' <summary>
    ''' "4 4" with Konsol höger: the deflection diagram reaches the console's tip, so that it is
    ''' scaled to the beam's ymax as the moment diagram is to its Mmax.
    ''' </summary>
    <Test>
    Public Sub DiagramsReachTheConsoleTip()
        Dim f As ValviVan_mainform = MainWindow(BeamTests.EIBeam("4 4", 1))
        f.Beam.AddDistributedLoad("10", False)
        f.PlotDeflection_CheckBox.Checked = True
        Handle(f, "KonsolHögerToolStripMenuItem_Click", EventArgs.Empty)
        Assert.AreEqual(f.Beam.maxMoment / f.Beam.maxDeflection, f.deflectionScale / f.momentScale, 0.00001 * f.Beam.maxMoment / f.Beam.maxDeflection)
    End Sub

End Class
