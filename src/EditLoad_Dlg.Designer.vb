<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditLoad_Dlg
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.EndLoad_Label = New System.Windows.Forms.Label()
        Me.EndPosition_Label = New System.Windows.Forms.Label()
        Me.LoadType_Combo = New System.Windows.Forms.ComboBox()
        Me.StartPosition_TextBox = New System.Windows.Forms.TextBox()
        Me.StartLoad_TextBox = New System.Windows.Forms.TextBox()
        Me.EndLoad_TextBox = New System.Windows.Forms.TextBox()
        Me.EndPosition_TextBox = New System.Windows.Forms.TextBox()
        Me.PositionSuffix_Label = New System.Windows.Forms.Label()
        Me.FreeLoad_CheckBox = New System.Windows.Forms.CheckBox()
        Me.LoadSuffix_Label = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(459, 188)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(81, 43)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Lasttyp"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(85, 101)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Startläge"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(85, 139)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 17)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Startlast"
        '
        'EndLoad_Label
        '
        Me.EndLoad_Label.AutoSize = True
        Me.EndLoad_Label.Location = New System.Drawing.Point(339, 139)
        Me.EndLoad_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EndLoad_Label.Name = "EndLoad_Label"
        Me.EndLoad_Label.Size = New System.Drawing.Size(54, 17)
        Me.EndLoad_Label.TabIndex = 5
        Me.EndLoad_Label.Text = "Slutlast"
        '
        'EndPosition_Label
        '
        Me.EndPosition_Label.AutoSize = True
        Me.EndPosition_Label.Location = New System.Drawing.Point(339, 95)
        Me.EndPosition_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EndPosition_Label.Name = "EndPosition_Label"
        Me.EndPosition_Label.Size = New System.Drawing.Size(59, 17)
        Me.EndPosition_Label.TabIndex = 4
        Me.EndPosition_Label.Text = "Slutläge"
        '
        'LoadType_Combo
        '
        Me.LoadType_Combo.FormattingEnabled = True
        Me.LoadType_Combo.Items.AddRange(New Object() {"Utbredd last", "Punktlast", "Moment"})
        Me.LoadType_Combo.Location = New System.Drawing.Point(144, 39)
        Me.LoadType_Combo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LoadType_Combo.Name = "LoadType_Combo"
        Me.LoadType_Combo.Size = New System.Drawing.Size(160, 24)
        Me.LoadType_Combo.TabIndex = 6
        '
        'StartPosition_TextBox
        '
        Me.StartPosition_TextBox.Location = New System.Drawing.Point(159, 95)
        Me.StartPosition_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.StartPosition_TextBox.Name = "StartPosition_TextBox"
        Me.StartPosition_TextBox.Size = New System.Drawing.Size(132, 22)
        Me.StartPosition_TextBox.TabIndex = 7
        '
        'StartLoad_TextBox
        '
        Me.StartLoad_TextBox.Location = New System.Drawing.Point(159, 135)
        Me.StartLoad_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.StartLoad_TextBox.Name = "StartLoad_TextBox"
        Me.StartLoad_TextBox.Size = New System.Drawing.Size(132, 22)
        Me.StartLoad_TextBox.TabIndex = 8
        '
        'EndLoad_TextBox
        '
        Me.EndLoad_TextBox.Location = New System.Drawing.Point(405, 135)
        Me.EndLoad_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.EndLoad_TextBox.Name = "EndLoad_TextBox"
        Me.EndLoad_TextBox.Size = New System.Drawing.Size(132, 22)
        Me.EndLoad_TextBox.TabIndex = 9
        '
        'EndPosition_TextBox
        '
        Me.EndPosition_TextBox.Location = New System.Drawing.Point(405, 97)
        Me.EndPosition_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.EndPosition_TextBox.Name = "EndPosition_TextBox"
        Me.EndPosition_TextBox.Size = New System.Drawing.Size(132, 22)
        Me.EndPosition_TextBox.TabIndex = 10
        '
        'PositionSuffix_Label
        '
        Me.PositionSuffix_Label.AutoSize = True
        Me.PositionSuffix_Label.Location = New System.Drawing.Point(547, 101)
        Me.PositionSuffix_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PositionSuffix_Label.Name = "PositionSuffix_Label"
        Me.PositionSuffix_Label.Size = New System.Drawing.Size(107, 17)
        Me.PositionSuffix_Label.TabIndex = 11
        Me.PositionSuffix_Label.Text = "[m] från vänster"
        '
        'FreeLoad_CheckBox
        '
        Me.FreeLoad_CheckBox.AutoSize = True
        Me.FreeLoad_CheckBox.Location = New System.Drawing.Point(405, 44)
        Me.FreeLoad_CheckBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FreeLoad_CheckBox.Name = "FreeLoad_CheckBox"
        Me.FreeLoad_CheckBox.Size = New System.Drawing.Size(72, 21)
        Me.FreeLoad_CheckBox.TabIndex = 12
        Me.FreeLoad_CheckBox.Text = "Fri last"
        Me.FreeLoad_CheckBox.UseVisualStyleBackColor = True
        '
        'LoadSuffix_Label
        '
        Me.LoadSuffix_Label.AutoSize = True
        Me.LoadSuffix_Label.Location = New System.Drawing.Point(547, 139)
        Me.LoadSuffix_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LoadSuffix_Label.Name = "LoadSuffix_Label"
        Me.LoadSuffix_Label.Size = New System.Drawing.Size(60, 17)
        Me.LoadSuffix_Label.TabIndex = 13
        Me.LoadSuffix_Label.Text = "[kN / m] "
        '
        'EditLoad_Dlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(681, 239)
        Me.Controls.Add(Me.LoadSuffix_Label)
        Me.Controls.Add(Me.FreeLoad_CheckBox)
        Me.Controls.Add(Me.PositionSuffix_Label)
        Me.Controls.Add(Me.EndPosition_TextBox)
        Me.Controls.Add(Me.EndLoad_TextBox)
        Me.Controls.Add(Me.StartLoad_TextBox)
        Me.Controls.Add(Me.StartPosition_TextBox)
        Me.Controls.Add(Me.LoadType_Combo)
        Me.Controls.Add(Me.EndLoad_Label)
        Me.Controls.Add(Me.EndPosition_Label)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditLoad_Dlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "EditLoad_Dlg"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents EndLoad_Label As System.Windows.Forms.Label
    Friend WithEvents EndPosition_Label As System.Windows.Forms.Label
    Friend WithEvents LoadType_Combo As System.Windows.Forms.ComboBox
    Friend WithEvents StartPosition_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents StartLoad_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents EndLoad_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents EndPosition_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents PositionSuffix_Label As System.Windows.Forms.Label
    Friend WithEvents FreeLoad_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LoadSuffix_Label As System.Windows.Forms.Label

End Class
