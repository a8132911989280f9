Public Class AxialLoad_Dlg
    ''' <summary>
    ''' The axial force in N and whether the column is braced about z, read by the caller on OK.
    ''' </summary>
    Public N As Double
    Public b_z As Boolean
    Dim Utility As New SBCUtilities

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The text box shows kN and N holds N, so entering 150 stores 150000.
        N = Utility.strToDouble(Me.N_TextBox.Text) * 1000
        b_z = Me.Braced_z_CheckBox.Checked

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
