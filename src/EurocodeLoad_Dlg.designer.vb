<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EurocodeLoad_Dlg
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
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.OK_Button = New System.Windows.Forms.Button
        Me.LoadCategory_Combo = New System.Windows.Forms.ComboBox
        Me.q_kar_TextBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.q_kar_Label = New System.Windows.Forms.Label
        Me.psi2_Label = New System.Windows.Forms.Label
        Me.psi_2_TextBox = New System.Windows.Forms.TextBox
        Me.psi1_Label = New System.Windows.Forms.Label
        Me.psi_1_TextBox = New System.Windows.Forms.TextBox
        Me.psi0_Label = New System.Windows.Forms.Label
        Me.psi_0_TextBox = New System.Windows.Forms.TextBox
        Me.LoadWidth_TextBox = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Qk_tot_Label = New System.Windows.Forms.Label
        Me.Q_tot_TextBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.OwnerName_Label = New System.Windows.Forms.Label
        Me.OwnerName_TextBox = New System.Windows.Forms.TextBox
        Me.OwnerDescription_Label = New System.Windows.Forms.Label
        Me.OwnerDescription_TextBox = New System.Windows.Forms.TextBox
        Me.shapeCoefficient_TextBox = New System.Windows.Forms.TextBox
        Me.ShapeCoefficient_Label = New System.Windows.Forms.Label
        Me.SubCategory_ComboBox = New System.Windows.Forms.ComboBox
        Me.SubCat_Label = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.LoadStartCoordinate_TextBox = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.LoadEndCoordinate_TextBox = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.LoadWidthAtStart_TextBox = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.LoadWidthAtEnd_TextBox = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.BeamSelfWeightCheckBox = New System.Windows.Forms.CheckBox
        Me.FreeLoadCheckBox = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(861, 396)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 36)
        Me.TableLayoutPanel1.TabIndex = 0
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
        'LoadCategory_Combo
        '
        Me.LoadCategory_Combo.FormattingEnabled = True
        Me.LoadCategory_Combo.Items.AddRange(New Object() {"Egentyngd", "Nyttig last", "Snölast", "Egen last"})
        Me.LoadCategory_Combo.Location = New System.Drawing.Point(23, 46)
        Me.LoadCategory_Combo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LoadCategory_Combo.Name = "LoadCategory_Combo"
        Me.LoadCategory_Combo.Size = New System.Drawing.Size(360, 24)
        Me.LoadCategory_Combo.TabIndex = 1
        '
        'q_kar_TextBox
        '
        Me.q_kar_TextBox.Location = New System.Drawing.Point(96, 154)
        Me.q_kar_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.q_kar_TextBox.Name = "q_kar_TextBox"
        Me.q_kar_TextBox.ReadOnly = True
        Me.q_kar_TextBox.Size = New System.Drawing.Size(112, 22)
        Me.q_kar_TextBox.TabIndex = 2
        Me.q_kar_TextBox.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 26)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Lastkategori"
        '
        'q_kar_Label
        '
        Me.q_kar_Label.AutoSize = True
        Me.q_kar_Label.Location = New System.Drawing.Point(36, 158)
        Me.q_kar_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.q_kar_Label.Name = "q_kar_Label"
        Me.q_kar_Label.Size = New System.Drawing.Size(44, 17)
        Me.q_kar_Label.TabIndex = 4
        Me.q_kar_Label.Text = "q_kar"
        '
        'psi2_Label
        '
        Me.psi2_Label.AutoSize = True
        Me.psi2_Label.Location = New System.Drawing.Point(39, 308)
        Me.psi2_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.psi2_Label.Name = "psi2_Label"
        Me.psi2_Label.Size = New System.Drawing.Size(42, 17)
        Me.psi2_Label.TabIndex = 6
        Me.psi2_Label.Text = "psi_2"
        '
        'psi_2_TextBox
        '
        Me.psi_2_TextBox.Location = New System.Drawing.Point(96, 304)
        Me.psi_2_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.psi_2_TextBox.Name = "psi_2_TextBox"
        Me.psi_2_TextBox.ReadOnly = True
        Me.psi_2_TextBox.Size = New System.Drawing.Size(112, 22)
        Me.psi_2_TextBox.TabIndex = 5
        Me.psi_2_TextBox.Text = "0"
        '
        'psi1_Label
        '
        Me.psi1_Label.AutoSize = True
        Me.psi1_Label.Location = New System.Drawing.Point(39, 276)
        Me.psi1_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.psi1_Label.Name = "psi1_Label"
        Me.psi1_Label.Size = New System.Drawing.Size(42, 17)
        Me.psi1_Label.TabIndex = 8
        Me.psi1_Label.Text = "psi_1"
        '
        'psi_1_TextBox
        '
        Me.psi_1_TextBox.Location = New System.Drawing.Point(96, 272)
        Me.psi_1_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.psi_1_TextBox.Name = "psi_1_TextBox"
        Me.psi_1_TextBox.ReadOnly = True
        Me.psi_1_TextBox.Size = New System.Drawing.Size(112, 22)
        Me.psi_1_TextBox.TabIndex = 7
        Me.psi_1_TextBox.Text = "0"
        '
        'psi0_Label
        '
        Me.psi0_Label.AutoSize = True
        Me.psi0_Label.Location = New System.Drawing.Point(39, 244)
        Me.psi0_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.psi0_Label.Name = "psi0_Label"
        Me.psi0_Label.Size = New System.Drawing.Size(42, 17)
        Me.psi0_Label.TabIndex = 10
        Me.psi0_Label.Text = "psi_0"
        '
        'psi_0_TextBox
        '
        Me.psi_0_TextBox.Location = New System.Drawing.Point(96, 240)
        Me.psi_0_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.psi_0_TextBox.Name = "psi_0_TextBox"
        Me.psi_0_TextBox.ReadOnly = True
        Me.psi_0_TextBox.Size = New System.Drawing.Size(112, 22)
        Me.psi_0_TextBox.TabIndex = 9
        Me.psi_0_TextBox.Text = "0"
        '
        'LoadWidth_TextBox
        '
        Me.LoadWidth_TextBox.Location = New System.Drawing.Point(409, 276)
        Me.LoadWidth_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LoadWidth_TextBox.Name = "LoadWidth_TextBox"
        Me.LoadWidth_TextBox.Size = New System.Drawing.Size(112, 22)
        Me.LoadWidth_TextBox.TabIndex = 11
        Me.LoadWidth_TextBox.Text = "0"
        Me.LoadWidth_TextBox.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(332, 279)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 17)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Lastbredd:"
        Me.Label6.Visible = False
        '
        'Qk_tot_Label
        '
        Me.Qk_tot_Label.AutoSize = True
        Me.Qk_tot_Label.Location = New System.Drawing.Point(349, 311)
        Me.Qk_tot_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Qk_tot_Label.Name = "Qk_tot_Label"
        Me.Qk_tot_Label.Size = New System.Drawing.Size(50, 17)
        Me.Qk_tot_Label.TabIndex = 14
        Me.Qk_tot_Label.Text = "Qk_tot"
        Me.Qk_tot_Label.Visible = False
        '
        'Q_tot_TextBox
        '
        Me.Q_tot_TextBox.Location = New System.Drawing.Point(409, 308)
        Me.Q_tot_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Q_tot_TextBox.Name = "Q_tot_TextBox"
        Me.Q_tot_TextBox.ReadOnly = True
        Me.Q_tot_TextBox.Size = New System.Drawing.Size(112, 22)
        Me.Q_tot_TextBox.TabIndex = 13
        Me.Q_tot_TextBox.Text = "0"
        Me.Q_tot_TextBox.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(531, 279)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 17)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "m"
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(531, 311)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 17)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "kN/m"
        Me.Label3.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(217, 158)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 17)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "kN/m^2"
        '
        'OwnerName_Label
        '
        Me.OwnerName_Label.AutoSize = True
        Me.OwnerName_Label.Location = New System.Drawing.Point(39, 345)
        Me.OwnerName_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OwnerName_Label.Name = "OwnerName_Label"
        Me.OwnerName_Label.Size = New System.Drawing.Size(45, 17)
        Me.OwnerName_Label.TabIndex = 20
        Me.OwnerName_Label.Text = "Name"
        '
        'OwnerName_TextBox
        '
        Me.OwnerName_TextBox.Location = New System.Drawing.Point(96, 336)
        Me.OwnerName_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OwnerName_TextBox.Name = "OwnerName_TextBox"
        Me.OwnerName_TextBox.Size = New System.Drawing.Size(181, 22)
        Me.OwnerName_TextBox.TabIndex = 19
        '
        'OwnerDescription_Label
        '
        Me.OwnerDescription_Label.AutoSize = True
        Me.OwnerDescription_Label.Location = New System.Drawing.Point(23, 375)
        Me.OwnerDescription_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OwnerDescription_Label.Name = "OwnerDescription_Label"
        Me.OwnerDescription_Label.Size = New System.Drawing.Size(62, 17)
        Me.OwnerDescription_Label.TabIndex = 22
        Me.OwnerDescription_Label.Text = "Beskrivn"
        '
        'OwnerDescription_TextBox
        '
        Me.OwnerDescription_TextBox.Location = New System.Drawing.Point(96, 368)
        Me.OwnerDescription_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OwnerDescription_TextBox.Name = "OwnerDescription_TextBox"
        Me.OwnerDescription_TextBox.Size = New System.Drawing.Size(181, 22)
        Me.OwnerDescription_TextBox.TabIndex = 21
        '
        'shapeCoefficient_TextBox
        '
        Me.shapeCoefficient_TextBox.Location = New System.Drawing.Point(96, 190)
        Me.shapeCoefficient_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.shapeCoefficient_TextBox.Name = "shapeCoefficient_TextBox"
        Me.shapeCoefficient_TextBox.ReadOnly = True
        Me.shapeCoefficient_TextBox.Size = New System.Drawing.Size(112, 22)
        Me.shapeCoefficient_TextBox.TabIndex = 9
        Me.shapeCoefficient_TextBox.Text = "0"
        Me.shapeCoefficient_TextBox.Visible = False
        '
        'ShapeCoefficient_Label
        '
        Me.ShapeCoefficient_Label.AutoSize = True
        Me.ShapeCoefficient_Label.Location = New System.Drawing.Point(5, 193)
        Me.ShapeCoefficient_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ShapeCoefficient_Label.Name = "ShapeCoefficient_Label"
        Me.ShapeCoefficient_Label.Size = New System.Drawing.Size(76, 17)
        Me.ShapeCoefficient_Label.TabIndex = 10
        Me.ShapeCoefficient_Label.Text = "Formfaktor"
        Me.ShapeCoefficient_Label.Visible = False
        '
        'SubCategory_ComboBox
        '
        Me.SubCategory_ComboBox.FormattingEnabled = True
        Me.SubCategory_ComboBox.Location = New System.Drawing.Point(24, 100)
        Me.SubCategory_ComboBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SubCategory_ComboBox.Name = "SubCategory_ComboBox"
        Me.SubCategory_ComboBox.Size = New System.Drawing.Size(360, 24)
        Me.SubCategory_ComboBox.TabIndex = 23
        '
        'SubCat_Label
        '
        Me.SubCat_Label.AutoSize = True
        Me.SubCat_Label.Location = New System.Drawing.Point(23, 80)
        Me.SubCat_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SubCat_Label.Name = "SubCat_Label"
        Me.SubCat_Label.Size = New System.Drawing.Size(98, 17)
        Me.SubCat_Label.TabIndex = 24
        Me.SubCat_Label.Text = "Underkategori"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(431, 53)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 17)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Startläge:"
        '
        'LoadStartCoordinate_TextBox
        '
        Me.LoadStartCoordinate_TextBox.Location = New System.Drawing.Point(508, 49)
        Me.LoadStartCoordinate_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LoadStartCoordinate_TextBox.Name = "LoadStartCoordinate_TextBox"
        Me.LoadStartCoordinate_TextBox.Size = New System.Drawing.Size(67, 22)
        Me.LoadStartCoordinate_TextBox.TabIndex = 26
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(737, 50)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 17)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Slutläge:"
        '
        'LoadEndCoordinate_TextBox
        '
        Me.LoadEndCoordinate_TextBox.Location = New System.Drawing.Point(811, 49)
        Me.LoadEndCoordinate_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LoadEndCoordinate_TextBox.Name = "LoadEndCoordinate_TextBox"
        Me.LoadEndCoordinate_TextBox.Size = New System.Drawing.Size(64, 22)
        Me.LoadEndCoordinate_TextBox.TabIndex = 28
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(884, 53)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 17)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "[m] från vänster"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(424, 103)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(157, 17)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Lastbredd vid startläge:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(725, 103)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(151, 17)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Lastbredd vid slutläge:"
        '
        'LoadWidthAtStart_TextBox
        '
        Me.LoadWidthAtStart_TextBox.Location = New System.Drawing.Point(584, 100)
        Me.LoadWidthAtStart_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LoadWidthAtStart_TextBox.Name = "LoadWidthAtStart_TextBox"
        Me.LoadWidthAtStart_TextBox.Size = New System.Drawing.Size(56, 22)
        Me.LoadWidthAtStart_TextBox.TabIndex = 31
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(649, 103)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(19, 17)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "m"
        '
        'LoadWidthAtEnd_TextBox
        '
        Me.LoadWidthAtEnd_TextBox.Location = New System.Drawing.Point(880, 100)
        Me.LoadWidthAtEnd_TextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LoadWidthAtEnd_TextBox.Name = "LoadWidthAtEnd_TextBox"
        Me.LoadWidthAtEnd_TextBox.Size = New System.Drawing.Size(49, 22)
        Me.LoadWidthAtEnd_TextBox.TabIndex = 33
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(939, 103)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(19, 17)
        Me.Label12.TabIndex = 32
        Me.Label12.Text = "m"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(584, 53)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(107, 17)
        Me.Label13.TabIndex = 29
        Me.Label13.Text = "[m] från vänster"
        '
        'BeamSelfWeightCheckBox
        '
        Me.BeamSelfWeightCheckBox.AutoSize = True
        Me.BeamSelfWeightCheckBox.Location = New System.Drawing.Point(336, 158)
        Me.BeamSelfWeightCheckBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.BeamSelfWeightCheckBox.Name = "BeamSelfWeightCheckBox"
        Me.BeamSelfWeightCheckBox.Size = New System.Drawing.Size(210, 21)
        Me.BeamSelfWeightCheckBox.TabIndex = 34
        Me.BeamSelfWeightCheckBox.Text = "Tag med balkens egentyngd"
        Me.BeamSelfWeightCheckBox.UseVisualStyleBackColor = True
        Me.BeamSelfWeightCheckBox.Visible = False
        '
        'FreeLoadCheckBox
        '
        Me.FreeLoadCheckBox.AutoSize = True
        Me.FreeLoadCheckBox.Checked = True
        Me.FreeLoadCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FreeLoadCheckBox.Location = New System.Drawing.Point(308, 368)
        Me.FreeLoadCheckBox.Name = "FreeLoadCheckBox"
        Me.FreeLoadCheckBox.Size = New System.Drawing.Size(72, 21)
        Me.FreeLoadCheckBox.TabIndex = 35
        Me.FreeLoadCheckBox.Text = "Fri last"
        Me.FreeLoadCheckBox.UseVisualStyleBackColor = True
        Me.FreeLoadCheckBox.Visible = False
        '
        'EurocodeLoad_Dlg
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(1072, 447)
        Me.Controls.Add(Me.FreeLoadCheckBox)
        Me.Controls.Add(Me.BeamSelfWeightCheckBox)
        Me.Controls.Add(Me.LoadWidthAtEnd_TextBox)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.LoadWidthAtStart_TextBox)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.LoadEndCoordinate_TextBox)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LoadStartCoordinate_TextBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.SubCat_Label)
        Me.Controls.Add(Me.SubCategory_ComboBox)
        Me.Controls.Add(Me.OwnerDescription_Label)
        Me.Controls.Add(Me.OwnerDescription_TextBox)
        Me.Controls.Add(Me.OwnerName_Label)
        Me.Controls.Add(Me.OwnerName_TextBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Qk_tot_Label)
        Me.Controls.Add(Me.Q_tot_TextBox)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LoadWidth_TextBox)
        Me.Controls.Add(Me.ShapeCoefficient_Label)
        Me.Controls.Add(Me.psi0_Label)
        Me.Controls.Add(Me.shapeCoefficient_TextBox)
        Me.Controls.Add(Me.psi_0_TextBox)
        Me.Controls.Add(Me.psi1_Label)
        Me.Controls.Add(Me.psi_1_TextBox)
        Me.Controls.Add(Me.psi2_Label)
        Me.Controls.Add(Me.psi_2_TextBox)
        Me.Controls.Add(Me.q_kar_Label)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.q_kar_TextBox)
        Me.Controls.Add(Me.LoadCategory_Combo)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EurocodeLoad_Dlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PK-last Eorocode "
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents LoadCategory_Combo As System.Windows.Forms.ComboBox
    Friend WithEvents q_kar_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents q_kar_Label As System.Windows.Forms.Label
    Friend WithEvents psi2_Label As System.Windows.Forms.Label
    Friend WithEvents psi_2_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents psi1_Label As System.Windows.Forms.Label
    Friend WithEvents psi_1_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents psi0_Label As System.Windows.Forms.Label
    Friend WithEvents psi_0_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents LoadWidth_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Qk_tot_Label As System.Windows.Forms.Label
    Friend WithEvents Q_tot_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents OwnerName_Label As System.Windows.Forms.Label
    Friend WithEvents OwnerName_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents OwnerDescription_Label As System.Windows.Forms.Label
    Friend WithEvents OwnerDescription_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents shapeCoefficient_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ShapeCoefficient_Label As System.Windows.Forms.Label
    Friend WithEvents SubCategory_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SubCat_Label As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LoadStartCoordinate_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LoadEndCoordinate_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LoadWidthAtStart_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LoadWidthAtEnd_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents BeamSelfWeightCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FreeLoadCheckBox As System.Windows.Forms.CheckBox

End Class
