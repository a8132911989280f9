Public Class SteelSection_dlg
    Inherits System.Windows.Forms.Form
    Public SteelSection As SBCSteelSection

    'Når användaren avslutar så ges den resulterande strängen till denna variabel
    Private XSection As String

    'Flagan visar om användaren givit en riktig indata
    Private FoundType As Boolean
    Private FoundDim As Boolean
    Private HSQInputTextBox_sLastAcceptedInput As String

    'Object of the utility class
    Private Utility As New SBCUtilities

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' DialogResult is set before closing so the caller sees Cancel.
        Me.Close()
    End Sub

    Private Sub Dim_ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dim_ComboBox.SelectedIndexChanged
        ' A size is only meaningful once a profile type is chosen.
        If Me.Profiltyp_ComboBox.Text = "" Then MsgBox("Välj profiltyp först")
    End Sub

    Private Sub Dim_ComboBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dim_ComboBox.TextChanged
        If Not IsNumeric(Me.Dim_ComboBox.Text) And Not Me.Dim_ComboBox.Text = "" Then
            ' Dimension names of these four types are not plain numbers, so no warning is given
            ' for them.
            If Not Me.Profiltyp_ComboBox.Text = "VKR BxB" And Not Me.Profiltyp_ComboBox.Text = "VKR HxB" And Not _
                Me.Profiltyp_ComboBox.Text = "KKR BxB" And Not Me.Profiltyp_ComboBox.Text = "KKR HxB" Then

                MsgBox("Höjden måste vara ett numeriskt tal")
            End If
        End If
        Debug.Write(Me.Dim_ComboBox.Text)
        Debug.WriteLine(" är texten nu")
    End Sub

    'Initializing the form and the steel section objects.
    Private Sub SteelSection_dlg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every load of the form starts from a new section object, so nothing from an earlier use
        ' of the dialog is kept.
        SteelSection = New SBCSteelSection
        Dim i As Integer
        'Empty the combox
        Me.Profiltyp_ComboBox.Items.Clear()
        'Add all profile groups in order to the combobox
        For i = 0 To SteelSection.TypeNr

            Me.Profiltyp_ComboBox.Items.Add(SteelSection.TypeArray(i))
        Next
        'The first item is the default value
        Me.Profiltyp_ComboBox.Text = SteelSection.TypeArray(0)
        ' Both flags must become true in OK_Button_Click before the dialog can close with OK.
        FoundType = False
        FoundDim = False

    End Sub

    'When a group of profiles are selected than all dimensions in that group are added to the next combobox (Dim_ComboBox)
    Private Sub Profiltyp_ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Profiltyp_ComboBox.SelectedIndexChanged
        Dim i As Integer = 0
        'While the steel group is not found and still in rage loop
        While Not Me.Profiltyp_ComboBox.Text = SteelSection.TypeArray(i) And i <= SteelSection.TypeNr
            i = i + 1
        End While

        If Me.Profiltyp_ComboBox.Text = SteelSection.TypeArray(i) Then
            'Search the database for the nth group. Mark that group as the active group.
            SteelSection.SetSectionType(Me.Profiltyp_ComboBox.Text)

            'Check if the selected group is of the type: HSQ or R
            'In these cases change the image of the section and
            'show the input prompter that ask for the dimensions of the section that is not stored in the database.
            If SteelSection.TypeArray(i) = "HSQ" Then
                Me.Dim_Label.Visible = False
                Me.Dim_ComboBox.Visible = False
                Me.Load_Y.Visible = False
                ' Unchecking stops a weak-axis choice made for an earlier type from carrying over
                ' while the box is hidden.
                Me.Load_Y.Checked = False
                Me.R_PictureBox.Visible = False
                Me.HSQ_PictureBox.Visible = True
                Me.HSQInputLabel.Visible = True
                Me.HSQInputTextBox.Visible = True

            ElseIf SteelSection.TypeArray(i) = "Rälsprofil" Then
                Me.Dim_Label.Visible = False
                Me.Dim_ComboBox.Visible = False
                Me.Load_Y.Visible = False
                Me.Load_Y.Checked = False
                Me.HSQ_PictureBox.Visible = False
                Me.R_PictureBox.Visible = True
                Me.HSQInputLabel.Visible = True
                Me.HSQInputTextBox.Visible = True
            Else
                'Show the size choice again and hide the input of HSQ and Rälsprofil
                Me.Dim_Label.Visible = True
                Me.Dim_ComboBox.Visible = True
                Me.Load_Y.Visible = True
                Me.HSQ_PictureBox.Visible = False
                Me.R_PictureBox.Visible = False
                Me.HSQInputLabel.Visible = False
                Me.HSQInputTextBox.Visible = False
                'Empty the Dim_ComboBox before adding dimensions
                Me.Dim_ComboBox.Items.Clear()

                'Add all sections in specific groupt to the dim_combobox form
                For i = 0 To SteelSection.DimNr

                    Me.Dim_ComboBox.Items.Add(SteelSection.DimArray(i))
                Next
                'The first item is the default value
                Me.Dim_ComboBox.Text = SteelSection.DimArray(0)
            End If

        Else
            MsgBox("Profiltypen finns inte i programmet. Välj bland alternativen i listan. SelectedIndexChanged")
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing unless OK succeeded at least once.
    ''' </summary>
    Public Function GetSteelSection() As String
        'Returnerar stålprofilen
        Return XSection
    End Function


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Integer = 0
        Dim j As Integer = 0

        'Kontrollera om det valda godset finns i filen
        While Not Profiltyp_ComboBox.Text = SteelSection.TypeArray(j) And j <= SteelSection.TypeNr
            j = j + 1
        End While

        If Profiltyp_ComboBox.Text = SteelSection.TypeArray(j) Then
            FoundType = True
            SteelSection.SetSectionType(Me.Profiltyp_ComboBox.Text)
            ' A checked Load_Y means weak-axis bending. HSQ and Rälsprofil uncheck and hide it, so
            ' they always get load parallel to the height.
            SteelSection.Load_Parallel_to_Height = Not Me.Load_Y.Checked

        Else
            MsgBox("Profiltypen finns inte i programmet. Välj bland alternativen i listan.")
        End If

        ' The branch depends only on the position j of the type in TypeArray. Positions below 10
        ' take the size from the catalogue, 10 reads six values into HSQInput and 11 into RInput,
        ' so reordering TypeArray changes which branch runs.
        If j < 10 Then
            i = 0
            'Check if the dimension exist in the file
            While Not Dim_ComboBox.Text = SteelSection.DimArray(i) And i <= SteelSection.DimNr
                i = i + 1
            End While

            If Dim_ComboBox.Text = SteelSection.DimArray(i) Then
                SteelSection.SetSectionDim(Dim_ComboBox.Text)
                ' Type and size are joined with no separator.
                XSection = Profiltyp_ComboBox.Text + Dim_ComboBox.Text
                Debug.Write(XSection)
                Debug.WriteLine(" valdes")
                FoundDim = True
            Else
                MsgBox("Dimensionen finns inte i programmet. Välj bland alternativen i listan.")
            End If

        ElseIf j = 10 Then
            Dim sArray(101) As String   'Declare an array to store each value
            Dim mys As String = HSQInputTextBox.Text
            Debug.Write("s ")
            Debug.WriteLine(mys)
            Me.Utility.CleanUpStringForReading(mys)
            Debug.Write("s efter cleanup ")
            Debug.WriteLine(mys)
            sArray = Split(mys, " ")

            ' Split uses single spaces, so the count is exactly six only when the cleaned text has
            ' single separators. For example "300 200 150 10 12 8" gives H, Bö, Bu, tö, tu, tl in
            ' the order the label shows.
            If sArray.Length = 6 Then
                Dim Hw, Bow, Buw, tow, tuw, tlw As Double
                Hw = Me.Utility.strToDouble(sArray(0))
                Bow = Me.Utility.strToDouble(sArray(1))
                Buw = Me.Utility.strToDouble(sArray(2))
                tow = Me.Utility.strToDouble(sArray(3))
                tuw = Me.Utility.strToDouble(sArray(4))
                tlw = Me.Utility.strToDouble(sArray(5))

                Debug.Write("Värden ")
                Debug.WriteLine(Hw)
                Debug.WriteLine(Bow)
                Debug.WriteLine(Buw)
                Debug.WriteLine(tow)
                Debug.WriteLine(tuw)
                Debug.WriteLine(tlw)

                ' The cleaned text is used both as the dimension key and as the suffix of
                ' XSection, e.g. "HSQ" followed by "300 200 150 10 12 8".
                SteelSection.SetSectionDim(mys)
                XSection = Profiltyp_ComboBox.Text + mys
                SteelSection.HSQInput(Hw, Bow, Buw, tow, tuw, tlw)
                Debug.Write(XSection)
                Debug.WriteLine(" valdes")
                FoundDim = True
            Else
                MsgBox("Det är inte rätt antal värden givna")
                ' Leaving here keeps the dialog open so the user can correct the values.
                Exit Sub
            End If

        ElseIf j = 11 Then

            Dim sArray(101) As String   'Declare an array to store each value
            Dim mys As String = HSQInputTextBox.Text
            Debug.Write("s ")
            Debug.WriteLine(mys)
            Me.Utility.CleanUpStringForReading(mys)
            Debug.Write("s efter cleanup ")
            Debug.WriteLine(mys)
            sArray = Split(mys, " ")

            If sArray.Length = 6 Then
                Dim Hw, Bow, Buw, tow, tuw, tlw As Double
                Hw = Me.Utility.strToDouble(sArray(0))
                Bow = Me.Utility.strToDouble(sArray(1))
                Buw = Me.Utility.strToDouble(sArray(2))
                tow = Me.Utility.strToDouble(sArray(3))
                tuw = Me.Utility.strToDouble(sArray(4))
                tlw = Me.Utility.strToDouble(sArray(5))

                Debug.Write("Värden ")
                Debug.WriteLine(Hw)
                Debug.WriteLine(Bow)
                Debug.WriteLine(Buw)
                Debug.WriteLine(tow)
                Debug.WriteLine(tuw)
                Debug.WriteLine(tlw)

                SteelSection.SetSectionDim(mys)
                XSection = Profiltyp_ComboBox.Text + mys
                SteelSection.RInput(Hw, Bow, Buw, tow, tuw, tlw)
                Debug.Write(XSection)
                Debug.WriteLine(" valdes")
                FoundDim = True
            Else
                MsgBox("Det är inte rätt antal värden givna")
                Exit Sub
            End If
        End If

        ' The dialog closes with OK only after both a valid type and a valid size were found.
        ' Otherwise it stays open.
        If FoundType And FoundDim Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    'Display only number input
    Private Sub HSQInputTextBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HSQInputTextBox.KeyUp
        ' This runs after the key has already changed the text. Accepted keys store the current
        ' text, and any other key restores the stored text, so a rejected character is removed
        ' afterwards rather than blocked.
        Me.HSQInputTextBox.Update()
        'First check if an invalid key have been pressed
        '13 = Enter
        If e.KeyCode = Keys.Enter Then
            'Check so the last entry is not null then enter acts as an OK button
            If Me.HSQInputTextBox_sLastAcceptedInput = "" Then
            Else
                ' Enter acts as OK only after at least one accepted key has stored some text.
                OK_Button_Click(sender, e)
            End If

            '48-57 = Key 0-9 above the letters
        ElseIf (e.KeyCode >= Keys.D0 And e.KeyCode <= Keys.D9) Then
            HSQInputTextBox_sLastAcceptedInput = sender.Text
            '96 - 105 = Number pad 0 - 9
        ElseIf (e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9) Then
            HSQInputTextBox_sLastAcceptedInput = sender.Text
            '110 = comma in number pad
        ElseIf e.KeyCode = Keys.Space Or e.KeyCode = Keys.Oemcomma Or e.KeyCode = Keys.OemPeriod Or e.KeyCode = Keys.Decimal Then
            HSQInputTextBox_sLastAcceptedInput = sender.Text
            '8 = backspace
            '46 = Delete
        ElseIf e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
            HSQInputTextBox_sLastAcceptedInput = sender.Text
            '189 = Minustecken "-"
        ElseIf e.KeyCode = Keys.OemMinus Then
            HSQInputTextBox_sLastAcceptedInput = sender.Text
            '187 = small plus "+"
            '191 = Slash "/"
        ElseIf e.KeyCode = Keys.OemMinus Or e.KeyCode = Keys.Oemplus Or e.KeyCode = Keys.OemQuestion Then
            HSQInputTextBox_sLastAcceptedInput = sender.Text
        Else
            'When a non valid key was pressed the field is set to the last accepted input
            sender.Text = HSQInputTextBox_sLastAcceptedInput

        End If
    End Sub

End Class
