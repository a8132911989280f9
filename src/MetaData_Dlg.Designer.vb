<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MetaData_Dlg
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
        Me.ProjectName_Label = New System.Windows.Forms.Label()
        Me.ProjectName_TextBox = New System.Windows.Forms.TextBox()
        Me.Description_Label = New System.Windows.Forms.Label()
        Me.Description_TextBox = New System.Windows.Forms.TextBox()
        Me.Littera_Label = New System.Windows.Forms.Label()
        Me.Littera_TextBox = New System.Windows.Forms.TextBox()
        Me.performedBy_Label = New System.Windows.Forms.Label()
        Me.performedBy_TextBox = New System.Windows.Forms.TextBox()
        Me.checkedBy_Label = New System.Windows.Forms.Label()
        Me.checkedBy_TextBox = New System.Windows.Forms.TextBox()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(271, 215)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 36)
        Me.TableLayoutPanel1.TabIndex = 5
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
        'ProjectName_Label
        '
        Me.ProjectName_Label.AutoSize = True
        Me.ProjectName_Label.Location = New System.Drawing.Point(16, 23)
        Me.ProjectName_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ProjectName_Label.Name = "ProjectName_Label"
        Me.ProjectName_Label.Size = New System.Drawing.Size(110, 17)
        Me.ProjectName_Label.TabIndex = 6
        Me.ProjectName_Label.Text = "Projekt"
        '
        'ProjectName_TextBox
        '
        Me.ProjectName_TextBox.Location = New System.Drawing.Point(140, 20)
        Me.ProjectName_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ProjectName_TextBox.Name = "ProjectName_TextBox"
        Me.ProjectName_TextBox.Size = New System.Drawing.Size(326, 22)
        Me.ProjectName_TextBox.TabIndex = 0
        '
        'Description_Label
        '
        Me.Description_Label.AutoSize = True
        Me.Description_Label.Location = New System.Drawing.Point(16, 61)
        Me.Description_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Description_Label.Name = "Description_Label"
        Me.Description_Label.Size = New System.Drawing.Size(110, 17)
        Me.Description_Label.TabIndex = 7
        Me.Description_Label.Text = "Ärende"
        '
        'Description_TextBox
        '
        Me.Description_TextBox.Location = New System.Drawing.Point(140, 58)
        Me.Description_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.Description_TextBox.Name = "Description_TextBox"
        Me.Description_TextBox.Size = New System.Drawing.Size(326, 22)
        Me.Description_TextBox.TabIndex = 1
        '
        'Littera_Label
        '
        Me.Littera_Label.AutoSize = True
        Me.Littera_Label.Location = New System.Drawing.Point(16, 99)
        Me.Littera_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Littera_Label.Name = "Littera_Label"
        Me.Littera_Label.Size = New System.Drawing.Size(110, 17)
        Me.Littera_Label.TabIndex = 8
        Me.Littera_Label.Text = "Littera"
        '
        'Littera_TextBox
        '
        Me.Littera_TextBox.Location = New System.Drawing.Point(140, 96)
        Me.Littera_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.Littera_TextBox.Name = "Littera_TextBox"
        Me.Littera_TextBox.Size = New System.Drawing.Size(326, 22)
        Me.Littera_TextBox.TabIndex = 2
        '
        'performedBy_Label
        '
        Me.performedBy_Label.AutoSize = True
        Me.performedBy_Label.Location = New System.Drawing.Point(16, 137)
        Me.performedBy_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.performedBy_Label.Name = "performedBy_Label"
        Me.performedBy_Label.Size = New System.Drawing.Size(110, 17)
        Me.performedBy_Label.TabIndex = 9
        Me.performedBy_Label.Text = "Utfärdad av"
        '
        'performedBy_TextBox
        '
        Me.performedBy_TextBox.Location = New System.Drawing.Point(140, 134)
        Me.performedBy_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.performedBy_TextBox.Name = "performedBy_TextBox"
        Me.performedBy_TextBox.Size = New System.Drawing.Size(326, 22)
        Me.performedBy_TextBox.TabIndex = 3
        '
        'checkedBy_Label
        '
        Me.checkedBy_Label.AutoSize = True
        Me.checkedBy_Label.Location = New System.Drawing.Point(16, 175)
        Me.checkedBy_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.checkedBy_Label.Name = "checkedBy_Label"
        Me.checkedBy_Label.Size = New System.Drawing.Size(110, 17)
        Me.checkedBy_Label.TabIndex = 10
        Me.checkedBy_Label.Text = "Kontrollerad av"
        '
        'checkedBy_TextBox
        '
        Me.checkedBy_TextBox.Location = New System.Drawing.Point(140, 172)
        Me.checkedBy_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.checkedBy_TextBox.Name = "checkedBy_TextBox"
        Me.checkedBy_TextBox.Size = New System.Drawing.Size(326, 22)
        Me.checkedBy_TextBox.TabIndex = 4
        '
        'MetaData_Dlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(482, 264)
        Me.Controls.Add(Me.checkedBy_TextBox)
        Me.Controls.Add(Me.checkedBy_Label)
        Me.Controls.Add(Me.performedBy_TextBox)
        Me.Controls.Add(Me.performedBy_Label)
        Me.Controls.Add(Me.Littera_TextBox)
        Me.Controls.Add(Me.Littera_Label)
        Me.Controls.Add(Me.Description_TextBox)
        Me.Controls.Add(Me.Description_Label)
        Me.Controls.Add(Me.ProjectName_TextBox)
        Me.Controls.Add(Me.ProjectName_Label)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MetaData_Dlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Projektinfo"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ProjectName_Label As System.Windows.Forms.Label
    Friend WithEvents ProjectName_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Description_Label As System.Windows.Forms.Label
    Friend WithEvents Description_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Littera_Label As System.Windows.Forms.Label
    Friend WithEvents Littera_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents performedBy_Label As System.Windows.Forms.Label
    Friend WithEvents performedBy_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents checkedBy_Label As System.Windows.Forms.Label
    Friend WithEvents checkedBy_TextBox As System.Windows.Forms.TextBox

End Class
