' Lets the user pick target and library Excel workbooks and start a phrase swap that runs on a
' background worker. Workbooks come from an open-workbook list (click, double-click or file drop),
' from file dialogs, or from three recent-file menus. The column pickers feed column numbers into
' oPhrase. DoTheWork starts bac_Worker, DoWork hands the run to oPhrase.ExecuteSwap, and
' RunWorkerCompleted passes the result to DoCleanupAfterWork, which restores the buttons and
' status text. Option Compare Text makes every "=" string test here case-insensitive, so
' meltemexMode = "Debug" also matches "debug".
Option Compare Text

Imports System.IO
Imports PhraseSwapper.albeRia
Imports ctlMenuListItems

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Control Declarations"

#End Region

#Region "Variable Declarations"


#End Region

#Region "Form Level Events"

    ''' <summary>
    ''' Any exception from refreshing the selection boxes is swallowed, so a focus change never
    ''' shows an error.
    ''' </summary>
    Private Sub frmMain_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Try
            UpdateSelectBoxes(Nothing)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The three mouse handlers forward raw events to oFormPainter. Load attaches them to the form,
    ''' the layout panel and the menu strip, because WinForms raises mouse events on the control
    ''' under the pointer, not on its parent.
    ''' </summary>
    Private Sub _HandleMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        oFormPainter._MouseDown(e)
    End Sub
    Private Sub _HandleMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        oFormPainter._MouseUp(e)
    End Sub
    Private Sub _HandleMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        oFormPainter._MouseMoving(e)
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The custom renderer is used only when the plain-window setting is off; otherwise the
        ' menu strip keeps its default renderer.
        If My.Settings.opt_PlainWindows = False Then
            Dim menuRenderer As New tsSleuthRenderer(boolDoSkins, boolNoFrames, clrMenuBack, clrToolMain, clrToolSecondary)
            PsMenuStrip.Renderer = menuRenderer
        End If

        ' All four corner radii are set to the same value of 15.
        oFormPainter.TopLeftRad = 15
        oFormPainter.TopRightRad = 15
        oFormPainter.LowerRightRad = 15
        oFormPainter.LowerLeftRad = 15

        AddHandler Me.MouseDown, AddressOf _HandleMouseDown
        AddHandler pnlLayoutTable.MouseDown, AddressOf _HandleMouseDown
        AddHandler PsMenuStrip.MouseDown, AddressOf _HandleMouseDown

        AddHandler Me.MouseUp, AddressOf _HandleMouseUp
        AddHandler pnlLayoutTable.MouseUp, AddressOf _HandleMouseUp
        AddHandler PsMenuStrip.MouseUp, AddressOf _HandleMouseUp

        AddHandler Me.MouseMove, AddressOf _HandleMouseMove
        AddHandler pnlLayoutTable.MouseMove, AddressOf _HandleMouseMove
        AddHandler PsMenuStrip.MouseMove, AddressOf _HandleMouseMove

        ' Load starts with these flags cleared. lstOpenWbks_DoubleClick sets boolGuessLibrary only
        ' around its own library text change.
        boolLibUpdating = False
        boolGuessLibrary = False
        boolUsingNewSheet = False
        Try
            ' eUtility is created only when it is Nothing, so a later Load reuses the existing
            ' instance.
            If eUtility Is Nothing Then
                eUtility = New ctsleuExcel(Me)
            End If

            ' Library and target are reset first, then the boxes are reloaded. An exception at any
            ' step skips the rest, but the list still receives focus afterward.
            LibraryFileReset()
            TargetFileReset()
            UpdateSelectBoxes(Nothing)

        Catch ex As Exception

        End Try
        Me.lstOpenWbks.Focus()
    End Sub
    Friend WriteOnly Property PhraseMaster As ctsleuPhraseSwap
        Set(ByVal value As ctsleuPhraseSwap)
            ' A Nothing value is ignored and the current oPhrase is kept.
            If value IsNot Nothing Then
                oPhrase = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the max number of recent Excel files to list at the bottom of the File menu.
    ''' </summary>
    Public Property ListExcelItems() As Integer
        Get
            Return Me.MruListedExcel.MaximumItems
        End Get
        Set(ByVal value As Integer)
            ' Only 0 through 24 are accepted. For example, 25 or -1 is dropped silently and the
            ' previous maximum stays.
            If value >= 0 AndAlso value < 25 Then
                Me.MruListedExcel.MaximumItems = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Gets or sets the max number of recent Library Excel files to list
    ''' at the bottom of the File Library menu.
    ''' </summary>
    Public Property ListLibraryItems() As Integer
        Get
            Return Me.MruListedLibrary.MaximumItems
        End Get
        Set(ByVal value As Integer)
            ' Uses the same 0 to 24 window as ListExcelItems.
            If value >= 0 AndAlso value < 25 Then
                Me.MruListedLibrary.MaximumItems = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the max number of recent Target file names to list in the file menu.
    ''' </summary>
    Public Property ListTargetItems() As Integer
        Get
            Return Me.mruListedTarget.MaximumItems
        End Get
        Set(ByVal value As Integer)
            ' Uses the same 0 to 24 window as the other recent-list counts.
            If value >= 0 AndAlso value < 25 Then
                Me.mruListedTarget.MaximumItems = value
            End If
        End Set
    End Property
#End Region

#Region "Big Sub Routine Events"

#Region "Buttons"

    Private Sub btnSelectTarget_Click(sender As Object, e As EventArgs) Handles btnSelectTarget.Click
        ' Any error jumps to L1. L0 switches to Resume Next so that Activate cannot re-enter the
        ' error path.
        On Error GoTo L1

        ' Target selections are repopulated only when FileDialogRequested returns True.
        If FileDialogRequested(wbkTarget) Then
            PopulateTargetSelections()
        End If
L0:
        On Error Resume Next
        Me.Activate()
        Exit Sub
L1:
        ' In Debug mode, answering Yes resumes at the statement after the one that failed. Any
        ' other answer, or any other mode, goes to Resume L0, which clears the error and leaves
        ' through the activation step.
        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbNewLine & "Occurred in function btnSelectTarget_Click." & vbNewLine & My.Resources.PsMessages.lbl_010, MsgBoxStyle.YesNo, "Continue on Error?") = MsgBoxResult.Yes Then
                Resume Next
            End If
        End If
        Resume L0
    End Sub


    Private Sub btnPlaceFactoryReset_Click(sender As Object, e As EventArgs) Handles btnPlaceFactoryReset.Click
        ' Reloads the factory defaults into oPhrase, then shows its options again on this form.
        oPhrase.GetFactoryPlaces()
        oPhrase.ShowUserOptions(Me)
    End Sub

    Private Sub btnSwapFactoryReset_Click(sender As Object, e As EventArgs) Handles btnSwapFactoryReset.Click
        oPhrase.GetFactorySwaps()
        oPhrase.ShowUserOptions(Me)
    End Sub


    Private Sub lstOpenWbks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstOpenWbks.Click
        On Error Resume Next
        ' Both buttons follow whether an item is selected. With an empty list they keep their
        ' current state.
        If lstOpenWbks.Items.Count > 0 Then
            Me.btnTarget.Enabled = Me.lstOpenWbks.SelectedIndex >= 0
            Me.btnLibrary.Enabled = Me.lstOpenWbks.SelectedIndex >= 0
        End If
    End Sub

    Private Sub lstOpenWbks_DoubleClick(sender As Object, e As EventArgs) Handles lstOpenWbks.DoubleClick
        On Error GoTo L1
        If lstOpenWbks.SelectedIndex >= 0 Then
            ' Fills the target box first, then the library box. A box counts as empty when its
            ' text has fewer than 5 characters, so "a.xls" (5 characters) already counts as
            ' filled. When both boxes are filled, nothing changes.
            If txtTarget.Text Is Nothing OrElse txtTarget.Text.Length < 5 Then
                txtTarget.Text = lstOpenWbks.SelectedItem.ToString
            ElseIf txtPhraseRepos.Text Is Nothing OrElse txtPhraseRepos.Text.Length < 5 Then
                ' boolGuessLibrary is True only while the library text is assigned. L0 clears it
                ' again on both the normal path and the error path.
                boolGuessLibrary = True
                txtPhraseRepos.Text = lstOpenWbks.SelectedItem.ToString
            End If
        End If
L0:
        On Error Resume Next
        ' Both buttons are disabled after every double-click, including one that ended in an
        ' error.
        btnLibrary.Enabled = False
        btnTarget.Enabled = False
        boolGuessLibrary = False
        Exit Sub
L1:
        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbNewLine & "Occurred in function lstOpenWbks_DoubleClick." & vbNewLine & My.Resources.PsMessages.lbl_010, MsgBoxStyle.YesNo, "Continue on Error?") = MsgBoxResult.Yes Then
                Resume Next
            End If
        End If
        Resume L0

    End Sub
#Region "Drag Drop Events"

    Private Sub lstOpenWbks_DragDrop(sender As Object, e As DragEventArgs) Handles lstOpenWbks.DragDrop
        Dim intCount As Integer
        Dim strFiles() As String
        Try
            ' The window is brought forward, the drop goes to eUtility.GetFileDrop together with
            ' the macro and window-state options and the status controls, and the boxes are
            ' reloaded. Then each non-empty dropped path is added to the Excel recent list.
            PutThisOnTop()
            eUtility.GetFileDrop(e, Me.oPhrase.NoMacros, Me.xlExistingWindowState, lblStatus, pbarProgress)
            UpdateSelectBoxes(Nothing)
            PutThisOnTop()
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                strFiles = e.Data.GetData(DataFormats.FileDrop)
                If strFiles.Length > 0 Then
                    For intCount = 0 To strFiles.GetUpperBound(0)
                        If strFiles(intCount).Length > 0 Then
                            MruListedExcel.Add(strFiles(intCount))
                        End If
                    Next intCount
                End If
            End If
        Catch ex As Exception

        End Try

        ' The status text returns to strDefault even when the drop threw.
        lblStatus.Text = strDefault
    End Sub

    ''' <summary>
    ''' When called off the UI thread, the activate and refresh actions are marshalled through
    ''' frmActions with the action names "Activate" and "Refresh". Exceptions are swallowed.
    ''' </summary>
    Private Sub PutThisOnTop()
        Dim ToThis As delThisForm
        Try
            If Me.InvokeRequired Then
                ToThis = New delThisForm(AddressOf frmActions)
                Me.Invoke(ToThis, Me, "Activate")
                Me.Invoke(ToThis, Me, "Refresh")
            Else
                Me.Activate()
                Me.Refresh()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub lstOpenWbks_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstOpenWbks.DragEnter
        Dim strFiles() As String = Nothing
        ' strFiles stays Nothing when the drag carries no file list. The Link effect is set only
        ' when StringEndsLike returns True; otherwise the effect is left unchanged.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then strFiles = e.Data.GetData(DataFormats.FileDrop)
        If oUtility.StringEndsLike(My.Resources.PsMessages.CodeCk_001, strFiles, meltemexUtility.ComparisonModes.ssEndsWith) = True Then e.Effect = DragDropEffects.Link
    End Sub


    Private Sub lstOpenWbks_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstOpenWbks.DragLeave
        ' The effect is reset only when the arguments can be cast to DragEventArgs.
        Dim cEvent As System.Windows.Forms.DragEventArgs = TryCast(e, System.Windows.Forms.DragEventArgs)
        If cEvent IsNot Nothing Then cEvent.Effect = DragDropEffects.None
    End Sub
#End Region


#Region "Drag Drop From Form"
    Private Sub lstOpenWbks_MouseUp(sender As Object, e As MouseEventArgs) Handles lstOpenWbks.MouseUp
        ' MouseMove starts a drag only while dragBoxFromMouseDown is non-empty, so clearing it
        ' here ends any pending drag. The index is set to NoMatches as well.
        dragBoxFromMouseDown = Rectangle.Empty
        intOpenWbkIndexDrag = ListBox.NoMatches
    End Sub
    Private Sub lstOpenWbks_MouseMove(sender As Object, e As MouseEventArgs) Handles lstOpenWbks.MouseMove
        If ((e.Button And MouseButtons.Left) = MouseButtons.Left) Then
            ' A drag begins once the left button is held and the pointer leaves
            ' dragBoxFromMouseDown. The drag data is the list item at intOpenWbkIndexDrag.
            If Not dragBoxFromMouseDown = Rectangle.Empty And Not dragBoxFromMouseDown.Contains(e.X, e.Y) Then

                ' Proceed with the drag and drop, passing in the list item.
                screenOffset = SystemInformation.WorkingArea.Location

                Me.lstOpenWbks. _
                    DoDragDrop(Me.lstOpenWbks.Items(Me.intOpenWbkIndexDrag), _
                    DragDropEffects.Move Or DragDropEffects.Copy Or DragDropEffects.Link Or DragDropEffects.Scroll)

            End If
        End If
    End Sub

#End Region
#End Region


#Region "MenuItems"

#Region "Drop Down File Menu Events"
    '' Use one of these to open files that are not on the MRU list.
    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        ' wbkJunk starts as Nothing. A path reaches the recent list only when the dialog leaves a
        ' workbook in it.
        Dim wbkJunk As Microsoft.Office.Interop.Excel.Workbook = Nothing
        FileDialogRequested(wbkJunk)
        If wbkJunk IsNot Nothing Then MruListedExcel.Add(wbkJunk.FullName)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' NoGo is set on oPhrase, when one exists, before the form closes.
        If Me.oPhrase IsNot Nothing Then Me.oPhrase.NoGo = True
        Me.Close()
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshToolStripMenuItem.Click
        Try
            UpdateSelectBoxes(Nothing)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionsToolStripMenuItem.Click
        ' The options dialog edits the same oPhrase instance, is shown modally and is disposed
        ' once it closes.
        Dim frmOptions As New frmToolOptions
        frmOptions.ControlBox = True
        frmOptions.oPhraseSwap = Me.oPhrase
        frmOptions.Refresh()
        frmOptions.ShowDialog()
        frmOptions.Dispose()
        ' The dialog changed oPhrase only; the recent-file counts reach the menus here.
        ListExcelItems = oPhrase.ListExcelItems
        ' Each setter ignores counts outside 0 to 24, so an out-of-range option leaves that menu's
        ' maximum as it was.
        ListTargetItems = oPhrase.ListTargetItems
        ListLibraryItems = oPhrase.ListLibraryItems
    End Sub

    Private Sub ShowAbout()
        Dim PsSplash As New PsSplash
        PsSplash.ControlBox = True
        PsSplash.Refresh()
        PsSplash.ShowDialog()
        PsSplash.Dispose()
    End Sub

    Private Sub ShowRegister()
        ' The registration dialog is built from oSecInfo. EditionCheck runs only after the dialog
        ' has closed and been disposed.
        Dim fmReg As New Global.albeRia.About(Me.oSecInfo)
        fmReg.ControlBox = True
        fmReg.Refresh()
        fmReg.ShowDialog()
        fmReg.Dispose()
        EditionCheck()
    End Sub
    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        ShowAbout()
    End Sub


#End Region

#Region "MRU List Events"

    Private Sub mruListedExcel_MruMenuItemClick(sender As Object, e As MruMenuItemClickEventArgs) Handles MruListedExcel.MruMenuItemClick
        ' The opened workbook is not kept here, unlike the target and library lists below.
        OpenTheFile(e.Filename)
        Me.Activate()
    End Sub

    Private Sub mruListedExcel_MruMenuItemFileMissing(sender As Object, e As MruMenuItemFileMissingEventArgs) Handles MruListedExcel.MruMenuItemFileMissing
        ' A missing file brings up a warning, and RemoveFromMru asks the recent-list component to
        ' drop the entry.
        MsgBox(My.Resources.PsMessages.lbl_051, MsgBoxStyle.Exclamation, My.Resources.PsMessages.lbl_029)
        e.RemoveFromMru = True
    End Sub

    Private Sub mruListedTarget_MruMenuItemClick(sender As Object, e As MruMenuItemClickEventArgs) Handles mruListedTarget.MruMenuItemClick
        ' wbkTarget is overwritten even when opening fails and returns Nothing. Selections are
        ' refreshed only for a real workbook.
        wbkTarget = OpenTheFile(e.Filename)
        If wbkTarget IsNot Nothing Then
            PopulateTargetSelections()
        End If
        Me.Activate()
    End Sub

    Private Sub mruListedTarget_MruMenuItemFileMissing(sender As Object, e As MruMenuItemFileMissingEventArgs) Handles mruListedTarget.MruMenuItemFileMissing
        MsgBox(My.Resources.PsMessages.lbl_051, MsgBoxStyle.Exclamation, My.Resources.PsMessages.lbl_029)
        e.RemoveFromMru = True
    End Sub

    Private Sub MruListedLibrary_MruMenuItemClick(sender As Object, e As MruMenuItemClickEventArgs) Handles MruListedLibrary.MruMenuItemClick

        ' On success, the library box shows the workbook Name rather than its full path. On
        ' failure wbkLibrary becomes Nothing and an error message is shown.
        wbkLibrary = OpenTheFile(e.Filename)
        If wbkLibrary IsNot Nothing Then
            txtPhraseRepos.Text = wbkLibrary.Name
        Else
            MsgBox(My.Resources.PsMessages.lbl_022, MsgBoxStyle.Critical, "Error")
        End If
        Me.Activate()
    End Sub

    Private Sub MruListedLibrary_MruMenuItemFileMissing(sender As Object, e As MruMenuItemFileMissingEventArgs) Handles MruListedLibrary.MruMenuItemFileMissing
        MsgBox(My.Resources.PsMessages.lbl_051, MsgBoxStyle.Exclamation, My.Resources.PsMessages.lbl_029)
        e.RemoveFromMru = True
    End Sub
#End Region

#End Region

#Region "ChecBox Clicked Events"

    Private Sub cbxHasHeaders_CheckedChanged(sender As Object, e As EventArgs) Handles cbxHasHeaders.CheckedChanged
        ' Checked shows the header-name combo boxes; unchecked shows the numeric column text
        ' boxes. The pickers are then rebuilt to match.
        tbxKeyPhraseCol.Visible = Not cbxHasHeaders.Checked
        cbKeyPhraseCol.Visible = cbxHasHeaders.Checked

        tbxReplaceCol.Visible = Not cbxHasHeaders.Checked
        cbReplaceCol.Visible = cbxHasHeaders.Checked
        ResetColumnPicker()
    End Sub

    Private Sub ResetColumnPicker()
        ' Selections are cleared before the items so that the stale indices are gone when the
        ' lists empty.
        cbKeyPhraseCol.SelectedIndex = -1
        cbReplaceCol.SelectedIndex = -1
        cbKeyPhraseCol.Items.Clear()
        cbReplaceCol.Items.Clear()
        Try
            If cbxHasHeaders.Checked Then
                ' Only the first row of oPhrase.LibraryRange is read. Its header cells come from
                ' the row above it, or from row 1 itself when the range starts on row 1. For
                ' example, a range starting at row 5 reads headers from row 4.
                Dim LibraryRange As Microsoft.Office.Interop.Excel.Range = CType(oPhrase.LibraryRange.Rows.Item(1), Microsoft.Office.Interop.Excel.Range)
                If LibraryRange IsNot Nothing AndAlso LibraryRange.Columns.Count > 0 AndAlso LibraryRange.Rows.Count > 0 Then
                    Dim strKeyCols() As String = Nothing
                    Dim intCount As Integer = 0
                    Dim intOffsetHeader As Integer = -1
                    If LibraryRange.Row = 1 Then
                        intOffsetHeader = 0
                    End If
                    ' The array is sized to the cell count so that every header fits. Duplicate
                    ' header text is stored only once, and the unused slots are cut off after.
                    Array.Resize(strKeyCols, LibraryRange.Cells.Count)
                    For Each rngTemp As Microsoft.Office.Interop.Excel.Range In LibraryRange.Cells
                        Dim rngCel As Microsoft.Office.Interop.Excel.Range = rngTemp.Offset(intOffsetHeader, 0).Cells(1, 1)   'Grab the top, first cell in range passed
                        ' Array.IndexOf compares with Equals, not with Option Compare Text, so
                        ' "Key" and "key" are both kept. Headers "Key", "Swap", "Key" size the
                        ' array to 3, store 2 and cut it to 2.
                        If Array.IndexOf(strKeyCols, rngCel.Value.ToString) < 0 Then
                            strKeyCols(intCount) = rngCel.Value.ToString
                            intCount += 1
                        End If
                    Next
                    Array.Resize(strKeyCols, intCount)
                    Me.cbKeyPhraseCol.Items.AddRange(strKeyCols)
                    Me.cbReplaceCol.Items.AddRange(strKeyCols)
                    ' The first header becomes the key column and the second the replacement
                    ' column. With a single header, the replacement picker stays unselected.
                    If strKeyCols.Length >= 1 Then
                        cbKeyPhraseCol.SelectedIndex = 0
                    End If
                    If strKeyCols.Length >= 2 Then
                        cbReplaceCol.SelectedIndex = 1
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub cbKeyPhraseCol_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbKeyPhraseCol.SelectedIndexChanged
        ' Turns the 0-based combo index into a 1-based column number, so a cleared index of -1
        ' gives "0". Setting Text fires tbxKeyPhraseCol_TextChanged, which passes the number to
        ' oPhrase.
        tbxKeyPhraseCol.Text = (cbKeyPhraseCol.SelectedIndex + 1).ToString
    End Sub

    Private Sub cbReplaceCol_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbReplaceCol.SelectedIndexChanged
        ' Uses the same 0-based to 1-based conversion as the key column. Through
        ' tbxReplaceCol_TextChanged the result reaches oPhrase.ResultColumn.
        tbxReplaceCol.Text = (cbReplaceCol.SelectedIndex + 1).ToString
    End Sub

    Private Sub tbxKeyPhraseCol_TextChanged(sender As Object, e As EventArgs) Handles tbxKeyPhraseCol.TextChanged
        ' CInt rounds numeric text, so "2.5" becomes column 2. Non-numeric text is replaced with
        ' the current oPhrase value, which fires this handler once more, this time with numeric
        ' text.
        If IsNumeric(tbxKeyPhraseCol.Text) Then
            Dim intVal As Integer = CInt(tbxKeyPhraseCol.Text)
            oPhrase.SourceColumn = intVal
        Else
            tbxKeyPhraseCol.Text = oPhrase.SourceColumn.ToString
        End If
    End Sub

    Private Sub tbxReplaceCol_TextChanged(sender As Object, e As EventArgs) Handles tbxReplaceCol.TextChanged
        ' Follows the same numeric check and revert rule as the key column text box.
        If IsNumeric(tbxReplaceCol.Text) Then
            Dim intVal As Integer = CInt(tbxReplaceCol.Text)
            oPhrase.ResultColumn = intVal
        Else
            tbxReplaceCol.Text = oPhrase.ResultColumn.ToString
        End If
    End Sub
#End Region

#Region "Link Label Events"
    Private Sub lblShowRunDetails_Click(sender As Object, e As EventArgs) Handles lblShowRunDetails.Click
        ' The run details from oPhrase are shown in a message box titled "Exceptions".
        MsgBox(oPhrase.RunDetails, MsgBoxStyle.Information, "Exceptions")
    End Sub

    Private Sub lblQuickStart_Click(sender As Object, e As EventArgs) Handles lblQuickStart.Click
        ' All four labels take the opposite of lblStart1's visibility, so they always toggle
        ' together.
        Dim boolChg As Boolean = Not (lblStart1.Visible)
        lblStart1.Visible = boolChg
        lblStart2.Visible = boolChg
        lblStart3.Visible = boolChg
        lblStart4.Visible = boolChg
    End Sub
#End Region

#Region "Menu Events"

    Private Sub RegisterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RegisterToolStripMenuItem.Click
        ShowRegister()
    End Sub

#End Region

#Region "Background Worker"

    Private Sub bac_Worker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bac_Worker.DoWork
        ' The worker and its arguments go to ExecuteSwap. Its return value becomes e.Result, which
        ' RunWorkerCompleted reads.
        Dim BGW As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        e.Result = Me.oPhrase.ExecuteSwap(BGW, e)
    End Sub
    Private Sub bac_Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bac_Worker.RunWorkerCompleted
        ' Reading e.Result throws when DoWork raised an exception or the run was cancelled. Resume
        ' Next leaves boolSuccess False in those cases, and cleanup still runs.
        On Error Resume Next
        Dim boolSuccess As Boolean = False
        boolSuccess = Convert.ToBoolean(e.Result)
        DoCleanupAfterWork(boolSuccess)
    End Sub

    Private Sub btn_Interrupt_Click(sender As Object, e As System.EventArgs) Handles btn_Interrupt.Click
        ' CancelAsync only sets CancellationPending. The run stops only when ExecuteSwap checks
        ' it, and completion still goes through RunWorkerCompleted.
        Me.bac_Worker.CancelAsync()
        Me.lblStatus.Text = "Cancelling..."
    End Sub

    Private Sub DoTheWork()
        ' The start buttons are disabled before the worker starts, and the interrupt button is
        ' shown. DoCleanupAfterWork reverses this when the run ends.
        btnAcquire.Enabled = False
        btnSwap.Enabled = False
        btnCancel.Visible = False
        btn_Interrupt.Enabled = True
        btn_Interrupt.Visible = True
        bac_Worker.RunWorkerAsync()
    End Sub

    Private Sub DoCleanupAfterWork(boolSuccess As Boolean)
        Dim boolHasLibrary As Boolean = False
        Dim strTimeClause, strImpactedClause As String
        Dim intImpactedCount As Integer
        ' The acquire-mode status clauses and the PhrasesFound count are the defaults. A swap run
        ' replaces them below.
        strTimeClause = My.Resources.PsMessages.lbl_056
        strImpactedClause = My.Resources.PsMessages.lbl_063
        intImpactedCount = oPhrase.PhrasesFound
        btn_Interrupt.Visible = False
        btnCancel.Visible = True
        boolHasLibrary = oPhrase.Library IsNot Nothing AndAlso oPhrase.Library.LibraryWorkbook IsNot Nothing
        ' Acquire needs a target workbook. Swap also needs oPhrase's library workbook.
        Me.btnAcquire.Enabled = Me.wbkTarget IsNot Nothing
        Me.btnSwap.Enabled = boolHasLibrary AndAlso Me.btnAcquire.Enabled
        If oPhrase.DoSwap Then
            strTimeClause = My.Resources.PsMessages.lbl_057
            strImpactedClause = My.Resources.PsMessages.lbl_080
            intImpactedCount = oPhrase.SwapsMade
        End If
        ' The sheet list is reloaded from the target workbook, with strFirstPicks merged in.
        oUtility.LoadListBox(Me.lstSheets, oUtility.MergeArr(strFirstPicks, LoadMySheets(wbkTarget, True), True), "")
        PostRunReset()
        If boolSuccess Then
            ' On success the status shows the elapsed seconds, the count and the locations
            ' searched. A run that started at 12:00:05 and ended at 12:01:10 shows 65.
            Me.lblStatus.Text = strTimeClause & DateDiff(DateInterval.Second, oPhrase.StartedTime, oPhrase.EndedTime) & " | " & strImpactedClause & intImpactedCount & " | " & My.Resources.PsMessages.lbl_004 & oPhrase.LocationsSearched
        ElseIf oPhrase.DoSwap Then
            Me.lblStatus.Text = My.Resources.PsMessages.lbl_049
        Else
            Me.lblStatus.Text = My.Resources.PsMessages.lbl_064
        End If
        ' DoSwap is cleared after every run, so the next run reads it as False unless something
        ' sets it again.
        oPhrase.DoSwap = False
    End Sub


#End Region
#End Region

#Region "Form Level Technical Functions"

    Private Sub iLogo_Click(sender As Object, e As EventArgs) Handles iLogo.Click
        Try
            ' Any failure to open the link is reported in a message box instead of escaping the
            ' click handler.
            Call _VisitLink("http://www.product-home.example")
        Catch ex As Exception
            MessageBox.Show(My.Resources.PsMessages.lbl_077)
        End Try
    End Sub
    Private Sub _VisitLink(strLinkName As String)
        ' The string is passed straight to Process.Start, so whatever handler the system has
        ' registered for it opens it.
        Process.Start(strLinkName)
    End Sub
    Private Sub iLogo_MouseHover(sender As Object, e As EventArgs) Handles iLogo.MouseHover
        ' The hand cursor is shown while hovering over the logo and restored in MouseLeave.
        Cursor = System.Windows.Forms.Cursors.Hand
    End Sub

    Private Sub iLogo_MouseLeave(sender As Object, e As EventArgs) Handles iLogo.MouseLeave
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub HelpInformationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpInformationToolStripMenuItem.Click
        Try
            ' The help link text comes from the resource doc_001 and fails the same way as the
            ' logo link.
            Call _VisitLink(My.Resources.PsMessages.doc_001)
        Catch ex As Exception
            MessageBox.Show(My.Resources.PsMessages.lbl_077)
        End Try
    End Sub
#End Region

#Region "Delegates"

    Delegate Sub delControlUI(ByRef cThisControl As Control, boolEnable As Boolean, boolVisible As Boolean)
    Delegate Sub delPhraseForm(ByRef frmTarget As frmMain, strAction As String)
    ''' <summary>
    ''' PutThisOnTop uses delThisForm to marshal the form actions to the UI thread.
    ''' </summary>
    Delegate Sub delThisForm(ByRef frmTarget As Form, strAction As String)

#End Region

    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' In trial mode the registration dialog opens once the form is first shown. Exceptions
            ' from it are swallowed.
            If boolIsTrial Then
                ShowRegister()
            End If
        Catch ex As Exception
        End Try

    End Sub

End Class
