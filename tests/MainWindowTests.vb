''' <summary>
''' The main window's picture: reDraw and document_PrintPage, behind the licence check.
''' </summary>
<TestFixture>
Public Class MainWindowTests

    ''' <summary>
    ''' The main window, not shown, given a calculated beam as Load gives it its beam, and clicked
    ''' as the user clicks it.
    ''' </summary>
    Private Class MainWindow
        Inherits ValviVan_mainform

        Public Sub New(ByVal spans As String)
            Beam = BeamTests.EIBeam(spans)
            Beam.AddDistributedLoad("10", False)
            Beam.Calculate(False)
            sideMargin = 100
            topPosBeam = Height * 0.2
            topPosDiagrams = Height * 0.65
            CurtailmentLeader = -1.0
        End Sub

        Public Sub ClickAt(ByVal x As Double, ByVal y As Integer)
            OnMouseClick(New MouseEventArgs(MouseButtons.Left, 1, CInt(x), y, 0))
        End Sub
    End Class

    <Test>
    Public Sub ClicksFindTheSupportsAndSpanLabelsThatReDrawPlaced()
        Using form As New MainWindow("6 6")
            form.reDraw()
            Assert.AreEqual(New Rectangle(Point.Empty, form.ClientSize), form.PictureBox.Bounds)
            Assert.AreEqual(form.Width - 2 * form.sideMargin, 12 * form.xScale, 0.001)

            ' The middle support opens the box over the first span's label.
            form.ClickAt(form.sideMargin + 6 * form.xScale, form.topPosBeam)
            Assert.AreEqual("6", form.ScreenInputTextBox.Text)
            Assert.AreEqual(form.sideMargin + 3 * form.xScale - 20, form.ScreenInputTextBox.Left, 1)
            Dim labelRow As Integer = form.ScreenInputTextBox.Top
            form.ClickAt(0, 0)

            form.ClickAt(form.sideMargin + 9 * form.xScale, labelRow + 5)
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
        Using form As New MainWindow("6 6"), page As New Bitmap(612, 792)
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
