' Keeps one SBCBeam in Beam; each menu, key or mouse action edits it, then calls either
' CalculateBeam or reDraw. CalculateBeam runs either the user-defined loads or every Eurocode load
' combination, then redraws. reDraw paints through DrawBeam into a bitmap shown in PictureBox.
' DrawBeam also records the screen positions of supports and span labels, which the next mouse
' click hit-tests, so a click always acts on the last drawing. A material menu feeds the section
' menu, which builds a new element for the whole beam from material copies the form keeps. Before
' each calculation the beam is written to a ring of numbered autosave files that Enter can step
' through; printing uses a screen capture or document_PrintPage.
Imports System.IO
Imports System.Globalization
Imports System.Threading


''' <summary>
''' ValviVan_mainform is the main window: it holds the beam, draws it and its diagrams, and handles
''' loads, supports, materials, files and printing.
''' </summary>
Public Class ValviVan_mainform
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set in ValviVan_Load and joined with CompileDate to build the window title, which the open,
    ''' save and new handlers rebuild the same way.
    ''' </summary>
    Public sValviVan_Version As String
    Public CompileDate As String = "2024-01-12"
    ''' <summary>
    ''' The last accepted day is the day before the one these three fields give, because
    ''' ValviVan_Load compares them with today using strict greater-than at every level.
    ''' </summary>
    Dim validThrough_Year As Integer = 2025
    Dim validThrough_Month As Integer = 3
    Dim validThrough_Day As Integer = 1

    ''' <summary>
    ''' Lives only while reDraw runs: it is created on myBitmap and disposed before the bitmap is
    ''' handed to PictureBox.
    ''' </summary>
    Dim myGraphic As Graphics
    ''' <summary>
    ''' Prints memoryImage, the screen capture made by CaptureScreen; docToPrint is the page drawn
    ''' by document_PrintPage, whose handler is attached in New.
    ''' </summary>
    Private WithEvents printDocument1 As New System.Drawing.Printing.PrintDocument
    Dim memoryImage As Bitmap
    Private WithEvents docToPrint As New System.Drawing.Printing.PrintDocument


    ''' <summary>
    ''' Recorded by ResizeBegin so that ResizeEnd can skip the relayout when the drag ended at the
    ''' same size, as after moving the window.
    ''' </summary>
    Dim oldHeight As Integer
    Dim oldWidth As Integer
    Dim myBitmap As Bitmap
    ''' <summary>
    ''' Pixels between the form's sides and the ends of the beam; 100 is set again in ValviVan_Load
    ''' and in ResizeEnd.
    ''' </summary>
    Public sideMargin As Integer
    ''' <summary>
    ''' Screen y of the beam line, 20% of the form height; topPosDiagrams is the axis of all
    ''' diagrams at 65%.
    ''' </summary>
    Public topPosBeam As Integer
    Public topPosDiagrams As Integer
    ''' <summary>
    ''' Where the right-click readout is drawn: x is the clicked column and y lies 10 px below the
    ''' click; the V and H keys move x.
    ''' </summary>
    Public textPosX As Integer
    Public textPosY As Integer

    ''' <summary>
    ''' Pixels per metre along the beam, recomputed on every DrawBeam; the click and key handlers
    ''' convert screen x back to metres with the value from the last drawing.
    ''' </summary>
    Public xScale As Double
    ''' <summary>
    ''' Pixels per unit of each diagram, set by DrawBeam on each drawing so that the largest value
    ''' of a diagram spans the available height.
    ''' </summary>
    Public momentScale As Double
    Public shearScale As Double
    Public deflectionScale As Double
    Public loadScale As Double
    Public dimScale As Double
    ''' <summary>
    ''' The lines of the right-click readout; every click clears them, and DrawBeam joins the
    ''' non-empty ones.
    ''' </summary>
    Public leadTextMax As String = ""
    Public leadTextMin As String = ""
    Public leadTextBTG As String = ""
    Public leadTextXpos As String = ""

    Public autoSavedFilePathsArray(SBCDefinitions.MAX_NUMBER_OF_AUTOSAVED_FILES) As String
    ''' <summary>
    ''' Index of the autosave file last written or opened; -1 means the counter file has not been
    ''' read yet, which the Enter browsing in KeyDown tests for.
    ''' </summary>
    Public FileCounter As Integer = -1

    ''' <summary>
    ''' The one model the form edits; New, Open and the autosave browsing replace it with a fresh
    ''' SBCBeam before reading into it.
    ''' </summary>
    Public Beam As SBCBeam
    ''' <summary>
    ''' Set by a right click and cleared by any click or resize; DrawBeam draws the readout and its
    ''' vertical line only while it is set, and KeyDown only moves the readout then.
    ''' </summary>
    Dim plotLeadText As Boolean = False
    ''' <summary>
    ''' Taken from EditBeamLoads_Dlg; when set, CalculateBeam draws each load combination and waits
    ''' on a message box before going to the next.
    ''' </summary>
    Public DrawAllLoadCombinations As Boolean = False
    ''' <summary>
    ''' True between the KeyDown and the KeyUp of Shift; it makes Enter step forward through the
    ''' autosave files instead of back.
    ''' </summary>
    Public shiftIsDown As Boolean
    ''' <summary>
    ''' Highest autosave index known to this session; the Enter browsing wraps between 0 and this
    ''' value.
    ''' </summary>
    Dim lastAutoSave As Integer

    ''' <summary>
    ''' Y of the row of span labels, 25 px below the beam; DrawBeam sets it and the X arrays below
    ''' on each drawing, and MouseClick uses them for hit tests.
    ''' </summary>
    Private SpanLengthTextPosition_Y As Integer
    ''' <summary>
    ''' Left x of each span's label, indexed by span; 102 slots limit the beam to 102 spans and
    ''' supports.
    ''' </summary>
    Private SpanLengthTextPosition_X(101) As Integer
    Private SupportScreenPosition_X(101) As Integer
    ''' <summary>
    ''' True while the span or support edit box is open; the next left click commits it, KeyDown
    ''' ignores keys, and EnableDisableToolstripMenus disables every menu.
    ''' </summary>
    Private ScreenInputTextBoxIsOpen As Boolean
    ''' <summary>
    ''' Index of the support at the right end of the edited span, or of the support being moved; -1
    ''' once the box closes.
    ''' </summary>
    Private SupportBeingEdited As Integer
    ''' <summary>
    ''' Which edit the next commit performs: the click that opens the box sets these flags.
    ''' </summary>
    Private IsChangingSpanLength As Boolean
    Private IsMovingSupport As Boolean
    Private IsAddingSupport As Boolean

    ''' <summary>
    ''' Backing field of Material; an empty string means no material has been chosen yet, which
    ''' ProfilToolStripMenuItem_Click refuses.
    ''' </summary>
    Private m_Material As String

    ''' <summary>
    ''' The form's copies of the chosen materials, used to build every new element in
    ''' ProfilToolStripMenuItem_Click and BetongToolStripMenuItem_Click.
    ''' </summary>
    Private SteelMaterial As SBCSteelMaterial
    Private TimberMaterial As SBCTimberMaterial
    Private ConcreteMaterial As SBCConcreteMaterial
    Private TopReinforcementMaterial As SBCReinforcementMaterial
    Private BottomReinforcementMaterial As SBCReinforcementMaterial
    Private StirrupReinforcementMaterial As SBCReinforcementMaterial
    ''' <summary>
    ''' Minimum reinforcement areas from the concrete dialog, copied into each concrete element the
    ''' form builds.
    ''' </summary>
    Private UserDefinedMinReinforcementTop As Double
    Private UserDefinedMinReinforcementBottom As Double


    'Beam sections

    Private SteelSection As SBCSteelSection
    Private TimberSection As SBCTimberSection
    ''' <summary>
    ''' Created in ValviVan_Load and replaced when a concrete file is opened; it is handed to the
    ''' section dialog and used when only the concrete material changes.
    ''' </summary>
    Private ConcreteSection As SBCConcreteSection
    ''' <summary>
    ''' Font for the picture and the print; reDraw and document_PrintPage fall back to the form's
    ''' Font when it is Nothing.
    ''' </summary>
    Dim userFont As Font
    ''' <summary>
    ''' Stays empty until a colour is picked, and reDraw clears with BackColor while it is empty.
    ''' </summary>
    Dim bkgndColor As Color
    ''' <summary>
    ''' Position in metres, from the left end of the drawn beam, of a dashed vertical line; a
    ''' negative value, as set in ValviVan_Load, hides it.
    ''' </summary>
    Public CurtailmentLeader As Double

    Public Sub New()
        InitializeComponent()
        ' The page handler is attached by hand because docToPrint is printed by
        ' PrintToolStripMenuItem_Click and needs document_PrintPage, not a Handles clause.
        AddHandler docToPrint.PrintPage, AddressOf document_PrintPage
    End Sub

    ''' <summary>
    ''' Setting Material also sets Beam.Material, so the two always agree after a set; Beam must
    ''' already exist when it is set.
    ''' </summary>
    Public Property Material() As String

        Get
            Return m_Material
        End Get


        Set(ByVal Value As String)
            m_Material = Value
            Beam.Material = Value
        End Set
    End Property

    Private Sub ValviVan_mainform_AutoSizeChanged(sender As Object, e As EventArgs) Handles Me.AutoSizeChanged

    End Sub

    ''' <summary>
    ''' Plus and minus step the section one size up or down and recalculate at once; releasing Shift
    ''' ends the forward autosave stepping.
    ''' </summary>
    Private Sub ValviVan_mainform_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Oemplus
                System.Diagnostics.Debug.WriteLine("Öka dimensionen ett steg")
                Beam.IncreaseSection()
                Me.CalculateBeam()

            Case Keys.OemMinus
                System.Diagnostics.Debug.WriteLine("Minska dimensionen ett steg")
                Beam.DecreaseSection()
                Me.CalculateBeam()

            Case Keys.ShiftKey
                shiftIsDown = False

        End Select
    End Sub

    Private Sub ValviVan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title is the version string followed by CompileDate; the file handlers append the
        ' file path to the same pair.
        sValviVan_Version = "ValviVan v 9.0  "

        Text = sValviVan_Version

        Text = Text + CompileDate
        ' Safety class 3 is ticked by default here, before any beam is loaded.
        SK3ToolStripMenuItem.Checked = True

        ' The beam must exist before Material is set, because the setter writes Beam.Material, and
        ' before EnableDisableToolstripMenus reads Beam.totalLength.
        Beam = New SBCBeam

        Material = ""
        ConcreteSection = New SBCConcreteSection
        userFont = New Font(Font, FontStyle.Regular)
        ' Negative, so no curtailment line is drawn until one is set.
        CurtailmentLeader = -1.0

        Me.EnableDisableToolstripMenus()

        ' The US culture makes ToString and CDbl use a point as the decimal separator, so that
        ' span labels, the edit box and the lead texts agree whatever the system culture is.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-us")
        plotLeadText = False

        sideMargin = 100
        ' Double to Integer rounds: a 601 px tall form gives 120.2 → 120 for the beam and 390.65 →
        ' 391 for the diagram axis.
        topPosBeam = Me.Height * 0.2
        topPosDiagrams = Me.Height * 0.65

        ' The three diagram check boxes are stacked 25 px apart at x = 100 / 6 ≈ 17, starting
        ' level with the diagram axis.
        PlotMoment_CheckBox.SetBounds(sideMargin / 6.0, topPosDiagrams, 100, 25)
        PlotShearforce_CheckBox.SetBounds(sideMargin / 6.0, topPosDiagrams + 25, 100, 25)
        PlotDeflection_CheckBox.SetBounds(sideMargin / 6.0, topPosDiagrams + 50, 100, 25)

        ' A missing or unreadable TestFile.txt in the working directory only writes a message to
        ' the console, and startup goes on.
        Try

            ' ---------------------------------------
            ' Check if the file/folder exists
            ' ---------------------------------------
            Using sr As New StreamReader("TestFile.txt")

                Dim line As String

                ' -----------------------------------
                ' Read and display the lines from the file until the end 
                ' of the file is reached.
                ' -----------------------------------
                Do
                    line = sr.ReadLine
                    Console.WriteLine(line)
                Loop Until line Is Nothing

                sr.Close()

            End Using


        Catch ex As Exception
            ' -----------------------------------------------
            ' Error of some kind. The file may not exist.
            ' -----------------------------------------------
            Console.WriteLine("The file could not be read:")
            Console.WriteLine(ex.Message)

        End Try

        ' Today's date is split so that year, month and day can be compared field by field below.
        Dim CurrentYear = Today.Year
        Dim CurrentMonth = Today.Month
        Dim CurrentDay = Today.Day
        Dim licenseValid As Boolean = False

        ' A year later than the current one is enough; otherwise the month, and then the day, must
        ' be later. With the same month and day as today, every branch fails and the licence
        ' counts as expired.
        If validThrough_Year > CurrentYear Then
            ' valid
            licenseValid = True
        ElseIf validThrough_Year = CurrentYear And validThrough_Month > CurrentMonth Then
            licenseValid = True
        ElseIf validThrough_Year = CurrentYear And validThrough_Month = CurrentMonth And validThrough_Day > CurrentDay Then
            licenseValid = True
        Else
            ' invalid
        End If
        ' Close is called from inside Load after the message, so the form closes as soon as
        ' startup ends.
        If licenseValid = False Then
            MessageBox.Show("Licensen för pogrammet gäller inte längre" & vbCrLf & "Kontakta xxxxxxxxx")
            Me.Close()
        End If


    End Sub

    Private Sub CalculateBeam()

        If Beam.Material = "Concrete" Then

            Dim i As Integer
            For i = Beam.startElementIndex To Beam.endElementIndex - 1
                Beam.ElementArray(i).GetConcreteElement().nBottomReinforcementBars = 0
                Beam.ElementArray(i).GetConcreteElement().nTopReinforcementBars = 0
                Beam.ElementArray(i).GetConcreteElement().Reset_I()
            Next i


        End If
        ' Kept so that the category count can be put back after the combination loop has zeroed
        ' it.
        Dim nLoadCategories As Integer
        nLoadCategories = Beam.eurocodeLoad.nLoadCategories  'Om det finns eurocodelast så sparas antal lastkategorier,

        ' Three cases: user-defined loads get one ultimate-state calculation, Eurocode categories
        ' get one calculation per load combination, and a beam with neither gets a single plain
        ' calculation.
        If Beam.nLoads > 0 Then
            Beam.ServiceLimitstate = False
            Beam.Calculate(False)
            reDraw()

        ElseIf Beam.eurocodeLoad.nLoadCategories > 0 Then

            ' The combination count is zeroed and then rebuilt by the three SetQd calls, for
            ' quasi-permanent, ultimate state with the beam's safety class, and serviceability, so
            ' the loop below reads the fresh count.
            Beam.eurocodeLoad.nLoadCombinations = 0
            Beam.eurocodeLoad.SetQd_Kvasipermanent()
            Beam.eurocodeLoad.SetQd_UltimatLimitState(Beam.SafetyClass)
            Beam.eurocodeLoad.SetQd_ServiceLimitState()

            ' The beam's stored results are reset before the first combination, so that each
            ' UpdateDimVal call below only collects results from this run.
            Beam.ResetForLoadCombinationCalculations()
            Beam.eurocodeLoad.nLoadCategories = 0 'Ta bort eurocodelast tillfälligt.

            Dim iComb As Integer
            ' For each combination the loads are made from it, the limit-state flag is set, the
            ' beam is calculated, and its results are folded into the collected values.
            For iComb = 0 To Beam.eurocodeLoad.nLoadCombinations - 1

                ' Load limit state design-----------------------------------------------------------
                Beam.CreateLoadFromLoadCombination(Beam.eurocodeLoad.EuroLoadCombinationsArray(iComb))
                ' The combination described as "Kvasipermanent" is always run with
                ' ServiceLimitstate False; every other combination takes the flag it carries.
                If Beam.eurocodeLoad.EuroLoadCombinationsArray(iComb).LoadCaseDescription = "Kvasipermanent" Then
                    Beam.ServiceLimitstate = False
                Else
                    Beam.ServiceLimitstate = Beam.eurocodeLoad.EuroLoadCombinationsArray(iComb).ServiceLimitState
                End If
                Beam.Calculate(False)

                ' In step mode each combination is drawn and a modal box names it, so the loop
                ' waits until the user closes it.
                If DrawAllLoadCombinations Then
                    reDraw()
                    MsgBox(Beam.eurocodeLoad.EuroLoadCombinationsArray(iComb).LoadCaseDescription)
                End If

                ' The description picks which stored results the combination updates, the same way
                ' it set the limit-state flag above.
                If Beam.eurocodeLoad.EuroLoadCombinationsArray(iComb).LoadCaseDescription = "Kvasipermanent" Then

                    Beam.UpdateDimValForKvasiPermanentLoadCombination() ' Save deflections and stresses from a service limit state = kvasipermanent load combination
                Else
                    Beam.UpdateDimValInLoadCombinationCalculations() ' Save deflections and stresses from a ultimatte limit state for all load combinations
                End If

            Next iComb
            Beam.nLoads = 0 ' Do not convert a an eurocodeload to beam loads for calculations. Eurcode loads cannot be edited
            ' Copies the values collected over all combinations onto the beam, where DrawBeam and
            ' ResultText read them.
            Beam.PutDimValFromLoadCombinationCalculationsToBeamForPlotting()

            Beam.eurocodeLoad.nLoadCategories = nLoadCategories ' Sätta tillbaka eurocodelast.
            reDraw() 'Måste ritas om en gång så att dimensioner (stress och deflection plottas i I-stället för de första lastkalkyleringarna)

        Else

            Beam.Calculate(False)
            reDraw()
        End If

    End Sub



    Private Sub BeräknaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeräknaToolStripMenuItem.Click
        ' The beam is autosaved before every calculation, so the state that was calculated is on
        ' disk even if the calculation fails.
        AutoSave()
        If Beam.nLoads > 0 Then
            ' With concrete and user-defined loads a message warns how cracks and deflection are
            ' treated before the calculation runs.
            If Beam.Material = "Concrete" Then
                MessageBox.Show("Vid beräkning av betong med egen last i stället för Eurocode-last räknas all last som kvasipermanent last vid beräkning av sprickor och nedböjning")
            End If
        End If
        CalculateBeam()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ValviVan_mainform_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The menus' enabled state follows the beam and the edit box on every paint; reDraw also
        ' updates them.
        Me.EnableDisableToolstripMenus()
    End Sub

    Private Sub ValviVan_mainform_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        ' The readout is dropped because its stored position belongs to the old layout.
        plotLeadText = False
        ' Only a real size change moves the beam line, the diagram axis and the check boxes; a
        ' plain move of the window keeps them.
        If oldHeight <> Me.Height Or oldWidth <> Me.Width Then
            sideMargin = 100
            topPosBeam = Me.Height * 0.2
            topPosDiagrams = Me.Height * 0.65

            PlotMoment_CheckBox.SetBounds(sideMargin / 6.0, topPosDiagrams, 100, 25)
            PlotShearforce_CheckBox.SetBounds(sideMargin / 6.0, topPosDiagrams + 25, 100, 25)
            PlotDeflection_CheckBox.SetBounds(sideMargin / 6.0, topPosDiagrams + 50, 100, 25)
            reDraw()
        End If
    End Sub

    Private Sub ValviVan_mainform_MouseClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseClick
        Dim i As Short
        ' Any click, of either button, first hides the previous readout.
        leadTextMax = ""
        leadTextMin = ""
        leadTextBTG = ""
        leadTextXpos = ""
        plotLeadText = False

        If e.Button = MouseButtons.Right Then
            ' The vertical band is 2000 px wide, so a right click in practice shows values for
            ' whatever column is clicked.
            If (Math.Abs(e.Y - topPosBeam)) < 2000 Then
                If e.X >= sideMargin Then
                    If e.X <= Me.Width - sideMargin Then
                        ' Needs a calculated mesh: with dx 0 no element can be picked.
                        If Beam.dx > 0 Then
                            ' Screen x → metres → element: sideMargin 100, a click at x 400 and
                            ' xScale 50 px/m give 6 m; with dx 0.1 that is element 60, which is
                            ' then shifted by extraElementsOnLeftSide and capped at
                            ' LastBeamElement.
                            i = CShort(((e.X - sideMargin) / xScale) / Beam.dx)
                            i = i + Beam.extraElementsOnLeftSide
                            i = Math.Min(i, LastBeamElement())

                            ' The shown x is measured from the left end of the drawn beam, the
                            ' same origin DrawBeam uses.
                            leadTextXpos = "x = " & Math.Round((e.X - sideMargin) / xScale, 3).ToString & " m"
                            ' Forces are stored in N and N·m and deflections in m: dividing by
                            ' 1000 gives kN and kNm, and multiplying by 1000 gives mm. This line
                            ' pairs minMoment with maxShearForce and minDeflection, the next line
                            ' the opposite three.
                            leadTextMax = "M= " & Math.Round(Beam.ElementArray(i).minMoment / 1000, 1).ToString & " kNm " & " V= " & Math.Round(Beam.ElementArray(i).maxShearForce / 1000, 1).ToString & " kN " & " y= " & Math.Round(Beam.ElementArray(i).minDeflection * 1000, 1).ToString & " mm"
                            leadTextMin = "M= " & Math.Round(Beam.ElementArray(i).maxMoment / 1000, 1).ToString & "kNm " & " V= " & Math.Round(Beam.ElementArray(i).minShearForce / 1000, 1).ToString & "kN " & " y= " & Math.Round(Beam.ElementArray(i).maxDeflection * 1000, 1).ToString & " mm"
                            textPosX = e.X
                            textPosY = e.Y + 10
                            If Beam.Material = "Concrete" Then
                                If Beam.ElementArray(i).GetConcreteElement().nBottomReinforcementBars > 0 Then
                                    leadTextBTG = "UK:" & Beam.ElementArray(i).GetConcreteElement().GetReinforcementBottom() & "  "
                                End If
                                If Beam.ElementArray(i).GetConcreteElement().nTopReinforcementBars > 0 Then
                                    leadTextBTG += "ÖK:" & Beam.ElementArray(i).GetConcreteElement().GetReinforcementTop() & "  "
                                End If
                                leadTextBTG += "I = " & Math.Round(1000000 * Beam.ElementArray(i).GetConcreteElement().GetI(), 0).ToString & " e-6 " & " m^4"
                            End If

                            ' reDraw at the end of this handler would redraw anyway; this draw
                            ' shows the readout at once.
                            plotLeadText = True
                            Me.reDraw()
                        End If
                    End If
                End If
            End If
        End If


        If e.Button = MouseButtons.Left Then
            ' While the edit box is open, any left click commits what was typed, wherever it
            ' lands.
            If ScreenInputTextBoxIsOpen Then

                ' Every end type that is ticked is switched off before the geometry changes, so
                ' that the edit works on plain supports; Not Checked is False here.
                If KonsolHögerToolStripMenuItem.Checked Then
                    Beam.SetConsoleRight(Not KonsolHögerToolStripMenuItem.Checked)
                End If
                If KonsolVänsterToolStripMenuItem.Checked Then
                    Beam.SetConsoleLeft(Not KonsolVänsterToolStripMenuItem.Checked)
                End If
                If FastInspHögerToolStripMenuItem.Checked Then
                    Beam.SetFixedSupportRight(Not FastInspHögerToolStripMenuItem.Checked)
                End If
                If FastInspVänsterToolStripMenuItem.Checked Then
                    Beam.SetFixedSupportLeft(Not FastInspVänsterToolStripMenuItem.Checked)
                End If

                ' The typed value is cleaned and read as metres; the new length is compared with
                ' the stored distance from the previous support.
                Dim utils As New SBCUtilities
                utils.CleanUpStringForReading(ScreenInputTextBox.Text)
                Dim newSpanLength = utils.strToDouble(ScreenInputTextBox.Text)
                Dim oldSpanLength = Beam.supportArray(SupportBeingEdited).position - Beam.supportArray(SupportBeingEdited - 1).position
                ' Supports at 0, 4 and 10 m with support 2 edited from 6 to 7 m give a delta of +1
                ' m, applied either to the span length or to the support position.
                Dim deltaSpanLength = newSpanLength - oldSpanLength


                ' Entering 0 removes the span, or the support, instead of resizing it.
                If IsChangingSpanLength Then
                    If newSpanLength = 0 Then
                        Beam.removeSpan(SupportBeingEdited)
                    Else
                        Beam.changeSpanLength(SupportBeingEdited, deltaSpanLength)
                    End If
                    IsChangingSpanLength = False
                ElseIf IsMovingSupport Then
                    If newSpanLength = 0 Then
                        Beam.removeSupport(SupportBeingEdited)
                    Else
                        Beam.moveSupport(SupportBeingEdited, deltaSpanLength)
                    End If
                    IsMovingSupport = False
                ElseIf IsAddingSupport Then
                    IsAddingSupport = False

                End If

                ' The end conditions that were checked are re-applied to the edited geometry, a console
                ' through its Konsol item, which refuses one that gives a mechanism.
                If KonsolHögerToolStripMenuItem.Checked Then
                    KonsolHögerToolStripMenuItem_Click(sender, e)
                End If
                If KonsolVänsterToolStripMenuItem.Checked Then
                    KonsolVänsterToolStripMenuItem_Click(sender, e)
                End If
                If FastInspHögerToolStripMenuItem.Checked Then
                    Beam.SetFixedSupportRight(FastInspHögerToolStripMenuItem.Checked)
                End If
                If FastInspVänsterToolStripMenuItem.Checked Then
                    Beam.SetFixedSupportLeft(FastInspVänsterToolStripMenuItem.Checked)
                End If
                ' The box is hidden and disabled and the edit state is reset, so the next left
                ' click goes back to hit-testing.
                ScreenInputTextBox.Text = ""
                ScreenInputTextBox.Visible = False
                ScreenInputTextBox.Enabled = False
                ScreenInputTextBoxIsOpen = False
                SupportBeingEdited = -1
            Else ' Test om man klickar på ett stöd ( in text box kommer upp)

                ' Within 10 px of the beam line, a click near either end of the beam changes that
                ' end's type, and a click near an interior support opens the edit box to move it.
                If (Math.Abs(e.Y - topPosBeam)) < 10 Then

                    ' At an end, a fixed end or a console end goes to the console handler and a
                    ' plain end to the fixed-end handler; each sets the end from its menu item's
                    ' Checked state and releases the other end type first.
                    If (Math.Abs(e.X - sideMargin)) < 5 Then
                        If Beam.hasFixedSupportLeft Then
                            Me.KonsolVänsterToolStripMenuItem_Click(sender, e)
                        ElseIf Beam.hasConsoleLeft Then
                            Me.KonsolVänsterToolStripMenuItem_Click(sender, e)
                        Else
                            Me.FastInspVänsterToolStripMenuItem_Click(sender, e)
                        End If
                    ElseIf (Math.Abs(e.X - (Me.Width - sideMargin))) < 5 Then
                        If Beam.hasFixedSupportRight Then
                            Me.KonsolHögerToolStripMenuItem_Click(sender, e)
                        ElseIf Beam.hasConsoleRight Then
                            Me.KonsolHögerToolStripMenuItem_Click(sender, e)
                        Else
                            Me.FastInspHögerToolStripMenuItem_Click(sender, e)
                        End If

                    Else
                        'Hantera klick på stödpunkter
                        If e.X > sideMargin And e.X < Me.Width + sideMargin Then
                            ' Only interior supports, 1 to nSupports - 2, can be moved; each is
                            ' hit within 10 px of the x DrawBeam stored for it.
                            For i = 1 To Beam.nSupports - 2
                                If (Math.Abs(e.X - SupportScreenPosition_X(i))) < 10 Then
                                    SupportBeingEdited = i

                                    ' The box shows the span to the left of the support, halved
                                    ' for the first span when there is a left console, the same
                                    ' way DrawBeam labels a console span.
                                    Dim newSpanLength As Double = Beam.supportArray(SupportBeingEdited).position - Beam.supportArray(SupportBeingEdited - 1).position

                                    If i = 1 And Beam.hasConsoleLeft Then
                                        newSpanLength = newSpanLength / 2
                                    End If

                                    ScreenInputTextBox.Text = newSpanLength.ToString
                                    ' The box is laid over the label of the span to the support's
                                    ' left, the position DrawBeam stored for that span.
                                    ScreenInputTextBox.SetBounds(SpanLengthTextPosition_X(i - 1), SpanLengthTextPosition_Y, 60, 20)
                                    ScreenInputTextBox.Visible = True
                                    ScreenInputTextBox.Enabled = True
                                    ScreenInputTextBoxIsOpen = True

                                    IsChangingSpanLength = False
                                    IsMovingSupport = True
                                    IsAddingSupport = False
                                End If
                            Next
                        End If
                    End If
                ElseIf e.Y > SpanLengthTextPosition_Y And e.Y < SpanLengthTextPosition_Y + 20 Then
                    For i = 0 To Beam.nSupports - 2
                        ' The hit area is 40 px wide from the label's x, which DrawBeam set 20 px
                        ' left of the span's midpoint, so a click within 20 px either side of the
                        ' midpoint hits; stub spans at x -1000 are never hit.
                        If e.X > SpanLengthTextPosition_X(i) And e.X < SpanLengthTextPosition_X(i) + 40 Then
                            SupportBeingEdited = i + 1

                            Dim newSpanLength As Double = Beam.supportArray(SupportBeingEdited).position - Beam.supportArray(SupportBeingEdited - 1).position
                            ' An end span with a console is shown at half the stored distance, as
                            ' in DrawBeam's labels.
                            If i = 0 And Beam.hasConsoleLeft Then
                                newSpanLength = newSpanLength / 2
                            ElseIf i = Beam.nSupports - 2 And Beam.hasConsoleRight Then
                                newSpanLength = newSpanLength / 2
                            End If
                            ScreenInputTextBox.Text = newSpanLength.ToString
                            ScreenInputTextBox.SetBounds(SpanLengthTextPosition_X(i), SpanLengthTextPosition_Y, 60, 20)
                            ScreenInputTextBox.Visible = True
                            ScreenInputTextBox.Enabled = True
                            ScreenInputTextBoxIsOpen = True

                            IsChangingSpanLength = True
                            IsMovingSupport = False
                            IsAddingSupport = False
                        End If
                    Next
                End If
            End If
        End If

        ' Every click ends in a redraw, which also brings the menus up to date with the edit box.
        Me.reDraw()
    End Sub

    Private Sub ValviVan_mainform_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove
        ' Over the beam's left end the cursor becomes the move cursor, the spot where a click
        ' changes the left end type.
        If (Math.Abs(e.Y - topPosBeam)) < 10 Then
            If (Math.Abs(e.X - sideMargin)) < 5 Then
                Me.Cursor = Cursors.SizeAll
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each diagram check box only triggers a redraw; DrawBeam reads the Checked states itself.
    ''' </summary>
    Private Sub PlotMoment_CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PlotMoment_CheckBox.CheckedChanged
        reDraw()
    End Sub

    Private Sub PlotShearforce_CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PlotShearforce_CheckBox.CheckedChanged
        reDraw()
    End Sub

    Private Sub PlotDeflection_CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PlotDeflection_CheckBox.CheckedChanged
        reDraw()
    End Sub

    Private Sub PlotGrid_CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PlotGrid_CheckBox.CheckedChanged
        reDraw()
    End Sub

    Private Sub PlotI_CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PlotI_CheckBox.CheckedChanged
        reDraw()
    End Sub

    Private Sub PlotnBars_CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PlotnBars_CheckBox.CheckedChanged
        reDraw()
    End Sub

    ''' <summary>
    ''' The typed text is parsed by setSupportDeflections; the beam is then marked unsaved and
    ''' recalculated.
    ''' </summary>
    Private Sub StödförskjutningToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StödförskjutningToolStripMenuItem.Click
        Dim dlg As New GenericInput_dlg
        dlg.PointToClient(Me.Location)
        dlg.Text = "Stödförskjutning"
        dlg.Input_Textbox.Focus()

        If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then ' Viewing the Dialog modally
            Beam.setSupportDeflections(dlg.Input_Textbox.Text)
            Beam.isSaved = False
            Me.CalculateBeam()
        End If
    End Sub

    ''' <summary>
    ''' User-defined loads are refused while Eurocode load categories exist, because the two cannot
    ''' be combined; the radio buttons choose between a free load and a bound one.
    ''' </summary>
    Private Sub PunktlastToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PunktlastToolStripMenuItem.Click
        If Beam.eurocodeLoad.nLoadCategories > 0 Then
            MsgBox("Cannot mix userdefined loads and Eurocode loads. Remove Eurocode loads first")
            Exit Sub

        Else


            Dim dlg As New GenericInput_dlg
            dlg.PointToClient(Me.Location)
            dlg.Text = "Addera punktlast"
            dlg.BoundedLoad_radio.Visible = True
            dlg.FreeLoadRadio.Visible = True

            dlg.Input_Textbox.Focus()

            If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then ' Viewing the Dialog modally
                Dim free = dlg.FreeLoadRadio.Checked
                Beam.AddPointLoad(dlg.Input_Textbox.Text, free)
                Beam.isSaved = False
                Me.CalculateBeam()
            End If

        End If

    End Sub

    Private Sub NyaSpännvidderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NyaSpännvidderToolStripMenuItem.Click
        Dim dlg As New GenericInput_dlg
        dlg.PointToClient(Me.Location)
        dlg.Text = "Nya spännvider"
        dlg.Input_Textbox.Focus()

        If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then ' Viewing the Dialog modally
            ' As in the span edit, the checked ends are switched off for the new spans and on again.
            ' A console goes on through its Konsol item, which refuses one that gives a mechanism.
            If KonsolHögerToolStripMenuItem.Checked Then Beam.SetConsoleRight(False)
            If KonsolVänsterToolStripMenuItem.Checked Then Beam.SetConsoleLeft(False)
            If FastInspHögerToolStripMenuItem.Checked Then Beam.SetFixedSupportRight(False)
            If FastInspVänsterToolStripMenuItem.Checked Then Beam.SetFixedSupportLeft(False)
            ' The new supports are read from the typed text, with the end types switched off as
            ' the lines above require.
            Beam.setNewSupports(dlg.Input_Textbox.Text, False)
            If KonsolHögerToolStripMenuItem.Checked Then KonsolHögerToolStripMenuItem_Click(sender, e)
            If KonsolVänsterToolStripMenuItem.Checked Then KonsolVänsterToolStripMenuItem_Click(sender, e)
            If FastInspHögerToolStripMenuItem.Checked Then Beam.SetFixedSupportRight(True)
            If FastInspVänsterToolStripMenuItem.Checked Then Beam.SetFixedSupportLeft(True)
            Beam.isSaved = False
            Me.CalculateBeam()
        End If
    End Sub

    ''' <summary>
    ''' Same guard and free/bound choice as the point load, for a distributed load.
    ''' </summary>
    Private Sub LinjelastToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LinjelastToolStripMenuItem.Click
        If Beam.eurocodeLoad.nLoadCategories > 0 Then
            MsgBox("Cannot mix userdefined loads and Eurocode loads. Remove Eurocode loads first")
            Exit Sub

        Else
            Dim dlg As New GenericInput_dlg
            dlg.PointToClient(Me.Location)
            dlg.Text = "Addera linjelast"
            dlg.BoundedLoad_radio.Visible = True
            dlg.FreeLoadRadio.Visible = True

            dlg.Input_Textbox.Focus()

            If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then ' Viewing the Dialog modally
                Dim free = dlg.FreeLoadRadio.Checked
                Beam.AddDistributedLoad(dlg.Input_Textbox.Text, free)
                Beam.isSaved = False
                Me.CalculateBeam()
            End If
        End If

    End Sub

    Private Sub ValviVan_mainform_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub ValviVan_mainform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While the edit box is open, keys go to the box, not to autosave browsing or readout
        ' movement.
        If ScreenInputTextBoxIsOpen Then Exit Sub

        If e.KeyCode = Keys.ShiftKey Then
            shiftIsDown = True
        End If

        ' Enter swaps the current beam for an autosaved file, so an unsaved beam first gets a save
        ' prompt: Cancel stops, and Yes runs the save handler.
        If e.KeyCode = Keys.Enter Then
            If Beam.isSaved = False Then
                Dim result = MsgBox("Spara pågående beräkning?", MsgBoxStyle.YesNoCancel)
                If result = MsgBoxResult.Cancel Then
                    Exit Sub
                ElseIf result = MsgBoxResult.Yes Then
                    SparaToolStripMenuItem_Click(sender, e)
                End If

            End If
            Dim autoSavedFilePath As String

            ' The first browse reads the counter file and starts one past the newest file, so the
            ' first Enter (−1) opens the newest. With 7 in the file, Enter opens Autosaved7, then
            ' 6. After an AutoSave in this session FileCounter already equals lastAutoSave, so the
            ' first Enter opens the file before the newest.
            If FileCounter = -1 Then
                Try

                    ' ---------------------------------------
                    ' Check if the file/folder exists
                    ' ---------------------------------------
                    Using sr As New StreamReader("AutoSavedCounter")

                        Dim line As String

                        line = sr.ReadLine
                        lastAutoSave = CInt(line)
                        FileCounter = CInt(CDbl(line) + 1)
                        sr.Close()

                    End Using


                Catch ex As Exception
                    ' -----------------------------------------------
                    ' Error of some kind. The file may not exist.
                    ' -----------------------------------------------

                End Try
            End If

            ' Shift+Enter steps forward and Enter steps back. Going below 0 wraps to lastAutoSave,
            ' and going above it wraps to 0; with no counter file lastAutoSave is 0, so only
            ' Autosaved0 is reachable.
            If shiftIsDown Then
                FileCounter += 1
            Else
                FileCounter -= 1
            End If
            If FileCounter < 0 Then
                FileCounter = lastAutoSave
            ElseIf FileCounter > lastAutoSave Then
                FileCounter = 0
            End If



            autoSavedFilePath = "Autosaved" + FileCounter.ToString + ".sbb"
            ' A fresh beam is drawn empty before reading, and ReadData is called with mode 1, the
            ' mode AutoSave writes with.
            Beam = New SBCBeam

            reDraw()

            Beam.ReadData(autoSavedFilePath, 1)
            Beam.isSaved = True

            ' The form's material copies are taken back from element 0, so that later material or
            ' section changes build on the file's materials.
            Material = Beam.Material

            If Material = "Timber" Then
                TimberMaterial = Beam.ElementArray(0).GetTimberMaterial
            ElseIf Material = "Steel" Then
                SteelMaterial = Beam.ElementArray(0).GetSteelMaterial
            ElseIf Material = "Concrete" Then
                ConcreteMaterial = Beam.ElementArray(0).GetConcreteElement().GetConcreteMaterial()
                ConcreteSection = Beam.ElementArray(0).GetConcreteElement().GetConcreteSection()
                TopReinforcementMaterial = Beam.ElementArray(0).GetConcreteElement().GetTopReinforcementMaterial()
                BottomReinforcementMaterial = Beam.ElementArray(0).GetConcreteElement().GetBottomReinforcementMaterial()
                StirrupReinforcementMaterial = Beam.ElementArray(0).GetConcreteElement().GetStirrupReinforcementMaterial()
            End If

            reDraw()
            ' The end-type menu checks and the safety class menu follow the loaded beam, so the
            ' next menu click starts from its real state.
            KonsolHögerToolStripMenuItem.Checked = Beam.hasConsoleRight
            KonsolVänsterToolStripMenuItem.Checked = Beam.hasConsoleLeft
            FastInspHögerToolStripMenuItem.Checked = Beam.hasFixedSupportRight
            FastInspVänsterToolStripMenuItem.Checked = Beam.hasFixedSupportLeft
            CheckSafetyClass()

            If Beam Is Nothing Then
            Else
                Me.Text = Me.sValviVan_Version + "-" + Me.CompileDate + "  -" + autoSavedFilePath
            End If


        End If
        ' With a readout shown, V and H move it one element width, at least 1 px, to the left or
        ' right, clamped to the ends of the beam.
        If Me.plotLeadText Then
            If e.KeyCode = Keys.V Then
                textPosX -= Math.Max(xScale * Beam.dx, 1)
            ElseIf e.KeyCode = Keys.H Then
                textPosX += Math.Max(xScale * Beam.dx, 1)
            End If
            If textPosX < sideMargin Then
                textPosX = sideMargin
            ElseIf textPosX > sideMargin + Beam.totalLength * xScale Then
                textPosX = sideMargin + Beam.totalLength * xScale
            End If

            ' The lead text at the clamped x position is the one a right click there shows.
            ValviVan_mainform_MouseClick(sender, New MouseEventArgs(MouseButtons.Right, 1, textPosX, textPosY - 10, 0))

        End If
    End Sub


    Private Sub ClearAllLoadsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearAllLoadsToolStripMenuItem.Click
        If MsgBox("Ta bort all last på balken?", vbYesNo) = vbYes Then

            ' Clearing every load also drops the axial force and the Eurocode flag; the beam is
            ' then recalculated without loads.
            Beam.nLoads = 0
            Beam.eurocodeLoad.nLoadCategories = 0
            Beam.NEd = 0
            Beam.hasEuroCodeLoad = False
            Beam.isSaved = False
            Me.CalculateBeam()

        End If

    End Sub

    Private Sub SparaSomToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SparaSomToolStripMenuItem.Click
        Dim saveFileDialog1 As New SaveFileDialog()

        saveFileDialog1.InitialDirectory = "c:\SB-balk"
        saveFileDialog1.Filter = "txt files (*.sbb)|*.sbb|All files (*.*)|*.*"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.RestoreDirectory = True

        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            ' User saves use mode 0, autosaves mode 1.
            Beam.WriteData(saveFileDialog1.FileName, 0)
        End If

        ' The title is rebuilt from Beam.filePath even if the dialog was cancelled.
        If Beam Is Nothing Then
        Else
            Me.Text = Me.sValviVan_Version + "-" + Me.CompileDate + "  -" + Beam.filePath

        End If
    End Sub

    Private Sub SparaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SparaToolStripMenuItem.Click
        ' A beam without a file path goes through Save As; otherwise it is written back to its own
        ' file.
        If Beam.filePath = "" Then
            SparaSomToolStripMenuItem_Click(sender, e)
        Else
            Beam.WriteData(Beam.filePath, 0)
        End If
    End Sub

    Private Sub ÖppnaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ÖppnaToolStripMenuItem.Click
        Dim OpenFileDialog1 As New OpenFileDialog()


        OpenFileDialog1.InitialDirectory = "c:\SB-balk"
        OpenFileDialog1.Filter = "txt files (*.sbb)|*.sbb|All files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' A fresh beam, with both console checks cleared and the menus updated, is in place
            ' before the file is read into it.
            Beam = New SBCBeam
            KonsolVänsterToolStripMenuItem.Checked = False
            KonsolHögerToolStripMenuItem.Checked = False
            Me.EnableDisableToolstripMenus()


            reDraw()
            Beam.ReadData(OpenFileDialog1.FileName, 0)
            ' The form's material copies come from element 0, so the material and section menus
            ' start from the file's choices.
            Material = Beam.Material

            If Material = "Timber" Then
                TimberMaterial = Beam.ElementArray(0).GetTimberMaterial
            ElseIf Material = "Steel" Then
                SteelMaterial = Beam.ElementArray(0).GetSteelMaterial
            ElseIf Material = "Concrete" Then
                ConcreteMaterial = Beam.ElementArray(0).GetConcreteElement().GetConcreteMaterial()
                ConcreteSection = Beam.ElementArray(0).GetConcreteElement().GetConcreteSection()
            End If

            KonsolHögerToolStripMenuItem.Checked = Beam.hasConsoleRight
            KonsolVänsterToolStripMenuItem.Checked = Beam.hasConsoleLeft
            FastInspHögerToolStripMenuItem.Checked = Beam.hasFixedSupportRight
            FastInspVänsterToolStripMenuItem.Checked = Beam.hasFixedSupportLeft
            CheckSafetyClass()

            ' For concrete, each New and setGrade is replaced on the next line, so the fields end
            ' up holding what element 0's getters return.
            If Beam.Material = "Concrete" Then
                Material = "Concrete"
                Beam.Material = "Concrete"

                ConcreteMaterial = New SBCConcreteMaterial
                ConcreteMaterial.setGrade(Beam.ElementArray(0).GetConcreteElement().GetConcreteMaterial().GetMaterialType)
                ConcreteMaterial = Beam.ElementArray(0).GetConcreteElement().GetConcreteMaterial()

                TopReinforcementMaterial = New SBCReinforcementMaterial()
                TopReinforcementMaterial = Beam.ElementArray(0).GetConcreteElement().GetTopReinforcementMaterial()
                BottomReinforcementMaterial = New SBCReinforcementMaterial()
                BottomReinforcementMaterial = Beam.ElementArray(0).GetConcreteElement().GetBottomReinforcementMaterial()
                StirrupReinforcementMaterial = New SBCReinforcementMaterial()
                StirrupReinforcementMaterial = Beam.ElementArray(0).GetConcreteElement().GetStirrupReinforcementMaterial()


            End If
            reDraw()
        End If
        If Beam Is Nothing Then
        Else
            Me.Text = Me.sValviVan_Version + "-" + Me.CompileDate + "  -" + Beam.filePath

        End If


    End Sub


    Private Sub EurocodePKlastToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EurocodePKlastToolStripMenuItem.Click
        ' The dialog receives the beam itself and edits its Eurocode loads there; afterwards the
        ' beam is only redrawn and marked unsaved, and Calculate must be chosen to see results.
        Dim dlg As New EditBeamLoads_Dlg
        dlg.LastWidth = Beam.LastLoadWidth

        dlg.Beam = Beam

        dlg.ShowDialog()
        DrawAllLoadCombinations = dlg.ShowAllLoadComb
        CheckSafetyClass()

        Me.reDraw()
        Beam.isSaved = False


    End Sub

    ''' <summary>
    ''' Same guard as the other user-defined loads; a point moment is always bound to the beam.
    ''' </summary>
    Private Sub PunktmomentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PunktmomentToolStripMenuItem.Click
        If Beam.eurocodeLoad.nLoadCategories > 0 Then
            MsgBox("Cannot mix userdefined loads and Eurocode loads. Remove Eurocode loads first")
            Exit Sub

        Else
            Dim dlg As New GenericInput_dlg
            dlg.PointToClient(Me.Location)
            dlg.Text = "Addera punktmoment"
            dlg.BoundedLoad_radio.Visible = False
            dlg.FreeLoadRadio.Visible = False
            dlg.Input_Textbox.Focus()

            If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then ' Viewing the Dialog modally
                Dim free = False

                ' Beam.Calculate is called directly, not CalculateBeam, so the concrete reset and
                ' the load combination path are skipped here.
                Beam.AddConcentratedMomentLoad(dlg.Input_Textbox.Text, free)
                Beam.isSaved = False
                Beam.Calculate(False)

            End If
            Me.reDraw()
        End If

    End Sub

    Private Sub EurocodePKlastToolStripMenuItem_Paint(sender As Object, e As PaintEventArgs) Handles EurocodePKlastToolStripMenuItem.Paint


    End Sub

    Private Sub StålToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StålToolStripMenuItem.Click
        Dim steelMaterialDlg As New Steelmaterial_dlg
        ' Coming from no material, timber or concrete, the new steel grade goes straight on to the
        ' section dialog, which builds the elements; steel to steel only swaps the material and
        ' keeps the sections. No recalculation runs in any case.
        Select Case Material

            Case ""

                If steelMaterialDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Material = "Steel"
                    SteelMaterial = New SBCSteelMaterial
                    SteelMaterial.setGrade(steelMaterialDlg.GetSteelGrade)
                    ProfilToolStripMenuItem_Click(Me, e)
                    Beam.isSaved = False
                End If

            Case "Steel"

                If steelMaterialDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Material = "Steel"
                    SteelMaterial = New SBCSteelMaterial
                    SteelMaterial.setGrade(steelMaterialDlg.GetSteelGrade)
                    Beam.ChangeSteelmaterial(SteelMaterial)
                    Beam.isSaved = False
                End If

            Case "Timber"


                If steelMaterialDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Material = "Steel"
                    SteelMaterial = New SBCSteelMaterial
                    SteelMaterial.setGrade(steelMaterialDlg.GetSteelGrade)
                    ProfilToolStripMenuItem_Click(Me, e)
                    Beam.isSaved = False
                End If

            Case "Concrete"


                If steelMaterialDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Material = "Steel"
                    SteelMaterial = New SBCSteelMaterial
                    SteelMaterial.setGrade(steelMaterialDlg.GetSteelGrade)
                    ProfilToolStripMenuItem_Click(Me, e)
                    Beam.isSaved = False
                End If


            Case Else
                MsgBox("Ändra material till Stål")

        End Select


    End Sub

    Private Sub BetongToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BetongToolStripMenuItem.Click
        Dim ConcreteMaterial_dlg As New ConcreteMaterial_dlg

        ' The dialog starts from the form's current materials; with no reinforcement chosen yet,
        ' top and bottom default to the grade at GradeArray(1) with 16 mm bars.
        If ConcreteMaterial Is Nothing Then
        Else
            ConcreteMaterial_dlg.ConcreteMaterial = ConcreteMaterial
        End If

        If TopReinforcementMaterial Is Nothing Then
            ConcreteMaterial_dlg.TopReinforcementMaterial.setGrade(ConcreteMaterial_dlg.TopReinforcementMaterial.GradeArray(1))
            ConcreteMaterial_dlg.TopReinforcementMaterial.Diameter = 0.016
        Else
            ConcreteMaterial_dlg.TopReinforcementMaterial.MaterialType = TopReinforcementMaterial.MaterialType
            ConcreteMaterial_dlg.TopReinforcementMaterial.Diameter = TopReinforcementMaterial.Diameter

        End If

        If BottomReinforcementMaterial Is Nothing Then
            ConcreteMaterial_dlg.BottomReinforcementMaterial.setGrade(ConcreteMaterial_dlg.BottomReinforcementMaterial.GradeArray(1))
            ConcreteMaterial_dlg.BottomReinforcementMaterial.Diameter = 0.016
        Else
            ConcreteMaterial_dlg.BottomReinforcementMaterial.MaterialType = BottomReinforcementMaterial.MaterialType
            ConcreteMaterial_dlg.BottomReinforcementMaterial.Diameter = BottomReinforcementMaterial.Diameter
        End If
        If StirrupReinforcementMaterial Is Nothing Then
        Else
            ConcreteMaterial_dlg.StirrupReinforcementMaterial.MaterialType = StirrupReinforcementMaterial.MaterialType
            ConcreteMaterial_dlg.StirrupReinforcementMaterial.Diameter = StirrupReinforcementMaterial.Diameter
            ' The stirrup angle is multiplied by 180/π before it goes into the dialog, so π/2
            ' shows as 90.
            ConcreteMaterial_dlg.StirrupReinforcementMaterial.alfa_Stirrup = StirrupReinforcementMaterial.alfa_Stirrup * 180 / Math.PI
        End If

        ' The user-defined minimum reinforcement is shown only when element 0 already is concrete;
        ' how it is shown depends on the section type.
        If Not Beam.ElementArray(0).GetConcreteElement() Is Nothing Then
            ConcreteMaterial_dlg.UserDefinedMinReinforcementTop = Beam.ElementArray(0).GetConcreteElement().userDefinedMinReinforcementArea_top
            ConcreteMaterial_dlg.UserDefinedMinReinforcementBottom = Beam.ElementArray(0).GetConcreteElement().userDefinedMinReinforcementArea_bottom

            If Beam.ElementArray(0).GetConcreteElement().GetConcreteSection().SectionType = "Rektangulär balk" Then
                ConcreteMaterial_dlg.ConcreteSectionType = "Rektangulär balk"

                ConcreteMaterial_dlg.noOfMinReinfBars_Top_ComboBox.Visible = True
                ConcreteMaterial_dlg.noOfMinReinfBars_Bottom_ComboBox.Visible = True
                ConcreteMaterial_dlg.Spacing_bottom_txtbox.Visible = False
                ConcreteMaterial_dlg.Spacing_top_txtbox.Visible = False
                ConcreteMaterial_dlg.MinArmering_txt.Text = "Antal stänger"

                If ConcreteMaterial_dlg.UserDefinedMinReinforcementTop > 0 Then
                    ConcreteMaterial_dlg.UserDefMinReinf_Top_CheckBox.Checked = True

                    ' For a beam the area becomes a bar count rounded to nearest: 603e-6 m² over
                    ' 201e-6 m² per bar is 3.0, so 3 bars, combo index 2, because the list starts
                    ' at 1 bar.
                    Dim noOfBars_Top As Integer = Int(ConcreteMaterial_dlg.UserDefinedMinReinforcementTop / ConcreteMaterial_dlg.TopReinforcementMaterial.BarArea + 0.5)
                    ConcreteMaterial_dlg.noOfMinReinfBars_Top_ComboBox.SelectedIndex = noOfBars_Top - 1

                End If
                If ConcreteMaterial_dlg.UserDefinedMinReinforcementBottom > 0 Then
                    ConcreteMaterial_dlg.UserDefMinReinf_Bottom_CheckBox.Checked = True

                    Dim noOfBars_Bottom As Integer = Int(ConcreteMaterial_dlg.UserDefinedMinReinforcementBottom / ConcreteMaterial_dlg.BottomReinforcementMaterial.BarArea + 0.5)
                    ConcreteMaterial_dlg.noOfMinReinfBars_Bottom_ComboBox.SelectedIndex = noOfBars_Bottom - 1
                End If

            ElseIf Beam.ElementArray(0).GetConcreteElement().GetConcreteSection().SectionType = "Platta" Then

                ConcreteMaterial_dlg.ConcreteSectionType = "Platta"

                ConcreteMaterial_dlg.noOfMinReinfBars_Top_ComboBox.Visible = False
                ConcreteMaterial_dlg.noOfMinReinfBars_Bottom_ComboBox.Visible = False
                ConcreteMaterial_dlg.Spacing_bottom_txtbox.Visible = True
                ConcreteMaterial_dlg.Spacing_top_txtbox.Visible = True
                ConcreteMaterial_dlg.MinArmering_txt.Text = "s-avstånd [mm]"

                If ConcreteMaterial_dlg.UserDefinedMinReinforcementTop > 0 Then
                    ConcreteMaterial_dlg.UserDefMinReinf_Top_CheckBox.Checked = True
                    ' For a slab the area per metre becomes a spacing in mm: 1005e-6 / 201e-6 = 5
                    ' bars per metre → 1000 / 5 = 200 mm; Int truncates to whole mm.
                    Dim s_betong_Top As Integer = Int(1000 / (ConcreteMaterial_dlg.UserDefinedMinReinforcementTop / ConcreteMaterial_dlg.TopReinforcementMaterial.BarArea))
                    ConcreteMaterial_dlg.Spacing_top_txtbox.Text = s_betong_Top.ToString

                End If
                If ConcreteMaterial_dlg.UserDefinedMinReinforcementBottom > 0 Then

                    ConcreteMaterial_dlg.UserDefMinReinf_Bottom_CheckBox.Checked = True
                    Dim s_betong_Bottom As Integer = Int(1000 / (ConcreteMaterial_dlg.UserDefinedMinReinforcementBottom / ConcreteMaterial_dlg.BottomReinforcementMaterial.BarArea))
                    ConcreteMaterial_dlg.Spacing_bottom_txtbox.Text = s_betong_Bottom.ToString
                End If
            Else
                ' Any other section type is shown like a rectangular beam, as a bar count.
                ConcreteMaterial_dlg.ConcreteSectionType = "Rektangulär balk"

                ConcreteMaterial_dlg.noOfMinReinfBars_Top_ComboBox.Visible = True
                ConcreteMaterial_dlg.noOfMinReinfBars_Bottom_ComboBox.Visible = True
                ConcreteMaterial_dlg.Spacing_bottom_txtbox.Visible = False
                ConcreteMaterial_dlg.Spacing_top_txtbox.Visible = False
                ConcreteMaterial_dlg.MinArmering_txt.Text = "Antal stänger"

                If ConcreteMaterial_dlg.UserDefinedMinReinforcementTop > 0 Then
                    ConcreteMaterial_dlg.UserDefMinReinf_Top_CheckBox.Checked = True

                    Dim noOfBars_Top As Integer = Int(ConcreteMaterial_dlg.UserDefinedMinReinforcementTop / ConcreteMaterial_dlg.TopReinforcementMaterial.BarArea + 0.5)
                    ConcreteMaterial_dlg.noOfMinReinfBars_Top_ComboBox.SelectedIndex = noOfBars_Top - 1

                End If
                If ConcreteMaterial_dlg.UserDefinedMinReinforcementBottom > 0 Then
                    ConcreteMaterial_dlg.UserDefMinReinf_Bottom_CheckBox.Checked = True

                    Dim noOfBars_Bottom As Integer = Int(ConcreteMaterial_dlg.UserDefinedMinReinforcementBottom / ConcreteMaterial_dlg.BottomReinforcementMaterial.BarArea + 0.5)
                    ConcreteMaterial_dlg.noOfMinReinfBars_Bottom_ComboBox.SelectedIndex = noOfBars_Bottom - 1
                End If

            End If

        Else
            ' Without a concrete element the dialog shows the bar-count boxes.
            ConcreteMaterial_dlg.noOfMinReinfBars_Top_ComboBox.Visible = True
            ConcreteMaterial_dlg.noOfMinReinfBars_Bottom_ComboBox.Visible = True
            ConcreteMaterial_dlg.Spacing_bottom_txtbox.Visible = False
            ConcreteMaterial_dlg.Spacing_top_txtbox.Visible = False
        End If

        If ConcreteMaterial_dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            ConcreteMaterial = New SBCConcreteMaterial
            ConcreteMaterial.setGrade(ConcreteMaterial_dlg.GetConcreteGrade)
            ConcreteMaterial = ConcreteMaterial_dlg.ConcreteMaterial
            ConcreteMaterial.teta_ShearCracks = ConcreteMaterial_dlg.ConcreteMaterial.teta_ShearCracks * 180 / Math.PI

            ' The reinforcement is rebuilt as new objects from the dialog's grade and diameter, so
            ' the form does not keep the dialog's instances for them.
            TopReinforcementMaterial = New SBCReinforcementMaterial
            TopReinforcementMaterial.setGrade(ConcreteMaterial_dlg.TopReinforcementMaterial.MaterialType)
            TopReinforcementMaterial.Diameter = ConcreteMaterial_dlg.TopReinforcementMaterial.Diameter

            BottomReinforcementMaterial = New SBCReinforcementMaterial
            BottomReinforcementMaterial.setGrade(ConcreteMaterial_dlg.BottomReinforcementMaterial.MaterialType)
            BottomReinforcementMaterial.Diameter = ConcreteMaterial_dlg.BottomReinforcementMaterial.Diameter

            StirrupReinforcementMaterial = New SBCReinforcementMaterial
            StirrupReinforcementMaterial.setGrade(ConcreteMaterial_dlg.StirrupReinforcementMaterial.MaterialType)
            StirrupReinforcementMaterial.Diameter = ConcreteMaterial_dlg.StirrupReinforcementMaterial.Diameter
            StirrupReinforcementMaterial.alfa_Stirrup = ConcreteMaterial_dlg.StirrupReinforcementMaterial.alfa_Stirrup * 180 / Math.PI

            ' Copied so that ProfilToolStripMenuItem_Click puts them on every new concrete element
            ' as well.
            UserDefinedMinReinforcementTop = ConcreteMaterial_dlg.UserDefinedMinReinforcementTop
            UserDefinedMinReinforcementBottom = ConcreteMaterial_dlg.UserDefinedMinReinforcementBottom


            ' Switching to concrete from another material, or from none, opens the section dialog,
            ' which builds the elements; if the beam is already concrete the element is rebuilt at
            ' once with the form's ConcreteSection.
            Select Case Material
                Case ""
                    Material = "Concrete"
                    Beam.Material = "Concrete"
                    ProfilToolStripMenuItem_Click(Me, e)


                Case "Steel"
                    Material = "Concrete"
                    Beam.Material = "Concrete"
                    ProfilToolStripMenuItem_Click(Me, e)

                Case "Timber"
                    Material = "Concrete"
                    Beam.Material = "Concrete"
                    ProfilToolStripMenuItem_Click(Me, e)

                Case "Concrete"
                    Material = "Concrete"
                    Beam.Material = "Concrete"


                    Dim ConcreteElement As New SBCConcreteElement

                    ConcreteElement.SetConcreteMaterial(ConcreteMaterial)
                    ConcreteElement.SetTopReinforcementMaterial(TopReinforcementMaterial)
                    ConcreteElement.SetBottomReinforcementMaterial(BottomReinforcementMaterial)
                    ConcreteElement.SetStirrupReinforcementMaterial(StirrupReinforcementMaterial)
                    ConcreteElement.userDefinedMinReinforcementArea_top = UserDefinedMinReinforcementTop
                    ConcreteElement.userDefinedMinReinforcementArea_bottom = UserDefinedMinReinforcementBottom

                    ConcreteElement.SetConcreteSection(ConcreteSection)
                    ' The whole beam gets the new element through the same -1, -1 arguments every
                    ' element setter in this form uses.
                    Beam.SetConcreteElement(ConcreteElement, -1, -1)

            End Select


            ' The previous crack width and deflection are zeroed, so that the results line shows
            ' no values until the beam is calculated again.
            Beam.maxCrackSize_Concrete = 0
            Beam.maxDeflection = 0

            Me.reDraw()

        End If



    End Sub


    Private Sub EIToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EIToolStripMenuItem.Click

        Dim str As String = "$"

        ' The prompt repeats until the text is numeric or empty; Cancel returns an empty string
        ' and ends the loop.
        Do While Not (IsNumeric(str) Or str = "")
            str = InputBox("Ange styvhet (EI)")
        Loop

        If Not str = "" Then
            ' A plain element with only a stiffness replaces every element, and all material and
            ' section names are cleared, so the concrete and material paths no longer apply.
            Dim ele As New SBCElement
            System.Diagnostics.Debug.WriteLine(str)
            ele.SetEI(CDbl(str))
            Beam.SetElement(ele, -1, -1)
            Beam.Material = ""
            Material = ""
            Beam.BeamMaterial = ""
            Beam.BeamSection = ""
        End If

        ' The beam is recalculated even when the prompt was cancelled.
        Me.CalculateBeam()

    End Sub


    Private Sub ProfilToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProfilToolStripMenuItem.Click
        ' Builds one element from the form's material copy and the section chosen in the dialog,
        ' and puts it on the whole beam; any exception is shown as a message and leaves the beam
        ' as it was.
        Select Case Material


            Case ""
                MsgBox("Välj material först")
                Exit Sub

            Case "Steel"

                Try

                    Dim SteelSection_dlg As New SteelSection_dlg
                    SteelSection = New SBCSteelSection
                    If SteelSection_dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                        System.Diagnostics.Debug.Write("Stagad vid P-laster")
                        System.Diagnostics.Debug.WriteLine("")
                        Dim SteelElement As New SBCSteelElement
                        SteelElement.SetSteelMaterial(SteelMaterial)
                        SteelElement.SetSteelSection(SteelSection_dlg.SteelSection)
                        Beam.SetSteelElement(SteelElement, -1, -1)
                    End If


                Catch ex As Exception
                    MsgBox("Create Steel section error " + ex.Message)
                End Try

            Case "Timber"

                Try

                    Dim TimberSection_dlg As New TimberSection_dlg
                    ' TimberMaterial must already be set; if it is Nothing the exception is caught
                    ' below and shown.
                    TimberSection_dlg.MaterialType = TimberMaterial.MaterialType
                    If TimberSection_dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                        System.Diagnostics.Debug.WriteLine("Fakta om träval")
                        System.Diagnostics.Debug.WriteLine("===============")
                        System.Diagnostics.Debug.Write("Material")
                        System.Diagnostics.Debug.WriteLine(TimberMaterial.Grade)
                        System.Diagnostics.Debug.Write("Rectangular")
                        System.Diagnostics.Debug.WriteLine(TimberSection_dlg.TimberSection.rectangular)
                        System.Diagnostics.Debug.Write("b=")
                        System.Diagnostics.Debug.WriteLine(TimberSection_dlg.TimberSection.b)
                        System.Diagnostics.Debug.Write("h=")
                        System.Diagnostics.Debug.WriteLine(TimberSection_dlg.TimberSection.h)
                        System.Diagnostics.Debug.Write("circular")
                        System.Diagnostics.Debug.WriteLine(TimberSection_dlg.TimberSection.circular)
                        System.Diagnostics.Debug.Write("d=")
                        System.Diagnostics.Debug.WriteLine(TimberSection_dlg.TimberSection.d)

                        Dim TimberElement As New SBCTimberElement
                        TimberElement.SetTimberMaterial(TimberMaterial)
                        TimberElement.SetTimberSection(TimberSection_dlg.TimberSection)
                        Beam.SetTimberElement(TimberElement, -1, -1)
                    End If


                Catch ex As Exception
                    MsgBox("Create timber section error " + ex.Message)
                End Try

            Case "Concrete"

                Try

                    Dim ConcreteSection_dlg As New ConcreteSection_dlg
                    ' The dialog starts from the form's ConcreteSection; the element gets whatever
                    ' section the dialog holds on OK.
                    ConcreteSection_dlg.ConcreteSection = ConcreteSection
                    If ConcreteSection_dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                        Dim ConcreteElement As New SBCConcreteElement
                        ConcreteElement.SetConcreteMaterial(ConcreteMaterial)
                        ConcreteElement.SetTopReinforcementMaterial(TopReinforcementMaterial)
                        ConcreteElement.SetBottomReinforcementMaterial(BottomReinforcementMaterial)
                        ConcreteElement.SetStirrupReinforcementMaterial(StirrupReinforcementMaterial)
                        ConcreteElement.userDefinedMinReinforcementArea_top = UserDefinedMinReinforcementTop
                        ConcreteElement.userDefinedMinReinforcementArea_bottom = UserDefinedMinReinforcementBottom

                        ConcreteElement.SetConcreteSection(ConcreteSection_dlg.ConcreteSection)
                        Beam.SetConcreteElement(ConcreteElement, -1, -1)
                    End If


                Catch ex As Exception
                    MsgBox("Create concrete section error " + ex.Message)
                End Try

        End Select
    End Sub

    Private Sub EnableDisableToolstripMenus()


        ' Every menu is first enabled, then narrowed: a beam of zero length disables all but the
        ' file, support and settings menus, and an open edit box disables all of them.
        MaterialToolStripMenuItem.Enabled = True
        LastToolStripMenuItem.Enabled = True
        ProfilToolStripMenuItem.Enabled = True
        BeräknaToolStripMenuItem.Enabled = True
        LederToolStripMenuItem.Enabled = True
        KonsolVänsterToolStripMenuItem.Enabled = True
        KonsolHögerToolStripMenuItem.Enabled = True
        FastInspHögerToolStripMenuItem.Enabled = True
        FastInspVänsterToolStripMenuItem.Enabled = True
        BeräknaToolStripMenuItem.Enabled = True
        UpplagToolStripMenuItem.Enabled = True
        SäkerhetsklassToolStripMenuItem.Enabled = True
        AvkortningToolStripMenuItem.Enabled = True
        FileToolStripMenuItem.Enabled = True

        If Beam.totalLength = 0 Then
            MaterialToolStripMenuItem.Enabled = False
            LastToolStripMenuItem.Enabled = False
            ProfilToolStripMenuItem.Enabled = False
            BeräknaToolStripMenuItem.Enabled = False
            LederToolStripMenuItem.Enabled = False
            KonsolVänsterToolStripMenuItem.Enabled = False
            KonsolHögerToolStripMenuItem.Enabled = False
            FastInspHögerToolStripMenuItem.Enabled = False
            FastInspVänsterToolStripMenuItem.Enabled = False
            SäkerhetsklassToolStripMenuItem.Enabled = False
            AvkortningToolStripMenuItem.Enabled = False

        Else


            LederToolStripMenuItem.Enabled = True

            ' Sections can only be chosen once a material is chosen.
            If Material = "Steel" Or Material = "Timber" Or Material = "Concrete" Then
            Else
                ProfilToolStripMenuItem.Enabled = False
            End If


        End If


        If ScreenInputTextBoxIsOpen Then
            MaterialToolStripMenuItem.Enabled = False
            LastToolStripMenuItem.Enabled = False
            ProfilToolStripMenuItem.Enabled = False
            BeräknaToolStripMenuItem.Enabled = False
            LederToolStripMenuItem.Enabled = False
            KonsolVänsterToolStripMenuItem.Enabled = False
            KonsolHögerToolStripMenuItem.Enabled = False
            FastInspHögerToolStripMenuItem.Enabled = False
            FastInspVänsterToolStripMenuItem.Enabled = False
            BeräknaToolStripMenuItem.Enabled = False
            UpplagToolStripMenuItem.Enabled = False
            SäkerhetsklassToolStripMenuItem.Enabled = False
            AvkortningToolStripMenuItem.Enabled = False
            FileToolStripMenuItem.Enabled = False

        End If
        If Beam.Material = "Concrete" Then
            Me.PlotnBars_CheckBox.Visible = True
            Me.PlotI_CheckBox.Visible = True
        Else
            Me.PlotnBars_CheckBox.Visible = False
            Me.PlotI_CheckBox.Visible = False
        End If
    End Sub

    Private Sub KonsolVänsterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KonsolVänsterToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' Supports minus joints must be at least 3 for a console, not counting the free end of a
        ' console at the other end nor the stub support of a fixed end here, which the console
        ' replaces. For example, two supports and no joints are refused.
        If Beam.nSupports - Beam.nJoints - If(Beam.hasConsoleRight, 1, 0) - If(Beam.hasFixedSupportLeft, 1, 0) < 3 Then
            MsgBox("Konsol ger mekanism!")
            KonsolVänsterToolStripMenuItem.Checked = Beam.hasConsoleLeft
            Me.Cursor = Cursors.Default
            Exit Sub

        End If
        ' A fixed left end is released through its own handler first, because a console replaces
        ' it; that handler calls back here only if a console already exists.
        If Beam.hasFixedSupportLeft Then
            FastInspVänsterToolStripMenuItem_Click(sender, e)
        End If
        ' The beam takes the menu's Checked state, and the check is then read back from the beam,
        ' so the menu shows the state the beam accepted.
        Beam.SetConsoleLeft(KonsolVänsterToolStripMenuItem.Checked)
        KonsolVänsterToolStripMenuItem.Checked = Beam.hasConsoleLeft
        reDraw()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub KonsolHögerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KonsolHögerToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' The mirror of the left test: three supports, no joints, no left console and a pinned
        ' right end give 3, which is allowed.
        If Beam.nSupports - Beam.nJoints - If(Beam.hasConsoleLeft, 1, 0) - If(Beam.hasFixedSupportRight, 1, 0) < 3 Then
            MsgBox("Konsol ger mekanism!")
            KonsolHögerToolStripMenuItem.Checked = Beam.hasConsoleRight
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If Beam.hasFixedSupportRight Then
            FastInspHögerToolStripMenuItem_Click(sender, e)
        End If
        Beam.SetConsoleRight(KonsolHögerToolStripMenuItem.Checked)
        KonsolHögerToolStripMenuItem.Checked = Beam.hasConsoleRight
        reDraw()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub FastInspVänsterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FastInspVänsterToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' A left console is released first through its handler, because an end cannot have a
        ' console and a fixed support at the same time.
        If Beam.hasConsoleLeft Then
            KonsolVänsterToolStripMenuItem_Click(sender, e)
        End If

        ' The beam takes the menu's Checked state, and the check is read back from the beam.
        Beam.SetFixedSupportLeft(FastInspVänsterToolStripMenuItem.Checked)

        FastInspVänsterToolStripMenuItem.Checked = Beam.hasFixedSupportLeft

        reDraw()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub FastInspHögerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FastInspHögerToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' Mirror of the left fixed end: a right console is released first.
        If Beam.hasConsoleRight Then
            KonsolHögerToolStripMenuItem_Click(sender, e)
        End If

        Beam.SetFixedSupportRight(FastInspHögerToolStripMenuItem.Checked)
        FastInspHögerToolStripMenuItem.Checked = Beam.hasFixedSupportRight

        reDraw()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub NyToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles NyToolStripMenuItem1.Click

        Dim dlg As New GenericInput_dlg
        dlg.PointToClient(Me.Location)
        dlg.Text = "Koordinat(er) för led(er)"
        dlg.Input_Textbox.Focus()

        If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then ' Viewing the Dialog modally
            ' The typed text gives the joint coordinates; the beam is calculated directly, without
            ' the concrete reset that CalculateBeam does.
            Beam.addJoint(dlg.Input_Textbox.Text)
            Beam.Calculate(False)
            Beam.isSaved = False
        End If
        Me.reDraw()
    End Sub


    Private Sub TaBortAllaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TaBortAllaToolStripMenuItem.Click
        Dim i As Short
        ' All joints are removed by position, the last first, then the joint count is cleared.
        For i = Beam.nJoints - 1 To 0 Step -1
            Beam.RemoveJointAtPosition(Beam.JointPositionsArray(i))
        Next
        Beam.nJoints = 0
        Beam.isSaved = False
        Me.CalculateBeam()

    End Sub

    Private Sub NyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NyToolStripMenuItem.Click
        ' Unsaved work gets the same save prompt as the autosave browsing; Cancel keeps the
        ' current beam.
        If Beam.isSaved = False Then

            Dim result = MsgBox("Spara pågående beräkning?", MsgBoxStyle.YesNoCancel)
            If result = MsgBoxResult.Cancel Then
                Exit Sub
            ElseIf result = MsgBoxResult.Yes Then
                SparaToolStripMenuItem_Click(sender, e)
            End If

        End If
        ' A fresh beam with all end types unticked; the span dialog then opens at once, so a new
        ' beam starts with its supports.
        Beam = New SBCBeam
        KonsolVänsterToolStripMenuItem.Checked = False
        KonsolHögerToolStripMenuItem.Checked = False
        FastInspVänsterToolStripMenuItem.Checked = False
        FastInspHögerToolStripMenuItem.Checked = False
        CheckSafetyClass()
        Me.EnableDisableToolstripMenus()

        Me.reDraw()
        ' Material is cleared after the redraw, through the setter, so that the new beam's
        ' material is empty as well.
        Me.Material = ""

        Me.Text = Me.sValviVan_Version + "-" + Me.CompileDate
        Me.NyaSpännvidderToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub InställningarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InställningarToolStripMenuItem.Click
        Dim dlg As New FontDialog

        ' The chosen font is used for both the picture and the print.
        dlg.Font = userFont
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            userFont = dlg.Font
            Me.reDraw()

        End If

    End Sub

    Private Sub BakgrundToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BakgrundToolStripMenuItem.Click
        Dim ColorDialog1 As New ColorDialog
        ColorDialog1.Color = bkgndColor
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The colour is kept both for the bitmap background and as the form's BackColor.
            bkgndColor = ColorDialog1.Color
            BackColor = ColorDialog1.Color
            Me.reDraw()
        End If
    End Sub


    Private Sub ValviVan_mainform_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        oldHeight = Me.Height
        oldWidth = Me.Width
    End Sub

    Private Sub ValviVan_mainform_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Redraws at every size step, including maximize, which raises no ResizeEnd; the beam and
        ' diagram positions themselves only move in ResizeEnd.
        reDraw()
    End Sub

    Private Sub TräToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TräToolStripMenuItem.Click
        Dim TimberMaterial_dlg As New TimberMaterial_dlg
        ' Coming from no material or from steel, the new grade goes on to the section dialog;
        ' timber to timber swaps the material and recalculates; with concrete the dialog is not
        ' shown and a message appears instead.
        Select Case Material
            Case ""

                If TimberMaterial_dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Material = "Timber"
                    TimberMaterial = TimberMaterial_dlg.TimberMaterial

                    System.Diagnostics.Debug.WriteLine(TimberMaterial_dlg.TimberMaterial.Grade)
                    System.Diagnostics.Debug.WriteLine(TimberMaterial_dlg.TimberMaterial.LoadDurationClass)
                    ProfilToolStripMenuItem_Click(Me, e)
                    Beam.isSaved = False
                End If

            Case "Timber"

                If TimberMaterial_dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Material = "Timber"

                    TimberMaterial = TimberMaterial_dlg.TimberMaterial
                    Beam.ChangeTimbermaterial(TimberMaterial_dlg.TimberMaterial)
                    CalculateBeam()
                    Beam.isSaved = False
                End If

            Case "Steel"
                If TimberMaterial_dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Material = "Timber"
                    TimberMaterial = TimberMaterial_dlg.TimberMaterial

                    System.Diagnostics.Debug.WriteLine(TimberMaterial_dlg.TimberMaterial.Grade)
                    ProfilToolStripMenuItem_Click(Me, e)
                    Beam.isSaved = False

                End If

            Case Else
                MsgBox("Ändra material till trä")

        End Select
        Me.EnableDisableToolstripMenus()
    End Sub


    Private Sub DragkraftskapacitetToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim dlg As New Curtailment_dlg

        dlg.setBeam(Beam)
        dlg.setOwnerForm(Me)
        If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then ' Viewing the Dialog modally
            Debug.WriteLine("kalle")

        End If


    End Sub


    Private Sub DragkraftsbehovToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DragkraftsbehovToolStripMenuItem.Click
        Dim dlg As New Curtailment_dlg

        ' The dialog gets the beam and this form; CurtailmentLeader and reDraw are public, so code
        ' outside this form can set the line and redraw.
        dlg.setBeam(Beam)
        dlg.setOwnerForm(Me)
        If (dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then ' Viewing the Dialog modally
            Debug.WriteLine("kalle")

        End If

    End Sub

    ''' <summary>
    ''' Ticks the beam's safety class in the Säkerhetsklass menu.
    ''' </summary>
    Private Sub CheckSafetyClass()
        SK1ToolStripMenuItem.Checked = (Beam.SafetyClass = 1)
        SK2ToolStripMenuItem.Checked = (Beam.SafetyClass = 2)
        SK3ToolStripMenuItem.Checked = (Beam.SafetyClass = 3)
    End Sub

    Private Sub SK1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SK1ToolStripMenuItem.Click
        ' Each safety class item ticks itself, unticks the other two and recalculates, because the
        ' class enters the ultimate-state load combinations in CalculateBeam.
        SK1ToolStripMenuItem.Checked = True
        SK2ToolStripMenuItem.Checked = False
        SK3ToolStripMenuItem.Checked = False
        Beam.SafetyClass = 1
        Beam.isSaved = False
        CalculateBeam()


    End Sub

    Private Sub SK2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SK2ToolStripMenuItem.Click
        SK1ToolStripMenuItem.Checked = False
        SK2ToolStripMenuItem.Checked = True
        SK3ToolStripMenuItem.Checked = False
        Beam.SafetyClass = 2
        Beam.isSaved = False
        CalculateBeam()

    End Sub

    Private Sub SK3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SK3ToolStripMenuItem.Click
        SK1ToolStripMenuItem.Checked = False
        SK2ToolStripMenuItem.Checked = False
        SK3ToolStripMenuItem.Checked = True
        Beam.SafetyClass = 3
        Beam.isSaved = False
        CalculateBeam()

    End Sub

    Private Sub VisaLasterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VisaLasterToolStripMenuItem.Click
        ' With user-defined loads the dialog is shown without its new-load button; with Eurocode
        ' loads it is shown in full and the safety class menu is refreshed from the beam
        ' afterwards. Both paths recalculate.
        If Beam.nLoads > 0 Then

            Dim dlg As New EditBeamLoads_Dlg
            dlg.Beam = Beam
            dlg.NewLoadButton.Visible = False
            dlg.ShowDialog()
            CalculateBeam()


        ElseIf Beam.eurocodeLoad.nLoadCategories > 0 Then
            Dim dlg As New EditBeamLoads_Dlg
            dlg.Beam = Beam
            dlg.ShowDialog()
            CheckSafetyClass()
            CalculateBeam()

        Else
            MessageBox.Show("Balken har ingen last")
        End If

    End Sub

    Private Function CanBeCalculatedAsColumn()

        ' The accepted layouts are: two supports with plain ends; three supports with one fixed
        ' end, with or without a console at the other end; four supports with both ends fixed.
        ' Anything else is refused.
        If Beam.nSupports = 2 And Not (Beam.hasFixedSupportLeft Or Beam.hasFixedSupportRight Or Beam.hasConsoleLeft Or Beam.hasConsoleRight) Then
            Return True
        ElseIf Beam.nSupports = 3 And ((Beam.hasFixedSupportLeft And Beam.hasConsoleRight) Or (Beam.hasFixedSupportRight And Beam.hasConsoleLeft)) Then
            Return True
        ElseIf Beam.nSupports = 4 And (Beam.hasFixedSupportLeft And Beam.hasFixedSupportRight) Then
            Return True
        ElseIf Beam.nSupports = 3 And (Beam.hasFixedSupportLeft Or Beam.hasFixedSupportRight) Then
            Return True
        Else
            Return False
        End If

    End Function


    Private Sub NormalkraftToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NormalkraftToolStripMenuItem.Click
        Dim axialLoadDlg As New AxialLoad_Dlg
        If CanBeCalculatedAsColumn() Then

            ' The dialog's axial force and its z-direction bracing go on the beam before the
            ' recalculation.
            If axialLoadDlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Beam.NEd = axialLoadDlg.N
                Beam.braced_z = axialLoadDlg.b_z
                CalculateBeam()
                Beam.isSaved = False
            End If
        Else
            MsgBox("Pelare kan ej beräknas vid flera fack.")

        End If

    End Sub

    Private Sub SkrivUtToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SkrivUtToolStripMenuItem.Click
        ' Prints a capture of the screen straight to the default printer, with no print dialog;
        ' the Print menu prints the drawn page instead.
        CaptureScreen()
        printDocument1.Print()

    End Sub


    Private Sub CaptureScreen()

        ' The capture copies screen pixels at the form's location and outer size, borders
        ' included, so anything on top of the form is captured too; the previous image is disposed
        ' first.
        Dim myGraphics As Graphics = Me.CreateGraphics()

        Dim s As Size = Me.Size

        If memoryImage IsNot Nothing Then memoryImage.Dispose()
        memoryImage = New Bitmap(s.Width, s.Height, myGraphics)

        Dim memoryGraphics As Graphics = Graphics.FromImage(memoryImage)

        memoryGraphics.CopyFromScreen(Me.Location.X, Me.Location.Y, 0, 0, s)
        memoryGraphics.Dispose()
        myGraphics.Dispose()
    End Sub

    Private Sub printDocument1_PrintPage(ByVal sender As System.Object, _
            ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
            Handles printDocument1.PrintPage

        ' The capture is drawn at the page origin at its own size, without scaling.
        e.Graphics.DrawImage(memoryImage, 0, 0)
    End Sub

    Private Sub PrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintToolStripMenuItem.Click
        PrintDialog1.ShowHelp = True

        ' The dialog's printer settings go to docToPrint, whose page is drawn by
        ' document_PrintPage.
        PrintDialog1.Document = docToPrint
        Dim result As DialogResult = PrintDialog1.ShowDialog

        If result = Windows.Forms.DialogResult.OK Then
            docToPrint.Print()
        End If

    End Sub

    Private Sub PictureBox_Click(sender As Object, e As EventArgs) Handles PictureBox.Click
        ' The picture covers the client area at 0,0, so its clicks carry form coordinates; a mouse
        ' click raises Click with a MouseEventArgs, which is what the handler receives.
        ValviVan_mainform_MouseClick(sender, e)
    End Sub

    Private Sub ValviVan_mainform_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDoubleClick

    End Sub


    Private Sub ValviVan_mainform_Validated(sender As Object, e As EventArgs) Handles MyBase.Validated
    End Sub

    Private Sub ValviVan_mainform_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub ValviVan_mainform_Leave(sender As Object, e As EventArgs) Handles MyBase.Leave
    End Sub

    Private Sub ProjektinfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProjektinfoToolStripMenuItem.Click

        Dim metaDataDlg As New MetaData_Dlg
        ' The dialog edits the beam's project data, which document_PrintPage prints above the
        ' loads.
        metaDataDlg.Beam = Beam
        metaDataDlg.ShowDialog()

    End Sub
    Private Sub AutoSave()

        Dim filePathForAutoSave As String
        ' The counter file holds the index of the last autosave; if it cannot be read the index
        ' becomes -1, so this save writes file 0.
        Try

            ' ---------------------------------------
            ' Check if the file/folder exists
            ' ---------------------------------------
            Using sr As New StreamReader("AutoSavedCounter")

                Dim line As String

                line = sr.ReadLine

                FileCounter = CInt(line)
                sr.Close()

            End Using


        Catch E As Exception
            ' -----------------------------------------------
            ' Error of some kind. The file may not exist.
            ' -----------------------------------------------
            FileCounter = -1
        End Try

        ' Indexes run from 0 to 99, so at most 100 autosave files exist; after 99 the next save
        ' overwrites Autosaved0.sbb.
        FileCounter += 1
        If FileCounter > 99 Then
            FileCounter = 0
        End If

        filePathForAutoSave = "Autosaved"

        filePathForAutoSave += FileCounter.ToString
        filePathForAutoSave += ".sbb"
        lastAutoSave = FileCounter

        ' Written in mode 1 to the working directory, the same relative path the Enter browsing
        ' reads from.
        Beam.WriteData(filePathForAutoSave, 1)


        Try

            ' -----------------------------------------
            ' Create a file and open it only for writing
            ' -----------------------------------------
            Using sw As New StreamWriter("AutoSavedCounter")
                ' The counter is written after the beam file, so it only names a file that has
                ' already been written.
                sw.WriteLine(FileCounter)
            End Using

        Catch E As Exception
            ' ---------------------------------------------------
            ' Many different errors are possible, including:
            '   DirectoryNotFoundException - part of the path 
            '   specified does not exist.
            ' ---------------------------------------------------
            Dim msg As String

            msg = "The file could not be written:" + E.Message
            MsgBox(msg)
        End Try


    End Sub

    Private Sub FileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileToolStripMenuItem.Click
        If ScreenInputTextBoxIsOpen Then
            Exit Sub
        End If


    End Sub

    Private Sub LastToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LastToolStripMenuItem.Click

    End Sub

    Private Sub SäkerhetsklassToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SäkerhetsklassToolStripMenuItem.Click

    End Sub

    Private Sub AvkortningToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AvkortningToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' reDraw paints the beam, its loads and diagrams into a bitmap shown by PictureBox, which is made
    ''' to cover the whole client area under the other controls, so the clicks it forwards arrive in
    ''' the form's coordinates. Under Mono, Paint is not raised again while the picture covers the
    ''' form, so the menus are brought up to date here as well.
    ''' </summary>
    Public Sub reDraw()
        ' A minimized form has no client area, and a bitmap of zero size cannot be created.
        If ClientSize.Width < 1 Or ClientSize.Height < 1 Then Exit Sub
        PictureBox.SetBounds(0, 0, ClientSize.Width, ClientSize.Height)
        myBitmap = New Bitmap(ClientSize.Width, ClientSize.Height)
        myGraphic = Graphics.FromImage(myBitmap)
        ' Until a colour is picked bkgndColor is empty, and the form's BackColor is used.
        If bkgndColor.IsEmpty Then myGraphic.Clear(BackColor) Else myGraphic.Clear(bkgndColor)
        Dim f As Font = If(userFont, Font)
        DrawBeam(myGraphic, f)
        If Beam IsNot Nothing Then
            ' The results text takes the last two text lines of the client area, the space
            ' DrawBeam leaves free under the diagrams.
            If Beam.nSupports > 1 Then myGraphic.DrawString(ResultText(), f, Brushes.Black, sideMargin, ClientSize.Height - 2 * f.GetHeight(myGraphic) - 2)
            Me.EnableDisableToolstripMenus()
        End If
        myGraphic.Dispose()
        ' The previous bitmap is disposed before the new one is assigned.
        If PictureBox.Image IsNot Nothing Then PictureBox.Image.Dispose()
        PictureBox.Image = myBitmap
    End Sub

    ''' <summary>
    ''' DrawBeam draws the picture in client coordinates for both the screen and the printer. The
    ''' beam runs from sideMargin to Width - sideMargin; x on screen is sideMargin + (position -
    ''' extraElementsOnLeftSide * dx) * xScale, the same mapping the right click uses. It sets the
    ''' support and span-label positions that ValviVan_mainform_MouseClick tests.
    ''' </summary>
    Private Sub DrawBeam(ByVal g As Graphics, ByVal f As Font)
        Dim lineH As Single = f.GetHeight(g)
        Dim pen As New Pen(Color.Black)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        If Beam Is Nothing Then Exit Sub
        ' x0 is the position of the first drawn element, and L is the drawn length from the start
        ' element to the end element.
        Dim x0 As Double = Beam.extraElementsOnLeftSide * Beam.dx
        Dim L As Double = (Beam.endElementIndex - Beam.startElementIndex) * Beam.dx
        If Beam.nSupports < 2 Or L <= 0 Then Exit Sub
        ' The form's outer Width is used, not ClientSize: a 1000 px wide form and a 10 m beam give
        ' (1000 − 200) / 10 = 80 px per metre.
        xScale = (Width - 2 * sideMargin) / L
        Dim sx As Func(Of Double, Single) = Function(pos) CSng(sideMargin + (pos - x0) * xScale)
        Dim xEnd As Single = sx(x0 + L)
        ' Diagrams and grid stop above the two lines of results text.
        Dim bottom As Single = ClientSize.Height - 2 * lineH - 6
        SpanLengthTextPosition_Y = topPosBeam + 25
        ' Reactions are written only once a calculation has produced any shear.
        Dim calculated As Boolean = Beam.maxShearForce > 0

        If PlotGrid_CheckBox.Checked Then
            ' One vertical grid line per metre from the beam's start; the horizontal lines are
            ' every 25 px, aligned with the diagram axis, and only below the span labels and
            ' reactions.
            For m As Integer = 0 To Int(L)
                g.DrawLine(Pens.LightGray, sx(x0 + m), topPosBeam, sx(x0 + m), bottom)
            Next
            For y As Integer = topPosDiagrams Mod 25 To bottom Step 25
                If y > SpanLengthTextPosition_Y + 2 * lineH Then g.DrawLine(Pens.LightGray, sideMargin, y, xEnd, y)
            Next
        End If

        ' The beam, its joints and the supports: a triangle for a simple support, a hatched wall for a
        ' fixed end, nothing at a console's free end. A fixed end's stub support is not drawn.
        g.DrawLine(New Pen(Color.Black, 3), sideMargin, topPosBeam, xEnd, topPosBeam)
        For i = 0 To Beam.nJoints - 1
            g.FillEllipse(Brushes.White, sx(Beam.JointPositionsArray(i)) - 4, topPosBeam - 4, 8, 8)
            g.DrawEllipse(pen, sx(Beam.JointPositionsArray(i)) - 4, topPosBeam - 4, 8, 8)
        Next
        For i = 0 To Beam.nSupports - 1
            Dim x As Single = sx(Beam.supportArray(i).position)
            If (i = 0 And Beam.hasFixedSupportLeft) Or (i = Beam.nSupports - 1 And Beam.hasFixedSupportRight) Then Continue For
            Dim consoleEnd As Boolean = (i = 0 And Beam.hasConsoleLeft) Or (i = Beam.nSupports - 1 And Beam.hasConsoleRight)
            ' A console end has no support symbol; its x is set to the beam end, so the span label
            ' next to it centres on the drawn beam.
            If consoleEnd Then
                x = If(i = 0, sideMargin, xEnd)
            ElseIf (i = 1 And Beam.hasFixedSupportLeft) Or (i = Beam.nSupports - 2 And Beam.hasFixedSupportRight) Then
                ' The support next to a fixed end is drawn as a wall whose hatching points away
                ' from the beam: left for a fixed left end, right for a fixed right end; k from
                ' -15 to 10 gives six strokes.
                Dim side As Integer = If(i = 1 And Beam.hasFixedSupportLeft, -1, 1)
                g.DrawLine(pen, x, topPosBeam - 15, x, topPosBeam + 15)
                For k As Integer = -15 To 10 Step 5
                    g.DrawLine(pen, x, topPosBeam + k, x + 6 * side, topPosBeam + k + 5)
                Next
            Else
                g.DrawPolygon(pen, New PointF() {New PointF(x, topPosBeam), New PointF(x - 7, topPosBeam + 12), New PointF(x + 7, topPosBeam + 12)})
            End If
            ' Stored for the support hit test and for centring the span labels below.
            SupportScreenPosition_X(i) = x
            If calculated And Not consoleEnd Then
                Dim Rmax As Double = Beam.supportArray(i).maxSupportReactionVertikal
                Dim Rmin As Double = Beam.supportArray(i).minSupportReactionVertikal
                ' CInt(True) is -1, so with a fixed left end the support at index 1 is labelled
                ' R0. Max and min are both shown when they differ by more than 50 N: 12345 N and
                ' 8000 N read "12.3/8 kN".
                Dim R As String = "R" & (i + CInt(Beam.hasFixedSupportLeft)) & " = " & Math.Round(Rmax / 1000, 1) & If(Math.Abs(Rmax - Rmin) > 50, "/" & Math.Round(Rmin / 1000, 1), "") & " kN"
                g.DrawString(R, f, Brushes.Black, x - g.MeasureString(R, f).Width / 2, SpanLengthTextPosition_Y + lineH + 2)
            End If
        Next

        ' Span labels under the dimension line, showing a span as the edit box does: a console is half
        ' the stored distance. A fixed end's stub span gets none and cannot be clicked.
        g.DrawLine(pen, sideMargin, SpanLengthTextPosition_Y - 3, xEnd, SpanLengthTextPosition_Y - 3)
        For i = 0 To Beam.nSupports - 2
            If (i = 0 And Beam.hasFixedSupportLeft) Or (i = Beam.nSupports - 2 And Beam.hasFixedSupportRight) Then
                ' A fixed end's stub span gets an off-screen label position, so the label hit test
                ' in MouseClick never finds it.
                SpanLengthTextPosition_X(i) = -1000
                Continue For
            End If
            ' The span is measured between consecutive stored support positions, and a console
            ' span is halved, the same way the edit box shows it.
            Dim span As Double = Beam.supportArray(i + 1).position - Beam.supportArray(i).position
            If (i = 0 And Beam.hasConsoleLeft) Or (i = Beam.nSupports - 2 And Beam.hasConsoleRight) Then span = span / 2
            ' The label starts 20 px left of the span's midpoint, matching the 40 px hit area in
            ' MouseClick.
            SpanLengthTextPosition_X(i) = (SupportScreenPosition_X(i) + SupportScreenPosition_X(i + 1)) / 2 - 20
            g.DrawLine(pen, SupportScreenPosition_X(i + 1), SpanLengthTextPosition_Y - 7, SupportScreenPosition_X(i + 1), SpanLengthTextPosition_Y + 1)
            g.DrawString(Math.Round(span, 3).ToString & " m", f, Brushes.Black, SpanLengthTextPosition_X(i), SpanLengthTextPosition_Y)
        Next

        ' Loads above the beam: distributed loads (bound blue, free orange) up to the menu, point loads
        ' and moments as arrows, Eurocode load categories as labelled bands.
        Dim room As Single = topPosBeam - MenuStrip1.Bottom - lineH - 8
        Dim maxQ As Double = 0
        For i = 0 To Beam.nLoads - 1
            If Beam.loadArray(i).LoadType = SBCDefinitions.DISTRIBUTED_LOAD Then maxQ = Math.Max(maxQ, Math.Max(Math.Abs(Beam.loadArray(i).StartLoad), Math.Abs(Beam.loadArray(i).EndLoad)))
        Next
        ' The largest distributed load fills that space, with a floor of 1 N/m: 100 px of room and
        ' 5000 N/m give 0.02 px per N/m. Point loads and moments are drawn at fixed sizes.
        loadScale = room / Math.Max(maxQ, 1)
        Dim arrow As New Pen(Color.Black, 2) With {.CustomEndCap = New Drawing2D.AdjustableArrowCap(4, 4)}
        For i = 0 To Beam.nLoads - 1
            Dim ld As SBCLoad = Beam.loadArray(i)
            Dim x1 As Single = sx(ld.StartPosition), x2 As Single = sx(ld.EndPosition)
            Dim y1 As Single = topPosBeam - 2 - ld.StartLoad * loadScale, y2 As Single = topPosBeam - 2 - ld.EndLoad * loadScale
            Select Case ld.LoadType
                Case SBCDefinitions.DISTRIBUTED_LOAD
                    Dim c As Color = If(ld.isaFreeLoad, Color.Orange, Color.SteelBlue)
                    g.FillPolygon(New SolidBrush(Color.FromArgb(90, c)), New PointF() {New PointF(x1, topPosBeam - 2), New PointF(x1, y1), New PointF(x2, y2), New PointF(x2, topPosBeam - 2)})
                    g.DrawLine(New Pen(c), x1, y1, x2, y2)
                    g.DrawString(LoadText(ld), f, Brushes.Black, x1, Math.Min(y1, y2) - lineH)
                Case SBCDefinitions.POINT_LOAD
                    g.DrawLine(arrow, x1, topPosBeam - 40, x1, topPosBeam - 3)
                    g.DrawString(LoadText(ld), f, Brushes.Black, x1 + 2, topPosBeam - 40)
                Case SBCDefinitions.MOMENT_LOAD
                    g.DrawArc(arrow, x1 - 12, topPosBeam - 12, 24, 24, 200, 280)
                    g.DrawString(LoadText(ld), f, Brushes.Black, x1 + 12, topPosBeam - 12 - lineH)
            End Select
        Next
        For i = 0 To Beam.eurocodeLoad.nLoadCategories - 1
            Dim cat As SBCEuroCodeLoadCategory = Beam.eurocodeLoad.loadCategoriesArray(i)
            ' Eurocode categories are stacked upward from the beam as bands, one per category,
            ' each at most one text line tall, so that all of them fit in the room.
            Dim rowH As Single = Math.Min(lineH + 2, room / Beam.eurocodeLoad.nLoadCategories)
            Dim band As New RectangleF(sx(cat.LoadStartCoordinate), topPosBeam - 2 - (i + 1) * rowH, sx(cat.LoadEndCoordinate) - sx(cat.LoadStartCoordinate), rowH - 1)
            g.FillRectangle(New SolidBrush(Color.FromArgb(90, If(cat.FreeLoad, Color.Orange, Color.SteelBlue))), band)
            g.DrawString(cat.CategoryName & " " & cat.SubCategoryName & "  " & cat.q_kar & " kN/m2", f, Brushes.Black, band.Location)
        Next

        ' The diagrams below: the envelopes of moment (positive down), shear and deflection (down) as
        ' the M, V and y boxes select, and for concrete the number of bars and I.
        Dim a As Single = Math.Max(10, Math.Min(topPosDiagrams - SpanLengthTextPosition_Y - 3 * lineH, bottom - topPosDiagrams - lineH))
        Dim el() As SBCElement = Beam.ElementArray
        ' Largest absolute value of one quantity over the drawn elements, with a floor of 1e-9 so
        ' that an all-zero diagram does not divide by zero.
        Dim maxAbs As Func(Of Func(Of SBCElement, Double), Double) = Function(v) Math.Max(1.0E-9, Enumerable.Range(Beam.startElementIndex, LastBeamElement() - Beam.startElementIndex + 1).Max(Function(i) Math.Abs(v(el(i)))))
        g.DrawLine(pen, sideMargin, topPosDiagrams, xEnd, topPosDiagrams)
        If PlotMoment_CheckBox.Checked Then
            ' Moment uses one scale for its max and min curves, with the larger magnitude reaching
            ' the amplitude; a positive scale draws positive moments downward.
            momentScale = a / Math.Max(maxAbs(Function(e) e.maxMoment), maxAbs(Function(e) e.minMoment))
            DrawEnvelope(g, f, Color.Blue, momentScale, 0.001, " kNm", Function(e) e.maxMoment)
            DrawEnvelope(g, f, Color.Blue, momentScale, 0.001, " kNm", Function(e) e.minMoment)
        End If
        If PlotShearforce_CheckBox.Checked Then
            ' Shear uses a negative scale, so positive shear is drawn upward; deflection uses a
            ' positive one.
            shearScale = a / Math.Max(maxAbs(Function(e) e.maxShearForce), maxAbs(Function(e) e.minShearForce))
            DrawEnvelope(g, f, Color.Red, -shearScale, 0.001, " kN", Function(e) e.maxShearForce)
            DrawEnvelope(g, f, Color.Red, -shearScale, 0.001, " kN", Function(e) e.minShearForce)
        End If
        If PlotDeflection_CheckBox.Checked Then
            deflectionScale = a / Math.Max(maxAbs(Function(e) e.maxDeflection), maxAbs(Function(e) e.minDeflection))
            DrawEnvelope(g, f, Color.Green, deflectionScale, 1000, " mm", Function(e) e.maxDeflection)
            DrawEnvelope(g, f, Color.Green, deflectionScale, 1000, " mm", Function(e) e.minDeflection)
        End If
        If Beam.Material = "Concrete" AndAlso el(Beam.startElementIndex).GetConcreteElement() IsNot Nothing Then
            If PlotnBars_CheckBox.Checked Then
                ' Bottom bars are drawn downward and top bars upward, on one common scale.
                dimScale = a / Math.Max(maxAbs(Function(e) e.GetConcreteElement().nBottomReinforcementBars), maxAbs(Function(e) e.GetConcreteElement().nTopReinforcementBars))
                DrawEnvelope(g, f, Color.DarkOrange, dimScale, 1, " st UK", Function(e) e.GetConcreteElement().nBottomReinforcementBars)
                DrawEnvelope(g, f, Color.DarkOrange, -dimScale, 1, " st ÖK", Function(e) e.GetConcreteElement().nTopReinforcementBars)
            End If
            If PlotI_CheckBox.Checked Then DrawEnvelope(g, f, Color.Brown, -a / maxAbs(Function(e) e.GetConcreteElement().GetI()), 1000000.0, " e-6 m^4", Function(e) e.GetConcreteElement().GetI())
        End If

        ' The lead texts of a right click, the curtailment leader and the key results.
        If plotLeadText Then
            g.DrawLine(Pens.Gray, textPosX, topPosBeam, textPosX, bottom)
            ' Only the readout lines that are filled are joined, one per line.
            Dim lead As String = String.Join(vbCrLf, New String() {leadTextXpos, leadTextMax, leadTextMin, leadTextBTG}.Where(Function(t) t <> ""))
            ' The readout is moved left when it would run past the right end of the beam.
            g.DrawString(lead, f, Brushes.Black, Math.Min(textPosX + 4, Width - sideMargin - g.MeasureString(lead, f).Width), textPosY)
        End If
        If CurtailmentLeader >= 0 Then
            ' The leader's position is measured from the drawn beam's start, x0.
            g.DrawLine(New Pen(Color.DarkViolet) With {.DashStyle = Drawing2D.DashStyle.Dash}, sx(x0 + CurtailmentLeader), topPosBeam, sx(x0 + CurtailmentLeader), bottom)
        End If
    End Sub

    ''' <summary>
    ''' DrawEnvelope draws one envelope v over the beam's elements, up to its real end, at topPosDiagrams + v * scale and
    ''' writes its largest value, times factor, in unit.
    ''' </summary>
    Private Sub DrawEnvelope(ByVal g As Graphics, ByVal f As Font, ByVal c As Color, ByVal scale As Double, ByVal factor As Double, ByVal unit As String, ByVal v As Func(Of SBCElement, Double))
        Dim pts As New List(Of PointF)
        Dim iMax As Integer = Beam.startElementIndex
        For i = Beam.startElementIndex To LastBeamElement()
            ' Element i sits at sideMargin + (i − extraElementsOnLeftSide)·dx·xScale, the same
            ' mapping the right click inverts.
            pts.Add(New PointF(sideMargin + (i - Beam.extraElementsOnLeftSide) * Beam.dx * xScale, topPosDiagrams + v(Beam.ElementArray(i)) * scale))
            ' Strict greater-than keeps the first of equal extremes, so the label goes at the
            ' leftmost peak.
            If Math.Abs(v(Beam.ElementArray(i))) > Math.Abs(v(Beam.ElementArray(iMax))) Then iMax = i
        Next
        g.DrawLines(New Pen(c), pts.ToArray())
        ' The points list starts at startElementIndex, so the element index is offset back into
        ' the list.
        Dim p As PointF = pts(iMax - Beam.startElementIndex)
        Dim text As String = Math.Round(v(Beam.ElementArray(iMax)) * factor, 1) & unit
        ' Diagrams drawn upwards (negative scale) are labelled left of their extreme, the others right.
        If scale < 0 Then p.X -= g.MeasureString(text, f).Width
        ' A peak above the axis has its label raised one line, so that it does not cover the
        ' curve.
        If p.Y < topPosDiagrams Then p.Y -= f.GetHeight(g)
        ' An all-zero envelope gets no label.
        If v(Beam.ElementArray(iMax)) <> 0 Then g.DrawString(text, f, New SolidBrush(c), p)
    End Sub

    ''' <summary>
    ''' The beam's last element: at a fixed right end the support's own element carries the stub's
    ''' shear, so the one before it.
    ''' </summary>
    Private Function LastBeamElement() As Integer
        Return Beam.endElementIndex - If(Beam.hasFixedSupportRight, 1, 0)
    End Function

    ''' <summary>
    ''' A load's value in kN/m, kN or kNm as typed, both ends of a varying distributed load; a point
    ''' load or moment has its start value only.
    ''' </summary>
    Private Function LoadText(ByVal ld As SBCLoad) As String
        ' Choose maps LoadType 1, 2 and 3 to kN/m, kN and kNm. Only type 1 can show two values:
        ' 2000 and 5000 N/m read "2 - 5 kN/m", while a uniform load shows a single value.
        Return ld.StartLoad / 1000 & If(ld.EndLoad = ld.StartLoad Or ld.LoadType > 1, "", " - " & ld.EndLoad / 1000) & Choose(ld.LoadType, " kN/m", " kN", " kNm")
    End Function

    ''' <summary>
    ''' The beam's material and section and its key results, for the picture and the print; for
    ''' concrete also the largest crack width.
    ''' </summary>
    Private Function ResultText() As String
        Dim s As String = Beam.BeamMaterial & "  " & Beam.BeamSection & vbCrLf
        ' Moments in N·m and forces in N are divided by 1000; deflection in metres is multiplied
        ' by 1000 for mm.
        s &= "Mmax = " & Math.Round(Beam.maxMoment / 1000, 1) & " kNm   Vmax = " & Math.Round(Beam.maxShearForce / 1000, 1) & " kN   ymax = " & Math.Round(Beam.maxDeflection * 1000, 1) & " mm"
        ' Resistances and utilization are shown only once a design check has set a positive moment
        ' resistance.
        If Beam.MaxMomentResistance > 0 Then s &= "   MRd = " & Math.Round(Beam.MaxMomentResistance / 1000, 1) & " kNm   VRd = " & Math.Round(Beam.MaxShearResistance / 1000, 1) & " kN   U = " & Math.Round(Beam.MaxUtilizationRatio, 2)
        If Beam.Material = "Concrete" Then s &= "   wk = " & Math.Round(Beam.maxCrackSize_Concrete * 1000, 2) & " mm"
        Return s
    End Function

    ''' <summary>
    ''' document_PrintPage prints the picture of reDraw fitted to the upper half of the page, then in
    ''' the rest of the page the project data, the loads and the results.
    ''' </summary>
    Friend Sub document_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Mono prints text drawn in the default unit (1/100 inch) at 100/72 of its place; in points
        ' text and lines agree, so the page is drawn in points.
        e.Graphics.PageUnit = GraphicsUnit.Point
        ' MarginBounds is in hundredths of an inch, and 0.72 converts it to points: a 100 margin
        ' is 72 pt.
        Dim r As New RectangleF(e.MarginBounds.X * 0.72F, e.MarginBounds.Y * 0.72F, e.MarginBounds.Width * 0.72F, e.MarginBounds.Height * 0.72F)
        ' One scale fits the form's width into the margin width and its client height into half
        ' the margin height.
        Dim s As Single = Math.Min(r.Width / Width, r.Height / 2 / ClientSize.Height)
        e.Graphics.TranslateTransform(r.Left, r.Top)
        e.Graphics.ScaleTransform(s, s)
        ' The picture's text is enlarged so that it prints at about the size of the text below.
        DrawBeam(e.Graphics, New Font(If(userFont, Font).FontFamily, If(userFont, Font).SizeInPoints * 0.9F / s))
        e.Graphics.ResetTransform()
        ' The picture is drawn even without a beam; the text part needs one.
        If Beam Is Nothing Then Exit Sub

        Dim text As String = "Projekt: " & Beam.ProjectName & vbCrLf & "Ärende: " & Beam.Description & vbCrLf & "Littera: " & Beam.Littera & vbCrLf & "Utfärdad av: " & Beam.performedBy & vbCrLf & "Kontrollerad av: " & Beam.checkedBy & vbCrLf & vbCrLf
        ' PrintECLoads puts one to three tabs between its columns and a rule wider than the page: one
        ' tab each sets the columns under the tab stops, and the rule is cut to 100 dashes (and below to the table's width).
        If Beam.eurocodeLoad.nLoadCategories > 0 Then text &= System.Text.RegularExpressions.Regex.Replace(Beam.PrintECLoads(), "(\t)\t*|(-{100})-+", "$1$2") & vbCrLf
        For i = 0 To Beam.nLoads - 1
            Dim ld As SBCLoad = Beam.loadArray(i)
            ' Each load is one row of three tab-separated cells; positions are measured from the
            ' beam's left console length.
            text &= Choose(ld.LoadType, "Linjelast", "Punktlast", "Punktmoment") & If(ld.isaFreeLoad, " (fri)", " (bunden)") & vbTab & LoadText(ld) & vbTab & "x = " & ld.StartPosition - Beam.ConsoleLeft & If(ld.LoadType = SBCDefinitions.DISTRIBUTED_LOAD, " - " & ld.EndPosition - Beam.ConsoleLeft, "") & " m" & vbCrLf
        Next
        ' Each column is as wide as its widest cell, an em apart, and the rule as wide as the
        ' table. A table wider than the page prints in a smaller size of the chosen font, so that a
        ' row prints on one line under its headers in any font.
        Dim f As Font = If(userFont, Font)
        Dim sf As New StringFormat(StringFormatFlags.MeasureTrailingSpaces)
        ' Room for six columns: each cell adds its measured width plus one em to its column, and
        ' rows without a tab do not count.
        Dim widths(5) As Single
        Do
            Array.Clear(widths, 0, widths.Length)
            For Each row As String In text.Split({vbCrLf}, StringSplitOptions.None)
                Dim cells() As String = row.Split(vbTab)
                For c = 0 To Math.Min(cells.Length, 6) - 1
                    If cells.Length > 1 Then widths(c) = Math.Max(widths(c), e.Graphics.MeasureString(cells(c), f, PointF.Empty, sf).Width + f.SizeInPoints)
                Next
            Next
            ' If the table is wider than the margin, the font shrinks by the ratio and everything
            ' is measured again: 600 pt of columns on a 450 pt page gives a 0.75 font, repeated
            ' until the table fits.
            If widths.Sum() <= r.Width Then Exit Do
            f = New Font(f.FontFamily, f.SizeInPoints * r.Width / widths.Sum(), f.Style)
        Loop
        ' The 100-dash rule becomes as many dashes as fill the table's width less one em, in the
        ' final font.
        text = text.Replace(New String("-"c, 100), New String("-"c, Math.Max(0, Int(100 * (widths.Sum() - f.SizeInPoints) / e.Graphics.MeasureString(New String("-"c, 100), f).Width))))
        ' The first five column widths become tab stops, each measured from the previous stop, so
        ' the columns line up under their widths.
        sf.SetTabStops(0, widths.Take(5).ToArray())
        ' The text and the results start 20 pt below the scaled picture and fill the rest of the
        ' margin area.
        e.Graphics.DrawString(text & vbCrLf & ResultText(), f, Brushes.Black, New RectangleF(r.Left, r.Top + ClientSize.Height * s + 20, r.Width, r.Height - ClientSize.Height * s - 20), sf)
    End Sub
End Class
