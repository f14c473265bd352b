Imports PhraseSwapper
Imports PhraseSwapper.My.Resources

' The main form starts as the program starts it, and lists what it is given to work on.
Public Class StartAndPickTests

    <Fact>
    Public Sub StartsInTrialWithRegistrationOfferedAndSavedPlacesChecked()
        Dim frm As frmMain = StartForm()

        Assert.Contains(Dialogs, Function(d) TypeOf d Is Global.albeRia.About)
        Assert.True(frm.lblTrialEd.Visible)
        ' The Labels box must match the stored plc_Labels setting, so the next line's expectation
        ' that Labels is ticked holds only while that setting is True.
        Assert.Equal(PhraseSwapper.My.MySettings.Default.plc_Labels, frm.cbxLabels.Checked)
        Assert.True(frm.cbxLabels.Checked AndAlso frm.cbxComments.Checked AndAlso frm.cbxValidation.Checked)
        ' Of the four place boxes, ActiveX is the only one expected to start unchecked.
        Assert.False(frm.cbxActiveX.Checked)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub AWorkbookOpenedIsListed()
        Dim strPath As String = MakeBook("opened.xlsx", Sub(wb) wb.AddWorksheet("Data").Cell("A1").Value = "Total")
        Dim frm As frmMain = StartForm()

        ' OpenTheFile must return something other than Nothing, and the list is then expected to
        ' show the bare file name rather than the full path given to it.
        Assert.NotNull(frm.OpenTheFile(strPath))
        Assert.Contains("opened.xlsx", Items(frm.lstOpenWbks.Items))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub ATargetListsItsSheetsAfterTheAllAndVisiblePicks()
        Dim strPath As String = MakeBook("target.xlsx", Sub(wb)
                                                            wb.AddWorksheet("Alpha")
                                                            wb.AddWorksheet("Beta")
                                                        End Sub)
        Dim frm As frmMain = StartForm()
        frm.OpenTheFile(strPath)

        ' The order matters: select the book, raise Click so the form sees the selection, press
        ' Target, then Pump so queued work finishes before the asserts.
        frm.lstOpenWbks.SelectedItem = "target.xlsx"
        Fire(frm.lstOpenWbks, "Click")
        frm.btnTarget.PerformClick()
        Pump()

        Assert.Equal("target.xlsx", frm.txtTarget.Text)
        ' The sheet names come after the two message entries Sel_001 and Sel_003, in the order the
        ' sheets were added.
        Assert.Equal({PsMessages.Sel_001, PsMessages.Sel_003, "Alpha", "Beta"}, Items(frm.lstSheets.Items))
        Assert.True(frm.btnAcquire.Enabled)
        ' With only a target chosen, Acquire is expected to be enabled while Swap stays disabled.
        Assert.False(frm.btnSwap.Enabled)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub ALibraryListsItsSheetsAndRangeNamesWithTheNoNameEntryFirst()
        Dim strPath As String = MakeBook("library.xlsx", Sub(wb)
                                                             wb.AddWorksheet("Phrases")
                                                             wb.AddWorksheet("Other")
                                                             wb.DefinedNames.Add("Keys", "Phrases!$B$2:$C$5")
                                                             wb.DefinedNames.Add("Elsewhere", "Other!$A$1:$B$2")
                                                             ' Greeting holds a constant rather than a range, so
                                                             ' it is expected to be left out of cbRange;
                                                             ' Elsewhere points into Other and Keys into Phrases.
                                                             wb.DefinedNames.Add("Greeting", """Hello there""")
                                                         End Sub)
        Dim frm As frmMain = StartForm()
        frm.OpenTheFile(strPath)

        frm.lstOpenWbks.SelectedItem = "library.xlsx"
        Fire(frm.lstOpenWbks, "Click")
        frm.btnLibrary.PerformClick()
        Pump()

        Assert.Equal("library.xlsx", frm.txtPhraseRepos.Text)
        ' The sheets are expected in alphabetical order, Other before Phrases, although Phrases
        ' was added first.
        Assert.Equal({"Other", "Phrases"}, Items(frm.cbPhraseSht.Items))
        ' Sel_002 comes first, then the range names sorted; the constant Greeting does not appear.
        Assert.Equal({PsMessages.Sel_002, "Elsewhere", "Keys"}, Items(frm.cbRange.Items))

        ' "from this Sheet": picking a sheet keeps only the names on it.
        frm.cbPhraseSht.SelectedItem = "Phrases"
        Pump()
        ' Elsewhere drops out because it refers to Other, leaving only the no-name entry and Keys.
        Assert.Equal({PsMessages.Sel_002, "Keys"}, Items(frm.cbRange.Items))
        EndForm(frm)
    End Sub

End Class
