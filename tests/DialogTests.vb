''' <summary>
''' The material and section dialogs, driven as the main window drives them, and the beams it
''' joins from what they return.
''' </summary>
<TestFixture>
Public Class DialogTests

    ''' <summary>
    ''' Trä, then Profil: the timber dialogs as the main window shows them, and the beam it builds.
    ''' </summary>
    Public Shared Function TimberBeam(ByVal spans As String, ByVal sizes() As String) As SBCBeam
        Dim materialDlg As New TimberMaterial_dlg
        ' The dialog is shown before its combo boxes are set, in the order the main window uses.
        materialDlg.Show()
        materialDlg.Grade_ComboBox.SelectedItem = "C24"
        materialDlg.LoadDuration_ComboBox.SelectedItem = "Medellång"
        materialDlg.ServiceClass_ComboBox.SelectedItem = "1"
        ' The grade list holds one item more than GradeNr.
        Assert.AreEqual(New SBCTimberMaterial().GradeNr + 1, materialDlg.Grade_ComboBox.Items.Count)
        ' Every listed grade must go through setGrade and give a positive fi0_05. The grade name
        ' is the failure message.
        For Each grade As String In materialDlg.Grade_ComboBox.Items
            Dim material As New SBCTimberMaterial
            material.setGrade(grade)
            Assert.Greater(material.fi0_05, 0, grade)
        Next
        ' OK must leave DialogResult.OK, and TimberMaterial is read from the dialog only after
        ' that.
        materialDlg.OK_Button.PerformClick()
        Assert.AreEqual(DialogResult.OK, materialDlg.DialogResult)

        Dim sectionDlg As New TimberSection_dlg
        ' The section dialog is given the chosen material type before it is shown.
        sectionDlg.MaterialType = materialDlg.TimberMaterial.MaterialType
        sectionDlg.Show()
        ' One size means a circular section with diameter d. Two sizes mean b and h, typed in mm:
        ' 90 and 270 become 0.09 and 0.27 m.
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
        ' The element goes in with the same -1, -1 arguments that EIBeam passes to SetElement. The
        ' material name is set after it.
        beam.SetTimberElement(element, -1, -1)
        beam.Material = "Timber"
        ' The 10 kN/m load is calculated here, so callers receive a beam with results.
        beam.AddDistributedLoad("10", False)
        beam.Calculate(False)
        Return beam
    End Function

    <Test>
    Public Sub TimberBeamHasItsCapacity()
        ' Working the comment below through: 14.77 MPa · 0.0010935 m³ ≈ 16151 Nm, within 20 of
        ' 16150. The column gives 12.92 MPa · 0.09 m² ≈ 1163077 N.
        Dim beam As SBCBeam = TimberBeam("6", {"90", "270"})
        ' 0.8 * 24 MPa / 1.3 * 0.09 * 0.27² / 6
        Assert.AreEqual(16150, beam.ElementArray(0).MRd, 20)
        ' A stocky column, 1 m of 300 x 300, does not buckle: 0.8 * 21 MPa / 1.3 * 0.09
        Assert.AreEqual(1163077, TimberBeam("1", {"300", "300"}).NbRd(), 1)
    End Sub

    ''' <summary>
    ''' The minus key steps a 90 x 90 section down to 90 x 45, and there it stops with a message.
    ''' </summary>
    <Test>
    Public Sub TimberSectionStepsDownToItsSmallestDepth()
        Dim f As ValviVan_mainform = MainWindowTests.MainWindow(TimberBeam("6", {"90", "90"}))
        Dim shown As Boolean = False
        MainWindowTests.Handle(f, "ValviVan_mainform_KeyUp", New KeyEventArgs(Keys.OemMinus))
        ' The answer is queued only after the first press, so that press must step down without a
        ' message. The second press reaches the smallest depth, and its message is closed from
        ' Application.Idle while it is up.
        MainWindowDialogTests.WhenShown(Of Form)(Sub(m)
                                                     shown = True
                                                     m.Close()
                                                 End Sub)
        MainWindowTests.Handle(f, "ValviVan_mainform_KeyUp", New KeyEventArgs(Keys.OemMinus))
        ' The section is read after both presses, and 45 mm shows as h = 0.045 m.
        Dim section As SBCTimberSection = f.Beam.ElementArray(0).GetSection()
        Assert.IsTrue(shown)
        Assert.AreEqual(0.045, section.h, 0.000001)
    End Sub

    <Test>
    Public Sub CircularTimberSurvivesSaveAndOpen()
        Dim beam As SBCBeam = TimberBeam("6", {"200"})
        Dim path As String = IO.Path.GetTempFileName()
        beam.WriteData(path, 1)
        ' A comment after each material line, as a file written by hand may have
        Dim lines As List(Of String) = IO.File.ReadAllLines(path).ToList()
        Dim k As Integer = lines.IndexOf("-TIMBER")
        For i As Integer = k + 1 To k + 4
            lines(i) &= " // material"
        Next
        IO.File.WriteAllLines(path, lines)
        Dim opened As New SBCBeam
        ' ReadData must read past the added comments. The temp file is deleted once it has been
        ' read.
        opened.ReadData(path, 1)
        IO.File.Delete(path)
        Dim section As SBCTimberSection = opened.ElementArray(0).GetSection
        ' The 200 mm diameter comes back as 0.2 m, and the capacity must match the saved beam's
        ' within 1 Nm.
        Assert.AreEqual(0.2, section.d, 0.000001)
        Assert.AreEqual(beam.ElementArray(0).MRd, opened.ElementArray(0).MRd, 1)
    End Sub

    <Test>
    Public Sub SteelGradeIsAcceptedByTheMaterial()
        Dim dlg As New Steelmaterial_dlg
        dlg.Show()
        ' Each grade the dialog lists must be accepted by setGrade on a fresh material without
        ' throwing.
        For Each grade As String In dlg.Grade_ComboBox.Items
            Call New SBCSteelMaterial().setGrade(grade)
        Next
        dlg.Grade_ComboBox.SelectedItem = "S 355"
        dlg.OK_Button.PerformClick()
        Assert.AreEqual(DialogResult.OK, dlg.DialogResult)
        Dim SteelMaterial As New SBCSteelMaterial
        ' The grade the dialog hands back is fed to setGrade; "S 355" gives fy in Pa.
        SteelMaterial.setGrade(dlg.GetSteelGrade)
        Assert.AreEqual(355000000.0, SteelMaterial.fy)
    End Sub

    <Test>
    Public Sub SteelSectionSizeAfterHSQ()
        Dim dlg As New SteelSection_dlg
        dlg.Show()
        ' Choosing HSQ and then IPE checks that the IPE controls come back and the HSQ ones are
        ' hidden again.
        dlg.Profiltyp_ComboBox.SelectedItem = "HSQ"
        dlg.Profiltyp_ComboBox.SelectedItem = "IPE"
        Assert.IsTrue(dlg.Dim_ComboBox.Visible And dlg.Dim_Label.Visible And dlg.Load_Y.Visible)
        Assert.IsFalse(dlg.HSQ_PictureBox.Visible Or dlg.HSQInputTextBox.Visible)
        ' The size text joins the profile type, so IPE and "200" give "IPE200".
        dlg.Dim_ComboBox.Text = "200"
        dlg.OK_Button.PerformClick()
        Assert.AreEqual("IPE200", dlg.SteelSection.GetXSection)
    End Sub

    ''' <summary>
    ''' Betong on a beam without material, then Profil: the concrete dialogs as the main window
    ''' shows them, and the beam it builds.
    ''' </summary>
    <Test>
    Public Sub ConcreteSlabDeflects()
        Dim materialDlg As New ConcreteMaterial_dlg
        ' The top and bottom bars are given the second grade in GradeArray and a 16 mm diameter
        ' before the dialog is shown.
        materialDlg.TopReinforcementMaterial.setGrade(materialDlg.TopReinforcementMaterial.GradeArray(1))
        materialDlg.TopReinforcementMaterial.Diameter = 0.016
        materialDlg.BottomReinforcementMaterial.setGrade(materialDlg.BottomReinforcementMaterial.GradeArray(1))
        materialDlg.BottomReinforcementMaterial.Diameter = 0.016
        materialDlg.Show()
        materialDlg.ConcreteGrade_ComboBox.SelectedItem = "C30/37"
        materialDlg.ExposureClass_ComboBox.SelectedItem = "XC3"
        ' θ is typed in degrees.
        materialDlg.teta_TextBox.Text = "30"
        materialDlg.StirrupGrade_ComboBox.SelectedItem = "B500B"
        materialDlg.OK_Button.PerformClick()
        Assert.AreEqual(DialogResult.OK, materialDlg.DialogResult)

        Dim ConcreteMaterial As SBCConcreteMaterial = materialDlg.ConcreteMaterial
        ConcreteMaterial.teta_ShearCracks = materialDlg.ConcreteMaterial.teta_ShearCracks * 180 / Math.PI
        Assert.AreEqual(Math.PI / 6, ConcreteMaterial.teta_ShearCracks, 0.000001)
        Assert.AreEqual("C30/37", ConcreteMaterial.MaterialType)
        ' The water–cement ratio must not exceed the XC3 limit that ExposureClass gives.
        Assert.LessOrEqual(ConcreteMaterial.vct, ConcreteMaterial.ExposureClass.GetvctMax("XC3"))
        ' Dim reinforcement(2) has three slots, 0 to 2. Fresh materials copy each dialog bar's
        ' grade and diameter, in the order top, bottom, stirrup, which SetTop/SetBottom/SetStirrup
        ' below follow.
        Dim reinforcement(2) As SBCReinforcementMaterial
        Dim i As Integer = 0
        For Each r As SBCReinforcementMaterial In {materialDlg.TopReinforcementMaterial, materialDlg.BottomReinforcementMaterial, materialDlg.StirrupReinforcementMaterial}
            reinforcement(i) = New SBCReinforcementMaterial
            reinforcement(i).setGrade(r.MaterialType)
            reinforcement(i).Diameter = r.Diameter
            i += 1
        Next
        reinforcement(2).alfa_Stirrup = materialDlg.StirrupReinforcementMaterial.alfa_Stirrup * 180 / Math.PI
        ' The B500B stirrup grade gives fyk in Pa.
        Assert.AreEqual(500000000.0, reinforcement(2).fyk)

        Dim ConcreteSection As New SBCConcreteSection
        Dim sectionDlg As New ConcreteSection_dlg
        ' The dialog is handed a section, and AreSame checks that OK leaves that same object in
        ' place rather than a new one. The slab is 200 mm deep.
        sectionDlg.ConcreteSection = ConcreteSection
        sectionDlg.Show()
        sectionDlg.SectionType_ComboBox.SelectedItem = "Platta"
        sectionDlg.h_TextBox.Text = "200"
        sectionDlg.OK_Button.PerformClick()
        Assert.AreSame(ConcreteSection, sectionDlg.ConcreteSection)

        Dim element As New SBCConcreteElement
        element.SetConcreteMaterial(ConcreteMaterial)
        element.SetTopReinforcementMaterial(reinforcement(0))
        element.SetBottomReinforcementMaterial(reinforcement(1))
        element.SetStirrupReinforcementMaterial(reinforcement(2))
        ' The user's minimum areas are taken from the dialog, since the element does not get them
        ' from the materials.
        element.userDefinedMinReinforcementArea_top = materialDlg.UserDefinedMinReinforcementTop
        element.userDefinedMinReinforcementArea_bottom = materialDlg.UserDefinedMinReinforcementBottom
        element.SetConcreteSection(sectionDlg.ConcreteSection)
        ' One 5 m span under 10 kN/m.
        Dim beam As SBCBeam = BeamTests.SpanBeam("5")
        beam.SetConcreteElement(element, -1, -1)
        beam.Material = "Concrete"
        beam.AddDistributedLoad("10", False)
        beam.Calculate(False)
        ' Cracked over most of the span; with the slab's B left at 0.3 m it was about 1 mm.
        Assert.AreEqual(0.04, BeamTests.MaxDeflection(beam), 0.01)
    End Sub

    ''' <summary>
    ''' Betong on a C30/37 beam: C50/60 with θ 60 is refused on OK, and Cancel then leaves the beam
    ''' calculating as C30/37.
    ''' </summary>
    <Test>
    Public Sub CancelAfterARefusedValueLeavesTheBeam()
        ' The baseline deflection comes from the C30/37 beam, calculated through the window's
        ' CalculateBeam before the window under test is made.
        Dim beam As SBCBeam = MainWindowTests.ConcreteBeam("5")
        beam.AddDistributedLoad("10", False)
        MainWindowTests.CalculateBeam(beam)
        Dim deflection As Double = BeamTests.MaxDeflection(beam)
        Dim f As ValviVan_mainform = MainWindowTests.MainWindow(beam)
        ' As Öppna sets it
        GetType(ValviVan_mainform).GetField("ConcreteMaterial", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, beam.ElementArray(0).GetConcreteElement().GetConcreteMaterial())
        ' The answer is queued before Betong is clicked. It chooses C50/60 and θ 60, a pair that
        ' OK is expected to refuse.
        MainWindowDialogTests.WhenShown(Of ConcreteMaterial_dlg)(Sub(d)
                                                                     d.ConcreteGrade_ComboBox.SelectedItem = "C50/60"
                                                                     d.teta_TextBox.Text = "60"
                                                                     ' While OK runs, any other visible form, which is
                                                                     ' the refusal message, is closed on Idle. The
                                                                     ' handler is removed as soon as OK returns, so it
                                                                     ' cannot close later forms.
                                                                     Dim closeMessage As EventHandler = Sub() Application.OpenForms.OfType(Of Form).FirstOrDefault(Function(m) m.Visible AndAlso m IsNot d)?.Close()
                                                                     AddHandler Application.Idle, closeMessage
                                                                     d.OK_Button.PerformClick()
                                                                     RemoveHandler Application.Idle, closeMessage
                                                                     ' Cancel then closes the material dialog, so nothing
                                                                     ' typed in it may reach the beam.
                                                                     d.Cancel_Button.PerformClick()
                                                                 End Sub)
        f.BetongToolStripMenuItem.PerformClick()
        ' After recalculating, the grade and the deflection must both equal the baseline.
        MainWindowTests.CalculateBeam(beam)
        Assert.AreEqual("C30/37", beam.ElementArray(0).GetConcreteElement().GetConcreteMaterial().MaterialType)
        Assert.AreEqual(deflection, BeamTests.MaxDeflection(beam), 0.000001)
    End Sub

    ''' <summary>
    ''' Betong again on a concrete beam: the caller shows the user's minimum reinforcement as a bar
    ''' count for a beam and as a spacing for a slab, and OK gives back the same area.
    ''' </summary>
    <TestCase("Rektangulär balk", 5)>
    <TestCase("Platta", 4)>
    Public Sub MinReinforcementComesBack(ByVal sectionType As String, ByVal bars As Integer)
        Dim dlg As New ConcreteMaterial_dlg
        ' The top bars are B500B Ø16, set before the dialog is shown.
        dlg.TopReinforcementMaterial.MaterialType = "B500B"
        dlg.TopReinforcementMaterial.Diameter = 0.016
        ' The section type decides whether the bar count or the spacing is used. Both are filled
        ' in, so each case reads its own.
        dlg.ConcreteSectionType = sectionType
        dlg.UserDefMinReinf_Top_CheckBox.Checked = True
        ' Five bars in a beam, 1000 / 250 = 4 bars on a metre of slab
        dlg.noOfMinReinfBars_Top_ComboBox.SelectedIndex = 4
        dlg.Spacing_top_txtbox.Text = "250"
        dlg.Show()
        dlg.OK_Button.PerformClick()
        ' One bar is π · 0.016² / 4 ≈ 2.011e-4 m². Five bars give ≈ 1.005e-3 m², and four per
        ' metre of slab give ≈ 8.04e-4 m².
        Assert.AreEqual(bars * Math.PI * 0.016 ^ 2 / 4, dlg.UserDefinedMinReinforcementTop, 0.000000001)
        ' The bottom box is left unticked, so its area stays 0.
        Assert.AreEqual(0, dlg.UserDefinedMinReinforcementBottom)
    End Sub

End Class
