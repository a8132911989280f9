''' <summary>
''' Steel sections: the section dialog opens with its art.
''' </summary>
<TestFixture>
Public Class SteelSectionTests

    <Test>
    Public Sub SectionDialogOpens()
        Using dlg As New SteelSection_dlg
            Assert.IsNotNull(dlg.HSQ_PictureBox.Image)
        End Using
    End Sub

End Class
