Imports System.Threading.Tasks
Imports ClosedXML.Excel
Imports PhraseSwapper
Imports PhraseSwapper.albeRia
Imports PhraseSwapper.My.Resources
Imports Excel = Microsoft.Office.Interop.Excel

' The shared helpers: array merging and de-duplication, list loading, text parsing and the
' workbook and region look-ups.
Public Class UtilityTests

    ''' <summary>
    ''' xUnit builds a new test-class instance for each test, so every test gets its own
    ''' meltemexUtility.
    ''' </summary>
    Private ReadOnly oUtility As New meltemexUtility()

    ''' <summary>A two-dimensional array as its sizes followed by its cells, row by row.</summary>
    Private Shared Function Shape(ByVal arr(,) As String) As String()
        ' For example, {{"a","b"}} gives {"1","2","a","b"}; Cast walks the array row by row, so
        ' comparing the flat arrays checks both shape and order.
        Return {arr.GetLength(0).ToString, arr.GetLength(1).ToString}.Concat(arr.Cast(Of String)).ToArray
    End Function

    <Fact>
    Public Sub MergingRecordsAppendsTheShorterArraysRecordsAfterTheLongerOnes()
        ' The first array has one record and the second has two; the two-record array's rows come
        ' first, then the single row.
        Dim strMerged(,) As String = oUtility.MergeArr({{"Unit price", "Prix unitaire"}}, {{"In stock", "En stock"}, {"Sold out", "Épuisé"}})
        Assert.Equal(Shape({{"In stock", "En stock"}, {"Sold out", "Épuisé"}, {"Unit price", "Prix unitaire"}}), Shape(strMerged))
    End Sub

    <Fact>
    Public Sub MergingFieldSetsAppendsTheShorterArraysRecordsAfterTheLongerOnes()
        ' With False and 1, columns are the field sets: the one-column array's column is appended
        ' after the two columns of the wider array.
        Dim strMerged(,) As String = oUtility.MergeArr({{"Unit price"}, {"Prix unitaire"}}, {{"In stock", "Sold out"}, {"En stock", "Épuisé"}}, False, 1)
        Assert.Equal(Shape({{"In stock", "Sold out", "Unit price"}, {"En stock", "Épuisé", "Prix unitaire"}}), Shape(strMerged))
    End Sub

    <Fact>
    Public Sub DeDuplicatingRecordsDropsOneWhoseKeyIsNothing()
        ' Four rows go in and two come out: the row with a Nothing key and the repeated Unit price
        ' row are dropped, and first-seen order is kept.
        Dim strUnique(,) As String = oUtility.MakeArrUnique({{"Unit price", "Prix unitaire"}, {Nothing, "x"}, {"In stock", "En stock"}, {"Unit price", "Prix unitaire"}})
        Assert.Equal(Shape({{"Unit price", "Prix unitaire"}, {"In stock", "En stock"}}), Shape(strUnique))
    End Sub

    <Fact>
    Public Sub DeDuplicatingFieldSetsDropsOneWhoseKeyIsNothing()
        ' With 1 as the second argument, columns are compared by their first cell instead of rows
        ' being compared.
        Dim strUnique(,) As String = oUtility.MakeArrUnique({{"Unit price", Nothing, "In stock", "Unit price"}, {"Prix unitaire", "x", "En stock", "Prix unitaire"}}, 1)
        Assert.Equal(Shape({{"Unit price", "In stock"}, {"Prix unitaire", "En stock"}}), Shape(strUnique))
    End Sub

    <Fact>
    Public Sub AListBoxListsEveryItemAfterAnEmptyEntry()
        Using lst As New ListBox()
            ' The empty input item is not listed, and the remaining items come out sorted.
            oUtility.LoadListBox(lst, {"SUM", "", "AVERAGE", "COUNT"}, "")
            Assert.Equal({"AVERAGE", "COUNT", "SUM"}, Items(lst.Items))
        End Using
    End Sub

    <Fact>
    Public Sub AComboBoxListsEveryItemAfterTheFirstPick()
        Using cbo As New ComboBox()
            ' Sel_002 is both an item and the first pick; it appears once, at the top, and is
            ' selected.
            oUtility.LoadComboBox(cbo, {"Prices", PsMessages.Sel_002, "Stock"}, PsMessages.Sel_002)
            Assert.Equal({PsMessages.Sel_002, "Prices", "Stock"}, Items(cbo.Items))
            Assert.Equal(0, cbo.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub ParsingKeepsALastFieldOfOneCharacter()
        ' The one-character last field c must survive the split.
        Assert.Equal({"ab", "c"}, meltemexCopyright.ParseMe("ab,c", ",", False))
    End Sub

    <Fact>
    Public Sub ParsingDoubledDelimitersEndsOnTextThatStartsWithTheDelimiterAndEndsDoubled()
        ' ParseMe runs on a task with a five-second wait, so a call that never returns fails the
        ' test instead of hanging the run.
        Dim tskParse As Task(Of String()) = Task.Run(Function() meltemexCopyright.ParseMe(",a,b,,", ",", True))
        Assert.True(tskParse.Wait(5000), "ParseMe did not return")
        ' Only the last field is checked: for ",a,b,," the split ends with "b,,".
        Assert.Equal("b,,", tskParse.Result.Last)
    End Sub

    <Fact>
    Public Sub ParsingFullyDelimitedTextSkipsTextAfterAnEmptyPair()
        ' With the fourth argument True, fields are taken between delimiter pairs; the empty pair
        ' '' ends the scan, so x is never returned.
        Assert.Equal({"a"}, meltemexCopyright.ParseMe("'a' '' x", "'", False, True))
    End Sub

    <Fact>
    Public Sub FindingAnOpenWorkbookLeavesEventsOffDuringARun()
        Dim strPath As String = MakeBook("utility-events.xlsx", Sub(wb) wb.AddWorksheet("Prices"))
        Dim app As New Excel.Application()
        app.Workbooks.Open(strPath)
        meltemexCopyright.PrepRunLong(app)
        ' StopRunLong sits in Finally, so it runs even when an assertion fails.
        Try
            Assert.NotNull(meltemexCopyright.GetWorkbookRef(app, "", "utility-events.xlsx", False))
            ' EnableEvents must still be False after the look-up, so GetWorkbookRef must not turn
            ' events back on during a PrepRunLong run.
            Assert.False(app.EnableEvents)
        Finally
            meltemexCopyright.StopRunLong(app)
        End Try
    End Sub

    <Fact>
    Public Sub ARegionOfValuesWithoutFormulasGivesAContiguousRange()
        Dim strPath As String = MakeBook("utility-region.xlsx", Sub(wb)
                                                                    Dim ws As IXLWorksheet = wb.AddWorksheet("Prices")
                                                                    For intRow As Integer = 1 To 4
                                                                        For intCol As Integer = 1 To 4
                                                                            ' This fills A1:D4 except B2, leaving one blank cell
                                                                            ' inside the block.
                                                                            If intRow <> 2 OrElse intCol <> 2 Then ws.Cell(intRow, intCol).Value = "Item " & intRow & intCol
                                                                        Next
                                                                    Next
                                                                End Sub)
        Dim wbk As Excel.Workbook = New Excel.Application().Workbooks.Open(strPath)
        ' Starting from A1 with 3 and 3, the test needs only a non-Nothing range despite the gap
        ' at B2.
        Assert.NotNull(meltemexCopyright.GetContiguousRange(wbk.Worksheets("Prices").Range("A1"), 3, 3))
    End Sub

End Class
