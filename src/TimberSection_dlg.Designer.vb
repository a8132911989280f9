<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimberSection_dlg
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Rectangular_RadioButton = New System.Windows.Forms.RadioButton
        Me.Circular_RadioButton = New System.Windows.Forms.RadioButton
        Me.b_TextBox = New System.Windows.Forms.TextBox
        Me.h_TextBox = New System.Windows.Forms.TextBox
        Me.d_TextBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(195, 206)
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
        'Rectangular_RadioButton
        '
        Me.Rectangular_RadioButton.AutoSize = True
        Me.Rectangular_RadioButton.Checked = True
        Me.Rectangular_RadioButton.Location = New System.Drawing.Point(27, 27)
        Me.Rectangular_RadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.Rectangular_RadioButton.Name = "Rectangular_RadioButton"
        Me.Rectangular_RadioButton.Size = New System.Drawing.Size(112, 21)
        Me.Rectangular_RadioButton.TabStop = True
        Me.Rectangular_RadioButton.TabIndex = 1
        Me.Rectangular_RadioButton.Text = "Rektangulär"
        Me.Rectangular_RadioButton.UseVisualStyleBackColor = True
        '
        'Circular_RadioButton
        '
        Me.Circular_RadioButton.AutoSize = True
        Me.Circular_RadioButton.Location = New System.Drawing.Point(197, 27)
        Me.Circular_RadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.Circular_RadioButton.Name = "Circular_RadioButton"
        Me.Circular_RadioButton.Size = New System.Drawing.Size(88, 21)
        Me.Circular_RadioButton.TabIndex = 2
        Me.Circular_RadioButton.Text = "Cirkulär"
        Me.Circular_RadioButton.UseVisualStyleBackColor = True
        '
        'b_TextBox
        '
        Me.b_TextBox.Location = New System.Drawing.Point(127, 67)
        Me.b_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.b_TextBox.Name = "b_TextBox"
        Me.b_TextBox.Size = New System.Drawing.Size(100, 22)
        Me.b_TextBox.TabIndex = 3
        '
        'h_TextBox
        '
        Me.h_TextBox.Location = New System.Drawing.Point(127, 107)
        Me.h_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.h_TextBox.Name = "h_TextBox"
        Me.h_TextBox.Size = New System.Drawing.Size(100, 22)
        Me.h_TextBox.TabIndex = 4
        '
        'd_TextBox
        '
        Me.d_TextBox.Location = New System.Drawing.Point(127, 147)
        Me.d_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.d_TextBox.Name = "d_TextBox"
        Me.d_TextBox.Size = New System.Drawing.Size(100, 22)
        Me.d_TextBox.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 71)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 17)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "b [mm]"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 111)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 17)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "h [mm]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(27, 151)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 17)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "d [mm]"
        '
        'TimberSection_dlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(404, 256)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.d_TextBox)
        Me.Controls.Add(Me.h_TextBox)
        Me.Controls.Add(Me.b_TextBox)
        Me.Controls.Add(Me.Circular_RadioButton)
        Me.Controls.Add(Me.Rectangular_RadioButton)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TimberSection_dlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Träsektion"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Rectangular_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Circular_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents b_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents h_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents d_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
