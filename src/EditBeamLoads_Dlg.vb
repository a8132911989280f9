''' <summary>
''' Lists and edits a beam's loads in one of two modes: Eurocode load categories or the older load
''' array of point, distributed and moment loads. The two modes are never shown together. On load,
''' existing old loads take priority, then existing Eurocode categories; if the beam has neither, a
''' Eurocode load dialog opens at once to create the first category. Double-click edits the selected
''' row in a sub-dialog and Delete removes it by shifting later entries down. After each change,
''' ReloadListBox rebuilds the rows in array order, so a list index is always an array index. Radio
''' buttons write safety class and limit state straight into the beam, and the Cancel handler copies
''' the remaining settings back.
''' </summary>
Public Class EditBeamLoads_Dlg
    ''' <summary>
    ''' Beam is edited in place and must be set before the dialog is shown, because Loads_Load reads
    ''' it at once.
    ''' </summary>
    Public Beam As SBCBeam
    ''' <summary>
    ''' Selects which array the list, double-click and Delete work on; it is always set together
    ''' with Beam.hasEuroCodeLoad.
    ''' </summary>
    Public BeamHasECLoad As Boolean
    ''' <summary>
    ''' Handed to each EurocodeLoad_Dlg and read back after OK, so the next load dialog starts from
    ''' the last width used; on Cancel it is stored in Beam.LastLoadWidth.
    ''' </summary>
    Public LastWidth As String = "1.2" 'Keep track on last omfången
    ''' <summary>
    ''' Only updated from its checkbox in the Cancel handler.
    ''' </summary>
    Public ShowAllLoadComb As Boolean 'Show all loadcombinations in beam calculations report


    'Close with OK
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    'Store the settings in the beam and close
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' The result is Cancel, but load edits and radio-button changes have already been written
        ' into Beam, and the settings below are stored as well.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Beam.LastLoadWidth = LastWidth
        ShowAllLoadComb = ShowAllLoadCombCheckBox.Checked
        ' This is the only place the self-weight checkbox is written back to the Eurocode load.
        Beam.eurocodeLoad.BeamSelfWeight = SelfWeightCheckBox.Checked
        Me.Close()
    End Sub

    Private Sub TableLayoutPanel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    'Handle keydowns
    Private Sub Loads_Dlg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    End Sub

    'Set the KravNivå radiobuttons
    Private Sub SetSKRadioButtons(ByVal SK As Short)
        ' Any value other than 1 or 2 selects SK3, for example 0 or 4. Changing Checked raises the
        ' SK handlers, which write SafetyClass and clear Beam.isSaved.
        If SK = 1 Then
            SK1_RadioButton.Checked = True
        ElseIf SK = 2 Then
            SK2_RadioButton.Checked = True
        Else
            SK3_RadioButton.Checked = True
        End If
    End Sub

    'Set the Reversible or Irreversible radiobutton
    Private Sub SetReversible_RadioButton(ByVal Rev As Boolean)
        ' Both buttons are set explicitly, so exactly one is checked; a change in state raises the
        ' handlers that write ReversibleLimitState and clear isSaved.
        Reversible_RadioButton.Checked = Rev
        Irreversible_RadioButton.Checked = Not Rev
    End Sub

    'Do the things that need to be done upon loading this dlg
    Private Sub Loads_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Branch order matters: if the beam has old loads, they are shown and hasEuroCodeLoad is
        ' cleared, even when Eurocode categories also exist.
        If Beam.nLoads > 0 Then
            BeamHasECLoad = False
            Beam.hasEuroCodeLoad = False
            ' Header columns line up with the space-padded widths built in ReloadListBox's
            ' old-load branch (14, 36, 49, 61, 75).
            ListboxHeader_Label.Text = "Lasttyp       Fri/Bunden            Startläge    Slutläge    Startlast     Slutlast"
            ' These controls and the report checkbox are hidden only in the old-load mode.
            GroupBox2.Visible = False
            GroupBox1.Visible = False
            ShowAllLoadCombCheckBox.Visible = False
        ElseIf Beam.eurocodeLoad.nLoadCategories > 0 Then 'There exists a Eurocode load
            SelfWeightCheckBox.Checked = Beam.eurocodeLoad.BeamSelfWeight
            SetReversible_RadioButton(Beam.eurocodeLoad.ReversibleLimitState)
            SetSKRadioButtons(Beam.SafetyClass)
            BeamHasECLoad = True
            Beam.hasEuroCodeLoad = True
            ListboxHeader_Label.Text = "Lasttyp                 Qdkar       Startläge    Slutläge    Startbredd    Slutbredd"
        Else 'New beam or beam without neither Eurocode or any other load. Create new Eurocode load?
            ' Here nLoads is at most 0 and there are no categories. If the user cancels,
            ' BeamHasECLoad is not set, and the reload below takes the old-load branch, which adds
            ' no rows.
            Dim Diag As New EurocodeLoad_Dlg
            Diag.SetTheBeam(Beam)
            Diag.SetBeamlength(Beam.totalLength)
            Diag.LastWidth = LastWidth
            SetReversible_RadioButton(Beam.eurocodeLoad.ReversibleLimitState)
            SetSKRadioButtons(Beam.SafetyClass)
            If Diag.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Beam.eurocodeLoad.addCategory(Diag.EuroCodeLoadCat)
                LastWidth = Diag.LastWidth
                BeamHasECLoad = True
                Beam.hasEuroCodeLoad = True
                ListboxHeader_Label.Text = "Lasttyp                 Qdkar       Startläge    Slutläge    Startbredd    Slutbredd"
            End If
        End If

        ' Runs after all three branches, so the list always reflects the mode chosen above.
        Me.ReloadListBox() 'show it all
    End Sub

    'Edit the load
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Dim n As Integer
        ' The selected index doubles as the array index, because ReloadListBox adds exactly one
        ' row per entry in array order.
        n = Me.ListBox1.SelectedIndex
        If n < 0 Then Exit Sub

        ' Each stored category's fields are copied into the sub-dialog's controls as text.
        ' Category names other than the four matched below get only the common position and width
        ' fields.
        If BeamHasECLoad Then 'create EurocodeLoad_Dlg
            Dim Diag As New EurocodeLoad_Dlg
            Diag.LastWidth = LastWidth
            Diag.LoadCategory_Combo.SelectedItem = Beam.eurocodeLoad.loadCategoriesArray(n).CategoryName
            Diag.LoadStartCoordinate_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).LoadStartCoordinate)
            Diag.LoadEndCoordinate_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).LoadEndCoordinate)
            Diag.LoadWidthAtStart_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).LoadWidthAtStart)
            Diag.LoadWidthAtEnd_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).LoadWidthAtEnd)

            Diag.isCreatingNewLoad = False
            Diag.LoadWidth_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).LoadWidth)
            ' "Egentyngd" sets only q_kar; the other three named categories also fill in the psi
            ' values.
            If Beam.eurocodeLoad.loadCategoriesArray(n).CategoryName = "Egentyngd" Then
                Diag.q_kar_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).q_kar)

            ElseIf Beam.eurocodeLoad.loadCategoriesArray(n).CategoryName = "Nyttig last" Then
                Diag.LoadForm_NyttigLast(Beam.eurocodeLoad.loadCategoriesArray(n).SubCategoryName) 'Setup comboboxes
                Diag.q_kar_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).q_kar) 'Force values
                Diag.psi_0_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).psi_0)
                Diag.psi_1_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).psi_1)
                Diag.psi_2_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).psi_2)

            ElseIf Beam.eurocodeLoad.loadCategoriesArray(n).CategoryName = "Snölast" Then
                ' The shape coefficient is passed to the setup as a string, next to the
                ' subcategory name.
                Diag.LoadForm_Snowload(Beam.eurocodeLoad.loadCategoriesArray(n).SubCategoryName, CStr(Beam.eurocodeLoad.loadCategoriesArray(n).shapeCoefficient)) 'Setup comboboxes
                Diag.q_kar_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).q_kar)
                Diag.psi_0_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).psi_0)
                Diag.psi_1_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).psi_1)
                Diag.psi_2_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).psi_2)

            ElseIf Beam.eurocodeLoad.loadCategoriesArray(n).CategoryName = "Egen last" Then
                Diag.LoadForm_Egen(Beam.eurocodeLoad.loadCategoriesArray(n).SubCategoryName) 'Setup comboboxes
                Diag.q_kar_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).q_kar)
                Diag.psi_0_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).psi_0)
                Diag.psi_1_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).psi_1)
                Diag.psi_2_TextBox.Text = CStr(Beam.eurocodeLoad.loadCategoriesArray(n).psi_2)
                ' For "Egen last" the subcategory name is the owner name, and ReloadListBox uses
                ' it as the row label.
                Diag.OwnerName_TextBox.Text = Beam.eurocodeLoad.loadCategoriesArray(n).SubCategoryName
                Diag.OwnerDescription_TextBox.Text = Beam.eurocodeLoad.loadCategoriesArray(n).CategoryDescription
                Diag.FreeLoadCheckBox.Checked = Beam.eurocodeLoad.loadCategoriesArray(n).FreeLoad
            End If

            ' On OK the whole array entry is replaced by the dialog's category; on cancel the beam
            ' is left as it was.
            If Diag.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Beam.eurocodeLoad.loadCategoriesArray(n) = Diag.EuroCodeLoadCat
                LastWidth = Diag.LastWidth
                Beam.isSaved = False
                Me.ReloadListBox()
            End If
        Else 'Old type of loads
            Dim LoadDlg As New EditLoad_Dlg
            ' The dialog works on a copy made by CopyFrom, so cancelling leaves Beam.loadArray(n)
            ' unchanged.
            LoadDlg.myLoad.CopyFrom(Beam.loadArray(n))
            '  Adjust for beam console, the form assumes cordinate from the beam START.
            LoadDlg.myLoad.StartPosition -= Beam.ConsoleLeft
            LoadDlg.myLoad.EndPosition -= Beam.ConsoleLeft
            If LoadDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Beam.loadArray(n).CopyFrom(LoadDlg.myLoad)
                ' Adding ConsoleLeft back restores the stored coordinates. For example, with
                ' ConsoleLeft 0.5 a stored start of 3.5 appears as 3.0 in the form, and an entry
                ' of 3.0 is saved as 3.5.
                Beam.loadArray(n).StartPosition += Beam.ConsoleLeft
                Beam.loadArray(n).EndPosition += Beam.ConsoleLeft
                Beam.isSaved = False
                Me.ReloadListBox()
            End If
        End If
    End Sub

    'Delete key is pressed - Delete the selected item from the array of loads
    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        Dim b As Integer

        If e.KeyValue = Keys.Delete Then
            If Me.ListBox1.SelectedIndex < 0 Then Exit Sub
            If BeamHasECLoad Then
                ' The count is lowered first, so the loop runs from the selected index to the new
                ' count, copying b+1 into b. For example, with 4 entries and index 1 deleted, the
                ' count becomes 3 and slots 2, 3 and 4 move down, so the array needs a slot beyond
                ' the last used entry.
                Beam.eurocodeLoad.nLoadCategories -= 1
                For b = Me.ListBox1.SelectedIndex To Beam.eurocodeLoad.nLoadCategories
                    Beam.eurocodeLoad.loadCategoriesArray(b) = Beam.eurocodeLoad.loadCategoriesArray(b + 1)
                Next b
                ' Clearing the list resets the selection, so pressing Delete again does nothing
                ' until a row is selected.
                Me.ReloadListBox()
            Else 'No userfriendly Eurocode load
                ' Same shift as above, applied to the old-load array.
                Beam.nLoads -= 1S 'Decreases by 1 
                For b = Me.ListBox1.SelectedIndex To Beam.nLoads
                    Beam.loadArray(b) = Beam.loadArray(b + 1)
                Next b
                Me.ReloadListBox()
            End If
            ' Set after either path, so any deletion marks the beam unsaved.
            Beam.isSaved = False

        End If

    End Sub

    'Reload the listbox
    Private Sub ReloadListBox()
        ' Rows are fixed-width text: spaces are appended until s reaches each column's cumulative
        ' start. Eurocode columns start at 24, 36, 49, 61 and 75, matching the header set on load.
        Dim n As Integer
        Dim s As String = ""

        Me.ListBox1.Items.Clear()

        If BeamHasECLoad Then
            For n = 0 To Beam.eurocodeLoad.nLoadCategories - 1
                If Beam.eurocodeLoad.loadCategoriesArray(n).CategoryName = "Egentyngd" Then
                    s = Beam.eurocodeLoad.loadCategoriesArray(n).CategoryName

                    ' Labels longer than 25 are cut to 23 and then padded to 24; a label of 24 or
                    ' 25 characters is kept whole, so the next column starts at 25. For example,
                    ' "Egentyngd" (9 characters) gets 15 spaces, and q_kar 2.5 adds "2.5 kN/m^2",
                    ' giving length 34, which is padded to 36.
                    If s.Length > 25 Then s = s.Substring(0, 23)
                    Do Until s.Length >= 24
                        s = s + " "
                    Loop
                    s = s + Beam.eurocodeLoad.loadCategoriesArray(n).q_kar.ToString
                    s = s + " kN/m^2"
                    Do Until s.Length >= 36
                        s = s + " "
                    Loop
                ElseIf Beam.eurocodeLoad.loadCategoriesArray(n).CategoryName = "Snölast" Then
                    s = Beam.eurocodeLoad.loadCategoriesArray(n).CategoryName
                    s = s + "-"
                    s = s + Beam.eurocodeLoad.loadCategoriesArray(n).CategoryDescription
                    s = s + "   "
                    If s.Length > 25 Then s = s.Substring(0, 23)
                    Do Until s.Length >= 24
                        s = s + " "
                    Loop
                    ' Snow load shows q_kar multiplied by the shape coefficient; for example, 2.0
                    ' and 0.8 display as 1.6 kN/m^2. The other categories show q_kar alone.
                    s = s + (Beam.eurocodeLoad.loadCategoriesArray(n).q_kar * Beam.eurocodeLoad.loadCategoriesArray(n).shapeCoefficient).ToString
                    s = s + " kN/m^2"
                    Do Until s.Length >= 36
                        s = s + " "
                    Loop
                ElseIf Beam.eurocodeLoad.loadCategoriesArray(n).CategoryName = "Nyttig last" Then
                    ' Labelled by subcategory and description instead of the category name.
                    s = Beam.eurocodeLoad.loadCategoriesArray(n).SubCategoryName
                    s = s + "-"
                    s = s + Beam.eurocodeLoad.loadCategoriesArray(n).CategoryDescription
                    s = s + "   "
                    If s.Length > 25 Then s = s.Substring(0, 23)
                    Do Until s.Length >= 24
                        s = s + " "
                    Loop
                    s = s + Beam.eurocodeLoad.loadCategoriesArray(n).q_kar.ToString
                    s = s + " kN/m^2"
                    Do Until s.Length >= 36
                        s = s + " "
                    Loop
                ElseIf Beam.eurocodeLoad.loadCategoriesArray(n).CategoryName = "Egen last" Then
                    s = Beam.eurocodeLoad.loadCategoriesArray(n).SubCategoryName
                    If s.Length > 25 Then s = s.Substring(0, 23)
                    Do Until s.Length >= 24
                        s = s + " "
                    Loop
                    s = s + Beam.eurocodeLoad.loadCategoriesArray(n).q_kar.ToString
                    s = s + " kN/m^2"
                    Do Until s.Length >= 36
                        s = s + " "
                    Loop
                Else
                    ' Category names not matched above use the snow-load layout without the shape
                    ' coefficient.
                    s = Beam.eurocodeLoad.loadCategoriesArray(n).CategoryName
                    s = s + "-"
                    s = s + Beam.eurocodeLoad.loadCategoriesArray(n).CategoryDescription
                    s = s + "   "
                    If s.Length > 25 Then s = s.Substring(0, 23)
                    Do Until s.Length >= 24
                        s = s + " "
                    Loop
                    s = s + Beam.eurocodeLoad.loadCategoriesArray(n).q_kar.ToString
                    s = s + " kN/m^2"
                    Do Until s.Length >= 36
                        s = s + " "
                    Loop
                End If

                ' Padding only adds spaces. A value that already passes the next column start gets
                ' no padding, and every later column shifts right.
                s = s + Beam.eurocodeLoad.loadCategoriesArray(n).LoadStartCoordinate.ToString
                s = s + " m"
                Do Until s.Length >= 49
                    s = s + " "
                Loop

                s = s + Beam.eurocodeLoad.loadCategoriesArray(n).LoadEndCoordinate.ToString
                s = s + " m"
                Do Until s.Length >= 61
                    s = s + " "
                Loop

                s = s + Beam.eurocodeLoad.loadCategoriesArray(n).LoadWidthAtStart.ToString
                s = s + " m"
                Do Until s.Length >= 75
                    s = s + " "
                Loop

                ' The last column is not padded.
                s = s + Beam.eurocodeLoad.loadCategoriesArray(n).LoadWidthAtEnd.ToString
                s = s + " m"

                Me.ListBox1.Items.Add(s)
            Next n
        Else
            For n = 0 To Beam.nLoads - 1
                If Beam.loadArray(n).LoadType = SBCDefinitions.POINT_LOAD Then
                    s = "Punktlast"
                ElseIf Beam.loadArray(n).LoadType = SBCDefinitions.DISTRIBUTED_LOAD Then
                    s = "Utbredd last"
                ElseIf Beam.loadArray(n).LoadType = SBCDefinitions.MOMENT_LOAD Then
                    s = "Moment"
                End If

                ' Labels are truncated and padded like the Eurocode rows, but at 14; for example,
                ' "Utbredd last" (12 characters) gains two spaces.
                If s.Length > 15 Then s = s.Substring(0, 13)
                Do Until s.Length >= 14
                    s = s + " "
                Loop

                If Beam.loadArray(n).isaFreeLoad Then
                    s = s + "Fri      "
                Else
                    s = s + "Bunden   "
                End If
                Do Until s.Length >= 36
                    s = s + " "
                Loop
                ' Positions are shown relative to ConsoleLeft, the same frame the edit dialog
                ' uses.
                s = s + (Beam.loadArray(n).StartPosition - Beam.ConsoleLeft).ToString + " m   "
                Do Until s.Length >= 49
                    s = s + " "
                Loop
                ' End position and end load exist only for distributed loads; the other types show
                ' dashes.
                If Beam.loadArray(n).LoadType = SBCDefinitions.DISTRIBUTED_LOAD Then
                    s = s + (Beam.loadArray(n).EndPosition - Beam.ConsoleLeft).ToString + " m   "
                Else
                    s = s + " ---    "
                End If
                Do Until s.Length >= 61
                    s = s + " "
                Loop
                If Beam.loadArray(n).LoadType = SBCDefinitions.DISTRIBUTED_LOAD Then
                    ' Stored loads are divided by 1000 and rounded to two decimals; for example,
                    ' 2500 shows as 2.5 kN/m.
                    s = s + Math.Round(Beam.loadArray(n).StartLoad / 1000, 2).ToString + " kN/m   "
                ElseIf Beam.loadArray(n).LoadType = SBCDefinitions.POINT_LOAD Then
                    s = s + Math.Round(Beam.loadArray(n).StartLoad / 1000, 2).ToString + " kN     "
                ElseIf Beam.loadArray(n).LoadType = SBCDefinitions.MOMENT_LOAD Then
                    s = s + Math.Round(Beam.loadArray(n).StartLoad / 1000, 2).ToString + " kNm    "
                End If
                Do Until s.Length >= 75
                    s = s + " "
                Loop
                If Beam.loadArray(n).LoadType = SBCDefinitions.DISTRIBUTED_LOAD Then
                    s = s + Math.Round(Beam.loadArray(n).EndLoad / 1000, 2).ToString + " kN/m   "
                Else
                    s = s + " ----    "
                End If

                Me.ListBox1.Items.Add(s)
            Next n
        End If
    End Sub

    'Make a new load
    Private Sub NewLoadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewLoadButton.Click

        ' Refused while old loads exist, because the two load modes are never mixed.
        If Beam.nLoads > 0 Then
            MsgBox("Cannot mix userdefined loads and Eurocode loads. Remove other loads first", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        Dim Diag As New EurocodeLoad_Dlg
        ' The sub-dialog gets the beam, its length and the last width before it opens.
        Diag.SetTheBeam(Beam)
        Diag.SetBeamlength(Beam.totalLength)
        Diag.LastWidth = LastWidth

        If Diag.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Beam.eurocodeLoad.addCategory(Diag.EuroCodeLoadCat)
            LastWidth = Diag.LastWidth
            Beam.hasEuroCodeLoad = True
        End If
        ' This is set outside the If, so even a cancelled dialog switches the list to Eurocode
        ' mode and marks the beam unsaved.
        BeamHasECLoad = True 'the array is added upon return if ok
        ListboxHeader_Label.Text = "Lasttyp                 Qdkar       Startläge    Slutläge    Startbredd    Slutbredd"
        ReloadListBox()
        Beam.isSaved = False

    End Sub

    'Handle internal changes in the RadioButtons
    Private Sub Reversible_RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reversible_RadioButton.CheckedChanged
        ' Runs on any change of this button's Checked state and writes True without reading it;
        ' the Irreversible handler below writes False.
        Beam.eurocodeLoad.ReversibleLimitState = True
        Beam.isSaved = False 'Flag
    End Sub

    Private Sub Irreversible_RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Irreversible_RadioButton.CheckedChanged
        ' Runs on any change of the Irreversible button's Checked state and writes False without
        ' reading it.
        Beam.eurocodeLoad.ReversibleLimitState = False
        Beam.isSaved = False 'Flag
    End Sub


    Private Sub SK1_RadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles SK1_RadioButton.CheckedChanged
        ' Like the limit-state handlers, each SK handler writes its own class number on any
        ' Checked change and clears isSaved, including when SetSKRadioButtons runs during load.
        Beam.SafetyClass = 1
        Beam.isSaved = False
    End Sub

    Private Sub SK2_RadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles SK2_RadioButton.CheckedChanged
        ' Writes 2 without reading Checked.
        Beam.SafetyClass = 2
        Beam.isSaved = False
    End Sub

    Private Sub SK3_RadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles SK3_RadioButton.CheckedChanged
        ' Writes 3 without reading Checked.
        Beam.SafetyClass = 3
        Beam.isSaved = False
    End Sub
End Class
