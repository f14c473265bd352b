Imports PhraseSwapper.albeRia
Imports Excel = Microsoft.Office.Interop.Excel

' The phrase library's own rules, called as a run calls them.
Public Class LibraryTests

    <Fact>
    Public Sub ARunNamingNoLibraryKeepsTheOneHeldAndWideningKeepsItsRows()
        ' The name Terms covers one column over two rows, B3:B4, so the widening below can show
        ' that rows 3 and 4 are kept.
        Dim strPath As String = MakeBook("held-lib.xlsx", Sub(wb)
                                                              Dim ws As ClosedXML.Excel.IXLWorksheet = wb.AddWorksheet("Glossary")
                                                              ws.Cell("B3").Value = "Unit price"
                                                              ws.Cell("B4").Value = "In stock"
                                                              wb.DefinedNames.Add("Terms", "Glossary!$B$3:$B$4")
                                                          End Sub)
        Dim oApp As New Excel.Application()
        Dim wbk As Excel.Workbook = oApp.Workbooks.Open(strPath)
        Dim oLibrary As New _PhraseLibrary(oApp) With {.LibraryWorkbook = wbk, .LibraryRangeName = "Terms"}

        ' The run names no library here, so the workbook already set must stay; Assert.Same checks
        ' it is the same object.
        Assert.True(oLibrary.SetLibrary(False, Nothing, False))
        Assert.Same(wbk, oLibrary.LibraryWorkbook)

        ' A swap widens a one-column library up to its result column, 1 here.
        oLibrary.SetColumnCountTo(1)
        ' B3:B4 plus one result column reaches column C, and the rows stay 3 to 4.
        Assert.Equal("$B$3:$C$4", oLibrary.LibraryRange.Address)
    End Sub

End Class
