Imports PhraseSwapper.albeRia

' The drawing helpers: the form restyler and the menu renderer.
Public Class ThemeTests

    <Theory>
    <InlineData(True, False, FormBorderStyle.None)>
    <InlineData(False, True, FormBorderStyle.Sizable)>
    Public Sub FormLosesItsBorderExactlyWhenTheHelperIsToldToHideTheFrame(ByVal boolHide As Boolean, ByVal boolBackground As Boolean, ByVal expected As FormBorderStyle)
        Using frm As New Form
            Dim oPainter As New frmGraphics(frm, boolHide, boolBackground)
            frm.Show()
            Pump()
            Assert.Equal(expected, frm.FormBorderStyle)
        End Using
    End Sub

End Class
