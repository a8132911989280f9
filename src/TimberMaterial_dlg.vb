''' <summary>
''' Choice of timber grade, load duration class and service class. The caller reads
''' TimberMaterial after OK; kmod needs both classes, so all three are set there.
''' </summary>
Public Class TimberMaterial_dlg
    Public TimberMaterial As SBCTimberMaterial

    Private Sub TimberMaterial_dlg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Material As New SBCTimberMaterial
        Dim i As Integer
        Grade_ComboBox.Items.Clear()
        For i = 0 To Material.GradeNr
            ' Only grades that setGrade knows are listed; it throws ArgumentException for the others.
            Try
                Material.setGrade(Material.GradeArray(i))
                Grade_ComboBox.Items.Add(Material.GradeArray(i))
            Catch ex As ArgumentException
            End Try
        Next
        'The first item is the default value
        Grade_ComboBox.SelectedIndex = 0
        LoadDuration_ComboBox.SelectedIndex = 0
        ServiceClass_ComboBox.SelectedIndex = 0
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' A new object each time, because the beam keeps the one it was given before.
        TimberMaterial = New SBCTimberMaterial
        TimberMaterial.setGrade(Grade_ComboBox.Text)
        TimberMaterial.LoadDurationClass = LoadDuration_ComboBox.Text
        TimberMaterial.ServiceClass = ServiceClass_ComboBox.Text
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
