<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValviVan_mainform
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

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ValviVan_mainform))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProjektinfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SparaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SparaSomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÖppnaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InställningarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BakgrundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SkrivUtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpplagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NyaSpännvidderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KonsolVänsterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KonsolHögerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FastInspVänsterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FastInspHögerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LederToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TaBortAllaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinjelastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StödförskjutningToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PunktlastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearAllLoadsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EurocodePKlastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PunktmomentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VisaLasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NormalkraftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaterialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StålToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TräToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BetongToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeräknaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AvkortningToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DragkraftsbehovToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SäkerhetsklassToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SK1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SK2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SK3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PlotMoment_CheckBox = New System.Windows.Forms.CheckBox()
        Me.PlotShearforce_CheckBox = New System.Windows.Forms.CheckBox()
        Me.PlotDeflection_CheckBox = New System.Windows.Forms.CheckBox()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.PlotGrid_CheckBox = New System.Windows.Forms.CheckBox()
        Me.ScreenInputTextBox = New System.Windows.Forms.TextBox()
        Me.PlotnBars_CheckBox = New System.Windows.Forms.CheckBox()
        Me.PlotI_CheckBox = New System.Windows.Forms.CheckBox()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.UpplagToolStripMenuItem, Me.LederToolStripMenuItem, Me.LastToolStripMenuItem, Me.MaterialToolStripMenuItem, Me.ProfilToolStripMenuItem, Me.BeräknaToolStripMenuItem, Me.AvkortningToolStripMenuItem, Me.SäkerhetsklassToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1176, 28)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NyToolStripMenuItem, Me.ProjektinfoToolStripMenuItem, Me.SparaToolStripMenuItem, Me.SparaSomToolStripMenuItem, Me.ÖppnaToolStripMenuItem, Me.InställningarToolStripMenuItem, Me.BakgrundToolStripMenuItem, Me.SkrivUtToolStripMenuItem, Me.PrintToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(54, 24)
        Me.FileToolStripMenuItem.Text = "Arkiv"
        '
        'NyToolStripMenuItem
        '
        Me.NyToolStripMenuItem.Name = "NyToolStripMenuItem"
        Me.NyToolStripMenuItem.Size = New System.Drawing.Size(157, 24)
        Me.NyToolStripMenuItem.Text = "Ny"
        '
        'ProjektinfoToolStripMenuItem
        '
        Me.ProjektinfoToolStripMenuItem.Name = "ProjektinfoToolStripMenuItem"
        Me.ProjektinfoToolStripMenuItem.Size = New System.Drawing.Size(157, 24)
        Me.ProjektinfoToolStripMenuItem.Text = "Projektinfo"
        '
        'SparaToolStripMenuItem
        '
        Me.SparaToolStripMenuItem.Name = "SparaToolStripMenuItem"
        Me.SparaToolStripMenuItem.Size = New System.Drawing.Size(157, 24)
        Me.SparaToolStripMenuItem.Text = "Spara..."
        '
        'SparaSomToolStripMenuItem
        '
        Me.SparaSomToolStripMenuItem.Name = "SparaSomToolStripMenuItem"
        Me.SparaSomToolStripMenuItem.Size = New System.Drawing.Size(157, 24)
        Me.SparaSomToolStripMenuItem.Text = "Spara som..."
        '
        'ÖppnaToolStripMenuItem
        '
        Me.ÖppnaToolStripMenuItem.Name = "ÖppnaToolStripMenuItem"
        Me.ÖppnaToolStripMenuItem.Size = New System.Drawing.Size(157, 24)
        Me.ÖppnaToolStripMenuItem.Text = "Öppna..."
        '
        'InställningarToolStripMenuItem
        '
        Me.InställningarToolStripMenuItem.Name = "InställningarToolStripMenuItem"
        Me.InställningarToolStripMenuItem.Size = New System.Drawing.Size(157, 24)
        Me.InställningarToolStripMenuItem.Text = "Font"
        '
        'BakgrundToolStripMenuItem
        '
        Me.BakgrundToolStripMenuItem.Name = "BakgrundToolStripMenuItem"
        Me.BakgrundToolStripMenuItem.Size = New System.Drawing.Size(157, 24)
        Me.BakgrundToolStripMenuItem.Text = "Bakgrund"
        '
        'SkrivUtToolStripMenuItem
        '
        Me.SkrivUtToolStripMenuItem.Name = "SkrivUtToolStripMenuItem"
        Me.SkrivUtToolStripMenuItem.Size = New System.Drawing.Size(157, 24)
        Me.SkrivUtToolStripMenuItem.Text = "Print screen"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(157, 24)
        Me.PrintToolStripMenuItem.Text = "Print"
        '
        'UpplagToolStripMenuItem
        '
        Me.UpplagToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NyaSpännvidderToolStripMenuItem, Me.KonsolVänsterToolStripMenuItem, Me.KonsolHögerToolStripMenuItem, Me.FastInspVänsterToolStripMenuItem, Me.FastInspHögerToolStripMenuItem})
        Me.UpplagToolStripMenuItem.Name = "UpplagToolStripMenuItem"
        Me.UpplagToolStripMenuItem.Size = New System.Drawing.Size(70, 24)
        Me.UpplagToolStripMenuItem.Text = "Upplag"
        '
        'NyaSpännvidderToolStripMenuItem
        '
        Me.NyaSpännvidderToolStripMenuItem.Name = "NyaSpännvidderToolStripMenuItem"
        Me.NyaSpännvidderToolStripMenuItem.Size = New System.Drawing.Size(240, 24)
        Me.NyaSpännvidderToolStripMenuItem.Text = "Nya spännvidder"
        '
        'KonsolVänsterToolStripMenuItem
        '
        Me.KonsolVänsterToolStripMenuItem.Name = "KonsolVänsterToolStripMenuItem"
        Me.KonsolVänsterToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.KonsolVänsterToolStripMenuItem.Size = New System.Drawing.Size(240, 24)
        Me.KonsolVänsterToolStripMenuItem.Text = "Konsol vänster"
        '
        'KonsolHögerToolStripMenuItem
        '
        Me.KonsolHögerToolStripMenuItem.Enabled = False
        Me.KonsolHögerToolStripMenuItem.Name = "KonsolHögerToolStripMenuItem"
        Me.KonsolHögerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.KonsolHögerToolStripMenuItem.Size = New System.Drawing.Size(240, 24)
        Me.KonsolHögerToolStripMenuItem.Text = "Konsol höger"
        '
        'FastInspVänsterToolStripMenuItem
        '
        Me.FastInspVänsterToolStripMenuItem.Name = "FastInspVänsterToolStripMenuItem"
        Me.FastInspVänsterToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.FastInspVänsterToolStripMenuItem.Size = New System.Drawing.Size(240, 24)
        Me.FastInspVänsterToolStripMenuItem.Text = "Fast insp. vänster"
        '
        'FastInspHögerToolStripMenuItem
        '
        Me.FastInspHögerToolStripMenuItem.Name = "FastInspHögerToolStripMenuItem"
        Me.FastInspHögerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.FastInspHögerToolStripMenuItem.Size = New System.Drawing.Size(240, 24)
        Me.FastInspHögerToolStripMenuItem.Text = "Fast insp. höger"
        '
        'LederToolStripMenuItem
        '
        Me.LederToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NyToolStripMenuItem1, Me.TaBortAllaToolStripMenuItem})
        Me.LederToolStripMenuItem.Name = "LederToolStripMenuItem"
        Me.LederToolStripMenuItem.Size = New System.Drawing.Size(58, 24)
        Me.LederToolStripMenuItem.Text = "Leder"
        '
        'NyToolStripMenuItem1
        '
        Me.NyToolStripMenuItem1.Name = "NyToolStripMenuItem1"
        Me.NyToolStripMenuItem1.Size = New System.Drawing.Size(154, 24)
        Me.NyToolStripMenuItem1.Text = "Ny led"
        '
        'TaBortAllaToolStripMenuItem
        '
        Me.TaBortAllaToolStripMenuItem.Name = "TaBortAllaToolStripMenuItem"
        Me.TaBortAllaToolStripMenuItem.Size = New System.Drawing.Size(154, 24)
        Me.TaBortAllaToolStripMenuItem.Text = "Ta bort alla"
        '
        'LastToolStripMenuItem
        '
        Me.LastToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LinjelastToolStripMenuItem, Me.StödförskjutningToolStripMenuItem, Me.PunktlastToolStripMenuItem, Me.ClearAllLoadsToolStripMenuItem, Me.EurocodePKlastToolStripMenuItem, Me.PunktmomentToolStripMenuItem, Me.VisaLasterToolStripMenuItem, Me.NormalkraftToolStripMenuItem})
        Me.LastToolStripMenuItem.Name = "LastToolStripMenuItem"
        Me.LastToolStripMenuItem.Size = New System.Drawing.Size(47, 24)
        Me.LastToolStripMenuItem.Text = "Last"
        '
        'LinjelastToolStripMenuItem
        '
        Me.LinjelastToolStripMenuItem.Name = "LinjelastToolStripMenuItem"
        Me.LinjelastToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.LinjelastToolStripMenuItem.Size = New System.Drawing.Size(191, 24)
        Me.LinjelastToolStripMenuItem.Text = "Linjelast"
        '
        'StödförskjutningToolStripMenuItem
        '
        Me.StödförskjutningToolStripMenuItem.Name = "StödförskjutningToolStripMenuItem"
        Me.StödförskjutningToolStripMenuItem.Size = New System.Drawing.Size(191, 24)
        Me.StödförskjutningToolStripMenuItem.Text = "Stödförskjutning"
        '
        'PunktlastToolStripMenuItem
        '
        Me.PunktlastToolStripMenuItem.Name = "PunktlastToolStripMenuItem"
        Me.PunktlastToolStripMenuItem.Size = New System.Drawing.Size(191, 24)
        Me.PunktlastToolStripMenuItem.Text = "Punktlast"
        '
        'ClearAllLoadsToolStripMenuItem
        '
        Me.ClearAllLoadsToolStripMenuItem.Name = "ClearAllLoadsToolStripMenuItem"
        Me.ClearAllLoadsToolStripMenuItem.Size = New System.Drawing.Size(191, 24)
        Me.ClearAllLoadsToolStripMenuItem.Text = "Ta bort all last"
        '
        'EurocodePKlastToolStripMenuItem
        '
        Me.EurocodePKlastToolStripMenuItem.Name = "EurocodePKlastToolStripMenuItem"
        Me.EurocodePKlastToolStripMenuItem.Size = New System.Drawing.Size(191, 24)
        Me.EurocodePKlastToolStripMenuItem.Text = "Eurocode PK-last"
        '
        'PunktmomentToolStripMenuItem
        '
        Me.PunktmomentToolStripMenuItem.Name = "PunktmomentToolStripMenuItem"
        Me.PunktmomentToolStripMenuItem.Size = New System.Drawing.Size(191, 24)
        Me.PunktmomentToolStripMenuItem.Text = "Punktmoment"
        '
        'VisaLasterToolStripMenuItem
        '
        Me.VisaLasterToolStripMenuItem.Name = "VisaLasterToolStripMenuItem"
        Me.VisaLasterToolStripMenuItem.Size = New System.Drawing.Size(191, 24)
        Me.VisaLasterToolStripMenuItem.Text = "Redigera laster"
        '
        'NormalkraftToolStripMenuItem
        '
        Me.NormalkraftToolStripMenuItem.Name = "NormalkraftToolStripMenuItem"
        Me.NormalkraftToolStripMenuItem.Size = New System.Drawing.Size(191, 24)
        Me.NormalkraftToolStripMenuItem.Text = "Normalkraft"
        '
        'MaterialToolStripMenuItem
        '
        Me.MaterialToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StålToolStripMenuItem, Me.TräToolStripMenuItem, Me.BetongToolStripMenuItem, Me.EIToolStripMenuItem})
        Me.MaterialToolStripMenuItem.Name = "MaterialToolStripMenuItem"
        Me.MaterialToolStripMenuItem.Size = New System.Drawing.Size(76, 24)
        Me.MaterialToolStripMenuItem.Text = "Material"
        '
        'StålToolStripMenuItem
        '
        Me.StålToolStripMenuItem.Name = "StålToolStripMenuItem"
        Me.StålToolStripMenuItem.Size = New System.Drawing.Size(126, 24)
        Me.StålToolStripMenuItem.Text = "Stål"
        '
        'TräToolStripMenuItem
        '
        Me.TräToolStripMenuItem.Name = "TräToolStripMenuItem"
        Me.TräToolStripMenuItem.Size = New System.Drawing.Size(126, 24)
        Me.TräToolStripMenuItem.Text = "Trä"
        '
        'BetongToolStripMenuItem
        '
        Me.BetongToolStripMenuItem.Name = "BetongToolStripMenuItem"
        Me.BetongToolStripMenuItem.Size = New System.Drawing.Size(126, 24)
        Me.BetongToolStripMenuItem.Text = "Betong"
        '
        'EIToolStripMenuItem
        '
        Me.EIToolStripMenuItem.Name = "EIToolStripMenuItem"
        Me.EIToolStripMenuItem.Size = New System.Drawing.Size(126, 24)
        Me.EIToolStripMenuItem.Text = "EI"
        '
        'ProfilToolStripMenuItem
        '
        Me.ProfilToolStripMenuItem.Name = "ProfilToolStripMenuItem"
        Me.ProfilToolStripMenuItem.Size = New System.Drawing.Size(56, 24)
        Me.ProfilToolStripMenuItem.Text = "Profil"
        '
        'BeräknaToolStripMenuItem
        '
        Me.BeräknaToolStripMenuItem.Name = "BeräknaToolStripMenuItem"
        Me.BeräknaToolStripMenuItem.Size = New System.Drawing.Size(74, 24)
        Me.BeräknaToolStripMenuItem.Text = "Beräkna"
        '
        'AvkortningToolStripMenuItem
        '
        Me.AvkortningToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DragkraftsbehovToolStripMenuItem})
        Me.AvkortningToolStripMenuItem.Name = "AvkortningToolStripMenuItem"
        Me.AvkortningToolStripMenuItem.Size = New System.Drawing.Size(71, 24)
        Me.AvkortningToolStripMenuItem.Text = "Verktyg"
        '
        'DragkraftsbehovToolStripMenuItem
        '
        Me.DragkraftsbehovToolStripMenuItem.Name = "DragkraftsbehovToolStripMenuItem"
        Me.DragkraftsbehovToolStripMenuItem.Size = New System.Drawing.Size(140, 24)
        Me.DragkraftsbehovToolStripMenuItem.Text = "SB-meter"
        '
        'SäkerhetsklassToolStripMenuItem
        '
        Me.SäkerhetsklassToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SK1ToolStripMenuItem, Me.SK2ToolStripMenuItem, Me.SK3ToolStripMenuItem})
        Me.SäkerhetsklassToolStripMenuItem.Name = "SäkerhetsklassToolStripMenuItem"
        Me.SäkerhetsklassToolStripMenuItem.Size = New System.Drawing.Size(115, 24)
        Me.SäkerhetsklassToolStripMenuItem.Text = "Säkerhetsklass"
        '
        'SK1ToolStripMenuItem
        '
        Me.SK1ToolStripMenuItem.Name = "SK1ToolStripMenuItem"
        Me.SK1ToolStripMenuItem.Size = New System.Drawing.Size(107, 24)
        Me.SK1ToolStripMenuItem.Text = "SK 1"
        '
        'SK2ToolStripMenuItem
        '
        Me.SK2ToolStripMenuItem.Name = "SK2ToolStripMenuItem"
        Me.SK2ToolStripMenuItem.Size = New System.Drawing.Size(107, 24)
        Me.SK2ToolStripMenuItem.Text = "SK2"
        '
        'SK3ToolStripMenuItem
        '
        Me.SK3ToolStripMenuItem.Name = "SK3ToolStripMenuItem"
        Me.SK3ToolStripMenuItem.Size = New System.Drawing.Size(107, 24)
        Me.SK3ToolStripMenuItem.Text = "SK 3"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PlotMoment_CheckBox
        '
        Me.PlotMoment_CheckBox.AutoSize = True
        Me.PlotMoment_CheckBox.Checked = True
        Me.PlotMoment_CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PlotMoment_CheckBox.Location = New System.Drawing.Point(16, 190)
        Me.PlotMoment_CheckBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PlotMoment_CheckBox.Name = "PlotMoment_CheckBox"
        Me.PlotMoment_CheckBox.Size = New System.Drawing.Size(41, 21)
        Me.PlotMoment_CheckBox.TabIndex = 1
        Me.PlotMoment_CheckBox.Text = "M"
        Me.PlotMoment_CheckBox.UseVisualStyleBackColor = True
        '
        'PlotShearforce_CheckBox
        '
        Me.PlotShearforce_CheckBox.AutoSize = True
        Me.PlotShearforce_CheckBox.Checked = True
        Me.PlotShearforce_CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PlotShearforce_CheckBox.Location = New System.Drawing.Point(16, 218)
        Me.PlotShearforce_CheckBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PlotShearforce_CheckBox.Name = "PlotShearforce_CheckBox"
        Me.PlotShearforce_CheckBox.Size = New System.Drawing.Size(39, 21)
        Me.PlotShearforce_CheckBox.TabIndex = 2
        Me.PlotShearforce_CheckBox.Text = "V"
        Me.PlotShearforce_CheckBox.UseVisualStyleBackColor = True
        '
        'PlotDeflection_CheckBox
        '
        Me.PlotDeflection_CheckBox.AutoSize = True
        Me.PlotDeflection_CheckBox.Location = New System.Drawing.Point(16, 246)
        Me.PlotDeflection_CheckBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PlotDeflection_CheckBox.Name = "PlotDeflection_CheckBox"
        Me.PlotDeflection_CheckBox.Size = New System.Drawing.Size(37, 21)
        Me.PlotDeflection_CheckBox.TabIndex = 3
        Me.PlotDeflection_CheckBox.Text = "y"
        Me.PlotDeflection_CheckBox.UseVisualStyleBackColor = True
        '
        'PictureBox
        '
        Me.PictureBox.Location = New System.Drawing.Point(99, 53)
        Me.PictureBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(868, 318)
        Me.PictureBox.TabIndex = 4
        Me.PictureBox.TabStop = False
        '
        'PlotGrid_CheckBox
        '
        Me.PlotGrid_CheckBox.AutoSize = True
        Me.PlotGrid_CheckBox.Location = New System.Drawing.Point(16, 274)
        Me.PlotGrid_CheckBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PlotGrid_CheckBox.Name = "PlotGrid_CheckBox"
        Me.PlotGrid_CheckBox.Size = New System.Drawing.Size(57, 21)
        Me.PlotGrid_CheckBox.TabIndex = 5
        Me.PlotGrid_CheckBox.Text = "Grid"
        Me.PlotGrid_CheckBox.UseVisualStyleBackColor = True
        '
        'ScreenInputTextBox
        '
        Me.ScreenInputTextBox.Location = New System.Drawing.Point(31, 399)
        Me.ScreenInputTextBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ScreenInputTextBox.Name = "ScreenInputTextBox"
        Me.ScreenInputTextBox.Size = New System.Drawing.Size(132, 22)
        Me.ScreenInputTextBox.TabIndex = 6
        Me.ScreenInputTextBox.Visible = False
        '
        'PlotnBars_CheckBox
        '
        Me.PlotnBars_CheckBox.AutoSize = True
        Me.PlotnBars_CheckBox.Location = New System.Drawing.Point(16, 331)
        Me.PlotnBars_CheckBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PlotnBars_CheckBox.Name = "PlotnBars_CheckBox"
        Me.PlotnBars_CheckBox.Size = New System.Drawing.Size(87, 21)
        Me.PlotnBars_CheckBox.TabIndex = 7
        Me.PlotnBars_CheckBox.Text = "Armering"
        Me.PlotnBars_CheckBox.UseVisualStyleBackColor = True
        '
        'PlotI_CheckBox
        '
        Me.PlotI_CheckBox.AutoSize = True
        Me.PlotI_CheckBox.Location = New System.Drawing.Point(16, 303)
        Me.PlotI_CheckBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PlotI_CheckBox.Name = "PlotI_CheckBox"
        Me.PlotI_CheckBox.Size = New System.Drawing.Size(33, 21)
        Me.PlotI_CheckBox.TabIndex = 8
        Me.PlotI_CheckBox.Text = "I"
        Me.PlotI_CheckBox.UseVisualStyleBackColor = True
        '
        'ValviVan_mainform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1176, 561)
        Me.Controls.Add(Me.PlotI_CheckBox)
        Me.Controls.Add(Me.PlotnBars_CheckBox)
        Me.Controls.Add(Me.ScreenInputTextBox)
        Me.Controls.Add(Me.PlotGrid_CheckBox)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.PlotDeflection_CheckBox)
        Me.Controls.Add(Me.PlotShearforce_CheckBox)
        Me.Controls.Add(Me.PlotMoment_CheckBox)
        Me.Controls.Add(Me.PictureBox)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "ValviVan_mainform"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "SB"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpplagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NyaSpännvidderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinjelastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents BeräknaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlotMoment_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PlotShearforce_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PlotDeflection_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents StödförskjutningToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PunktlastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllLoadsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SparaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SparaSomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÖppnaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EurocodePKlastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PunktmomentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MaterialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StålToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KonsolVänsterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KonsolHögerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LederToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NyToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TaBortAllaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InställningarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BakgrundToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents TräToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AvkortningToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DragkraftsbehovToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SäkerhetsklassToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SK1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SK2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SK3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VisaLasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NormalkraftToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SkrivUtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlotGrid_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BetongToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FastInspVänsterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FastInspHögerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProjektinfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScreenInputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PlotnBars_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PlotI_CheckBox As System.Windows.Forms.CheckBox

End Class
