''' <summary>
''' The main window's picture: reDraw and document_PrintPage, behind the licence check.
''' </summary>
<TestFixture>
Public Class MainWindowPictureTests

    Private Shared Function CalculatedWindow(ByVal spans As String) As ValviVan_mainform
        Dim beam As SBCBeam = BeamTests.EIBeam(spans)
        beam.AddDistributedLoad("10", False)
        beam.Calculate(False)
        Return MainWindowTests.MainWindow(beam)
    End Function

    Private Shared Sub ClickAt(ByVal form As ValviVan_mainform, ByVal x As Double, ByVal y As Integer)
        MainWindowTests.Handle(form, "ValviVan_mainform_MouseClick", New MouseEventArgs(MouseButtons.Left, 1, CInt(x), y, 0))
    End Sub

    <Test>
    Public Sub ClicksFindTheSupportsAndSpanLabelsThatReDrawPlaced()
        Using form As ValviVan_mainform = CalculatedWindow("6 6")
            form.reDraw()
            Assert.AreEqual(New Rectangle(Point.Empty, form.ClientSize), form.PictureBox.Bounds)
            Assert.AreEqual(form.Width - 2 * form.sideMargin, 12 * form.xScale, 0.001)

            ' The middle support opens the box over the first span's label.
            ClickAt(form, form.sideMargin + 6 * form.xScale, form.topPosBeam)
            Assert.AreEqual("6", form.ScreenInputTextBox.Text)
            Assert.AreEqual(form.sideMargin + 3 * form.xScale - 20, form.ScreenInputTextBox.Left, 1)
            Dim labelRow As Integer = form.ScreenInputTextBox.Top
            ClickAt(form, 0, 0)

            ClickAt(form, form.sideMargin + 9 * form.xScale, labelRow + 5)
            Assert.AreEqual("6", form.ScreenInputTextBox.Text)
            Assert.AreEqual(form.sideMargin + 9 * form.xScale - 20, form.ScreenInputTextBox.Left, 1)
        End Using
    End Sub

    <Test>
    Public Sub ReDrawsWithoutABeamAndOnAnEmptyBeam()
        Using form As New ValviVan_mainform
            form.reDraw()
            form.Beam = New SBCBeam
            form.reDraw()
            Assert.IsFalse(form.BeräknaToolStripMenuItem.Enabled)
            form.Beam.setNewSupports("6", False)
            form.reDraw()
            Assert.IsTrue(form.BeräknaToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub PrintsThePictureAndThenTheProjectData()
        ' A page of 8.5 x 11 inches at 72 dpi, so that a pixel is a point.
        Using form As ValviVan_mainform = CalculatedWindow("6 6"), page As New Bitmap(612, 792)
            page.SetResolution(72, 72)
            Using g As Graphics = Graphics.FromImage(page)
                g.Clear(Color.White)
                form.document_PrintPage(form, New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing))
            End Using
            Dim pictureBottom As Integer = 72 + form.ClientSize.Height * Math.Min(468 / form.Width, 324 / form.ClientSize.Height)
            Assert.IsTrue(Inked(page, 72, pictureBottom), "picture")
            Assert.IsTrue(Inked(page, pictureBottom + 1, 720), "project data, loads and results")
        End Using
    End Sub

    ''' <summary>
    ''' Runs one of the window's private functions, such as ResultText and LoadText.
    ''' </summary>
    Private Shared Function Result(ByVal form As ValviVan_mainform, ByVal name As String, ByVal ParamArray args() As Object) As String
        Return GetType(ValviVan_mainform).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, args)
    End Function

    ''' <summary>
    ''' The beam with Eurocode self-weight 10 kN/m2 and n - 1 imposed loads of 0.2 kN/m2, 1.2 m wide,
    ''' calculated as Beräkna does.
    ''' </summary>
    Private Shared Function EurocodeWindow(ByVal beam As SBCBeam, ByVal n As Integer) As ValviVan_mainform
        For i As Integer = 1 To n
            Dim cat As New SBCEuroCodeLoadCategory
            cat.SetCategory(If(i = 1, "Egentyngd", "Nyttig last"), "B")
            cat.q_kar = If(i = 1, 10, 0.2)
            cat.LoadEndCoordinate = 6
            cat.LoadWidthAtStart = 1.2
            cat.LoadWidthAtEnd = 1.2
            cat.LoadWidth = 1.2
            beam.eurocodeLoad.addCategory(cat)
        Next
        MainWindowTests.CalculateBeam(beam)
        Return MainWindowTests.MainWindow(beam)
    End Function

    ''' <summary>
    ''' A concrete beam with twelve Eurocode loads on a Letter page: every line of text prints, the
    ''' five of the project data, the load table a row a line under its header and rule with three
    ''' lines after it, and the two of the results with the crack width in mm; in the window's font
    ''' and in a chosen one, DejaVu Serif Bold 10.
    ''' </summary>
    <TestCase("")>
    <TestCase("DejaVu Serif")>
    Public Sub PrintsAConcreteBeamWithEurocodeLoadsWhole(ByVal userFont As String)
        Using form As ValviVan_mainform = EurocodeWindow(MainWindowTests.ConcreteBeam("6"), 12), page As New Bitmap(612, 792)
            If userFont <> "" Then GetType(ValviVan_mainform).GetField("userFont", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, New Font(userFont, 10, FontStyle.Bold))
            Assert.Greater(form.Beam.maxCrackSize_Concrete, 0)
            StringAssert.EndsWith("   wk = " & Math.Round(form.Beam.maxCrackSize_Concrete * 1000, 2) & " mm", Result(form, "ResultText"))
            page.SetResolution(72, 72)
            Using g As Graphics = Graphics.FromImage(page)
                g.Clear(Color.White)
                form.document_PrintPage(form, New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing))
            End Using
            Dim textTop As Integer = 72 + form.ClientSize.Height * Math.Min(468 / form.Width, 324 / form.ClientSize.Height) + 10
            Assert.AreEqual(5 + 2 + 12 + 3 + 2, Enumerable.Range(textTop, 720 - textTop).Count(Function(y) Inked(page, y, y) And Not Inked(page, y - 1, y - 1)))
        End Using
    End Sub

    ''' <summary>
    ''' Material → EI on a timber beam, answered 5e6: the result text names no material or section.
    ''' </summary>
    <Test>
    Public Sub MaterialEIForgetsTheTimber()
        Dim el As New SBCTimberElement
        Dim m As New SBCTimberMaterial
        m.setGrade("GL32h")
        el.SetTimberMaterial(m)
        el.SetTimberSection(New SBCTimberSection With {.rectangular = True, .b = 0.09, .h = 0.27})
        Dim beam As SBCBeam = BeamTests.SpanBeam("6")
        beam.SetTimberElement(el, -1, -1)
        beam.AddDistributedLoad("10", False)
        Using form As ValviVan_mainform = MainWindowTests.MainWindow(beam)
            StringAssert.StartsWith("GL32h", Result(form, "ResultText"))
            MainWindowDialogTests.WhenShown(Of Form)(Sub(d)
                                                        d.Controls.OfType(Of TextBox).First().Text = "5e6"
                                                        CType(d.AcceptButton, Button).PerformClick()
                                                    End Sub)
            MainWindowTests.Handle(form, "EIToolStripMenuItem_Click", EventArgs.Empty)
            StringAssert.StartsWith("  " & vbCrLf & "Mmax = 45 kNm", Result(form, "ResultText"))
        End Using
    End Sub

    ''' <summary>
    ''' Redigera laster: a 10 kN point load at 3 m edited to 15 kN at 4 m reads 15 kN, and the edit
    ''' and then the Delete key each leave the beam unsaved.
    ''' </summary>
    <Test>
    Public Sub EditedPointLoadShowsItsValue()
        Dim beam As SBCBeam = BeamTests.EIBeam("6")
        beam.AddPointLoad("10 3", False)
        Using form As ValviVan_mainform = MainWindowTests.MainWindow(beam), dlg As New EditBeamLoads_Dlg
            dlg.Beam = beam
            dlg.Show()
            dlg.ListBox1.SelectedIndex = 0
            beam.isSaved = True
            MainWindowDialogTests.WhenShown(Of EditLoad_Dlg)(Sub(d)
                                                                d.StartLoad_TextBox.Text = "15"
                                                                d.StartPosition_TextBox.Text = "4"
                                                                d.OK_Button.PerformClick()
                                                            End Sub)
            MainWindowTests.Handle(dlg, "ListBox1_DoubleClick", EventArgs.Empty)
            Assert.AreEqual("15 kN", Result(form, "LoadText", beam.loadArray(0)))
            Assert.IsFalse(beam.isSaved)
            beam.isSaved = True
            dlg.ListBox1.SelectedIndex = 0
            MainWindowTests.Handle(dlg, "ListBox1_KeyDown", New KeyEventArgs(Keys.Delete))
            Assert.AreEqual(0, beam.nLoads)
            Assert.IsFalse(beam.isSaved)
        End Using
    End Sub

    ''' <summary>
    ''' After a right click 2 px from an end, V or H steps onto that end of 6 + 6 m, where the lead
    ''' text shows the end's shear, 3/8 · 10 · 6 kN, and the next press still answers.
    ''' </summary>
    <TestCase(Keys.V, 0, "x = 0 m")>
    <TestCase(Keys.H, 12, "x = 12 m")>
    Public Sub KeysVAndHReachTheBeamEnds(ByVal key As Keys, ByVal x As Double, ByVal lead As String)
        Using form As ValviVan_mainform = CalculatedWindow("6 6")
            form.reDraw()
            MainWindowTests.Handle(form, "ValviVan_mainform_MouseClick", New MouseEventArgs(MouseButtons.Right, 1, CInt(form.sideMargin + x * form.xScale + If(x = 0, 2, -2)), form.topPosBeam, 0))
            For i As Integer = 1 To 2
                MainWindowTests.Handle(form, "ValviVan_mainform_KeyDown", New KeyEventArgs(key))
            Next
            Assert.AreEqual(lead, form.leadTextXpos)
            StringAssert.Contains("22.5", form.leadTextMax & form.leadTextMin)
        End Using
    End Sub

    ''' <summary>
    ''' Last → Eurocode PK-last or Redigera laster, SK 1 chosen in the dialog: the Säkerhetsklass
    ''' menu ticks SK1.
    ''' </summary>
    <TestCase("EurocodePKlastToolStripMenuItem_Click")>
    <TestCase("VisaLasterToolStripMenuItem_Click")>
    Public Sub EurocodeDialogTicksTheSafetyClass(ByVal handler As String)
        Using form As ValviVan_mainform = EurocodeWindow(BeamTests.EIBeam("6"), 1)
            MainWindowDialogTests.WhenShown(Of EditBeamLoads_Dlg)(Sub(d)
                                                                     d.SK1_RadioButton.Checked = True
                                                                     d.Cancel_Button.PerformClick()
                                                                 End Sub)
            MainWindowTests.Handle(form, handler, EventArgs.Empty)
            Assert.IsTrue(form.SK1ToolStripMenuItem.Checked)
            Assert.IsFalse(form.SK3ToolStripMenuItem.Checked)
        End Using
    End Sub

    Private Shared Function Inked(ByVal page As Bitmap, ByVal top As Integer, ByVal bottom As Integer) As Boolean
        For y As Integer = top To bottom
            For x As Integer = 0 To page.Width - 1 Step 2
                If page.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function

End Class
