<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConcreteMaterial_dlg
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
        Me.ConcreteGrade_ComboBox = New System.Windows.Forms.ComboBox
        Me.ExposureClass_ComboBox = New System.Windows.Forms.ComboBox
        Me.vct_ComboBox = New System.Windows.Forms.ComboBox
        Me.LifeTime_ComboBox = New System.Windows.Forms.ComboBox
        Me.Cover_TextBox = New System.Windows.Forms.TextBox
        Me.teta_TextBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TopGrade_ComboBox = New System.Windows.Forms.ComboBox
        Me.BottomGrade_ComboBox = New System.Windows.Forms.ComboBox
        Me.StirrupGrade_ComboBox = New System.Windows.Forms.ComboBox
        Me.TopDiameter_ComboBox = New System.Windows.Forms.ComboBox
        Me.BottomDiameter_ComboBox = New System.Windows.Forms.ComboBox
        Me.StirrupDiameter_ComboBox = New System.Windows.Forms.ComboBox
        Me.alfa_TextBox = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.UserDefMinReinf_Top_CheckBox = New System.Windows.Forms.CheckBox
        Me.UserDefMinReinf_Bottom_CheckBox = New System.Windows.Forms.CheckBox
        Me.MinArmering_txt = New System.Windows.Forms.Label
        Me.noOfMinReinfBars_Top_ComboBox = New System.Windows.Forms.ComboBox
        Me.noOfMinReinfBars_Bottom_ComboBox = New System.Windows.Forms.ComboBox
        Me.Spacing_top_txtbox = New System.Windows.Forms.TextBox
        Me.Spacing_bottom_txtbox = New System.Windows.Forms.TextBox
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(415, 446)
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
        'ConcreteGrade_ComboBox
        '
        Me.ConcreteGrade_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ConcreteGrade_ComboBox.FormattingEnabled = True
        Me.ConcreteGrade_ComboBox.Location = New System.Drawing.Point(207, 17)
        Me.ConcreteGrade_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ConcreteGrade_ComboBox.Name = "ConcreteGrade_ComboBox"
        Me.ConcreteGrade_ComboBox.Size = New System.Drawing.Size(120, 24)
        Me.ConcreteGrade_ComboBox.TabIndex = 1
        '
        'ExposureClass_ComboBox
        '
        Me.ExposureClass_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExposureClass_ComboBox.FormattingEnabled = True
        Me.ExposureClass_ComboBox.Location = New System.Drawing.Point(207, 52)
        Me.ExposureClass_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ExposureClass_ComboBox.Name = "ExposureClass_ComboBox"
        Me.ExposureClass_ComboBox.Size = New System.Drawing.Size(120, 24)
        Me.ExposureClass_ComboBox.TabIndex = 2
        '
        'vct_ComboBox
        '
        Me.vct_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.vct_ComboBox.FormattingEnabled = True
        Me.vct_ComboBox.Location = New System.Drawing.Point(207, 87)
        Me.vct_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.vct_ComboBox.Name = "vct_ComboBox"
        Me.vct_ComboBox.Size = New System.Drawing.Size(120, 24)
        Me.vct_ComboBox.TabIndex = 3
        '
        'LifeTime_ComboBox
        '
        Me.LifeTime_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LifeTime_ComboBox.FormattingEnabled = True
        Me.LifeTime_ComboBox.Items.AddRange(New Object() {"20", "50", "100"})
        Me.LifeTime_ComboBox.Location = New System.Drawing.Point(207, 122)
        Me.LifeTime_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.LifeTime_ComboBox.Name = "LifeTime_ComboBox"
        Me.LifeTime_ComboBox.Size = New System.Drawing.Size(120, 24)
        Me.LifeTime_ComboBox.TabIndex = 4
        '
        'Cover_TextBox
        '
        Me.Cover_TextBox.Location = New System.Drawing.Point(207, 157)
        Me.Cover_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.Cover_TextBox.Name = "Cover_TextBox"
        Me.Cover_TextBox.Size = New System.Drawing.Size(120, 22)
        Me.Cover_TextBox.TabIndex = 5
        '
        'teta_TextBox
        '
        Me.teta_TextBox.Location = New System.Drawing.Point(207, 192)
        Me.teta_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.teta_TextBox.Name = "teta_TextBox"
        Me.teta_TextBox.Size = New System.Drawing.Size(120, 22)
        Me.teta_TextBox.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 21)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 17)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Betongkvalitet"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 56)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 17)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Exponeringsklass"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 91)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "vct"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 126)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 17)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Livslängd [år]"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 161)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 17)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Täckskikt [mm]"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 196)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(148, 17)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Sprickvinkel θ [°]"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(207, 237)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 17)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Överkant"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(337, 237)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 17)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Underkant"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(467, 237)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 17)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Byglar"
        '
        'TopGrade_ComboBox
        '
        Me.TopGrade_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TopGrade_ComboBox.FormattingEnabled = True
        Me.TopGrade_ComboBox.Location = New System.Drawing.Point(207, 262)
        Me.TopGrade_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TopGrade_ComboBox.Name = "TopGrade_ComboBox"
        Me.TopGrade_ComboBox.Size = New System.Drawing.Size(120, 24)
        Me.TopGrade_ComboBox.TabIndex = 16
        '
        'BottomGrade_ComboBox
        '
        Me.BottomGrade_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BottomGrade_ComboBox.FormattingEnabled = True
        Me.BottomGrade_ComboBox.Location = New System.Drawing.Point(337, 262)
        Me.BottomGrade_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.BottomGrade_ComboBox.Name = "BottomGrade_ComboBox"
        Me.BottomGrade_ComboBox.Size = New System.Drawing.Size(120, 24)
        Me.BottomGrade_ComboBox.TabIndex = 17
        '
        'StirrupGrade_ComboBox
        '
        Me.StirrupGrade_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StirrupGrade_ComboBox.FormattingEnabled = True
        Me.StirrupGrade_ComboBox.Location = New System.Drawing.Point(467, 262)
        Me.StirrupGrade_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.StirrupGrade_ComboBox.Name = "StirrupGrade_ComboBox"
        Me.StirrupGrade_ComboBox.Size = New System.Drawing.Size(120, 24)
        Me.StirrupGrade_ComboBox.TabIndex = 18
        '
        'TopDiameter_ComboBox
        '
        Me.TopDiameter_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TopDiameter_ComboBox.FormattingEnabled = True
        Me.TopDiameter_ComboBox.Location = New System.Drawing.Point(207, 297)
        Me.TopDiameter_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TopDiameter_ComboBox.Name = "TopDiameter_ComboBox"
        Me.TopDiameter_ComboBox.Size = New System.Drawing.Size(120, 24)
        Me.TopDiameter_ComboBox.TabIndex = 19
        '
        'BottomDiameter_ComboBox
        '
        Me.BottomDiameter_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BottomDiameter_ComboBox.FormattingEnabled = True
        Me.BottomDiameter_ComboBox.Location = New System.Drawing.Point(337, 297)
        Me.BottomDiameter_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.BottomDiameter_ComboBox.Name = "BottomDiameter_ComboBox"
        Me.BottomDiameter_ComboBox.Size = New System.Drawing.Size(120, 24)
        Me.BottomDiameter_ComboBox.TabIndex = 20
        '
        'StirrupDiameter_ComboBox
        '
        Me.StirrupDiameter_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StirrupDiameter_ComboBox.FormattingEnabled = True
        Me.StirrupDiameter_ComboBox.Location = New System.Drawing.Point(467, 297)
        Me.StirrupDiameter_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.StirrupDiameter_ComboBox.Name = "StirrupDiameter_ComboBox"
        Me.StirrupDiameter_ComboBox.Size = New System.Drawing.Size(120, 24)
        Me.StirrupDiameter_ComboBox.TabIndex = 21
        '
        'alfa_TextBox
        '
        Me.alfa_TextBox.Location = New System.Drawing.Point(467, 332)
        Me.alfa_TextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.alfa_TextBox.Name = "alfa_TextBox"
        Me.alfa_TextBox.Size = New System.Drawing.Size(120, 22)
        Me.alfa_TextBox.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(17, 266)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 17)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Armering"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(17, 301)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 17)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Diameter [mm]"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(17, 336)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(140, 17)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "Bygelvinkel α [°]"
        '
        'UserDefMinReinf_Top_CheckBox
        '
        Me.UserDefMinReinf_Top_CheckBox.AutoSize = True
        Me.UserDefMinReinf_Top_CheckBox.Location = New System.Drawing.Point(207, 372)
        Me.UserDefMinReinf_Top_CheckBox.Margin = New System.Windows.Forms.Padding(4)
        Me.UserDefMinReinf_Top_CheckBox.Name = "UserDefMinReinf_Top_CheckBox"
        Me.UserDefMinReinf_Top_CheckBox.Size = New System.Drawing.Size(88, 21)
        Me.UserDefMinReinf_Top_CheckBox.TabIndex = 26
        Me.UserDefMinReinf_Top_CheckBox.Text = "Min.arm."
        Me.UserDefMinReinf_Top_CheckBox.UseVisualStyleBackColor = True
        '
        'UserDefMinReinf_Bottom_CheckBox
        '
        Me.UserDefMinReinf_Bottom_CheckBox.AutoSize = True
        Me.UserDefMinReinf_Bottom_CheckBox.Location = New System.Drawing.Point(337, 372)
        Me.UserDefMinReinf_Bottom_CheckBox.Margin = New System.Windows.Forms.Padding(4)
        Me.UserDefMinReinf_Bottom_CheckBox.Name = "UserDefMinReinf_Bottom_CheckBox"
        Me.UserDefMinReinf_Bottom_CheckBox.Size = New System.Drawing.Size(88, 21)
        Me.UserDefMinReinf_Bottom_CheckBox.TabIndex = 27
        Me.UserDefMinReinf_Bottom_CheckBox.Text = "Min.arm."
        Me.UserDefMinReinf_Bottom_CheckBox.UseVisualStyleBackColor = True
        '
        'MinArmering_txt
        '
        Me.MinArmering_txt.AutoSize = True
        Me.MinArmering_txt.Location = New System.Drawing.Point(17, 406)
        Me.MinArmering_txt.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.MinArmering_txt.Name = "MinArmering_txt"
        Me.MinArmering_txt.Size = New System.Drawing.Size(108, 17)
        Me.MinArmering_txt.TabIndex = 28
        Me.MinArmering_txt.Text = "Antal stänger"
        '
        'noOfMinReinfBars_Top_ComboBox
        '
        Me.noOfMinReinfBars_Top_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.noOfMinReinfBars_Top_ComboBox.FormattingEnabled = True
        Me.noOfMinReinfBars_Top_ComboBox.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.noOfMinReinfBars_Top_ComboBox.Location = New System.Drawing.Point(207, 402)
        Me.noOfMinReinfBars_Top_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.noOfMinReinfBars_Top_ComboBox.Name = "noOfMinReinfBars_Top_ComboBox"
        Me.noOfMinReinfBars_Top_ComboBox.Size = New System.Drawing.Size(120, 24)
        Me.noOfMinReinfBars_Top_ComboBox.TabIndex = 29
        '
        'noOfMinReinfBars_Bottom_ComboBox
        '
        Me.noOfMinReinfBars_Bottom_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.noOfMinReinfBars_Bottom_ComboBox.FormattingEnabled = True
        Me.noOfMinReinfBars_Bottom_ComboBox.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.noOfMinReinfBars_Bottom_ComboBox.Location = New System.Drawing.Point(337, 402)
        Me.noOfMinReinfBars_Bottom_ComboBox.Margin = New System.Windows.Forms.Padding(4)
        Me.noOfMinReinfBars_Bottom_ComboBox.Name = "noOfMinReinfBars_Bottom_ComboBox"
        Me.noOfMinReinfBars_Bottom_ComboBox.Size = New System.Drawing.Size(120, 24)
        Me.noOfMinReinfBars_Bottom_ComboBox.TabIndex = 30
        '
        'Spacing_top_txtbox
        '
        Me.Spacing_top_txtbox.Location = New System.Drawing.Point(207, 402)
        Me.Spacing_top_txtbox.Margin = New System.Windows.Forms.Padding(4)
        Me.Spacing_top_txtbox.Name = "Spacing_top_txtbox"
        Me.Spacing_top_txtbox.Size = New System.Drawing.Size(120, 22)
        Me.Spacing_top_txtbox.TabIndex = 31
        Me.Spacing_top_txtbox.Visible = False
        '
        'Spacing_bottom_txtbox
        '
        Me.Spacing_bottom_txtbox.Location = New System.Drawing.Point(337, 402)
        Me.Spacing_bottom_txtbox.Margin = New System.Windows.Forms.Padding(4)
        Me.Spacing_bottom_txtbox.Name = "Spacing_bottom_txtbox"
        Me.Spacing_bottom_txtbox.Size = New System.Drawing.Size(120, 22)
        Me.Spacing_bottom_txtbox.TabIndex = 32
        Me.Spacing_bottom_txtbox.Visible = False
        '
        'ConcreteMaterial_dlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(624, 496)
        Me.Controls.Add(Me.Spacing_bottom_txtbox)
        Me.Controls.Add(Me.Spacing_top_txtbox)
        Me.Controls.Add(Me.noOfMinReinfBars_Bottom_ComboBox)
        Me.Controls.Add(Me.noOfMinReinfBars_Top_ComboBox)
        Me.Controls.Add(Me.MinArmering_txt)
        Me.Controls.Add(Me.UserDefMinReinf_Bottom_CheckBox)
        Me.Controls.Add(Me.UserDefMinReinf_Top_CheckBox)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.alfa_TextBox)
        Me.Controls.Add(Me.StirrupDiameter_ComboBox)
        Me.Controls.Add(Me.BottomDiameter_ComboBox)
        Me.Controls.Add(Me.TopDiameter_ComboBox)
        Me.Controls.Add(Me.StirrupGrade_ComboBox)
        Me.Controls.Add(Me.BottomGrade_ComboBox)
        Me.Controls.Add(Me.TopGrade_ComboBox)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.teta_TextBox)
        Me.Controls.Add(Me.Cover_TextBox)
        Me.Controls.Add(Me.LifeTime_ComboBox)
        Me.Controls.Add(Me.vct_ComboBox)
        Me.Controls.Add(Me.ExposureClass_ComboBox)
        Me.Controls.Add(Me.ConcreteGrade_ComboBox)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConcreteMaterial_dlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Betong"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ConcreteGrade_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ExposureClass_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents vct_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LifeTime_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Cover_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents teta_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TopGrade_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents BottomGrade_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents StirrupGrade_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TopDiameter_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents BottomDiameter_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents StirrupDiameter_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents alfa_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UserDefMinReinf_Top_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UserDefMinReinf_Bottom_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MinArmering_txt As System.Windows.Forms.Label
    Friend WithEvents noOfMinReinfBars_Top_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents noOfMinReinfBars_Bottom_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Spacing_top_txtbox As System.Windows.Forms.TextBox
    Friend WithEvents Spacing_bottom_txtbox As System.Windows.Forms.TextBox

End Class
