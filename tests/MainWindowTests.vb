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

    Private Shared Function Inked(ByVal page As Bitmap, ByVal top As Integer, ByVal bottom As Integer) As Boolean
        For y As Integer = top To bottom
            For x As Integer = 0 To page.Width - 1 Step 2
                If page.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function

End Class
