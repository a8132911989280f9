<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SteelSection_dlg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SteelSection_dlg))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Profiltyp_ComboBox = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Dim_ComboBox = New System.Windows.Forms.ComboBox
        Me.Dim_Label = New System.Windows.Forms.Label
        Me.Restraint_Spacing_RadioButton = New System.Windows.Forms.RadioButton
        Me.LTB_Bracing_RadioButton = New System.Windows.Forms.RadioButton
        Me.Load_Y = New System.Windows.Forms.CheckBox
        Me.HSQInputTextBox = New System.Windows.Forms.TextBox
        Me.HSQInputLabel = New System.Windows.Forms.Label
        Me.HSQ_PictureBox = New System.Windows.Forms.PictureBox
        Me.R_PictureBox = New System.Windows.Forms.PictureBox
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.HSQ_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(513, 469)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 36)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(4, 4)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(101, 4)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Profiltyp_ComboBox
        '
        Me.Profiltyp_ComboBox.FormattingEnabled = True
        Me.Profiltyp_ComboBox.Location = New System.Drawing.Point(127, 37)
        Me.Profiltyp_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.Profiltyp_ComboBox.Name = "Profiltyp_ComboBox"
        Me.Profiltyp_ComboBox.Size = New System.Drawing.Size(160, 24)
        Me.Profiltyp_ComboBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(67, 41)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Profiltyp"
        '
        'Dim_ComboBox
        '
        Me.Dim_ComboBox.FormattingEnabled = True
        Me.Dim_ComboBox.Location = New System.Drawing.Point(125, 84)
        Me.Dim_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.Dim_ComboBox.Name = "Dim_ComboBox"
        Me.Dim_ComboBox.Size = New System.Drawing.Size(160, 24)
        Me.Dim_ComboBox.TabIndex = 3
        '
        'Dim_Label
        '
        Me.Dim_Label.AutoSize = True
        Me.Dim_Label.Location = New System.Drawing.Point(65, 92)
        Me.Dim_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Dim_Label.Name = "Dim_Label"
        Me.Dim_Label.Size = New System.Drawing.Size(32, 17)
        Me.Dim_Label.TabIndex = 4
        Me.Dim_Label.Text = "Dim"
        '
        'Restraint_Spacing_RadioButton
        '
        Me.Restraint_Spacing_RadioButton.AutoSize = True
        Me.Restraint_Spacing_RadioButton.Location = New System.Drawing.Point(477, 90)
        Me.Restraint_Spacing_RadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.Restraint_Spacing_RadioButton.Name = "Restraint_Spacing_RadioButton"
        Me.Restraint_Spacing_RadioButton.Size = New System.Drawing.Size(149, 21)
        Me.Restraint_Spacing_RadioButton.TabIndex = 6
        Me.Restraint_Spacing_RadioButton.Text = "Stagad vid P-laster"
        Me.Restraint_Spacing_RadioButton.UseVisualStyleBackColor = True
        Me.Restraint_Spacing_RadioButton.Visible = False
        '
        'LTB_Bracing_RadioButton
        '
        Me.LTB_Bracing_RadioButton.AutoSize = True
        Me.LTB_Bracing_RadioButton.Checked = True
        Me.LTB_Bracing_RadioButton.Enabled = False
        Me.LTB_Bracing_RadioButton.Location = New System.Drawing.Point(309, 90)
        Me.LTB_Bracing_RadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.LTB_Bracing_RadioButton.Name = "LTB_Bracing_RadioButton"
        Me.LTB_Bracing_RadioButton.Size = New System.Drawing.Size(134, 21)
        Me.LTB_Bracing_RadioButton.TabIndex = 7
        Me.LTB_Bracing_RadioButton.TabStop = True
        Me.LTB_Bracing_RadioButton.Text = "Vippningsstagad"
        Me.LTB_Bracing_RadioButton.UseVisualStyleBackColor = True
        '
        'Load_Y
        '
        Me.Load_Y.AutoSize = True
        Me.Load_Y.Location = New System.Drawing.Point(309, 39)
        Me.Load_Y.Margin = New System.Windows.Forms.Padding(4)
        Me.Load_Y.Name = "Load_Y"
        Me.Load_Y.Size = New System.Drawing.Size(248, 21)
        Me.Load_Y.TabIndex = 8
        Me.Load_Y.Text = "Liggande balk. (Böjning i vek ledd)"
        Me.Load_Y.UseVisualStyleBackColor = True
        '
        'HSQInputTextBox
        '
        Me.HSQInputTextBox.Location = New System.Drawing.Point(125, 474)
        Me.HSQInputTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.HSQInputTextBox.Name = "HSQInputTextBox"
        Me.HSQInputTextBox.Size = New System.Drawing.Size(351, 22)
        Me.HSQInputTextBox.TabIndex = 9
        Me.HSQInputTextBox.Visible = False
        '
        'HSQInputLabel
        '
        Me.HSQInputLabel.AutoSize = True
        Me.HSQInputLabel.Location = New System.Drawing.Point(125, 450)
        Me.HSQInputLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HSQInputLabel.Name = "HSQInputLabel"
        Me.HSQInputLabel.Size = New System.Drawing.Size(137, 17)
        Me.HSQInputLabel.TabIndex = 10
        Me.HSQInputLabel.Text = "H Bö Bu tö tu tl [mm]"
        Me.HSQInputLabel.Visible = False
        '
        'HSQ_PictureBox
        '
        Me.HSQ_PictureBox.Image = CType(resources.GetObject("HSQ_PictureBox.Image"), System.Drawing.Image)
        Me.HSQ_PictureBox.InitialImage = CType(resources.GetObject("HSQ_PictureBox.InitialImage"), System.Drawing.Image)
        Me.HSQ_PictureBox.Location = New System.Drawing.Point(129, 174)
        Me.HSQ_PictureBox.Margin = New System.Windows.Forms.Padding(4)
        Me.HSQ_PictureBox.Name = "HSQ_PictureBox"
        Me.HSQ_PictureBox.Size = New System.Drawing.Size(348, 254)
        Me.HSQ_PictureBox.TabIndex = 11
        Me.HSQ_PictureBox.TabStop = False
        Me.HSQ_PictureBox.Visible = False
        '
        'R_PictureBox
        '
        Me.R_PictureBox.ErrorImage = Nothing
        Me.R_PictureBox.Image = CType(resources.GetObject("R_PictureBox.Image"), System.Drawing.Image)
        Me.R_PictureBox.Location = New System.Drawing.Point(129, 164)
        Me.R_PictureBox.Name = "R_PictureBox"
        Me.R_PictureBox.Size = New System.Drawing.Size(301, 272)
        Me.R_PictureBox.TabIndex = 12
        Me.R_PictureBox.TabStop = False
        Me.R_PictureBox.Visible = False
        '
        'SteelSection_dlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(724, 519)
        Me.Controls.Add(Me.R_PictureBox)
        Me.Controls.Add(Me.HSQ_PictureBox)
        Me.Controls.Add(Me.HSQInputLabel)
        Me.Controls.Add(Me.HSQInputTextBox)
        Me.Controls.Add(Me.Load_Y)
        Me.Controls.Add(Me.LTB_Bracing_RadioButton)
        Me.Controls.Add(Me.Restraint_Spacing_RadioButton)
        Me.Controls.Add(Me.Dim_Label)
        Me.Controls.Add(Me.Dim_ComboBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Profiltyp_ComboBox)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SteelSection_dlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stålprofil"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.HSQ_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.R_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Profiltyp_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Dim_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Dim_Label As System.Windows.Forms.Label
    Friend WithEvents Restraint_Spacing_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Load_Y As System.Windows.Forms.CheckBox
    Friend WithEvents HSQInputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HSQInputLabel As System.Windows.Forms.Label
    Friend WithEvents HSQ_PictureBox As System.Windows.Forms.PictureBox
    Private WithEvents LTB_Bracing_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents R_PictureBox As System.Windows.Forms.PictureBox

End Class
