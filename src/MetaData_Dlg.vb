''' <summary>
''' Load copies five text fields of the beam into the text boxes, and OK writes all five back and
''' clears the saved flag. Beam must be set before the dialog is shown, because Load reads it.
''' </summary>
Public Class MetaData_Dlg
    ''' <summary>
    ''' The dialog edits the project data of this beam itself; the caller does not read the result.
    ''' </summary>
    Public Beam As SBCBeam

    Private Sub MetaData_Dlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ProjectName_TextBox.Text = Beam.ProjectName
        Me.Description_TextBox.Text = Beam.Description
        Me.Littera_TextBox.Text = Beam.Littera
        Me.performedBy_TextBox.Text = Beam.performedBy
        Me.checkedBy_TextBox.Text = Beam.checkedBy
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Beam.ProjectName = Me.ProjectName_TextBox.Text
        Beam.Description = Me.Description_TextBox.Text
        Beam.Littera = Me.Littera_TextBox.Text
        Beam.performedBy = Me.performedBy_TextBox.Text
        Beam.checkedBy = Me.checkedBy_TextBox.Text
        ' This runs on every OK, even when no text was changed. Cancel writes nothing and leaves
        ' the flag as it was.
        Beam.isSaved = False

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
