<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenericInput_dlg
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
        Me.Input_Textbox = New System.Windows.Forms.TextBox()
        Me.BoundedLoad_radio = New System.Windows.Forms.RadioButton()
        Me.FreeLoadRadio = New System.Windows.Forms.RadioButton()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(231, 84)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 36)
        Me.TableLayoutPanel1.TabIndex = 3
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
        'Input_Textbox
        '
        Me.Input_Textbox.Location = New System.Drawing.Point(16, 15)
        Me.Input_Textbox.Margin = New System.Windows.Forms.Padding(4)
        Me.Input_Textbox.Name = "Input_Textbox"
        Me.Input_Textbox.Size = New System.Drawing.Size(410, 22)
        Me.Input_Textbox.TabIndex = 0
        '
        'BoundedLoad_radio
        '
        Me.BoundedLoad_radio.AutoSize = True
        Me.BoundedLoad_radio.Checked = True
        Me.BoundedLoad_radio.Location = New System.Drawing.Point(16, 50)
        Me.BoundedLoad_radio.Margin = New System.Windows.Forms.Padding(4)
        Me.BoundedLoad_radio.Name = "BoundedLoad_radio"
        Me.BoundedLoad_radio.Size = New System.Drawing.Size(90, 21)
        Me.BoundedLoad_radio.TabIndex = 1
        Me.BoundedLoad_radio.TabStop = True
        Me.BoundedLoad_radio.Text = "Bunden last"
        Me.BoundedLoad_radio.Visible = False
        '
        'FreeLoadRadio
        '
        Me.FreeLoadRadio.AutoSize = True
        Me.FreeLoadRadio.Location = New System.Drawing.Point(140, 50)
        Me.FreeLoadRadio.Margin = New System.Windows.Forms.Padding(4)
        Me.FreeLoadRadio.Name = "FreeLoadRadio"
        Me.FreeLoadRadio.Size = New System.Drawing.Size(72, 21)
        Me.FreeLoadRadio.TabIndex = 2
        Me.FreeLoadRadio.Text = "Fri last"
        Me.FreeLoadRadio.Visible = False
        '
        'GenericInput_dlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(442, 133)
        Me.Controls.Add(Me.FreeLoadRadio)
        Me.Controls.Add(Me.BoundedLoad_radio)
        Me.Controls.Add(Me.Input_Textbox)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GenericInput_dlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GenericInput_dlg"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Input_Textbox As System.Windows.Forms.TextBox
    Friend WithEvents BoundedLoad_radio As System.Windows.Forms.RadioButton
    Friend WithEvents FreeLoadRadio As System.Windows.Forms.RadioButton

End Class
