Imports ClosedXML.Excel
Imports PhraseSwapper
Imports PhraseSwapper.My.Resources
Imports Excel = Microsoft.Office.Interop.Excel

' Acquire and Swap, started from the form as a user starts them.
Public Class RunTests

    ''' <summary>The key column of a library, from its first data row down.</summary>
    Private Shared Function LibraryKeys(ByVal strBook As String, ByVal strSheet As String, ByVal strFirstCell As String) As List(Of String)
        ' Walks down from strFirstCell and stops at the first empty cell, so a gap in the key
        ' column ends the list early.
        Dim lstKeys As New List(Of String)
        ' The book is found by the name or path given, as the tests pass either one.
        Dim rngCell As Excel.Range = OpenBook(strBook).Worksheets(strSheet).Range(strFirstCell)
        Do While rngCell.Value IsNot Nothing
            ' ToString turns a number or any other value into its text, so keys compare as
            ' strings.
            lstKeys.Add(rngCell.Value.ToString)
            rngCell = rngCell.Offset(1, 0)
        Loop
        Return lstKeys
    End Function

    <Fact>
    Public Sub AcquireCollectsThePhrasesOfEveryPlaceIntoANewLibrary()
        ' Puts a phrase in each place an acquire searches: a value, a comment, two formula
        ' strings, a validation list with its input title and message, a conditional-format
        ' formula, a page header and a named constant.
        Dim strPath As String = MakeBook("acquire.xlsx", Sub(wb)
                                                             Dim ws As IXLWorksheet = wb.AddWorksheet("Prices")
                                                             ws.Cell("A1").Value = "Unit price"
                                                             ws.Cell("A1").CreateComment().AddText("Check this price")
                                                             ws.Cell("A2").Value = 5
                                                             ws.Cell("B1").FormulaA1 = "IF(A2>0,""In stock"",""Sold out"")"
                                                             ' Doubled quotes inside the formula string make the
                                                             ' text Say "hi" now, which must be collected without
                                                             ' them.
                                                             ws.Cell("B2").FormulaA1 = "IF(A2>0,""Say """"hi"""" now"",""Sold out"")"
                                                             With ws.Cell("C1").CreateDataValidation()
                                                                 .List("""Red,Green,Blue""")
                                                                 .InputTitle = "Pick colour"
                                                                 .InputMessage = "Choose one colour"
                                                             End With
                                                             ws.Range("A1:A2").AddConditionalFormat().WhenIsTrue("A1=""Overdue""").Fill.BackgroundColor = XLColor.Red
                                                             ws.PageSetup.Header.Center.AddText("Quarterly Report")
                                                             ' A named constant; its text is collected like any
                                                             ' other phrase.
                                                             wb.DefinedNames.Add("Greeting", """Hello there""")
                                                         End Sub)
        Dim frm As frmMain = StartForm()
        Pick(frm.btnTarget, strPath)

        frm.btnAcquire.PerformClick()
        ' WaitForRun returns once the run has ended, so the library below is complete.
        WaitForRun(frm)

        ' No library was picked, so the acquire made one; its sheet is lbl_044, with headings on
        ' row 2 and keys from B3.
        Dim lstKeys As List(Of String) = LibraryKeys(frm.txtPhraseRepos.Text, PsMessages.lbl_044, "B3")
        For Each strPhrase As String In {"Unit price", "Check this price", "In stock", "Sold out", "Say ""hi"" now", "Overdue", "Red", "Green", "Blue",
                                         "Pick colour", "Choose one colour", "Hello there", "Quarterly Report", "Prices"}
            Assert.Contains(strPhrase, lstKeys)
        Next
        Dim rngHeaders As Excel.Range = OpenBook(frm.txtPhraseRepos.Text).Worksheets(PsMessages.lbl_044).Range("B2")
        Assert.Equal({PsMessages.lbl_039, PsMessages.lbl_008}, {rngHeaders.Value.ToString, rngHeaders.Offset(0, 1).Value.ToString})
        ' After the acquire the form points at the new library's sheet and at the lbl_006 range.
        Assert.Equal(PsMessages.lbl_044, frm.cbPhraseSht.Text)
        Assert.Equal(PsMessages.lbl_006, frm.cbRange.Text)
        Assert.StartsWith(PsMessages.lbl_056, frm.lblStatus.Text)
        ' The status gives the number of keys collected, so it must equal lstKeys.Count.
        Assert.Contains(PsMessages.lbl_063 & lstKeys.Count & " | " & PsMessages.lbl_004, frm.lblStatus.Text)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub TheTrialStopsAcquiringAtItsLimit()
        Dim strPath As String = MakeBook("trial.xlsx", Sub(wb)
                                                           Dim ws As IXLWorksheet = wb.AddWorksheet("Labels")
                                                           ' Forty distinct labels, more than the trial takes.
                                                           For intRow As Integer = 1 To 40
                                                               ws.Cell(intRow, 1).Value = "Label number " & intRow
                                                           Next
                                                       End Sub)
        Dim frm As frmMain = StartForm()
        Pick(frm.btnTarget, strPath)

        frm.btnAcquire.PerformClick()
        WaitForRun(frm)

        Assert.True(frm.lblTrialEd.Visible)
        ' With the trial label shown, the library holds 25 keys of the 40.
        Assert.Equal(25, LibraryKeys(frm.txtPhraseRepos.Text, PsMessages.lbl_044, "B3").Count)
        EndForm(frm)
    End Sub

    ''' <summary>A glossary sheet: headings on row 2, then key phrases with two replacement columns.</summary>
    Private Shared Sub FillGlossary(ByVal wb As XLWorkbook)
        Dim ws As IXLWorksheet = wb.AddWorksheet("Glossary")
        ' Headings on row 2 from column B, then three rows of key, French and German.
        ws.Cell("B2").InsertData({New Object() {"Key", "French", "German"},
                                  New Object() {"Unit price", "Prix unitaire", "Stückpreis"},
                                  New Object() {"In stock", "En stock", "Vorrätig"},
                                  New Object() {"Sold out", "Épuisé", "Ausverkauft"}})
        ws.Range("B2:D2").Style.Font.Bold = True
        ' Terms covers only the data rows B3:D5, so its headings are the row just above it.
        wb.DefinedNames.Add("Terms", "Glossary!$B$3:$D$5")
    End Sub

    ''' <summary>
    ''' Shared target: A1 and A2 both hold Unit price, A2 also has a comment, and A3 is 0, so B1's
    ''' formula shows Sold out.
    ''' </summary>
    Private Shared Function SwapTarget(ByVal strName As String) As String
        Return MakeBook(strName, Sub(wb)
                                     Dim ws As IXLWorksheet = wb.AddWorksheet("Stock")
                                     ws.Cell("A1").Value = "Unit price"
                                     ws.Cell("A2").Value = "Unit price"
                                     ws.Cell("A2").CreateComment().AddText("keep as is")
                                     ws.Cell("A3").Value = 0
                                     ws.Cell("B1").FormulaA1 = "IF(A3>0,""In stock"",""Sold out"")"
                                 End Sub)
    End Function

    <Fact>
    Public Sub AcquireAddsThePickedSheetsToThePickedLibrary()
        Dim frm As frmMain = StartForm()
        Pick(frm.btnTarget, MakeBook("picks.xlsx", Sub(wb)
                                                   wb.AddWorksheet("Shown").Cell("A1").Value = "Seen words"
                                                   wb.AddWorksheet("Secret").Cell("A1").Value = "Hidden words"
                                                   wb.Worksheet("Secret").Hide()
                                               End Sub))
        Dim strLibrary As String = Pick(frm.btnLibrary, MakeBook("picks-lib.xlsx", AddressOf FillGlossary))

        ' A hidden sheet picked by name is searched; "visible sheets" leaves it out.
        For Each strPick As String In {"Secret", PsMessages.Sel_003}
            ' Terms is picked before each pass, so both passes add to the same library range.
            frm.cbRange.SelectedItem = "Terms"
            frm.lstSheets.SelectedItem = strPick
            frm.btnAcquire.PerformClick()
            WaitForRun(frm)
        Next

        ' The glossary's three keys stay first; the first pass adds Secret's phrase and name, the
        ' second adds Shown's only, since the visible-sheets pick skips Secret and the keys
        ' already present are not added again.
        Assert.Equal({"Unit price", "In stock", "Sold out", "Hidden words", "Secret", "Seen words", "Shown"}, LibraryKeys(strLibrary, "Glossary", "B3"))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub SwapReplacesKeyPhrasesInEveryPlaceFromANamedRangeLibrary()
        Dim strTarget As String = MakeBook("swap.xlsx", Sub(wb)
                                                            Dim wsStock As IXLWorksheet = wb.AddWorksheet("Stock")
                                                            wsStock.Cell("A1").Value = "Unit price"
                                                            wsStock.Cell("A2").Value = 0
                                                            ' The comment itself holds a key phrase, checked for
                                                            ' replacement below.
                                                            wsStock.Cell("A2").CreateComment().AddText("Sold out")
                                                            wsStock.Cell("B1").FormulaA1 = "IF(A2>0,""In stock"",""Sold out"")"
                                                            ' An array formula over C1:C2, whose form must
                                                            ' survive the swap.
                                                            wsStock.Range("C1:C2").FormulaArrayA1 = "IF(A1:A2=""Unit price"",""In stock"","""")"
                                                            With wsStock.Cell("D1").CreateDataValidation()
                                                                .List("""In stock,Sold out""")
                                                                .InputTitle = "Unit price"
                                                            End With
                                                            wsStock.Range("A1:A2").AddConditionalFormat().WhenIsTrue("A1=""Sold out""").Fill.BackgroundColor = XLColor.Red
                                                            ' A cell-value condition, as distinct from the
                                                            ' formula condition on A1:A2.
                                                            wsStock.Range("B1").AddConditionalFormat().WhenEquals("""Sold out""").Fill.BackgroundColor = XLColor.Red
                                                            wsStock.PageSetup.Header.Center.AddText("Unit price")
                                                            wb.DefinedNames.Add("Status", """In stock""")
                                                        End Sub)
        Dim frm As frmMain = StartForm()
        Pick(frm.btnTarget, strTarget)
        Pick(frm.btnLibrary, MakeBook("swap-lib.xlsx", AddressOf FillGlossary))
        frm.cbRange.SelectedItem = "Terms"
        Pump()

        frm.btnSwap.PerformClick()
        WaitForRun(frm)

        Dim wbk As Excel.Workbook = OpenBook("swap.xlsx")
        Dim ws As Excel.Worksheet = wbk.Worksheets("Stock")
        ' With the factory columns 1 and 2 of Terms, each key becomes its French text.
        Assert.Equal("Prix unitaire", ws.Range("A1").Value)
        Assert.Equal("Épuisé", ws.Range("A2").Comment.Text())
        Assert.Equal("=IF(A2>0,""En stock"",""Épuisé"")", ws.Range("B1").Formula)
        ' The array formula keeps its form with both strings replaced.
        Assert.Equal("=IF(A1:A2=""Prix unitaire"",""En stock"","""")", ws.Range("C1").Formula)
        Assert.Equal("Prix unitaire", ws.Range("D1").Validation.InputTitle)
        ' Each list item is replaced and the commas between them stay.
        Assert.Equal("En stock,Épuisé", ws.Range("D1").Validation.Formula1)
        Assert.Equal("=A1=""Épuisé""", ws.Range("A1").FormatConditions.Item(1).Formula1)
        ' A cell-value condition stays one.
        Assert.Equal(Excel.XlFormatConditionType.xlCellValue, CType(ws.Range("B1").FormatConditions.Item(1).Type, Excel.XlFormatConditionType))
        Assert.Equal("=""Épuisé""", ws.Range("B1").FormatConditions.Item(1).Formula1)
        Assert.Equal("Prix unitaire", ws.PageSetup.CenterHeader)
        ' The named constant is swapped as well.
        Assert.Equal("=""En stock""", wbk.Names.Cast(Of Excel.Name).First(Function(n) n.Name = "Status").RefersTo)
        Assert.StartsWith(PsMessages.lbl_057, frm.lblStatus.Text)
        Assert.Contains(PsMessages.lbl_080, frm.lblStatus.Text)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub SwapTakesTheLibraryBySheetAndCellOrByNameWithColumnsByNumberOrHeading()
        Dim frm As frmMain = StartForm()
        Pick(frm.btnTarget, SwapTarget("swap-cell.xlsx"))
        Pick(frm.btnLibrary, MakeBook("swap-cell-lib.xlsx", AddressOf FillGlossary))
        frm.cbPhraseSht.SelectedItem = "Glossary"
        ' B3 is the first key cell; the columns are counted from the library's first column, so 1
        ' is Key and 2 French.
        frm.txtCellRef.Text = "B3"
        frm.tbxKeyPhraseCol.Text = "1"
        frm.tbxReplaceCol.Text = "2"

        frm.btnSwap.PerformClick()
        WaitForRun(frm)
        Assert.Equal("Prix unitaire", OpenBook("swap-cell.xlsx").Worksheets("Stock").Range("A1").Value)

        ' By heading: the pickers list the row above the named range.
        Pick(frm.btnTarget, SwapTarget("swap-heading.xlsx"))
        frm.cbRange.SelectedItem = "Terms"
        ' With headings on, the pickers list the row above the named range instead of column
        ' numbers.
        frm.cbxHasHeaders.Checked = True
        Assert.Equal({"Key", "French", "German"}, Items(frm.cbReplaceCol.Items))
        frm.cbReplaceCol.SelectedItem = "German"
        frm.btnSwap.PerformClick()
        WaitForRun(frm)
        ' Picking the German heading gives the German text.
        Assert.Equal("Stückpreis", OpenBook("swap-heading.xlsx").Worksheets("Stock").Range("A1").Value)

        ' A named range from A1 holds its headings in its own first row.
        Pick(frm.btnLibrary, MakeBook("swap-heading-a1-lib.xlsx", Sub(wb)
                                                                      wb.AddWorksheet("Pairs").Cell("A1").InsertData({New Object() {"Key", "Replacement"},
                                                                                                                      New Object() {"Total Revenue", "Gross Income"}})
                                                                      wb.DefinedNames.Add("Headed", "Pairs!$A$1:$B$2")
                                                                  End Sub))
        frm.cbRange.SelectedItem = "Headed"
        ' Both pickers read Key and Replacement from the range's own first row.
        Assert.Equal({"Key", "Replacement"}, Items(frm.cbKeyPhraseCol.Items))
        Assert.Equal({"Key", "Replacement"}, Items(frm.cbReplaceCol.Items))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub SwapNeverReplacesFlaggedValuesOrAnyFormulaWhenTold()
        Dim frm As frmMain = StartForm()
        Pick(frm.btnTarget, SwapTarget("swap-never.xlsx"))
        Pick(frm.btnLibrary, MakeBook("swap-never-lib.xlsx", AddressOf FillGlossary))
        frm.cbRange.SelectedItem = "Terms"
        ' A2's comment contains keep, so its value is flagged; with never-replace set it is left
        ' without a question.
        frm.cbxCheckValWUser.Checked = True
        frm.txtValFlag.Text = "keep"
        frm.cbxNeverReplaceVal.Checked = True
        frm.cbxCheckFormulaWUser.Checked = True
        ' Formulas are left alone as well, without being asked about.
        frm.cbxNeverReplaceFormula.Checked = True

        frm.btnSwap.PerformClick()
        WaitForRun(frm)

        Dim ws As Excel.Worksheet = OpenBook("swap-never.xlsx").Worksheets("Stock")
        Assert.Equal("Prix unitaire", ws.Range("A1").Value)
        Assert.Equal("Unit price", ws.Range("A2").Value)
        ' The formula keeps its English strings.
        Assert.Equal("=IF(A3>0,""In stock"",""Sold out"")", ws.Range("B1").Formula)
        ' No question was asked during the run.
        Assert.Empty(Dialogs.Where(Function(d) d.GetType.Name = "MessageBoxForm"))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub CancelStopsTheRunAndGivesTheFormBack()
        Dim frm As frmMain = StartForm()
        Pick(frm.btnTarget, SwapTarget("swap-cancel.xlsx"))
        Pick(frm.btnLibrary, MakeBook("swap-cancel-lib.xlsx", AddressOf FillGlossary))
        frm.cbRange.SelectedItem = "Terms"
        ' The run reports "loading library" before it reaches the first sheet: cancel then.
        AddHandler frm.lblStatus.TextChanged, Sub()
                                                  ' Attached before the run starts, so the interrupt
                                                  ' is pressed as soon as the status shows lbl_072.
                                                  If frm.lblStatus.Text = PsMessages.lbl_072 Then frm.btn_Interrupt.PerformClick()
                                              End Sub

        frm.btnSwap.PerformClick()
        WaitForRun(frm)

        ' The run stopped before any sheet was changed.
        Assert.Equal("Unit price", OpenBook("swap-cancel.xlsx").Worksheets("Stock").Range("A1").Value)
        Assert.Equal(PsMessages.lbl_049, frm.lblStatus.Text)
        Assert.False(frm.btn_Interrupt.Visible)
        ' After the interrupt the form gives its controls back: Cancel shows, the run buttons are
        ' on and the interrupt button is hidden.
        Assert.True(frm.btnCancel.Visible AndAlso frm.btnSwap.Enabled AndAlso frm.btnAcquire.Enabled)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub SwapAsksTheUserForEachLabelWhenToldAndKeepsEachAnswer()
        Dim frm As frmMain = StartForm()
        Pick(frm.btnTarget, MakeBook("swap-ask.xlsx", Sub(wb)
                                                          Dim wsStock As IXLWorksheet = wb.AddWorksheet("Stock")
                                                          wsStock.Cell("A1").Value = "Unit price"
                                                          ' Both cells are flagged by the comment check, so
                                                          ' the user is asked about each one.
                                                          wsStock.Cell("A2").Value = "In stock"
                                                          wsStock.Cell("A1").CreateComment().AddText("check")
                                                          wsStock.Cell("A2").CreateComment().AddText("check")
                                                      End Sub))
        Pick(frm.btnLibrary, MakeBook("swap-ask-lib.xlsx", AddressOf FillGlossary))
        frm.cbRange.SelectedItem = "Terms"
        frm.cbxCheckValWUser.Checked = True
        frm.txtValFlag.Text = "check"
        ' Yes only for the question naming $A$1, so A2 is answered No.
        Answers("MessageBoxForm") = Sub(m) m.DialogResult = If(MessageText(m).Contains("$A$1"), DialogResult.Yes, DialogResult.No)

        frm.btnSwap.PerformClick()
        WaitForRun(frm)

        Dim ws As Excel.Worksheet = OpenBook("swap-ask.xlsx").Worksheets("Stock")
        ' A1 was swapped after Yes; A2 keeps In stock after No.
        Assert.Equal({"Prix unitaire", "In stock"}, {ws.Range("A1").Value, ws.Range("A2").Value})
        ' One lbl_011 question for each flagged cell.
        Assert.Equal({PsMessages.lbl_011, PsMessages.lbl_011}, MessageTitles())
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub ACancelledAcquireAsksWhetherToSaveThePhrasesFoundSoFar()
        Dim frm As frmMain = StartForm()
        Pick(frm.btnTarget, MakeBook("acquire-cancel.xlsx", Sub(wb)
                                                                wb.AddWorksheet("First").Cell("A1").Value = "Early words"
                                                                wb.AddWorksheet("Second").Cell("A1").Value = "Late words"
                                                            End Sub))
        ' Cancel once the first sheet is done, and save what it gave.
        AddHandler frm.lblStatus.TextChanged, Sub()
                                                  ' The status names each sheet in quotes after
                                                  ' lbl_033; cancelling when First is named stops
                                                  ' before Second is read.
                                                  If frm.lblStatus.Text = PsMessages.lbl_033 & """First""." Then frm.btn_Interrupt.PerformClick()
                                              End Sub
        Dim strAsked As String = ""
        ' Keeps the question's text and answers Yes, asking to save what was found.
        Answers("MessageBoxForm") = Sub(m)
                                        strAsked = MessageText(m)
                                        m.DialogResult = DialogResult.Yes
                                    End Sub

        frm.btnAcquire.PerformClick()
        WaitForRun(frm)

        Assert.Contains(PsMessages.lbl_078, strAsked)
        ' One message, titled with the program name.
        Assert.Equal({"PhraseSwapper"}, MessageTitles())
        Dim lstKeys As List(Of String) = LibraryKeys(frm.txtPhraseRepos.Text, PsMessages.lbl_044, "B3")
        Assert.Contains("Early words", lstKeys)
        ' Only the first sheet's phrase reached the library.
        Assert.DoesNotContain("Late words", lstKeys)
        ' The status ends on lbl_064, and the form is usable again.
        Assert.Equal(PsMessages.lbl_064, frm.lblStatus.Text)
        Assert.False(frm.btn_Interrupt.Visible)
        Assert.True(frm.btnAcquire.Enabled)
        EndForm(frm)
    End Sub

    ''' <summary>A library sheet of key phrases and replacements, named as a range.</summary>
    Private Shared Function Library(ByVal strName As String, ByVal ParamArray strPairs()() As String) As String
        Return MakeBook(strName, Sub(wb)
                                     Dim ws As IXLWorksheet = wb.AddWorksheet("Pairs")
                                     ws.Cell("B2").Value = "Key"
                                     ws.Cell("C2").Value = "Replacement"
                                     ws.Range("B2:C2").Style.Font.Bold = True
                                     ' Pair i goes to row i + 3, key in B and replacement in C.
                                     For intRow As Integer = 0 To strPairs.Length - 1
                                         ws.Cell(intRow + 3, 2).Value = strPairs(intRow)(0)
                                         ws.Cell(intRow + 3, 3).Value = strPairs(intRow)(1)
                                     Next
                                     ' The range covers the data rows only: three pairs give
                                     ' Pairs!$B$3:$C$5.
                                     wb.DefinedNames.Add("Pairs", "Pairs!$B$3:$C$" & (strPairs.Length + 2))
                                 End Sub)
    End Function

    <Fact>
    Public Sub SwapWritesAReplacementThatOnlyChangesCapitalsInEveryPlace()
        Dim strTarget As String = MakeBook("swap-caps.xlsx", Sub(wb)
                                                                 Dim wsStock As IXLWorksheet = wb.AddWorksheet("Stock")
                                                                 ' Every phrase is lower case, so each replacement
                                                                 ' below differs from its key only in capitals.
                                                                 wsStock.Cell("A1").Value = "unit price"
                                                                 wsStock.Cell("A2").Value = 0
                                                                 wsStock.Cell("A2").CreateComment().AddText("sold out")
                                                                 wsStock.Cell("B1").FormulaA1 = "IF(A2>0,""in stock"",""sold out"")"
                                                                 With wsStock.Cell("D1").CreateDataValidation()
                                                                     .List("""in stock,sold out""")
                                                                     .InputTitle = "unit price"
                                                                 End With
                                                                 wsStock.Range("A1:A2").AddConditionalFormat().WhenIsTrue("A1=""sold out""").Fill.BackgroundColor = XLColor.Red
                                                                 wsStock.PageSetup.Header.Center.AddText("unit price")
                                                                 wb.DefinedNames.Add("Status", """in stock""")
                                                             End Sub)
        Dim frm As frmMain = StartForm()
        Pick(frm.btnTarget, strTarget)
        ' Each replacement differs from its key only in capitals, yet must still be written in
        ' every place.
        Pick(frm.btnLibrary, Library("swap-caps-lib.xlsx", {"unit price", "Unit Price"}, {"in stock", "In Stock"}, {"sold out", "Sold Out"}))
        frm.cbRange.SelectedItem = "Pairs"
        Pump()

        frm.btnSwap.PerformClick()
        WaitForRun(frm)

        Dim wbk As Excel.Workbook = OpenBook("swap-caps.xlsx")
        Dim ws As Excel.Worksheet = wbk.Worksheets("Stock")
        ' Each place shows the capitalised text.
        Assert.Equal("Unit Price", ws.Range("A1").Value)
        Assert.Equal("Sold Out", ws.Range("A2").Comment.Text())
        Assert.Equal("=IF(A2>0,""In Stock"",""Sold Out"")", ws.Range("B1").Formula)
        Assert.Equal("Unit Price", ws.Range("D1").Validation.InputTitle)
        Assert.Equal("In Stock,Sold Out", ws.Range("D1").Validation.Formula1)
        Assert.Equal("=A1=""Sold Out""", ws.Range("A1").FormatConditions.Item(1).Formula1)
        Assert.Equal("Unit Price", ws.PageSetup.CenterHeader)
        Assert.Equal("=""In Stock""", wbk.Names.Cast(Of Excel.Name).First(Function(n) n.Name = "Status").RefersTo)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub SwapChangesEachOfSeveralConditionsOnOneRangeOnce()
        Dim frm As frmMain = StartForm()
        Pick(frm.btnTarget, MakeBook("swap-conditions.xlsx", Sub(wb)
                                                                 Dim ws As IXLWorksheet = wb.AddWorksheet("Doors")
                                                                 ws.Cell("A1").Value = 1
                                                                 ws.Cell("A2").Value = 2
                                                                 ' Two conditions on the same range, each naming one
                                                                 ' of the two words.
                                                                 ws.Range("A1:A2").AddConditionalFormat().WhenIsTrue("B1=""Open""").Fill.BackgroundColor = XLColor.Green
                                                                 ws.Range("A1:A2").AddConditionalFormat().WhenIsTrue("C1=""Closed""").Fill.BackgroundColor = XLColor.Red
                                                             End Sub))
        ' The library exchanges the two words.
        Pick(frm.btnLibrary, Library("swap-conditions-lib.xlsx", {"Open", "Closed"}, {"Closed", "Open"}))
        frm.cbRange.SelectedItem = "Pairs"
        Pump()

        frm.btnSwap.PerformClick()
        WaitForRun(frm)

        Dim oConditions As Excel.FormatConditions = OpenBook("swap-conditions.xlsx").Worksheets("Doors").Range("A1").FormatConditions
        ' Each condition was changed exactly once; had Closed been swapped back to Open on the
        ' first condition, B1 would read Open again.
        Assert.Equal({"=B1=""Closed""", "=C1=""Open"""}, {oConditions.Item(1).Formula1, oConditions.Item(2).Formula1})
        ' The status counts the two replacements.
        Assert.Contains(PsMessages.lbl_080 & "2 ", frm.lblStatus.Text)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub ASecondMainFormSwapsWithTheLibraryPickedOnIt()
        Dim frmFirst As frmMain = StartForm()
        ' A second form made directly, alongside the one StartForm gave.
        Dim frm As New frmMain
        frm.Show()
        Pump()
        Pick(frm.btnTarget, SwapTarget("swap-second.xlsx"))
        Pick(frm.btnLibrary, MakeBook("swap-second-lib.xlsx", AddressOf FillGlossary))
        frm.cbRange.SelectedItem = "Terms"
        Pump()

        frm.btnSwap.PerformClick()
        WaitForRun(frm)

        Assert.Equal("Prix unitaire", OpenBook("swap-second.xlsx").Worksheets("Stock").Range("A1").Value)
        ' The first form's library box stays empty: each form keeps its own picks.
        Assert.Equal("", frmFirst.txtPhraseRepos.Text)
        EndForm(frm)
        EndForm(frmFirst)
    End Sub

    <Fact>
    Public Sub FunctionListsWhoseEveryNameIsRefusedExcludeNoFormula()
        ' Saved lists may hold names the Options dialog would refuse, such as ERROR.TYPE.
        For Each colSaved As Specialized.StringCollection In {PhraseSwapper.My.MySettings.Default.opt_AcquireFormulaExclusion, PhraseSwapper.My.MySettings.Default.opt_SwapFormulaExclusion}
            ' Each saved list is emptied and given one name.
            colSaved.Clear()
            colSaved.Add("ERROR.TYPE")
        Next
        Dim frm As frmMain = StartForm()
        Try
            ' OK with no changes, so the saved lists pass through the dialog as they are.
            Answers("frmToolOptions") = Sub(d) DirectCast(d, frmToolOptions).btnOK.PerformClick()
            frm.OptionsToolStripMenuItem.PerformClick()
            Pump()
            Pick(frm.btnTarget, SwapTarget("exclude-none.xlsx"))

            frm.btnAcquire.PerformClick()
            WaitForRun(frm)
            Dim lstKeys As List(Of String) = LibraryKeys(frm.txtPhraseRepos.Text, PsMessages.lbl_044, "B3")
            ' The formula's strings are still collected, so the one saved name excluded nothing.
            Assert.Contains("In stock", lstKeys)

            Pick(frm.btnLibrary, MakeBook("exclude-none-lib.xlsx", AddressOf FillGlossary))
            frm.cbRange.SelectedItem = "Terms"
            Pump()
            frm.btnSwap.PerformClick()
            WaitForRun(frm)
            ' The formula's strings are swapped too.
            Assert.Equal("=IF(A3>0,""En stock"",""Épuisé"")", OpenBook("exclude-none.xlsx").Worksheets("Stock").Range("B1").Formula)
        Finally
            EndForm(frm)
            ' In Finally so that later tests start from the factory lists.
            PhraseSwapper.My.MySettings.Default.Reset()
        End Try
    End Sub


End Class
