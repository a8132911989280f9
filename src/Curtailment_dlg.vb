''' <summary>
''' SB-meter: the tensile force needed in the bottom (maxUFs) and top (maxOFs) reinforcement along
''' the beam, beside what the bars there carry. The position looked at is marked on the main window
''' by its CurtailmentLeader, in m from the left end of the drawn beam as the right click measures.
''' </summary>
Public Class Curtailment_dlg
    Private Beam As SBCBeam
    Private OwnerForm As ValviVan_mainform
    Dim Utility As New SBCUtilities

    Public Sub setBeam(ByVal b As SBCBeam)
        Beam = b
    End Sub

    Public Sub setOwnerForm(ByVal f As ValviVan_mainform)
        OwnerForm = f
    End Sub

    Private Sub Curtailment_dlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Position_TrackBar.Maximum = CInt(Beam.totalLength / Beam.dx)
    End Sub

    ''' <summary>
    ''' d is given in mm and the crack inclination in degrees; the beam is recalculated with them.
    ''' </summary>
    Private Sub Calculate_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calculate_Button.Click
        Dim d As Double = Utility.strToDouble(Me.d_TextBox.Text)
        Dim ci As Double = Utility.strToDouble(Me.CrackIncl_TextBox.Text)
        If d <= 0 Or ci <= 0 Or ci >= 90 Then
            MsgBox("Ange d > 0 och sprickvinkel mellan 0 och 90 grader")
            Exit Sub
        End If
        Beam.dCalc(d, ci)
        ShowPosition()
    End Sub

    Private Sub Position_TrackBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Position_TrackBar.ValueChanged
        ShowPosition()
    End Sub

    ''' <summary>
    ''' Forces are in N in the elements and shown in kN; the element index is found as the right
    ''' click finds it.
    ''' </summary>
    Private Sub ShowPosition()
        Dim x As Double = Me.Position_TrackBar.Value * Beam.dx
        Dim i As Integer = Me.Position_TrackBar.Value + Beam.extraElementsOnLeftSide
        Me.Position_Label.Text = "x = " & Math.Round(x, 3).ToString & " m"
        Me.Bottom_Label.Text = "UK: behov " & Math.Round(Beam.ElementArray(i).maxUFs / 1000, 1).ToString & " kN"
        Me.Top_Label.Text = "ÖK: behov " & Math.Round(Beam.ElementArray(i).maxOFs / 1000, 1).ToString & " kN"
        If Beam.Material = "Concrete" Then
            ' The bars carry their number times the area of one bar times fyd.
            Dim c As SBCConcreteElement = Beam.ElementArray(i).GetConcreteElement()
            Me.Bottom_Label.Text += "   armering " & Math.Round(c.nBottomReinforcementBars * c.GetBottomReinforcementMaterial().BarArea * c.GetBottomReinforcementMaterial().fyd / 1000, 1).ToString & " kN"
            Me.Top_Label.Text += "   armering " & Math.Round(c.nTopReinforcementBars * c.GetTopReinforcementMaterial().BarArea * c.GetTopReinforcementMaterial().fyd / 1000, 1).ToString & " kN"
        End If
        OwnerForm.CurtailmentLeader = x
        OwnerForm.reDraw()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' -1 takes the leader off the main window.
    ''' </summary>
    Private Sub Curtailment_dlg_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        OwnerForm.CurtailmentLeader = -1.0
        OwnerForm.reDraw()
    End Sub

End Class
