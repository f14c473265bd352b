Imports PhraseSwapper.albeRia

' The drawing helpers: the form restyler and the menu renderer.
Public Class ThemeTests

    ''' <summary>
    ''' Each row gives the hide-frame flag, the background flag and the border style the form must
    ''' end with.
    ''' </summary>
    <Theory>
    <InlineData(True, False, FormBorderStyle.None)>
    <InlineData(False, True, FormBorderStyle.Sizable)>
    Public Sub FormLosesItsBorderExactlyWhenTheHelperIsToldToHideTheFrame(ByVal boolHide As Boolean, ByVal boolBackground As Boolean, ByVal expected As FormBorderStyle)
        Using frm As New Form
            Dim oPainter As New frmGraphics(frm, boolHide, boolBackground)
            ' The border is read only after Show and Pump, so a style that frmGraphics applies
            ' when the form loads or is shown is what gets measured.
            frm.Show()
            Pump()
            Assert.Equal(expected, frm.FormBorderStyle)
        End Using
    End Sub

    <Fact>
    Public Sub MenuTextIsDrawnInAFiveLetterFontNameSetOnTheRenderer()
        ' The constructor takes two flags and three colours; only FontName matters to this test.
        Dim oRenderer As New tsSleuthRenderer(True, True, Color.Maroon, Color.DimGray, Color.Black)
        oRenderer.FontName = "Arial"
        Dim strUsed As String = Nothing
        ' The handler records the name of the font actually passed on to the drawing, not
        ' item.Font, so the assert sees what the renderer chose.
        AddHandler oRenderer.RenderItemText, Sub(s, e) strUsed = e.TextFont.OriginalFontName
        Using bmp As New Bitmap(100, 20), g As Graphics = Graphics.FromImage(bmp), item As New ToolStripMenuItem("File")
            ' DrawItemText is called directly on a 100 by 20 bitmap, so no visible menu is needed.
            oRenderer.DrawItemText(New ToolStripItemTextRenderEventArgs(g, item, item.Text, New Rectangle(0, 0, 100, 20), Color.Black, item.Font, TextFormatFlags.Default))
        End Using
        Assert.Equal("Arial", strUsed)
    End Sub

End Class
