<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditBeamLoads_Dlg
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
        Me.components = New System.ComponentModel.Container()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ListboxHeader_Label = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.NewLoadButton = New System.Windows.Forms.Button()
        Me.ShowAllLoadCombCheckBox = New System.Windows.Forms.CheckBox()
        Me.SelfWeightCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Irreversible_RadioButton = New System.Windows.Forms.RadioButton()
        Me.Reversible_RadioButton = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.SK3_RadioButton = New System.Windows.Forms.RadioButton()
        Me.SK2_RadioButton = New System.Windows.Forms.RadioButton()
        Me.SK1_RadioButton = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 17
        Me.ListBox1.Location = New System.Drawing.Point(16, 156)
        Me.ListBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(801, 191)
        Me.ListBox1.TabIndex = 1
        '
        'ListboxHeader_Label
        '
        Me.ListboxHeader_Label.AutoSize = True
        Me.ListboxHeader_Label.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListboxHeader_Label.Location = New System.Drawing.Point(16, 137)
        Me.ListboxHeader_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ListboxHeader_Label.Name = "ListboxHeader_Label"
        Me.ListboxHeader_Label.Size = New System.Drawing.Size(680, 17)
        Me.ListboxHeader_Label.TabIndex = 2
        Me.ListboxHeader_Label.Text = "Lasttyp                 Qdkar       Startläge    Slutläge    Startbredd  " & _
            "  Slutbredd"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 364)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(280, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Dubbelklicka på lasten för att ändra värden"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 388)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(304, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Markera lasten och tryck ""Delete"" för att ta bort"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(720, 553)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Close"
        '
        'NewLoadButton
        '
        Me.NewLoadButton.Location = New System.Drawing.Point(4, 481)
        Me.NewLoadButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.NewLoadButton.Name = "NewLoadButton"
        Me.NewLoadButton.Size = New System.Drawing.Size(100, 28)
        Me.NewLoadButton.TabIndex = 5
        Me.NewLoadButton.Text = "Ny last"
        Me.NewLoadButton.UseVisualStyleBackColor = True
        '
        'ShowAllLoadCombCheckBox
        '
        Me.ShowAllLoadCombCheckBox.AutoSize = True
        Me.ShowAllLoadCombCheckBox.Location = New System.Drawing.Point(537, 471)
        Me.ShowAllLoadCombCheckBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ShowAllLoadCombCheckBox.Name = "ShowAllLoadCombCheckBox"
        Me.ShowAllLoadCombCheckBox.Size = New System.Drawing.Size(287, 21)
        Me.ShowAllLoadCombCheckBox.TabIndex = 6
        Me.ShowAllLoadCombCheckBox.Text = "Visa alla lastkombinationer vid beräkning"
        Me.ShowAllLoadCombCheckBox.UseVisualStyleBackColor = True
        '
        'SelfWeightCheckBox
        '
        Me.SelfWeightCheckBox.AutoSize = True
        Me.SelfWeightCheckBox.Checked = True
        Me.SelfWeightCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SelfWeightCheckBox.Location = New System.Drawing.Point(20, 16)
        Me.SelfWeightCheckBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SelfWeightCheckBox.Name = "SelfWeightCheckBox"
        Me.SelfWeightCheckBox.Size = New System.Drawing.Size(210, 21)
        Me.SelfWeightCheckBox.TabIndex = 7
        Me.SelfWeightCheckBox.Text = "Tag med balkens egentyngd"
        Me.SelfWeightCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Irreversible_RadioButton)
        Me.GroupBox1.Controls.Add(Me.Reversible_RadioButton)
        Me.GroupBox1.Location = New System.Drawing.Point(537, 358)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(243, 106)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Beräkna nedböjning med "
        '
        'Irreversible_RadioButton
        '
        Me.Irreversible_RadioButton.AutoSize = True
        Me.Irreversible_RadioButton.Location = New System.Drawing.Point(9, 60)
        Me.Irreversible_RadioButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Irreversible_RadioButton.Name = "Irreversible_RadioButton"
        Me.Irreversible_RadioButton.Size = New System.Drawing.Size(288, 26)
        Me.Irreversible_RadioButton.TabIndex = 1
        Me.Irreversible_RadioButton.TabStop = True
        Me.Irreversible_RadioButton.Text = "Karakteristisk lastkombination"
        Me.Irreversible_RadioButton.UseVisualStyleBackColor = True
        '
        'Reversible_RadioButton
        '
        Me.Reversible_RadioButton.AutoSize = True
        Me.Reversible_RadioButton.Location = New System.Drawing.Point(9, 27)
        Me.Reversible_RadioButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Reversible_RadioButton.Name = "Reversible_RadioButton"
        Me.Reversible_RadioButton.Size = New System.Drawing.Size(248, 26)
        Me.Reversible_RadioButton.TabIndex = 0
        Me.Reversible_RadioButton.TabStop = True
        Me.Reversible_RadioButton.Text = "Frekvent lastkombination"
        Me.Reversible_RadioButton.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.SK3_RadioButton)
        Me.GroupBox2.Controls.Add(Me.SK2_RadioButton)
        Me.GroupBox2.Controls.Add(Me.SK1_RadioButton)
        Me.GroupBox2.Location = New System.Drawing.Point(673, 16)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(131, 117)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Säkerhetsklass"
        '
        'SK3_RadioButton
        '
        Me.SK3_RadioButton.AutoSize = True
        Me.SK3_RadioButton.Location = New System.Drawing.Point(9, 84)
        Me.SK3_RadioButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SK3_RadioButton.Name = "SK3_RadioButton"
        Me.SK3_RadioButton.Size = New System.Drawing.Size(73, 26)
        Me.SK3_RadioButton.TabIndex = 2
        Me.SK3_RadioButton.TabStop = True
        Me.SK3_RadioButton.Text = "SK3"
        Me.SK3_RadioButton.UseVisualStyleBackColor = True
        '
        'SK2_RadioButton
        '
        Me.SK2_RadioButton.AutoSize = True
        Me.SK2_RadioButton.Location = New System.Drawing.Point(9, 54)
        Me.SK2_RadioButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SK2_RadioButton.Name = "SK2_RadioButton"
        Me.SK2_RadioButton.Size = New System.Drawing.Size(73, 26)
        Me.SK2_RadioButton.TabIndex = 1
        Me.SK2_RadioButton.TabStop = True
        Me.SK2_RadioButton.Text = "SK2"
        Me.SK2_RadioButton.UseVisualStyleBackColor = True
        '
        'SK1_RadioButton
        '
        Me.SK1_RadioButton.AutoSize = True
        Me.SK1_RadioButton.Location = New System.Drawing.Point(9, 25)
        Me.SK1_RadioButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SK1_RadioButton.Name = "SK1_RadioButton"
        Me.SK1_RadioButton.Size = New System.Drawing.Size(73, 26)
        Me.SK1_RadioButton.TabIndex = 0
        Me.SK1_RadioButton.TabStop = True
        Me.SK1_RadioButton.Text = "SK1"
        Me.SK1_RadioButton.UseVisualStyleBackColor = True
        '
        'EditBeamLoads_Dlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(843, 596)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.SelfWeightCheckBox)
        Me.Controls.Add(Me.ShowAllLoadCombCheckBox)
        Me.Controls.Add(Me.NewLoadButton)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ListboxHeader_Label)
        Me.Controls.Add(Me.ListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditBeamLoads_Dlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Loads"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ListboxHeader_Label As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents NewLoadButton As System.Windows.Forms.Button
    Friend WithEvents ShowAllLoadCombCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SelfWeightCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Irreversible_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Reversible_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SK1_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SK3_RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SK2_RadioButton As System.Windows.Forms.RadioButton

End Class
