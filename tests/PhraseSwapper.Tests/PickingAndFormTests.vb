Imports System.Reflection
Imports PhraseSwapper
Imports PhraseSwapper.My.Resources

' Picking the target and the library every way the form offers, and the form's other jobs.
Public Class PickingAndFormTests

    ''' <summary>
    ''' Covers every member kind, so Field can read private and static fields of framework types.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Private Shared Function Field(ByVal o As Object, ByVal t As Type, ByVal strName As String) As Object
        ' GetField returns Nothing when no field has that name, and GetValue then throws; pass
        ' Nothing as o for a static field.
        Return t.GetField(strName, Hidden).GetValue(o)
    End Function

    ''' <summary>Answers the file dialog as a user would: types the path and presses Open.</summary>
    Private Shared Sub Choose(ByVal dlg As FileDialog, ByVal strPath As String)
        Answers("DialogForm") = Sub(f)
                                    ' Any other dialog form is closed unanswered; only the form
                                    ' this file dialog holds in its private form field gets the
                                    ' path.
                                    If f IsNot Field(dlg, GetType(FileDialog), "form") Then f.Close() : Return
                                    ' The file name box and the Open button are private fields of
                                    ' the FileDialog in use, read through Field.
                                    DirectCast(Field(dlg, GetType(FileDialog), "fileNameComboBox"), ComboBox).Text = strPath
                                    ' Pressing the dialog's own Open button makes it take the
                                    ' typed path as a user's entry.
                                    DirectCast(Field(dlg, GetType(FileDialog), "openSaveButton"), Button).PerformClick()
                                End Sub
    End Sub

    ''' <summary>The texts of the message boxes shown so far.</summary>
    Private Shared Function Messages() As String()
        ' Dialogs holds every form recorded so far; only the message boxes are kept, in the order
        ' they were shown.
        Return Dialogs.Where(Function(d) d.GetType.Name = "MessageBoxForm").Select(AddressOf MessageText).ToArray
    End Function

    Private Shared Function Recent(ByVal mnu As ToolStripMenuItem) As String()
        Return mnu.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) CStr(i.Tag)).ToArray
    End Function

    Private Shared Function Book(ByVal strName As String, Optional ByVal strFolder As String = "") As String
        ' The folder under Folder is created first, which does nothing if it exists; an empty
        ' strFolder puts the book straight into Folder, so the same name with another folder gives
        ' a second file of that name.
        Return MakeBook(IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(Folder, strFolder)).FullName, strName), Sub(wb) wb.AddWorksheet("Sheet A"))
    End Function

    Private Shared Function Drop(ByVal ctl As Control, ByVal data As Object) As DragEventArgs
        ' A string array travels as a file drop; anything else is wrapped in a DataObject that
        ' offers every effect, with Effect starting at None.
        Dim e As DragEventArgs = If(TypeOf data Is String(), FileDrop(DirectCast(data, String())), New DragEventArgs(New DataObject(data), 0, 0, 0, DragDropEffects.All, DragDropEffects.None))
        Fire(ctl, "DragEnter", e)
        ' DragDrop is raised only when DragEnter set an effect, as in a real drag that the control
        ' refused.
        If e.Effect <> DragDropEffects.None Then Fire(ctl, "DragDrop", e)
        Return e
    End Function

    <Fact>
    Public Sub FileOpenOpensTheChosenFileAndListsItAsRecent()
        Dim strPath As String = Book("menuopen.xlsx")
        Dim frm As frmMain = StartForm()
        Choose(frm.dlgFindTarget, strPath)

        ' File › Open only opens the workbook and lists it; it sets no target, as the last
        ' assertion shows.
        frm.OpenToolStripMenuItem.PerformClick()
        Pump()

        Assert.Contains("menuopen.xlsx", Items(frm.lstOpenWbks.Items))
        Assert.Equal(strPath, Recent(frm.RecentExcelFilesToolStripMenuItem)(0))
        Assert.Equal("", frm.txtTarget.Text)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub SelectTargetOpensTheChosenFileAsTheTarget()
        Dim strPath As String = Book("browsetarget.xlsx")
        Dim frm As frmMain = StartForm()
        Choose(frm.dlgFindTarget, strPath)

        frm.btnSelectTarget.PerformClick()
        Pump()

        Assert.Equal("browsetarget.xlsx", frm.txtTarget.Text)
        ' Two Sel_ entries come before the sheet names.
        Assert.Equal({PsMessages.Sel_001, PsMessages.Sel_003, "Sheet A"}, Items(frm.lstSheets.Items))
        ' Acquire becomes available once a target is picked.
        Assert.True(frm.btnAcquire.Enabled)
        Assert.Equal(strPath, Recent(frm.RecentItemsToolStripMenuItem)(0))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub TheLibraryBrowseButtonOpensTheChosenFileAsTheLibrary()
        Dim strPath As String = Book("browselibrary.xlsx")
        Dim frm As frmMain = StartForm()
        Choose(frm.dlgFindLibrary, strPath)

        frm.btnPhraseLibrary.PerformClick()
        Pump()

        ' The last form shown is the file dialog, and its title shows the library dialog was the
        ' one used.
        Assert.Equal("Open Library File", Dialogs.Last.Text)
        Assert.Equal("browselibrary.xlsx", frm.txtPhraseRepos.Text)
        Assert.Equal({"Sheet A"}, Items(frm.cbPhraseSht.Items))
        Assert.Equal(strPath, Recent(frm.RecentLibrariesToolStripMenuItem)(0))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub FilesDroppedOnTheWorkbookListAreOpenedAndListed()
        Dim strFirst As String = Book("dropped1.xlsx"), strSecond As String = Book("dropped2.xlsx")
        Dim frm As frmMain = StartForm()

        ' The list accepts a file drop with the Link effect.
        Assert.Equal(DragDropEffects.Link, Drop(frm.lstOpenWbks, New String() {strFirst, strSecond}).Effect)

        Assert.Contains("dropped1.xlsx", Items(frm.lstOpenWbks.Items))
        Assert.Contains("dropped2.xlsx", Items(frm.lstOpenWbks.Items))
        ' The files are opened in the order dropped, so the second is newest and heads the recent
        ' menu.
        Assert.Equal({strSecond, strFirst}, Recent(frm.RecentExcelFilesToolStripMenuItem).Take(2))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub AFileDroppedOnTheTargetBoxBecomesTheTarget()
        Dim strPath As String = Book("droptarget.xlsx")
        Dim frm As frmMain = StartForm()

        Drop(frm.txtTarget, New String() {strPath})

        Assert.Equal("droptarget.xlsx", frm.txtTarget.Text)
        Assert.Contains("Sheet A", Items(frm.lstSheets.Items))
        Assert.True(frm.btnAcquire.Enabled)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub AFileDroppedOnTheLibraryBoxBecomesTheLibrary()
        Dim strPath As String = Book("droplibrary.xlsx")
        Dim frm As frmMain = StartForm()

        Drop(frm.txtPhraseRepos, New String() {strPath})

        Assert.Equal("droplibrary.xlsx", frm.txtPhraseRepos.Text)
        Assert.Equal({"Sheet A"}, Items(frm.cbPhraseSht.Items))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub AWorkbookDraggedFromTheListAndDroppedOnTheLibraryBoxBecomesTheLibrary()
        Dim frm As frmMain = StartForm()
        ' OpenTheFile opens the book directly, without any dialog.
        frm.OpenTheFile(Book("dragged.xlsx"))
        ' The list holds every workbook the tests before opened: the item is scrolled into view.
        frm.lstOpenWbks.TopIndex = frm.lstOpenWbks.Items.IndexOf("dragged.xlsx")
        ' The rectangle is read after the scroll, so the mouse points below land on the item.
        Dim rect As Rectangle = frm.lstOpenWbks.GetItemRectangle(frm.lstOpenWbks.Items.IndexOf("dragged.xlsx"))
        Dim oDragged As Object = Nothing
        ' The press lands 5 pixels right and 2 down inside the item.
        Fire(frm.lstOpenWbks, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, rect.X + 5, rect.Y + 2, 0))

        ' Mono's drag runs a message loop of its own, the first to take this: note what is dragged and end it.
        frm.BeginInvoke(New MethodInvoker(Sub()
                                              ' Dnd is a static field, hence Nothing for the
                                              ' object; its drag_data holds, in Data, what the
                                              ' list began dragging.
                                              Dim oDnd As Object = Field(Nothing, Type.GetType("System.Windows.Forms.XplatUIX11, System.Windows.Forms"), "Dnd")
                                              Dim oData As Object = Field(oDnd, oDnd.GetType, "drag_data")
                                              oDragged = Field(oData, oData.GetType, "Data")
                                              ' Clearing tracking lets the drag loop return, so
                                              ' the MouseMove call below comes back.
                                              oDnd.GetType.GetField("tracking", Hidden).SetValue(oDnd, False)
                                          End Sub))
        ' Moving 38 pixels down with the left button held is what makes the list begin its drag.
        Fire(frm.lstOpenWbks, "MouseMove", New MouseEventArgs(MouseButtons.Left, 0, rect.X + 5, rect.Y + 40, 0))
        ' The list drags the item's text, the workbook name, not a path.
        Assert.Equal("dragged.xlsx", oDragged)

        ' That name is dropped as plain data and taken with Link, because it names a saved
        ' workbook that is open.
        Assert.Equal(DragDropEffects.Link, Drop(frm.txtPhraseRepos, oDragged).Effect)
        Assert.Equal("dragged.xlsx", frm.txtPhraseRepos.Text)
        Assert.Equal({"Sheet A"}, Items(frm.cbPhraseSht.Items))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub DoubleClickingTheListFillsTheTargetThenTheLibraryThenNothing()
        Dim frm As frmMain = StartForm()
        frm.OpenTheFile(Book("dbltarget.xlsx"))
        frm.OpenTheFile(Book("dbllibrary.xlsx"))

        ' The third double-click comes when target and library are both filled, so it changes
        ' neither.
        For Each strName As String In {"dbltarget.xlsx", "dbllibrary.xlsx", "dbltarget.xlsx"}
            frm.lstOpenWbks.SelectedItem = strName
            Fire(frm.lstOpenWbks, "DoubleClick")
        Next

        Assert.Equal("dbltarget.xlsx", frm.txtTarget.Text)
        Assert.Equal("dbllibrary.xlsx", frm.txtPhraseRepos.Text)
        Assert.Contains("Sheet A", Items(frm.lstSheets.Items))
        Assert.Equal({"Sheet A"}, Items(frm.cbPhraseSht.Items))
        Assert.True(frm.btnSwap.Enabled)
        ' Both buttons are turned off once both picks are made.
        Assert.False(frm.btnTarget.Enabled OrElse frm.btnLibrary.Enabled)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub DoubleClickingABoxClearsItsPick()
        Dim frm As frmMain = StartForm()
        frm.OpenTheFile(Book("cleartarget.xlsx"))
        frm.OpenTheFile(Book("clearlibrary.xlsx"))
        ' Setting the box texts directly is enough to make Swap available, as the next line
        ' checks.
        frm.txtTarget.Text = "cleartarget.xlsx"
        frm.txtPhraseRepos.Text = "clearlibrary.xlsx"
        Assert.True(frm.btnSwap.Enabled)

        ' The library is cleared first: Acquire needs only a target, so it stays on while Swap
        ' turns off.
        Fire(frm.txtPhraseRepos, "DoubleClick")
        Assert.Equal("", frm.txtPhraseRepos.Text)
        Assert.Empty(frm.cbPhraseSht.Items)
        Assert.False(frm.btnSwap.Enabled)
        Assert.True(frm.btnAcquire.Enabled)

        Fire(frm.txtTarget, "DoubleClick")
        Assert.Equal("", frm.txtTarget.Text)
        Assert.Empty(frm.lstSheets.Items)
        Assert.False(frm.btnAcquire.Enabled)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub ViewRefreshListsTheOpenWorkbooksAgain()
        Dim frm As frmMain = StartForm()
        frm.OpenTheFile(Book("refresh.xlsx"))
        ' Cleared by hand so that only the refresh can bring the name back.
        frm.lstOpenWbks.Items.Clear()

        frm.RefreshToolStripMenuItem.PerformClick()

        Assert.Contains("refresh.xlsx", Items(frm.lstOpenWbks.Items))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub TheTwoLabelsShowAndHideTheirOptionPanels()
        Dim frm As frmMain = StartForm()

        ' Both panels start hidden; one click on each label shows its panel.
        Fire(frm.lblCheckFor, "Click")
        Fire(frm.lblReplaceApprovals, "Click")
        Assert.True(frm.pnlCheckFor.Visible AndAlso frm.pnlSwap.Visible)
        ' The swap link and its panel lie where their holder shows them.
        For Each ctl As Control In {frm.lblReplaceApprovals, frm.pnlSwap}
            ' Each control's bounds must lie wholly within the holder's client area, and the
            ' holder must have some height.
            Assert.True(frm.pnlSwapPicks.Height > 0 AndAlso frm.pnlSwapPicks.ClientRectangle.Contains(ctl.Bounds), ctl.Name)
        Next
        ' The label texts switch to lbl_037 and lbl_038 while the panels show, and back to lbl_047
        ' and lbl_048 once hidden.
        Assert.Equal({PsMessages.lbl_037, PsMessages.lbl_038}, {frm.lblCheckFor.Text, frm.lblReplaceApprovals.Text})

        Fire(frm.lblCheckFor, "Click")
        Fire(frm.lblReplaceApprovals, "Click")
        Assert.False(frm.pnlCheckFor.Visible OrElse frm.pnlSwap.Visible)
        Assert.Equal({PsMessages.lbl_047, PsMessages.lbl_048}, {frm.lblCheckFor.Text, frm.lblReplaceApprovals.Text})
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub TheHeadingPickersListEachHeadingOnceAndTheColumnBoxesTakeAnyNumber()
        Dim frm As frmMain = StartForm()
        Pick(frm.btnLibrary, MakeBook("headings.xlsx", Sub(wb)
                                                           ' Headings sit on row 2 with Key twice; the named
                                                           ' range covers only row 3, so its headings are the
                                                           ' row above.
                                                           wb.AddWorksheet("Pairs").Cell("B2").InsertData({New Object() {"Key", "Key", "German"},
                                                                                                           New Object() {"Total", "Summe", "Gesamt"}})
                                                           wb.DefinedNames.Add("Terms", "Pairs!$B$3:$D$3")
                                                       End Sub))
        frm.cbRange.SelectedItem = "Terms"
        frm.cbxHasHeaders.Checked = True
        ' The repeated Key heading is listed once.
        Assert.Equal({"Key", "German"}, Items(frm.cbKeyPhraseCol.Items))
        Assert.Equal("German", frm.cbReplaceCol.Text)

        ' IsNumeric lets a decimal or a grouped number through to the conversion.
        frm.cbxHasHeaders.Checked = False
        frm.tbxKeyPhraseCol.Text = "1.5"
        frm.tbxReplaceCol.Text = "1,000"
        ' Both boxes keep the text as typed rather than clearing it.
        Assert.Equal({"1.5", "1,000"}, {frm.tbxKeyPhraseCol.Text, frm.tbxReplaceCol.Text})
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub FactoryResetsPutBackThePlacesAndThenTheSwapColumns()
        ' Saved choices unlike the factory ones.
        Dim oSaved As PhraseSwapper.My.MySettings = PhraseSwapper.My.MySettings.Default
        ' Set but not saved, so the form starts with these values and Reload then puts back the
        ' stored ones for the tests that follow.
        oSaved.plc_Labels = False : oSaved.plc_ActiveX = True : oSaved.swp_SourceColIndex = 2 : oSaved.swp_ResultIndex = 4
        Dim frm As frmMain = StartForm()
        oSaved.Reload()
        Fire(frm.lblCheckFor, "Click")
        Fire(frm.lblReplaceApprovals, "Click")
        ' The boxes show each stored index plus one: 2 and 4 appear as 3 and 5.
        Assert.Equal({"3", "5"}, {frm.tbxKeyPhraseCol.Text, frm.tbxReplaceCol.Text})

        frm.btnPlaceFactoryReset.PerformClick()
        ' The place reset turns labels back on and ActiveX off but leaves the swap columns as they
        ' were.
        Assert.True(frm.cbxLabels.Checked)
        Assert.False(frm.cbxActiveX.Checked)
        Assert.Equal({"3", "5"}, {frm.tbxKeyPhraseCol.Text, frm.tbxReplaceCol.Text})

        frm.btnSwapFactoryReset.PerformClick()
        ' Only the swap reset puts the columns back, to 1 and 2.
        Assert.Equal({"1", "2"}, {frm.tbxKeyPhraseCol.Text, frm.tbxReplaceCol.Text})
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub QuickStartShowsAndHidesItsTips()
        Dim frm As frmMain = StartForm()
        Dim lblTips As Label() = {frm.lblStart1, frm.lblStart2, frm.lblStart3, frm.lblStart4}

        Fire(frm.lblQuickStart, "Click")
        ' One click on the Quick Start label shows all four tips; a second click hides them again.
        Assert.All(lblTips, Sub(l) Assert.True(l.Visible))
        Fire(frm.lblQuickStart, "Click")
        Assert.All(lblTips, Sub(l) Assert.False(l.Visible))
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub HelpAboutShowsTheSplashAsADialog()
        Dim frm As frmMain = StartForm()
        Dim boolModal As Boolean
        Answers("PsSplash") = Sub(f)
                                  ' Modal is True only for a form shown with ShowDialog;
                                  ' ControlBox confirms the window has its close box.
                                  boolModal = f.Modal AndAlso f.ControlBox
                                  f.Close()
                              End Sub

        frm.AboutToolStripMenuItem.PerformClick()

        Assert.True(boolModal)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub TheHelpAndLogoLinksSayWhenNoBrowserOpensThem()
        Dim frm As frmMain = StartForm()

        frm.HelpInformationToolStripMenuItem.PerformClick()
        Fire(frm.iLogo, "Click")

        ' Both the help menu and the logo report lbl_077 when no browser opens the link.
        Assert.Equal({PsMessages.lbl_077, PsMessages.lbl_077}, Messages())
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub ExitAndCloseEndTheForm()
        Dim frm As frmMain = StartForm()
        frm.ExitToolStripMenuItem.PerformClick()
        Pump()
        ' Exit disposes the form once the queued messages have run.
        Assert.True(frm.IsDisposed)

        frm = StartForm()
        ' Cancel ends the form in the same way.
        frm.btnCancel.PerformClick()
        Pump()
        Assert.True(frm.IsDisposed)
    End Sub

    ' The rules the picks rest on.

    <Fact>
    Public Sub DropsAreTakenOnlyForExcelFilesAndSavedWorkbookNames()
        Dim frm As frmMain = StartForm()
        ' This path is never written, so the drops below offer only its name and extension.
        Dim strText As String = IO.Path.Combine(Folder, "notes.txt")

        For Each ctl As Control In {frm.txtTarget, frm.txtPhraseRepos}
            Assert.Equal(DragDropEffects.None, Drop(ctl, New String() {strText}).Effect)
            ' Plain text naming no saved workbook is refused by both boxes, and each box stays
            ' empty.
            Assert.Equal(DragDropEffects.None, Drop(ctl, "Book1").Effect)
            Assert.Equal("", ctl.Text)
        Next
        Assert.Equal(DragDropEffects.None, Drop(frm.lstOpenWbks, New String() {strText}).Effect)
        ' The list takes no text drop, even one ending in .xlsx.
        Assert.Equal(DragDropEffects.None, Drop(frm.lstOpenWbks, "listed.xlsx").Effect)
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub AWorkbookNamedAsAnOpenOneFromAnotherFolderIsRefusedWithAMessage()
        Dim frm As frmMain = StartForm()
        frm.OpenTheFile(Book("twin.xlsx"))
        ' A second file of the same name, in the "other" folder.
        Dim strTwin As String = Book("twin.xlsx", "other")

        ' Dropped while its twin is open, the file is refused and the target stays empty.
        Drop(frm.txtTarget, New String() {strTwin})
        Assert.Equal("", frm.txtTarget.Text)
        Choose(frm.dlgFindLibrary, strTwin)
        frm.btnPhraseLibrary.PerformClick()
        Pump()

        Assert.Equal("", frm.txtPhraseRepos.Text)
        ' Three messages in order: the two-line refusal for the drop, the same for the browse,
        ' then lbl_022.
        Assert.Equal({PsMessages.lbl_052 & vbCrLf & PsMessages.lbl_058, PsMessages.lbl_052 & vbCrLf & PsMessages.lbl_058, PsMessages.lbl_022}, Messages())
        EndForm(frm)
    End Sub

    <Fact>
    Public Sub TheTargetAndLibraryButtonsReportAListedWorkbookThatIsNoLongerOpen()
        Dim frm As frmMain = StartForm()
        frm.OpenTheFile(Book("stillopen.xlsx"))

        For Each btn As Button In {frm.btnTarget, frm.btnLibrary}
            ' Added to the list by hand and never opened, so it names a workbook that is not open.
            frm.lstOpenWbks.Items.Add("closed.xlsx")
            frm.lstOpenWbks.SelectedItem = "closed.xlsx"
            Fire(frm.lstOpenWbks, "Click")
            btn.PerformClick()
            Pump()
        Next

        ' The target button reports lbl_023 and the library button lbl_022; neither box is filled.
        Assert.Equal({PsMessages.lbl_023, PsMessages.lbl_022}, Messages())
        Assert.Equal("", frm.txtTarget.Text & frm.txtPhraseRepos.Text)
        EndForm(frm)
    End Sub

End Class
