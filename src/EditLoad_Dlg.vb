''' <summary>
''' Edits one load held in myLoad: on Load the form copies the load's values into its controls, and
''' on OK it writes the control values back. A caller sets myLoad before showing the dialog and
''' reads it back after DialogResult.OK. Load values are shown in thousands, dividing by 1000 on
''' display and multiplying on save, and the combo index is the load type minus one. Cancel closes
''' without writing to myLoad.
''' </summary>
Public Class EditLoad_Dlg
    Public myLoad As New SBCLoad
    Dim Utility As New SBCUtilities

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Utility.CleanUpStringForReading(Me.StartPosition_TextBox.Text)

        'save load properties in myLoad
        myLoad.LoadType = Me.LoadType_Combo.SelectedIndex + 1
        myLoad.StartPosition = Utility.strToDouble(Me.StartPosition_TextBox.Text)
        myLoad.EndPosition = Utility.strToDouble(Me.EndPosition_TextBox.Text)
        ' Entered values are scaled up by 1000, so typing 2.5 stores 2500, which the Load handler
        ' shows again as 2.5.
        myLoad.StartLoad = Utility.strToDouble(Me.StartLoad_TextBox.Text) * 1000
        myLoad.EndLoad = Utility.strToDouble(Me.EndLoad_TextBox.Text) * 1000
        myLoad.isaFreeLoad = Me.FreeLoad_CheckBox.Checked

        ' Setting DialogResult lets the caller tell a saved edit from a cancelled one.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub EditLoad_Dlg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    End Sub

    Private Sub EditLoad_Dlg_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

    End Sub

    Private Sub EditLoad_Dlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadType starts at 1 while the combo index starts at 0, so type 1 selects item 0.
        Me.LoadType_Combo.SelectedIndex = (Me.myLoad.LoadType - 1)
        Me.StartPosition_TextBox.Text = Me.myLoad.StartPosition
        Me.EndPosition_TextBox.Text = Me.myLoad.EndPosition
        Me.StartLoad_TextBox.Text = Me.myLoad.StartLoad / 1000
        Me.EndLoad_TextBox.Text = Me.myLoad.EndLoad / 1000
        Me.FreeLoad_CheckBox.Checked = Me.myLoad.isaFreeLoad

        Dim lSimplePointLoad As New Point

        'hide EndLoad-texbox if moment or simplified point load
        If Me.myLoad.LoadType = SBCDefinitions.POINT_LOAD Or Me.myLoad.LoadType = SBCDefinitions.MOMENT_LOAD Then
            ' Point and moment loads have a single position and value, so the end fields are
            ' hidden and the unit labels move beside the start fields.
            Me.EndLoad_TextBox.Visible = False
            Me.EndPosition_TextBox.Visible = False
            lSimplePointLoad.X = 250
            lSimplePointLoad.Y = 113
            Me.LoadSuffix_Label.Location = lSimplePointLoad
            lSimplePointLoad.Y = 77
            Me.PositionSuffix_Label.Location = lSimplePointLoad

        End If

        ' Other load types keep the label text the form was designed with.
        If Me.myLoad.LoadType = SBCDefinitions.POINT_LOAD Then
            Me.LoadSuffix_Label.Text = "kN"
        ElseIf Me.myLoad.LoadType = SBCDefinitions.MOMENT_LOAD Then
            Me.LoadSuffix_Label.Text = "kNm"
        End If
    End Sub

End Class
