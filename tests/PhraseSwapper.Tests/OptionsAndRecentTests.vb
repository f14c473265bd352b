Imports PhraseSwapper
Imports PhraseSwapper.My.Resources
Imports Settings = PhraseSwapper.My.MySettings

' Tools › Options and the recent-file lists, as a user works them.
Public Class OptionsAndRecentTests

    ''' <summary>Opens Tools › Options; fill runs inside the dialog, then OK is clicked.</summary>
    Private Shared Sub RunOptions(ByVal frm As frmMain, ByVal fill As Action(Of frmToolOptions))
        ' The handler gets the dialog as a plain form and casts it to reach the boxes and OK that
        ' fill and the click need.
        Answers("frmToolOptions") = Sub(d)
                                        fill(DirectCast(d, frmToolOptions))
                                        DirectCast(d, frmToolOptions).btnOK.PerformClick()
                                    End Sub
        ' The menu click shows the dialog, where the handler above does its work; Pump runs the
        ' queued messages so the main form has applied the result before the caller checks it.
        frm.OptionsToolStripMenuItem.PerformClick()
        Pump()
    End Sub

    ''' <summary>Clicks a link (a click raises both events) and answers the question it asks.</summary>
    Private Shared Sub ClickLink(ByVal lnk As LinkLabel, Optional ByVal answer As DialogResult = DialogResult.Yes)
        ' Every message box a link raises is answered the same way, Yes unless the caller passes
        ' another result.
        Answers("MessageBoxForm") = Sub(m) m.DialogResult = answer
        Fire(lnk, "Click")
        ' The LinkClicked arguments carry the label's first link, as a click on its text would.
        Fire(lnk, "LinkClicked", New LinkLabelLinkClickedEventArgs(lnk.Links(0)))
    End Sub

    ''' <summary>Ends the program, saving the settings as it does on exit, and starts it again.</summary>
    Private Shared Function Restart(ByVal frm As frmMain) As frmMain
        EndForm(frm)
        ' Save then Reload stand in for the program's exit and next start, so the new form sees
        ' only what the settings hold once saved.
        Settings.Default.Save()
        Settings.Default.Reload()
        Return StartForm()
    End Function

    Private Shared Function Counts(ByVal frm As frmMain) As Integer()
        ' Order used by every assertion on it: recent Excel files, targets, libraries.
        Return {frm.MruListedExcel.MaximumItems, frm.mruListedTarget.MaximumItems, frm.MruListedLibrary.MaximumItems}
    End Function

    Private Shared Function Shown(ByVal d As frmToolOptions) As String()
        ' Five texts in this order: the three recent-list counts, then the minimum and the maximum
        ' phrase length.
        Return {d.txtNumRecent.Text, d.txtNumTarget.Text, d.txtNumLibrary.Text, d.txtMinPhraseLen.Text, d.txtMaxPhraseLen.Text}
    End Function

    ''' <summary>Function names as a (sorted) exclusion list shows them.</summary>
    Private Shared Function Sorted(ByVal ParamArray strNames() As String) As String
        ' Sorting before the join lets the expected text match the dialog's list whatever order
        ' the names are passed in.
        Return String.Join(",", strNames.OrderBy(Function(s) s))
    End Function

    ''' <summary>The files a recent menu lists, most recent first.</summary>
    Private Shared Function Listed(ByVal mnu As ToolStripMenuItem) As String()
        ' Reads the full path from each entry's Tag, in menu order, so index 0 is the newest file.
        Return mnu.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) CStr(i.Tag)).ToArray
    End Function

    Private Shared Sub ClickEntry(ByVal mnu As ToolStripMenuItem, ByVal strPath As String)
        ' First throws when no entry's Tag equals the path, failing the test;
        ' String.Equals(Object) gives False for a Tag that is Nothing or not a string.
        mnu.DropDownItems.Cast(Of ToolStripItem).First(Function(i) strPath.Equals(i.Tag)).PerformClick()
        Pump()
    End Sub

    ''' <summary>Drops a file on the open-workbooks list and makes it both the target and the library.</summary>
    Private Shared Sub OpenAndPick(ByVal frm As frmMain, ByVal strPath As String)
        Fire(frm.lstOpenWbks, "DragDrop", FileDrop(strPath))
        ' The list shows file names, not paths, so the name is selected and clicked again before
        ' each button to make both picks come from the same workbook.
        For Each btn As Button In {frm.btnTarget, frm.btnLibrary}
            frm.lstOpenWbks.SelectedItem = IO.Path.GetFileName(strPath)
            Fire(frm.lstOpenWbks, "Click")
            btn.PerformClick()
            Pump()
        Next
    End Sub

    <Fact>
    Public Sub OptionsShowTheOptionsAndOKKeepsThemAcrossARestartWhenSaved()
        Dim frm As frmMain = StartForm()
        Dim strShown() As String = Nothing
        Try
            RunOptions(frm, Sub(d)
                                ' Taken before any box is changed, so strShown holds what the
                                ' dialog opened with.
                                strShown = Shown(d)
                                d.txtNumRecent.Text = "2" : d.txtNumTarget.Text = "3" : d.txtNumLibrary.Text = "5"
                                d.txtMinPhraseLen.Text = "4"
                                d.cbxSaveAsMyPreferences.Checked = True
                            End Sub)
            ' Factory values: four entries for each recent list and phrase lengths from 2 to 255.
            Assert.Equal({"4", "4", "4", "2", "255"}, strShown)

            ' The save box was ticked, so the counts typed survive the restart.
            frm = Restart(frm)
            Assert.Equal({2, 3, 5}, Counts(frm))
            RunOptions(frm, Sub(d) strShown = Shown(d))
            ' The maximum stays 255 because only the minimum was changed.
            Assert.Equal({"2", "3", "5", "4", "255"}, strShown)
        Finally
            EndForm(frm)
            ' In Finally so that later tests start from the factory settings even when an
            ' assertion fails here.
            Settings.Default.Reset()
        End Try
    End Sub

    <Fact>
    Public Sub UnsavedOptionsReachEachMenuAtOnceButNotTheNextRun()
        Dim frm As frmMain = StartForm()
        RunOptions(frm, Sub(d)
                            d.txtNumRecent.Text = "1" : d.txtNumTarget.Text = "2" : d.txtNumLibrary.Text = "3"
                        End Sub)
        ' OK applies the new counts to the menus of the running form at once.
        Assert.Equal({1, 2, 3}, Counts(frm))

        frm = Restart(frm)
        ' The save box was left clear, so even though Restart saves the settings, the next run is
        ' back to four entries for each list.
        Assert.Equal({4, 4, 4}, Counts(frm))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub ABoxLeftWithoutANumberKeepsItsOptionAndOKAppliesTheOthers()
        Dim frm As frmMain = StartForm()
        RunOptions(frm, Sub(d)
                            ' An empty box and a word give no number, so those two options keep
                            ' their four, while the library box's 2 is applied.
                            d.txtNumRecent.Text = "" : d.txtNumTarget.Text = "some" : d.txtNumLibrary.Text = "2"
                        End Sub)
        Assert.Equal({4, 4, 2}, Counts(frm))
        ' OK closes the dialog even with two boxes refused.
        Assert.Empty(Application.OpenForms.OfType(Of frmToolOptions))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub ResetLinksAskFirstThenReloadOnlyTheirPartFromTheDefaultsOrMyPreferences()
        ' Changed before the form starts, so these act as the user's own preferences: minimum
        ' length 5 and a swap list without Fn_001.
        Settings.Default.opt_MinPhraseLength = 5
        Settings.Default.opt_SwapFormulaExclusion.Remove(Fn_001)
        Dim frm As frmMain = StartForm()
        Dim strSeen As New List(Of String)
        Try
            RunOptions(frm, Sub(d)
                                ' Records the five boxes and then the swap exclusion list after
                                ' each link, one string per link.
                                Dim see As Action = Sub() strSeen.Add(String.Join(",", Shown(d).Concat(Items(d.lstSwapFuncExclud.Items))))
                                ' This 9 stays through the limit, swap and my-limit resets and
                                ' goes only with the two all-preferences links, which shows that
                                ' the limit links leave the recent counts alone.
                                d.txtNumRecent.Text = "9"
                                ' Answering No leaves every box as it was, so the first entry
                                ' still shows the preferences loaded at start.
                                ClickLink(d.llbResetToFactoryLimits, DialogResult.No) : see()
                                ClickLink(d.llbResetToFactoryLimits) : see()
                                ClickLink(d.llbResetToFactorySwap) : see()
                                ClickLink(d.llbResetToMyLimits) : see()
                                ClickLink(d.llbResetToAllFactoryPrefs) : see()
                                ClickLink(d.llbResetToAllMyPrefs) : see()
                            End Sub)
            Dim strFactory As String = Sorted(Fn_001, Fn_002, Fn_003, Fn_004)
            Dim strMine As String = Sorted(Fn_002, Fn_003, Fn_004)
            ' Traced: after No, the start values (min 5, my list); after factory limits, min 2;
            ' after factory swap, the full factory list; after my limits, min 5 again; after all
            ' factory, 4,4,4 and min 2; after all mine, min 5 and my list.
            Assert.Equal({"9,4,4,5,255," & strMine,
                          "9,4,4,2,255," & strMine,
                          "9,4,4,2,255," & strFactory,
                          "9,4,4,5,255," & strFactory,
                          "4,4,4,2,255," & strFactory,
                          "4,4,4,5,255," & strMine}, strSeen)
        Finally
            EndForm(frm)
            Settings.Default.Reset()
        End Try
    End Sub

    <Fact>
    Public Sub AFunctionNameWithABadCharacterIsRefusedWithTheCodesMessage()
        Dim frm As frmMain = StartForm()
        Dim strLists() As String = Nothing
        RunOptions(frm, Sub(d)
                            ' Clicking this link first shows the two exclusion lists, whose boxes
                            ' and buttons are used next.
                            ClickLink(d.llbToShowExcluded)
                            ' "SUM(" and "MY FN" each hold a character a function name may not
                            ' have; "MY_FN2" has none.
                            d.txtAcquireFuncExclud.Text = "SUM(" : d.btnAcquireFnAdd.PerformClick()
                            d.txtSwapFuncExclud.Text = "MY FN" : d.btnSwapFnAdd.PerformClick()
                            d.txtSwapFuncExclud.Text = "MY_FN2" : d.btnSwapFnAdd.PerformClick()
                            strLists = {String.Join(",", Items(d.lstAcquireFuncExclud.Items)), String.Join(",", Items(d.lstSwapFuncExclud.Items)), d.txtAcquireFuncExclud.Text & d.txtSwapFuncExclud.Text}
                        End Sub)

        ' One message box for each refused name, both titled lbl_028.
        Assert.Equal({PsMessages.lbl_028, PsMessages.lbl_028}, MessageTitles())
        ' The acquire list keeps its four names and the swap list gains only MY_FN2, in sorted
        ' place; the third item joins both text boxes, so both end empty after a refused or an
        ' added name.
        Assert.Equal({Sorted(Fn_001, Fn_002, Fn_003, Fn_004), Sorted(Fn_001, Fn_002, Fn_003, Fn_004, "MY_FN2"), ""}, strLists)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub OpenedFilesGoOnTheirRecentListsAndAnEntryReopensThem()
        ' A one-sheet workbook named Only, used as both target and library.
        Dim strPath As String = MakeBook("recent.xlsx", Sub(wb) wb.AddWorksheet("Only"))
        Dim frm As frmMain = StartForm()
        OpenAndPick(frm, strPath)
        For Each mnu As ToolStripMenuItem In {frm.RecentExcelFilesToolStripMenuItem, frm.RecentItemsToolStripMenuItem, frm.RecentLibrariesToolStripMenuItem}
            ' Index 0 is the newest entry, so each of the three menus lists this file first.
            Assert.Equal(strPath, Listed(mnu)(0))
        Next

        ' The lists come through the restart because Restart saves the settings.
        frm = Restart(frm)
        ' Clicking the target entry and then the library entry reopens the same file in both
        ' roles.
        ClickEntry(frm.RecentItemsToolStripMenuItem, strPath)
        ClickEntry(frm.RecentLibrariesToolStripMenuItem, strPath)
        Assert.Equal({"recent.xlsx", "recent.xlsx"}, {frm.txtTarget.Text, frm.txtPhraseRepos.Text})
        ' The sheet list starts with two Sel_ entries before the workbook's own sheet names.
        Assert.Equal({Sel_001, Sel_003, "Only"}, Items(frm.lstSheets.Items))
        ' The book defines no names, so the range box holds only the Sel_002 entry.
        Assert.Equal({Sel_002}, Items(frm.cbRange.Items))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub AMissingRecentFileIsReportedAndDroppedFromEachList()
        Dim strPath As String = MakeBook("gone.xlsx", Sub(wb) wb.AddWorksheet("Only"))
        Dim frm As frmMain = StartForm()
        OpenAndPick(frm, strPath)
        ' Deleted after it was listed, so each entry now points at a missing file.
        IO.File.Delete(strPath)

        For Each mnu As ToolStripMenuItem In {frm.RecentExcelFilesToolStripMenuItem, frm.RecentItemsToolStripMenuItem, frm.RecentLibrariesToolStripMenuItem}
            ClickEntry(mnu, strPath)
            Assert.DoesNotContain(strPath, Listed(mnu))
        Next
        ' One lbl_029 message for each of the three menus.
        Assert.Equal({PsMessages.lbl_029, PsMessages.lbl_029, PsMessages.lbl_029}, MessageTitles())
        EndForm(frm)
    End Sub

End Class
