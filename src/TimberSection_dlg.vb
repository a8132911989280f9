''' <summary>
''' Rectangular (b, h) or circular (d) timber section, sizes typed in mm. The caller sets
''' MaterialType before showing it and reads TimberSection after OK.
''' </summary>
Public Class TimberSection_dlg
    Public MaterialType As String
    Public TimberSection As SBCTimberSection
    Private Utility As New SBCUtilities

    Private Sub TimberSection_dlg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Träsektion " & MaterialType
    End Sub

    Private Sub Rectangular_RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rectangular_RadioButton.CheckedChanged
        b_TextBox.Enabled = Rectangular_RadioButton.Checked
        h_TextBox.Enabled = Rectangular_RadioButton.Checked
        d_TextBox.Enabled = Not Rectangular_RadioButton.Checked
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim b As Double = Utility.strToDouble(b_TextBox.Text)
        Dim h As Double = Utility.strToDouble(h_TextBox.Text)
        Dim d As Double = Utility.strToDouble(d_TextBox.Text)
        ' The dialog stays open until the sizes of the chosen shape are positive.
        If (Rectangular_RadioButton.Checked And (b <= 0 Or h <= 0)) Or (Circular_RadioButton.Checked And d <= 0) Then
            MsgBox("Måtten måste vara större än 0")
            Exit Sub
        End If
        TimberSection = New SBCTimberSection
        TimberSection.rectangular = Rectangular_RadioButton.Checked
        TimberSection.circular = Circular_RadioButton.Checked
        ' The setters take mm and store m.
        If TimberSection.rectangular Then
            TimberSection.b = b
            TimberSection.h = h
        Else
            TimberSection.d = d
        End If
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
