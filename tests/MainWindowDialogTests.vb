''' <summary>
''' The main window's small dialogs, driven as their callers drive them, and the main window's
''' handlers behind the licence check.
''' </summary>
<TestFixture>
Public Class MainWindowDialogTests

    ''' <summary>
    ''' Answers the next dialog of type T that opens: act fills it in and clicks.
    ''' </summary>
    Public Shared Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        Dim h As EventHandler = Nothing
        h = Sub()
                Dim dlg As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
                If dlg Is Nothing Then Exit Sub
                RemoveHandler Application.Idle, h
                act(dlg)
            End Sub
        AddHandler Application.Idle, h
    End Sub

    <Test>
    Public Sub GenericInputReturnsTextAsTyped()
        Dim radioShown As Boolean = True
        Dim dlg As New GenericInput_dlg
        WhenShown(Of GenericInput_dlg)(Sub(d)
                                           radioShown = d.FreeLoadRadio.Visible
                                           d.Input_Textbox.Text = "2*4 3,5"
                                           d.OK_Button.PerformClick()
                                       End Sub)
        Assert.AreEqual(DialogResult.OK, dlg.ShowDialog())
        Assert.AreEqual("2*4 3,5", dlg.Input_Textbox.Text)
        Assert.IsFalse(radioShown)
    End Sub

    <Test>
    Public Sub AxialLoadIsTypedInKiloNewtons()
        Dim dlg As New AxialLoad_Dlg
        WhenShown(Of AxialLoad_Dlg)(Sub(d)
                                        d.N_TextBox.Text = "150"
                                        d.Braced_z_CheckBox.Checked = False
                                        d.OK_Button.PerformClick()
                                    End Sub)
        Assert.AreEqual(DialogResult.OK, dlg.ShowDialog())
        Assert.AreEqual(150000.0, dlg.N)
        Assert.IsFalse(dlg.b_z)
    End Sub

    <Test>
    Public Sub MetaDataOkWritesBackToTheBeam()
        Dim dlg As New MetaData_Dlg
        dlg.Beam = New SBCBeam
        dlg.Beam.Littera = "B1"
        WhenShown(Of MetaData_Dlg)(Sub(d)
                                       d.ProjectName_TextBox.Text = "Skolan"
                                       d.checkedBy_TextBox.Text = d.Littera_TextBox.Text & "/KA"
                                       d.OK_Button.PerformClick()
                                   End Sub)
        dlg.ShowDialog()
        Assert.AreEqual("Skolan", dlg.Beam.ProjectName)
        Assert.AreEqual("B1/KA", dlg.Beam.checkedBy)
    End Sub

End Class
