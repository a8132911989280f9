' Runs the dialog in which a user defines one Eurocode load on a beam: its category and
' subcategory, characteristic value q_kar, psi factors, load span and widths. Picking a category
' reshapes the form through the category handler and the LoadForm_* methods. These call
' SetCategory on EuroCodeLoadCat, and the form then copies q_kar and psi back into the boxes,
' while three TextChanged handlers keep Q_tot equal to q_kar × load width × shape coefficient. The
' caller must pass the beam and its length through SetTheBeam and SetBeamlength before the form
' loads. On OK the typed values are written into EuroCodeLoadCat for the caller to read. The four
' coordinate and width boxes undo keys outside a numeric set by restoring their last accepted
' text.
Imports System.Diagnostics

Public Class EurocodeLoad_Dlg

    ''' <summary>
    ''' The load being built, public so the caller can read it once the dialog returns OK. The
    ''' category and subcategory handlers call SetCategory or SetSelfWeight on it as the user picks,
    ''' and OK_Button_Click writes coordinates, widths and category-specific values last.
    ''' </summary>
    Public EuroCodeLoadCat As New SBCEuroCodeLoadCategory
    Dim Utility As New SBCUtilities
    ''' <summary>
    ''' Holds the bare category key, such as "Snölast". The subcategory handler and OK_Button_Click
    ''' branch on it, so an outside caller of LoadForm_NyttigLast or LoadForm_Snowload must set it
    ''' first for the subcategory values to be applied.
    ''' </summary>
    Public selectedCategory As String = ""
    ''' <summary>
    ''' Holds the snow zone text, or the short code such as "A1" for imposed loads; see
    ''' LoadForm_NyttigLast for when it ends up holding the full item text.
    ''' </summary>
    Public SelectedSubCategory As String = ""
    ''' <summary>
    ''' When True, Load fills every box with defaults and selects "Egentyngd", and LoadForm_Egen
    ''' resets q_kar and the psi factors; when False, Load changes nothing and no category is
    ''' selected.
    ''' </summary>
    Public isCreatingNewLoad As Boolean = True
    ''' <summary>
    ''' Passed to ConvertToCoordinate on OK, so SetTheBeam must have run before the user can press
    ''' OK.
    ''' </summary>
    Private TheBeam As SBCBeam
    ''' <summary>
    ''' Default text for the end coordinate box on load; it stays 0 if SetBeamlength is not called
    ''' first, giving a default span from 0 to 0.
    ''' </summary>
    Private Beamlength As Double

    ''' <summary>
    ''' Each takes its box's text when the box is entered, so a key that types nothing, or is not
    ''' accepted, puts that text back. Until then they are Nothing, which equals "" in VB.
    ''' </summary>
    Private LoadStartCoordinate_TextBox_sLastAcceptedInput As String
    Private LoadEndCoordinate_TextBox_sLastAcceptedInput As String
    Private LoadWidthAtStart_TextBox_sLastAcceptedInput As String
    Private LoadWidthAtEnd_TextBox_sLastAcceptedInput As String
    ''' <summary>
    ''' Load copies it into both width boxes and both width TextChanged handlers write it back, so
    ''' after the dialog closes it holds the width last shown in the end box.
    ''' </summary>
    Public LastWidth As String = "1.2"  'Used to remember LoadWidthAtStart from last load and use it as default input

    ''' <summary>
    ''' Checks both coordinates, then writes the form into EuroCodeLoadCat and closes with OK. The
    ''' four guarded boxes also call it on Enter, so a failed coordinate leaves the dialog open on
    ''' either path.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' A return of 1 means the text could not be read as a coordinate on TheBeam; the message
        ' is shown and nothing after it runs, so EuroCodeLoadCat keeps whatever earlier handlers
        ' set.
        If Utility.ConvertToCoordinate(TheBeam, LoadStartCoordinate_TextBox.Text) = 1 Then
            MsgBox(" Lastens startläge gick inte att omvandla till en koordinat")
            Exit Sub
        Else
            EuroCodeLoadCat.LoadStartCoordinate = Utility.strToDouble(LoadStartCoordinate_TextBox.Text)
        End If

        If Utility.ConvertToCoordinate(TheBeam, LoadEndCoordinate_TextBox.Text) = 1 Then
            MsgBox(" Lastens slutläge gick inte att omvandla till en koordinat")
            Exit Sub
        Else
            EuroCodeLoadCat.LoadEndCoordinate = Utility.strToDouble(LoadEndCoordinate_TextBox.Text)
        End If

        ' The widths are not checked like the coordinates; their text goes straight through
        ' strToDouble.
        EuroCodeLoadCat.LoadWidthAtStart = Utility.strToDouble(LoadWidthAtStart_TextBox.Text)
        EuroCodeLoadCat.LoadWidthAtEnd = Utility.strToDouble(LoadWidthAtEnd_TextBox.Text)
        ' Debug output is compiled only into builds that define DEBUG.
        Debug.Write("Laststartens läge och lastbredd ")
        Debug.Write(EuroCodeLoadCat.LoadStartCoordinate)
        Debug.Write(" ")
        Debug.WriteLine(EuroCodeLoadCat.LoadWidthAtStart)
        Debug.Write("Lastslutets läge och lastbredd ")
        Debug.Write(EuroCodeLoadCat.LoadEndCoordinate)
        Debug.Write(" ")
        Debug.WriteLine(EuroCodeLoadCat.LoadWidthAtEnd)

        ' Only these three categories take values from editable boxes here. For the others, q_kar
        ' and psi were already set on EuroCodeLoadCat by SetCategory when the category or
        ' subcategory was chosen, and the read-only boxes only mirror them.
        If selectedCategory = "Egen last" Then
            EuroCodeLoadCat.SetOwnerDefinedLoad(OwnerName_TextBox.Text, OwnerDescription_TextBox.Text, Utility.strToDouble(q_kar_TextBox.Text), Utility.strToDouble(psi_0_TextBox.Text), Utility.strToDouble(psi_1_TextBox.Text), Utility.strToDouble(psi_2_TextBox.Text), FreeLoadCheckBox.Checked)
        End If

        If selectedCategory = "Egentyngd" Then
            ' The category handler reset self weight to 0.0, so this line is what records the
            ' typed value.
            EuroCodeLoadCat.SetSelfWeight(Utility.strToDouble(q_kar_TextBox.Text))
        End If

        If selectedCategory = "Snölast" Then
            EuroCodeLoadCat.shapeCoefficient = Utility.strToDouble(shapeCoefficient_TextBox.Text)
        End If

        ' Written for every category, after the category-specific values.
        EuroCodeLoadCat.LoadWidth = Utility.strToDouble(LoadWidth_TextBox.Text)

        ' Setting DialogResult is what ShowDialog hands back to the caller.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Turns the combo text into a category key and reshapes the form for it. It also runs when
    ''' Load selects "Egentyngd", so it must work with the default box values filled there.
    ''' </summary>
    Private Sub LoadCategory_Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadCategory_Combo.SelectedIndexChanged
        ' SelectAll makes SelectedText return the whole edit text of the combo, which becomes the
        ' category name.
        LoadCategory_Combo.SelectAll()
        selectedCategory = LoadCategory_Combo.SelectedText

        ' Items may carry extra words, so they are matched by substring and reduced to the bare
        ' key. A text that matches none, such as "Egentyngd", is kept as is and must equal the key
        ' exactly to reach its branch below.
        If LoadCategory_Combo.SelectedText.Contains("Nyttig last") Then
            selectedCategory = "Nyttig last"
        ElseIf LoadCategory_Combo.SelectedText.Contains("Snölast") Then
            selectedCategory = "Snölast"
        ElseIf LoadCategory_Combo.SelectedText.Contains("Vindlast") Then
            selectedCategory = "Vindlast"
        ElseIf LoadCategory_Combo.SelectedText.Contains("Egen last") Then
            selectedCategory = "Egen last"
        End If

        'not impeded by newly created load paramter
        If selectedCategory = "Egentyngd" Then
            ' Clears the stored self weight; the typed value reaches the load only through
            ' SetSelfWeight in OK_Button_Click.
            EuroCodeLoadCat.SetSelfWeight(0.0)
            q_kar_TextBox.ReadOnly = False
            psi_0_TextBox.Visible = False
            psi_1_TextBox.Visible = False
            psi_2_TextBox.Visible = False
            psi0_Label.Visible = False
            psi1_Label.Visible = False
            psi2_Label.Visible = False
            OwnerDescription_Label.Visible = False
            OwnerDescription_TextBox.Visible = False
            OwnerName_Label.Visible = False
            OwnerName_TextBox.Visible = False
            q_kar_Label.Text = "G_kar"
            Qk_tot_Label.Text = "Gk_tot"
            SubCat_Label.Text = ""
            SubCategory_ComboBox.Visible = False

            ShapeCoefficient_Label.Visible = False
            shapeCoefficient_TextBox.Visible = False

        ElseIf selectedCategory = "Nyttig last" Then
            ' These set the subcategory combo, which runs the subcategory handler with
            ' selectedCategory already set above. SetCategory therefore runs with a default: A1,
            ' or snow zone 2.5 with shape coefficient 0.8.
            LoadForm_NyttigLast("A1(-Bostäder - Bjälklag)")
        ElseIf selectedCategory = "Snölast" Then
            LoadForm_Snowload("2.5", "0.8")
        ElseIf selectedCategory = "Egen last" Then
            LoadForm_Egen("")
        Else
            'all other load categories
            EuroCodeLoadCat.SetCategory(selectedCategory, "")
            ' The boxes are read-only because their values come from the SetCategory call just
            ' above, made with an empty subcategory, as for "Vindlast".
            q_kar_TextBox.ReadOnly = True
            psi_0_TextBox.Visible = True
            psi_1_TextBox.Visible = True
            psi_2_TextBox.Visible = True
            psi0_Label.Visible = True
            psi1_Label.Visible = True
            psi2_Label.Visible = True
            psi_0_TextBox.ReadOnly = True
            psi_1_TextBox.ReadOnly = True
            psi_2_TextBox.ReadOnly = True
            OwnerDescription_Label.Visible = False
            OwnerDescription_TextBox.Visible = False
            OwnerName_Label.Visible = False
            OwnerName_TextBox.Visible = False
            q_kar_Label.Text = "q_kar"
            Qk_tot_Label.Text = "Qk_tot"
            ' Writing q_kar_TextBox raises its TextChanged handler, which recomputes Q_tot before
            ' the last line of this method overwrites it.
            q_kar_TextBox.Text = EuroCodeLoadCat.q_kar
            psi_0_TextBox.Text = EuroCodeLoadCat.psi_0
            psi_1_TextBox.Text = EuroCodeLoadCat.psi_1
            psi_2_TextBox.Text = EuroCodeLoadCat.psi_2
        End If
        ' This product has no shape coefficient; the TextChanged handlers below include it.
        Q_tot_TextBox.Text = Utility.strToDouble(q_kar_TextBox.Text) * Utility.strToDouble(LoadWidth_TextBox.Text)
    End Sub

    ''' <summary>
    ''' Must be called before the form loads; Load uses the value as the default end coordinate.
    ''' </summary>
    Public Sub SetBeamlength(ByVal bl As Double)
        Beamlength = bl
    End Sub

    ''' <summary>
    ''' Keeps the beam that ConvertToCoordinate checks both coordinates against.
    ''' </summary>
    Public Sub SetTheBeam(ByRef beam As SBCBeam)
        TheBeam = beam
    End Sub

    ''' <summary>
    ''' Numbers assigned to Text are converted implicitly, so 0.0 shows as "0" and Beamlength in the
    ''' current number format.
    ''' </summary>
    Private Sub EurocodeLoad_Dlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Init data

        If isCreatingNewLoad = True Then
            q_kar_TextBox.Text = 0.0
            psi_0_TextBox.Text = 0.0
            psi_1_TextBox.Text = 0.0
            psi_2_TextBox.Text = 0.0
            Q_tot_TextBox.Text = 0.0
            LoadStartCoordinate_TextBox.Text = 0.0
            LoadEndCoordinate_TextBox.Text = Beamlength
            ' Setting the start width raises its TextChanged handler, which already copies the
            ' value into the end box and LastWidth; the next line sets the same value again.
            LoadWidthAtStart_TextBox.Text = LastWidth
            LoadWidthAtEnd_TextBox.Text = LastWidth
            LoadWidth_TextBox.Text = 1.0
            ' Starting at 1.0 makes Q_tot equal q_kar × width for categories that hide this box.
            shapeCoefficient_TextBox.Text = 1.0

            ' This must come after the boxes above are filled. The selection runs the category
            ' handler, which reads q_kar and LoadWidth.
            LoadCategory_Combo.SelectedItem = "Egentyngd"
        End If
    End Sub

    ''' <summary>
    ''' Holds the same computation as the q_kar and shape coefficient handlers, so a change in any
    ''' of the three boxes refreshes Q_tot.
    ''' </summary>
    Private Sub LoadWidth_TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadWidth_TextBox.TextChanged

        ' Q_tot = q_kar × LoadWidth × shapeCoefficient. Example: 2.0 × 1.0 × 0.8 = 1.6 kN/m.
        If q_kar_TextBox.Text <> "" And LoadWidth_TextBox.Text <> "" And shapeCoefficient_TextBox.Text <> "" Then
            Q_tot_TextBox.Text = Utility.strToDouble(q_kar_TextBox.Text) * Utility.strToDouble(LoadWidth_TextBox.Text) * Utility.strToDouble(shapeCoefficient_TextBox.Text)
        Else
            ' If any of the three boxes is empty, Q_tot shows 0, so clearing a box mid-edit never
            ' passes empty text to strToDouble.
            Q_tot_TextBox.Text = 0.0
        End If
    End Sub

    ''' <summary>
    ''' The shape coefficient box takes part even when hidden. It keeps 1.0 from Load until a snow
    ''' category writes another value, such as 0.8, which then stays in the product.
    ''' </summary>
    Private Sub q_kar_TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles q_kar_TextBox.TextChanged
        If q_kar_TextBox.Text <> "" And LoadWidth_TextBox.Text <> "" And shapeCoefficient_TextBox.Text <> "" Then
            Q_tot_TextBox.Text = Utility.strToDouble(q_kar_TextBox.Text) * Utility.strToDouble(LoadWidth_TextBox.Text) * Utility.strToDouble(shapeCoefficient_TextBox.Text)
        Else
            Q_tot_TextBox.Text = 0.0
        End If

    End Sub

    ''' <summary>
    ''' Fires when the LoadForm_* methods set the selection as well as when the user picks. Only
    ''' snow and imposed loads are handled; for any other category only SelectedSubCategory changes.
    ''' </summary>
    Private Sub SubCategory_ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubCategory_ComboBox.SelectedIndexChanged

        SelectedSubCategory = SubCategory_ComboBox.SelectedItem

        If selectedCategory = "Snölast" Then

            ' For snow, the item text itself, such as "2.5", is the zone passed to SetCategory.
            EuroCodeLoadCat.SetCategory(selectedCategory, SelectedSubCategory)
            q_kar_TextBox.Text = EuroCodeLoadCat.q_kar
            psi_0_TextBox.Text = EuroCodeLoadCat.psi_0
            psi_1_TextBox.Text = EuroCodeLoadCat.psi_1
            psi_2_TextBox.Text = EuroCodeLoadCat.psi_2

        ElseIf selectedCategory = "Nyttig last" Then

            ' Order matters: every A item contains "Bostäder" with a capital B, so the A codes are
            ' tested before "B". Otherwise "A4 - Bostäder -Vindsbjälklag I" would map to B. A text
            ' matching none leaves the full item text in SelectedSubCategory.
            If SubCategory_ComboBox.SelectedItem.Contains("A1") Then
                SelectedSubCategory = "A1"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("A2") Then
                SelectedSubCategory = "A2"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("A3") Then
                SelectedSubCategory = "A3"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("A4") Then
                SelectedSubCategory = "A4"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("A5") Then
                SelectedSubCategory = "A5"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("B") Then
                SelectedSubCategory = "B"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("C1") Then
                SelectedSubCategory = "C1"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("C2") Then
                SelectedSubCategory = "C2"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("C3") Then
                SelectedSubCategory = "C3"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("C4") Then
                SelectedSubCategory = "C4"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("C5") Then
                SelectedSubCategory = "C5"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("D1") Then
                SelectedSubCategory = "D1"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("D2") Then
                SelectedSubCategory = "D2"
            ElseIf SubCategory_ComboBox.SelectedItem.Contains("E1") Then
                SelectedSubCategory = "E1"
            End If

            ' Copying the new q_kar into its box raises the q_kar TextChanged handler, which
            ' refreshes Q_tot.
            EuroCodeLoadCat.SetCategory(selectedCategory, SelectedSubCategory)
            q_kar_TextBox.Text = EuroCodeLoadCat.q_kar
            psi_0_TextBox.Text = EuroCodeLoadCat.psi_0
            psi_1_TextBox.Text = EuroCodeLoadCat.psi_1
            psi_2_TextBox.Text = EuroCodeLoadCat.psi_2
        End If

        'other categories
    End Sub

    ''' <summary>
    ''' This box is visible and editable only after LoadForm_Snowload, so snow is the usual source
    ''' of changes here.
    ''' </summary>
    Private Sub shapeCoefficient_TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shapeCoefficient_TextBox.TextChanged
        If q_kar_TextBox.Text <> "" And LoadWidth_TextBox.Text <> "" And shapeCoefficient_TextBox.Text <> "" Then
            Q_tot_TextBox.Text = Utility.strToDouble(q_kar_TextBox.Text) * Utility.strToDouble(LoadWidth_TextBox.Text) * Utility.strToDouble(shapeCoefficient_TextBox.Text)
        Else
            Q_tot_TextBox.Text = 0.0
        End If

    End Sub

    ''' <summary>
    ''' One handler serves four boxes; the reference test picks which stored text to seed, so each
    ''' box's revert target starts as the text it had on entry.
    ''' </summary>
    Private Sub Coordinate_TextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadStartCoordinate_TextBox.Enter, LoadEndCoordinate_TextBox.Enter, LoadWidthAtStart_TextBox.Enter, LoadWidthAtEnd_TextBox.Enter
        If sender Is LoadStartCoordinate_TextBox Then LoadStartCoordinate_TextBox_sLastAcceptedInput = sender.Text
        If sender Is LoadEndCoordinate_TextBox Then LoadEndCoordinate_TextBox_sLastAcceptedInput = sender.Text
        If sender Is LoadWidthAtStart_TextBox Then LoadWidthAtStart_TextBox_sLastAcceptedInput = sender.Text
        If sender Is LoadWidthAtEnd_TextBox Then LoadWidthAtEnd_TextBox_sLastAcceptedInput = sender.Text
    End Sub

    ''' <summary>
    ''' KeyUp fires after the key has changed the text, so accepted keys store the new text and
    ''' other keys overwrite it with the stored one. Example: "12" plus the A key gives "12a";
    ''' Keys.A reaches the last branch and the box shows "12" again.
    ''' </summary>
    Private Sub LoadStartCoordinate_TextBox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LoadStartCoordinate_TextBox.KeyUp

        If e.KeyCode = Keys.Enter Then   'Full input and Enterkey as last entry
            ' If the stored text is empty, for instance after Backspace cleared the box, Enter
            ' does nothing; otherwise it submits as the OK button would.
            If LoadStartCoordinate_TextBox_sLastAcceptedInput = "" Then
                Exit Sub
            End If
            OK_Button_Click(sender, e)
        ElseIf e.KeyCode >= Keys.D0 And e.KeyCode <= Keys.D9 Then  'normal number keys
            LoadStartCoordinate_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9 Then 'keypad numbers
            LoadStartCoordinate_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.Oemcomma Or e.KeyCode = Keys.OemPeriod Or e.KeyCode = Keys.OemPeriod Or e.KeyCode = Keys.Decimal Then 'comma and decimal point
            LoadStartCoordinate_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
            LoadStartCoordinate_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.OemMinus Then
            LoadStartCoordinate_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.OemMinus Or e.KeyCode = Keys.Oemplus Or e.KeyCode = Keys.OemQuestion Then    ' */44/221 + -21
            LoadStartCoordinate_TextBox_sLastAcceptedInput = sender.Text
        Else
            ' Any other key, including letters, arrows and Shift, writes the stored text back, so
            ' a change made without an accepted key, such as a mouse paste, is undone by the next
            ' such key.
            sender.Text = LoadStartCoordinate_TextBox_sLastAcceptedInput
        End If
    End Sub

    ''' <summary>
    ''' Uses the same scheme as the start coordinate handler, for the end coordinate box and its own
    ''' stored text.
    ''' </summary>
    Private Sub LoadEndCoordinate_TextBox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LoadEndCoordinate_TextBox.KeyUp
        If e.KeyCode = Keys.Enter Then   'Full input and Enterkey as last entry
            If LoadEndCoordinate_TextBox_sLastAcceptedInput = "" Then
                Exit Sub
            End If
            OK_Button_Click(sender, e)
        ElseIf e.KeyCode >= Keys.D0 And e.KeyCode <= Keys.D9 Then  'normal number keys
            LoadEndCoordinate_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9 Then 'keypad numbers
            LoadEndCoordinate_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.Oemcomma Or e.KeyCode = Keys.OemPeriod Or e.KeyCode = Keys.Decimal Then 'comma and decimal point
            LoadEndCoordinate_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
            LoadEndCoordinate_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.OemMinus Then
            LoadEndCoordinate_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.OemMinus Or e.KeyCode = Keys.Oemplus Or e.KeyCode = Keys.OemQuestion Then    ' */44/221 + -21
            LoadEndCoordinate_TextBox_sLastAcceptedInput = sender.Text
        Else
            sender.Text = LoadEndCoordinate_TextBox_sLastAcceptedInput
        End If
    End Sub

    ''' <summary>
    ''' Uses the same scheme again. Each accepted change here also raises TextChanged, which mirrors
    ''' the start width into the end box.
    ''' </summary>
    Private Sub LoadWidthAtStart_TextBox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LoadWidthAtStart_TextBox.KeyUp
        If e.KeyCode = Keys.Enter Then   'Full input and Enterkey as last entry
            If LoadWidthAtStart_TextBox_sLastAcceptedInput = "" Then
                Exit Sub
            End If
            OK_Button_Click(sender, e)
        ElseIf e.KeyCode >= Keys.D0 And e.KeyCode <= Keys.D9 Then  'normal number keys
            LoadWidthAtStart_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9 Then 'keypad numbers
            LoadWidthAtStart_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.Oemcomma Or e.KeyCode = Keys.OemPeriod Or e.KeyCode = Keys.Decimal Then 'comma and decimal point
            LoadWidthAtStart_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
            LoadWidthAtStart_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.OemMinus Then
            LoadWidthAtStart_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.OemMinus Or e.KeyCode = Keys.Oemplus Or e.KeyCode = Keys.OemQuestion Then    ' */44/221 + -21
            LoadWidthAtStart_TextBox_sLastAcceptedInput = sender.Text
        Else
            sender.Text = LoadWidthAtStart_TextBox_sLastAcceptedInput
        End If
    End Sub

    ''' <summary>
    ''' Uses the same scheme for the end width box; its text can differ from the start width only
    ''' when edited after it.
    ''' </summary>
    Private Sub LoadWidthAtEnd_TextBox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LoadWidthAtEnd_TextBox.KeyUp
        If e.KeyCode = Keys.Enter Then   'Full input and Enterkey as last entry
            If LoadWidthAtEnd_TextBox_sLastAcceptedInput = "" Then
                Exit Sub
            End If
            OK_Button_Click(sender, e)
        ElseIf e.KeyCode >= Keys.D0 And e.KeyCode <= Keys.D9 Then  'normal number keys
            LoadWidthAtEnd_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9 Then 'keypad numbers
            LoadWidthAtEnd_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.Oemcomma Or e.KeyCode = Keys.OemPeriod Or e.KeyCode = Keys.Decimal Then 'comma and decimal point
            LoadWidthAtEnd_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
            LoadWidthAtEnd_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.OemMinus Then
            LoadWidthAtEnd_TextBox_sLastAcceptedInput = sender.Text
        ElseIf e.KeyCode = Keys.OemMinus Or e.KeyCode = Keys.Oemplus Or e.KeyCode = Keys.OemQuestion Then    ' */44/221 + -21
            LoadWidthAtEnd_TextBox_sLastAcceptedInput = sender.Text
        Else
            sender.Text = LoadWidthAtEnd_TextBox_sLastAcceptedInput
        End If
    End Sub

    ''' <summary>
    ''' The argument is an item text or its start, such as the code "B" that a saved load holds;
    ''' otherwise no subcategory is selected and SetCategory is not called. Clearing first keeps the
    ''' list from growing when the category is picked again.
    ''' </summary>
    Public Sub LoadForm_NyttigLast(ByVal SubCategoryval As String)
        SubCategory_ComboBox.Items.Clear()
        SubCategory_ComboBox.Items.Add("A1(-Bostäder - Bjälklag)")
        SubCategory_ComboBox.Items.Add("A2(-Bostäder - Trappor)")
        SubCategory_ComboBox.Items.Add("A3(-Bostäder - Balkonger)")
        SubCategory_ComboBox.Items.Add("A4 - Bostäder -Vindsbjälklag I")
        SubCategory_ComboBox.Items.Add("A5 - Bostäder -Vindsbjälklag II")
        SubCategory_ComboBox.Items.Add("B(-Kontorslokaler)")
        SubCategory_ComboBox.Items.Add("C1 - Samlingslokaler med bord")
        SubCategory_ComboBox.Items.Add("C2 - Samlingslokaler med fasta sittplatser")
        SubCategory_ComboBox.Items.Add("C3 - Samlingslokaler utan hinder för förflyttning")
        SubCategory_ComboBox.Items.Add("C4 - Samlingslokaler med fysiska aktivietter")
        SubCategory_ComboBox.Items.Add("C5 - Samlingslokaler med stora folksamlingar")
        SubCategory_ComboBox.Items.Add("D1 - Affärslokaler detaljhandel")
        SubCategory_ComboBox.Items.Add("D2 - Affärslokaler varuhus")
        SubCategory_ComboBox.Items.Add("E1 - Lättare industrier, lager")


        SubCat_Label.Text = "Typ av nyttig last"
        q_kar_Label.Text = "q_kar"
        SubCat_Label.Visible = True
        SubCategory_ComboBox.Visible = True
        ' FindString does a case-insensitive prefix match and takes the first hit, so "B" selects
        ' the office item and "C" would select C1. A change of index runs the subcategory handler,
        ' which calls SetCategory when selectedCategory is "Nyttig last".
        SubCategory_ComboBox.SelectedIndex = SubCategory_ComboBox.FindString(SubCategoryval)
        ' Runs after that handler, so SelectedSubCategory ends as the full item text, such as
        ' "A1(-Bostäder - Bjälklag)", not the short code the handler stored.
        SelectedSubCategory = SubCategory_ComboBox.SelectedItem

        q_kar_TextBox.ReadOnly = True
        Qk_tot_Label.Text = "Qknl_tot"

        psi_0_TextBox.Visible = True
        psi_1_TextBox.Visible = True
        psi_2_TextBox.Visible = True
        psi0_Label.Visible = True
        psi1_Label.Visible = True
        psi2_Label.Visible = True
        psi_0_TextBox.ReadOnly = True
        psi_1_TextBox.ReadOnly = True
        psi_2_TextBox.ReadOnly = True
        OwnerDescription_Label.Visible = False
        OwnerDescription_TextBox.Visible = False
        OwnerName_Label.Visible = False
        OwnerName_TextBox.Visible = False
        ' Only owner-defined loads show the free-load checkbox; this method and the snow one hide
        ' it.
        FreeLoadCheckBox.Visible = False

    End Sub

    ''' <summary>
    ''' Makes every value editable for an owner-defined load. No SetCategory call is made, so the
    ''' typed values reach EuroCodeLoadCat only through SetOwnerDefinedLoad in OK_Button_Click.
    ''' </summary>
    Public Sub LoadForm_Egen(ByVal SubCategoryval As String)

        SubCat_Label.Visible = False
        SubCategory_ComboBox.Visible = False
        q_kar_TextBox.ReadOnly = False
        psi_0_TextBox.Visible = True
        psi_1_TextBox.Visible = True
        psi_2_TextBox.Visible = True
        psi0_Label.Visible = True
        psi1_Label.Visible = True
        psi2_Label.Visible = True
        psi_0_TextBox.ReadOnly = False
        psi_1_TextBox.ReadOnly = False
        psi_2_TextBox.ReadOnly = False
        OwnerDescription_Label.Visible = True
        OwnerDescription_TextBox.Visible = True
        OwnerName_Label.Visible = True
        OwnerName_TextBox.Visible = True
        FreeLoadCheckBox.Visible = True
        q_kar_Label.Text = "q_kar"
        Qk_tot_Label.Text = "Qk_tot"
        ' A new load starts with q_kar 0 and every psi at 1; an existing load keeps the values the
        ' caller put in the boxes.
        If isCreatingNewLoad = True Then 'Valid init
            q_kar_TextBox.Text = 0
            psi_0_TextBox.Text = 1
            psi_1_TextBox.Text = 1
            psi_2_TextBox.Text = 1
        End If

    End Sub
    ''' <summary>
    ''' Reshapes the form for snow load, with a zone list, an editable shape coefficient, and
    ''' read-only q_kar and psi boxes that SetCategory fills.
    ''' </summary>
    Public Sub LoadForm_Snowload(ByVal SubCategoryVal As String, ByVal ShapeCoefficientVal As String)
        SubCategory_ComboBox.Items.Clear()
        SubCategory_ComboBox.Items.Add("1")
        SubCategory_ComboBox.Items.Add("1.5")
        SubCategory_ComboBox.Items.Add("2")
        SubCategory_ComboBox.Items.Add("2.5")
        SubCategory_ComboBox.Items.Add("3")
        SubCategory_ComboBox.Items.Add("3.5")
        SubCategory_ComboBox.Items.Add("4.5")
        SubCategory_ComboBox.Items.Add("5.5")

        SubCat_Label.Text = "Snözon"
        q_kar_Label.Text = "q_kar"
        SubCat_Label.Visible = True
        SubCategory_ComboBox.Visible = True
        ' SelectedItem must equal an item exactly, so "2.5" selects the fourth item, while "2,5"
        ' selects nothing and SetCategory is not called.
        SubCategory_ComboBox.SelectedItem = SubCategoryVal
        SelectedSubCategory = SubCategory_ComboBox.SelectedItem

        q_kar_TextBox.ReadOnly = True
        ShapeCoefficient_Label.Visible = True
        shapeCoefficient_TextBox.Visible = True
        shapeCoefficient_TextBox.ReadOnly = False
        ' Writing the coefficient raises its TextChanged handler, so Q_tot includes it; for
        ' example, q_kar 2.5 at width 1.0 with 0.8 gives 2.0.
        shapeCoefficient_TextBox.Text = ShapeCoefficientVal
        Qk_tot_Label.Text = "S_tot"


        psi_0_TextBox.Visible = True
        psi_1_TextBox.Visible = True
        psi_2_TextBox.Visible = True
        psi0_Label.Visible = True
        psi1_Label.Visible = True
        psi2_Label.Visible = True
        psi_0_TextBox.ReadOnly = True
        psi_1_TextBox.ReadOnly = True
        psi_2_TextBox.ReadOnly = True
        OwnerDescription_Label.Visible = False
        OwnerDescription_TextBox.Visible = False
        OwnerName_Label.Visible = False
        OwnerName_TextBox.Visible = False
        FreeLoadCheckBox.Visible = False

    End Sub

    ''' <summary>
    ''' Typing a start width copies it to the end box, so a uniform width needs one entry. The end
    ''' box can then be changed on its own until the start changes again.
    ''' </summary>
    Private Sub LoadWidthAtStart_TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadWidthAtStart_TextBox.TextChanged
        LastWidth = LoadWidthAtStart_TextBox.Text
        LoadWidthAtEnd_TextBox.Text = LastWidth
        ' Update repaints the end box at once rather than waiting for the next paint.
        LoadWidthAtEnd_TextBox.Update()
    End Sub

    Private Sub LoadWidthAtEnd_TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadWidthAtEnd_TextBox.TextChanged
        ' Because this runs last in the copy chain, LastWidth always ends as the end box's text.
        LastWidth = LoadWidthAtEnd_TextBox.Text
    End Sub
End Class
