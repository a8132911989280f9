<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Curtailment_dlg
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.d_TextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CrackIncl_TextBox = New System.Windows.Forms.TextBox()
        Me.Calculate_Button = New System.Windows.Forms.Button()
        Me.Position_TrackBar = New System.Windows.Forms.TrackBar()
        Me.Position_Label = New System.Windows.Forms.Label()
        Me.Bottom_Label = New System.Windows.Forms.Label()
        Me.Top_Label = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.Position_TrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(311, 215)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 36)
        Me.TableLayoutPanel1.TabIndex = 4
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 20)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 17)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "d [mm]"
        '
        'd_TextBox
        '
        Me.d_TextBox.Location = New System.Drawing.Point(70, 17)
        Me.d_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.d_TextBox.Name = "d_TextBox"
        Me.d_TextBox.Size = New System.Drawing.Size(80, 22)
        Me.d_TextBox.TabIndex = 0
        Me.d_TextBox.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(170, 20)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 17)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Sprickvinkel [grader]"
        '
        'CrackIncl_TextBox
        '
        Me.CrackIncl_TextBox.Location = New System.Drawing.Point(320, 17)
        Me.CrackIncl_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.CrackIncl_TextBox.Name = "CrackIncl_TextBox"
        Me.CrackIncl_TextBox.Size = New System.Drawing.Size(80, 22)
        Me.CrackIncl_TextBox.TabIndex = 1
        Me.CrackIncl_TextBox.Text = "45"
        '
        'Calculate_Button
        '
        Me.Calculate_Button.Location = New System.Drawing.Point(415, 14)
        Me.Calculate_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Calculate_Button.Name = "Calculate_Button"
        Me.Calculate_Button.Size = New System.Drawing.Size(89, 28)
        Me.Calculate_Button.TabIndex = 2
        Me.Calculate_Button.Text = "Beräkna"
        Me.Calculate_Button.UseVisualStyleBackColor = True
        '
        'Position_TrackBar
        '
        Me.Position_TrackBar.Location = New System.Drawing.Point(16, 60)
        Me.Position_TrackBar.Margin = New System.Windows.Forms.Padding(4)
        Me.Position_TrackBar.Name = "Position_TrackBar"
        Me.Position_TrackBar.Size = New System.Drawing.Size(488, 56)
        Me.Position_TrackBar.TabIndex = 3
        Me.Position_TrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'Position_Label
        '
        Me.Position_Label.AutoSize = True
        Me.Position_Label.Location = New System.Drawing.Point(16, 120)
        Me.Position_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Position_Label.Name = "Position_Label"
        Me.Position_Label.Size = New System.Drawing.Size(80, 17)
        Me.Position_Label.TabIndex = 7
        Me.Position_Label.Text = "x ="
        '
        'Bottom_Label
        '
        Me.Bottom_Label.AutoSize = True
        Me.Bottom_Label.Location = New System.Drawing.Point(16, 150)
        Me.Bottom_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Bottom_Label.Name = "Bottom_Label"
        Me.Bottom_Label.Size = New System.Drawing.Size(300, 17)
        Me.Bottom_Label.TabIndex = 8
        Me.Bottom_Label.Text = "UK:"
        '
        'Top_Label
        '
        Me.Top_Label.AutoSize = True
        Me.Top_Label.Location = New System.Drawing.Point(16, 180)
        Me.Top_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Top_Label.Name = "Top_Label"
        Me.Top_Label.Size = New System.Drawing.Size(300, 17)
        Me.Top_Label.TabIndex = 9
        Me.Top_Label.Text = "ÖK:"
        '
        'Curtailment_dlg
        '
        Me.AcceptButton = Me.Calculate_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(522, 264)
        Me.Controls.Add(Me.Top_Label)
        Me.Controls.Add(Me.Bottom_Label)
        Me.Controls.Add(Me.Position_Label)
        Me.Controls.Add(Me.Position_TrackBar)
        Me.Controls.Add(Me.Calculate_Button)
        Me.Controls.Add(Me.CrackIncl_TextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.d_TextBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Curtailment_dlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SB-meter"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.Position_TrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents d_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CrackIncl_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Calculate_Button As System.Windows.Forms.Button
    Friend WithEvents Position_TrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents Position_Label As System.Windows.Forms.Label
    Friend WithEvents Bottom_Label As System.Windows.Forms.Label
    Friend WithEvents Top_Label As System.Windows.Forms.Label

End Class
