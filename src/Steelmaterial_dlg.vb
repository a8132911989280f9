''' <summary>
''' Choice of steel grade. The caller reads GetSteelGrade after OK and passes it to
''' SBCSteelMaterial.setGrade, so only the names of SBCSteelMaterial.GradeArray are offered.
''' </summary>
Public Class Steelmaterial_dlg

    Private Sub Steelmaterial_dlg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SteelMaterial As New SBCSteelMaterial
        Dim i As Integer
        Grade_ComboBox.Items.Clear()
        For i = 0 To SteelMaterial.GradeNr
            Grade_ComboBox.Items.Add(SteelMaterial.GradeArray(i))
        Next
        'The first item is the default value
        Grade_ComboBox.SelectedIndex = 0
    End Sub

    Public Function GetSteelGrade() As String
        Return Grade_ComboBox.Text
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
