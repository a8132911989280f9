''' <summary>
''' The material and section dialogs, driven as the main window drives them, and the beams it
''' joins from what they return.
''' </summary>
<TestFixture>
Public Class DialogTests

    ''' <summary>
    ''' Trä, then Profil: the timber dialogs as the main window shows them, and the beam it builds.
    ''' </summary>
    Private Shared Function TimberBeam(ByVal spans As String, ByVal sizes() As String) As SBCBeam
        Dim materialDlg As New TimberMaterial_dlg
        materialDlg.Show()
        materialDlg.Grade_ComboBox.SelectedItem = "C24"
        materialDlg.LoadDuration_ComboBox.SelectedItem = "Medellång"
        materialDlg.ServiceClass_ComboBox.SelectedItem = "1"
        For Each grade As String In materialDlg.Grade_ComboBox.Items
            Call New SBCTimberMaterial().setGrade(grade)
        Next
        materialDlg.OK_Button.PerformClick()
        Assert.AreEqual(DialogResult.OK, materialDlg.DialogResult)

        Dim sectionDlg As New TimberSection_dlg
        sectionDlg.MaterialType = materialDlg.TimberMaterial.MaterialType
        sectionDlg.Show()
        If sizes.Length = 1 Then
            sectionDlg.Circular_RadioButton.Checked = True
            sectionDlg.d_TextBox.Text = sizes(0)
        Else
            sectionDlg.b_TextBox.Text = sizes(0)
            sectionDlg.h_TextBox.Text = sizes(1)
        End If
        sectionDlg.OK_Button.PerformClick()
        Assert.AreEqual(DialogResult.OK, sectionDlg.DialogResult)

        Dim element As New SBCTimberElement
        element.SetTimberMaterial(materialDlg.TimberMaterial)
        element.SetTimberSection(sectionDlg.TimberSection)
        Dim beam As SBCBeam = BeamTests.SpanBeam(spans)
        beam.SetTimberElement(element, -1, -1)
        beam.Material = "Timber"
        beam.AddDistributedLoad("10", False)
        beam.Calculate(False)
        Return beam
    End Function

    <Test>
    Public Sub TimberBeamHasItsCapacity()
        Dim beam As SBCBeam = TimberBeam("6", {"90", "270"})
        ' 0.8 * 24 MPa / 1.3 * 0.09 * 0.27² / 6
        Assert.AreEqual(16150, beam.ElementArray(0).MRd, 20)
    End Sub

    <Test>
    Public Sub CircularTimberSurvivesSaveAndOpen()
        Dim beam As SBCBeam = TimberBeam("6", {"200"})
        Dim path As String = IO.Path.GetTempFileName()
        beam.WriteData(path)
        Dim opened As New SBCBeam
        opened.ReadData(path)
        IO.File.Delete(path)
        Dim section As SBCTimberSection = opened.ElementArray(0).GetSection
        Assert.AreEqual(0.2, section.d, 0.000001)
        Assert.AreEqual(beam.ElementArray(0).MRd, opened.ElementArray(0).MRd, 1)
    End Sub

End Class
