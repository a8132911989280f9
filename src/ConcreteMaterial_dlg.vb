''' <summary>
''' Concrete grade, exposure class, vct, service life, cover and shear crack angle, the three
''' reinforcements and the user's minimum reinforcement. The caller fills the public members and
''' controls before showing it, so the Load handler shows what they hold, and reads them back after
''' OK. Angles are typed in degrees and go through the setters, which take degrees.
''' </summary>
Public Class ConcreteMaterial_dlg
    Public ConcreteMaterial As New SBCConcreteMaterial
    ' Created here, because the caller sets their grade and diameter before showing the dialog.
    Public TopReinforcementMaterial As New SBCReinforcementMaterial
    Public BottomReinforcementMaterial As New SBCReinforcementMaterial
    Public StirrupReinforcementMaterial As New SBCReinforcementMaterial
    ''' <summary>
    ''' Areas in m², for a slab per metre width. 0 means none.
    ''' </summary>
    Public UserDefinedMinReinforcementTop As Double
    Public UserDefinedMinReinforcementBottom As Double
    Public ConcreteSectionType As String = "Rektangulär balk"
    Private Utility As New SBCUtilities

    Public Function GetConcreteGrade() As String
        Return ConcreteGrade_ComboBox.Text
    End Function

    ''' <summary>
    ''' Selects s in the list, or the first item when s is not there.
    ''' </summary>
    Private Sub Pick(ByVal c As ComboBox, ByVal s As String)
        c.SelectedIndex = Math.Max(c.Items.IndexOf(s), 0)
    End Sub

    Private Sub ConcreteMaterial_dlg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        For i = 0 To ConcreteMaterial.GradeNr
            ConcreteGrade_ComboBox.Items.Add(ConcreteMaterial.GradeArray(i))
        Next
        For i = 0 To ConcreteMaterial.ExposureClass.ClassNr
            ExposureClass_ComboBox.Items.Add(ConcreteMaterial.ExposureClass.ExposureClassArray(i))
        Next
        For i = 0 To TopReinforcementMaterial.GradeNr
            TopGrade_ComboBox.Items.Add(TopReinforcementMaterial.GradeArray(i))
            BottomGrade_ComboBox.Items.Add(TopReinforcementMaterial.GradeArray(i))
            StirrupGrade_ComboBox.Items.Add(TopReinforcementMaterial.GradeArray(i))
        Next
        Pick(ConcreteGrade_ComboBox, ConcreteMaterial.MaterialType)
        Pick(ExposureClass_ComboBox, ConcreteMaterial.ExposureClass.ExposureClass)
        Pick(vct_ComboBox, ConcreteMaterial.vct.ToString)
        Pick(LifeTime_ComboBox, ConcreteMaterial.LifeTime.ToString)
        Cover_TextBox.Text = (ConcreteMaterial.userCover_c1 * 1000).ToString
        teta_TextBox.Text = Math.Round(ConcreteMaterial.teta_ShearCracks * 180 / Math.PI, 2).ToString
        ' The grade is picked first, because that fills the list of diameters.
        Pick(TopGrade_ComboBox, TopReinforcementMaterial.MaterialType)
        Pick(TopDiameter_ComboBox, CInt(TopReinforcementMaterial.Diameter * 1000).ToString)
        Pick(BottomGrade_ComboBox, BottomReinforcementMaterial.MaterialType)
        Pick(BottomDiameter_ComboBox, CInt(BottomReinforcementMaterial.Diameter * 1000).ToString)
        Pick(StirrupGrade_ComboBox, StirrupReinforcementMaterial.MaterialType)
        Pick(StirrupDiameter_ComboBox, CInt(StirrupReinforcementMaterial.Diameter * 1000).ToString)
        alfa_TextBox.Text = Math.Round(StirrupReinforcementMaterial.alfa_Stirrup * 180 / Math.PI, 2).ToString
    End Sub

    ''' <summary>
    ''' Only the vct values of the exposure class are offered, so the cover lookup never gets a vct
    ''' above the class maximum.
    ''' </summary>
    Private Sub ExposureClass_ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExposureClass_ComboBox.SelectedIndexChanged
        Dim vctLimits(2) As Double
        Dim nLimits, i As Integer
        Dim vct As String = vct_ComboBox.Text
        ConcreteMaterial.ExposureClass.GetvctLimits(ExposureClass_ComboBox.Text, vctLimits, nLimits)
        vct_ComboBox.Items.Clear()
        For i = 0 To nLimits - 1
            vct_ComboBox.Items.Add(vctLimits(i).ToString)
        Next
        Pick(vct_ComboBox, vct)
    End Sub

    ''' <summary>
    ''' Sets the grade of the reinforcement, which sets its fyk and its standard diameters, and lists
    ''' those diameters in mm.
    ''' </summary>
    Private Sub SetReinforcementGrade(ByVal Grade As ComboBox, ByVal Diameter As ComboBox, ByVal Reinforcement As SBCReinforcementMaterial)
        Dim i As Integer
        Dim d As String = Diameter.Text
        Reinforcement.setGrade(Grade.Text)
        Diameter.Items.Clear()
        For i = 0 To Reinforcement.nDiameters - 1
            Diameter.Items.Add(Reinforcement.DiameterArray(i).ToString)
        Next
        Pick(Diameter, d)
    End Sub

    Private Sub TopGrade_ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopGrade_ComboBox.SelectedIndexChanged
        SetReinforcementGrade(TopGrade_ComboBox, TopDiameter_ComboBox, TopReinforcementMaterial)
    End Sub

    Private Sub BottomGrade_ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomGrade_ComboBox.SelectedIndexChanged
        SetReinforcementGrade(BottomGrade_ComboBox, BottomDiameter_ComboBox, BottomReinforcementMaterial)
    End Sub

    Private Sub StirrupGrade_ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StirrupGrade_ComboBox.SelectedIndexChanged
        SetReinforcementGrade(StirrupGrade_ComboBox, StirrupDiameter_ComboBox, StirrupReinforcementMaterial)
    End Sub

    ''' <summary>
    ''' A beam takes a number of bars, a slab the spacing in mm of bars along one metre.
    ''' </summary>
    Private Function MinReinforcement(ByVal Checked As CheckBox, ByVal Bars As ComboBox, ByVal Spacing As TextBox, ByVal Reinforcement As SBCReinforcementMaterial) As Double
        If Not Checked.Checked Then Return 0
        If ConcreteSectionType = "Platta" Then
            Dim s As Double = Utility.strToDouble(Spacing.Text)
            If s <= 0 Then Throw New Exception("s-avstånd > 0")
            Return 1000 / s * Reinforcement.BarArea
        End If
        Return (Bars.SelectedIndex + 1) * Reinforcement.BarArea
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The setters throw on values out of range, and the dialog then stays open. The concrete
        ' values are tried on a new material first, so the caller's material is written only when
        ' every value is accepted.
        Dim SetConcrete = Sub(Material As SBCConcreteMaterial)
                              Material.setGrade(GetConcreteGrade())
                              Material.ExposureClass.ExposureClass = ExposureClass_ComboBox.Text
                              Material.vct = Utility.strToDouble(vct_ComboBox.Text)
                              Material.LifeTime = CInt(LifeTime_ComboBox.Text)
                              ' 0 leaves the cover to be worked out from the exposure class.
                              Material.userCover_c1 = Utility.strToDouble(Cover_TextBox.Text) / 1000
                              Material.teta_ShearCracks = Utility.strToDouble(teta_TextBox.Text)
                          End Sub
        Try
            SetConcrete(New SBCConcreteMaterial)
            TopReinforcementMaterial.Diameter = Utility.strToDouble(TopDiameter_ComboBox.Text) / 1000
            BottomReinforcementMaterial.Diameter = Utility.strToDouble(BottomDiameter_ComboBox.Text) / 1000
            StirrupReinforcementMaterial.Diameter = Utility.strToDouble(StirrupDiameter_ComboBox.Text) / 1000
            StirrupReinforcementMaterial.alfa_Stirrup = Utility.strToDouble(alfa_TextBox.Text)
            UserDefinedMinReinforcementTop = MinReinforcement(UserDefMinReinf_Top_CheckBox, noOfMinReinfBars_Top_ComboBox, Spacing_top_txtbox, TopReinforcementMaterial)
            UserDefinedMinReinforcementBottom = MinReinforcement(UserDefMinReinf_Bottom_CheckBox, noOfMinReinfBars_Bottom_ComboBox, Spacing_bottom_txtbox, BottomReinforcementMaterial)
            SetConcrete(ConcreteMaterial)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
