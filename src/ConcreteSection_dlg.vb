''' <summary>
''' Rectangular beam or slab, sizes typed in mm. The caller passes its own ConcreteSection, and OK
''' writes the choice into that same object.
''' </summary>
Public Class ConcreteSection_dlg
    Public ConcreteSection As New SBCConcreteSection
    Private Utility As New SBCUtilities

    Private Sub ConcreteSection_dlg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        b_TextBox.Text = (ConcreteSection.B * 1000).ToString
        h_TextBox.Text = (ConcreteSection.Height * 1000).ToString
        SectionType_ComboBox.SelectedIndex = Math.Max(SectionType_ComboBox.Items.IndexOf(ConcreteSection.SectionType), 0)
    End Sub

    Private Sub SectionType_ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionType_ComboBox.SelectedIndexChanged
        ' A slab is calculated as a strip 1000 mm wide.
        b_TextBox.Enabled = Not SectionType_ComboBox.Text = "Platta"
        If SectionType_ComboBox.Text = "Platta" Then b_TextBox.Text = "1000"
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim b As Double = Utility.strToDouble(b_TextBox.Text)
        Dim h As Double = Utility.strToDouble(h_TextBox.Text)
        ' The dialog stays open, and the section unchanged, until both sizes are positive.
        If b <= 0 Or h <= 0 Then
            MsgBox("Måtten måste vara större än 0")
            Exit Sub
        End If
        ConcreteSection.SectionType = SectionType_ComboBox.Text
        ConcreteSection.B = b / 1000
        ConcreteSection.Height = h / 1000
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
