Option Compare Text

Imports System.IO
Imports PhraseSwapper.albeRia
Imports excel = Microsoft.Office.Interop.Excel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Event Handlers from Excel Object "

    ''' <summary>
    ''' Runs before a workbook closes or is saved under a new name. Picks are dropped only for the
    ''' library or target whose full path matches the workbook raising the event. Only a close of
    ''' the last workbook purges the Excel references; after a SaveAs the workbook stays open.
    ''' </summary>
    Private Sub ManagePicksFromAppEvent(ByVal wb As excel.Workbook, Optional ByVal boolClosing As Boolean = True)
        Try
            UpdateSelectBoxes(wb)
            If Not wbkTarget Is Nothing Then
                If (wbkTarget.FullName = wb.FullName) Then ClearTargetPicks()
            End If
            If Not wbkLibrary Is Nothing Then
                If (wbkLibrary.FullName = wb.FullName) Then ClearLibraryPicks()
            End If
            'If Excel Application now has zero workbooks remaining, purge all retained data.
            If boolClosing AndAlso (meltemexApp.Workbooks.Count < 2) Then
                ' Setting this makes the next file drop on either text box call GetExcelApp again
                ' instead of reusing this application.
                boolRenewExcel = True
                wbkTarget = Nothing
                If Not oPhrase Is Nothing Then
                    If Not meltemexApp Is Nothing Then oPhrase.SetSource(Nothing, meltemexApp)
                End If
                wbkLibrary = Nothing 'Excel will close and release all references when no workbooks are open. 
                ' Excel events can arrive off the UI thread, so form work is marshalled through
                ' Invoke with the "ExcelClose" action rather than run here.
                If Me.InvokeRequired Then
                    Dim d As New delPhraseForm(AddressOf Me.frmPhraseActions)
                    Me.Invoke(d, New Object() {Me, "ExcelClose"})
                Else 'Probably being called from Dispose in turn
                    Me.ReleaseThis()
                End If
            End If
        Catch ex As Exception
            'program flow error
        End Try
    End Sub
    ''' <summary>
    ''' Opening or creating a workbook only refreshes the workbook list. Existing picks are kept.
    ''' </summary>
    Private Sub meltemexApp_NewWorkbook(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles meltemexApp.NewWorkbook
        'Do not execute this if the newly created workbook is from a call to SaveText in UpdateTargetPickLists
        If Not boolUsingNewWorkbook Then UpdateSelectBoxes(Nothing)
    End Sub
    Private Sub meltemexApp_WorkbookBeforeClose(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByRef Cancel As Boolean) Handles meltemexApp.WorkbookBeforeClose
        ManagePicksFromAppEvent(Wb)
    End Sub
    ''' <summary>
    ''' A SaveAs can change the full path the picks were matched on, so it is treated like a close.
    ''' A plain save leaves the picks alone.
    ''' </summary>
    Private Sub meltemexApp_WorkbookBeforeSave(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal SaveAsUI As Boolean, ByRef Cancel As Boolean) Handles meltemexApp.WorkbookBeforeSave
        'a Save includes a SaveAs; ignore it
        If SaveAsUI Then ManagePicksFromAppEvent(Wb, False)
    End Sub
    Private Sub meltemexApp_WorkbookNewSheet(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Sh As Object) Handles meltemexApp.WorkbookNewSheet
        If Not wbkLibrary Is Nothing Then 'allows us to listen to events without worrying yet about our resource items
            ' Here the match is by object identity, and the lists are rebuilt only for the
            ' workbook that gained a sheet.
            If wbkLibrary Is Wb Then PopulateLibrarySelections(cbPhraseSht.Text)
        End If
        If Not wbkTarget Is Nothing Then
            If wbkTarget Is Wb Then PopulateTargetSelections()
        End If
    End Sub
    ''' <summary>
    ''' A newly opened workbook only needs to appear in the workbook list.
    ''' </summary>
    Private Sub meltemexApp_WorkbookOpen(ByVal Wb As Microsoft.Office.Interop.Excel.Workbook) Handles meltemexApp.WorkbookOpen
        UpdateSelectBoxes(Nothing)
    End Sub

#End Region

#Region " Button Event Handlers "

    Private Sub lblReplaceApprovals_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) _
                            Handles lblReplaceApprovals.Click
        Try
            ' Toggles the swap options panel and switches the label text to match its new state.
            pnlSwap.Visible = Not pnlSwap.Visible
            If pnlSwap.Visible Then
                lblReplaceApprovals.Text = My.Resources.PsMessages.lbl_038
            Else
                lblReplaceApprovals.Text = My.Resources.PsMessages.lbl_048
            End If
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub lblCheckFor_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) _
                            Handles lblCheckFor.Click
        ' Toggles the check-for options panel and switches the label text to match.
        pnlCheckFor.Visible = Not pnlCheckFor.Visible
        If pnlCheckFor.Visible Then
            lblCheckFor.Text = My.Resources.PsMessages.lbl_037
        Else
            lblCheckFor.Text = My.Resources.PsMessages.lbl_047
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                Handles btnCancel.Click
        ' Tells a running job to stop before the form closes.
        If Not oPhrase Is Nothing Then oPhrase.NoGo = True
        Close()
    End Sub
    Private Sub btnLibrary_Click(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) _
                           Handles btnLibrary.Click
        On Error Resume Next
        wbkLibrary = Nothing 'as for the target: a name that is no longer open leaves no library
10:     Call GetExcelApp()
20:     If meltemexApp Is Nothing Then Exit Sub 'Execution halt likely without DoEvents
30:     wbkLibrary = meltemexApp.Workbooks(lstOpenWbks.SelectedItem.ToString)
40:     If wbkLibrary Is Nothing Then
50:         MsgBox(My.Resources.PsMessages.lbl_022, MsgBoxStyle.Critical, "Error")
60:     Else
70:         txtPhraseRepos.Text = wbkLibrary.Name
80:     End If

100:    On Error Resume Next
        ' Clearing the selection and disabling both buttons makes the user pick a workbook again
        ' before assigning the next role.
        lstOpenWbks.SelectedIndex = -1
        btnLibrary.Enabled = False
        btnTarget.Enabled = False
110:    Me.Activate()
        ' Keeps normal flow from falling into the error block below.
        Exit Sub

ErrorProcError:
        'using this structure to allow user to just ignore one or more errors

        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                            "Occurred in function btnLibrary_Click." & vbCrLf & My.Resources.PsMessages.lbl_010,
                             vbYesNo, "Continue on Error?") = vbYes Then
                ' In Debug mode the user may skip the failing statement and continue with the next
                ' one.
                Resume Next
            End If
        End If

        ' Sends execution to the cleanup block, so the list selection and button states are reset
        ' even after an error.
        Resume 100

    End Sub
    Private Sub btnTarget_Click(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) _
                           Handles btnTarget.Click
        Dim strWB As String
        On Error Resume Next
        ' The name is read before GetExcelApp runs and is then used to look up the target
        ' workbook.
        strWB = lstOpenWbks.SelectedItems(0).ToString()
10:     wbkTarget = Nothing 'breaking the link now, forcing rebuild if check needed
20:     If Not oPhrase Is Nothing Then
30:         If Not meltemexApp Is Nothing Then oPhrase.SetSource(Nothing, meltemexApp) 'releasing a process bound ctsleuExcel res. item
40:     End If

60:     Call GetExcelApp()
70:     If meltemexApp Is Nothing Then Exit Sub 'Execution halt likely without DoEvents
80:     wbkTarget = meltemexApp.Workbooks(strWB)

90:     On Error GoTo ErrorProcError 'attempting to prevent an error that was seen once

100:    If wbkTarget Is Nothing Then
110:        MsgBox(My.Resources.PsMessages.lbl_023, MsgBoxStyle.Critical, "Error")
120:    Else
130:        PopulateTargetSelections()
140:    End If

150:    On Error Resume Next
        lstOpenWbks.SelectedIndex = -1
170:    Me.Activate()
        btnLibrary.Enabled = False
        btnTarget.Enabled = False
        Exit Sub

ErrorProcError:
        'using this structure to allow user to just ignore one or more errors

        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                            "Occurred in function btnTarget_Click." & vbCrLf & My.Resources.PsMessages.lbl_010, _
                             vbYesNo, "Continue on Error?") = vbYes Then
                Resume Next
            End If
        End If

        ' Resumes at the cleanup block, so the list and buttons are reset whatever happened above.
        Resume 150

    End Sub
    Public Sub PostRunReset()
        ' Takes the library workbook back from oPhrase after a run, then rebuilds the library
        ' lists. The flags are cleared before cbRange.SelectedItem is set, so its
        ' SelectedIndexChanged handler is not skipped. The full sheet list is loaded first, so the
        ' range's sheet can be found in cbPhraseSht.
        wbkLibrary = oPhrase.Library.LibraryWorkbook 'We are releasing ctsleuExcel's copy of wbkLibrary
10:     txtPhraseRepos.Text = wbkLibrary.Name
20:     boolUsingNewWorkbook = False
30:     boolUsingNewSheet = False
40:     PopulateLibrarySelections("")
        ResetColumnPicker()
        ' Restores the range the run used. This works only if that name is among the items just
        ' reloaded.
        cbRange.SelectedItem = oPhrase.Library.LibraryRangeName
    End Sub
    Private Sub btnAcquire_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                               Handles btnAcquire.Click
        On Error GoTo ErrorProcError

10:     lblShowRunDetails.Visible = False
20:     If oPhrase Is Nothing Then Exit Sub
30:     oPhrase.UpdatesToBar = pbarProgress
40:     oPhrase.UpdatesToLabel = lblStatus
50:     oPhrase.DoSwap = False
        ' These flags stay set for the whole run, so the NewWorkbook handler and both library
        ' combo handlers ignore the workbooks and sheets the run creates.
        boolUsingNewWorkbook = True
        boolUsingNewSheet = True
60:     oPhrase.GetUserRunPrefs(Me, meltemexApp) 'setting up runprefs
70:     oPhrase.NoGo = False
80:     Call DoTheWork()

100:    On Error Resume Next
        ' These lines follow the Resume 100 target, so the flags are cleared even when the run
        ' raised an error.
        boolUsingNewWorkbook = False
        boolUsingNewSheet = False
110:    lblShowRunDetails.Visible = False
120:    If oPhrase.RunDetails.Length > 0 Then lblShowRunDetails.Visible = True
130:    UpdateSelectBoxes(Nothing)
140:    Me.Activate()
        Exit Sub

ErrorProcError:
        'using this structure to allow user to just ignore one or more errors

        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                            "Occurred in function btnAcquire_Click." & vbCrLf & My.Resources.PsMessages.lbl_010, _
                             vbYesNo, "Continue on Error?") = vbYes Then
                Resume Next
            End If
        End If

        Resume 100

    End Sub

#End Region

#Region " Control Handlers "

    ''' <summary>
    ''' Gives a disabled list a darker, sunken look so it reads as unavailable.
    ''' </summary>
    Private Sub lst_EnabledChanged(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                        Handles lstSheets.EnabledChanged
        Dim ctlTemp As ListBox = sender
        If ctlTemp.Enabled Then ctlTemp.BackColor = Color.WhiteSmoke _
                                           Else ctlTemp.BackColor = Color.Silver

        If ctlTemp.Enabled Then
            ctlTemp.BorderStyle = BorderStyle.FixedSingle
        Else
            ctlTemp.BorderStyle = BorderStyle.Fixed3D
        End If
    End Sub
    ''' <summary>
    ''' Same enabled styling as the list boxes, applied to the cell reference and column text boxes.
    ''' </summary>
    Private Sub tbx_EnabledChanged(ByVal sender As Object, _
                            ByVal e As System.EventArgs) _
                    Handles txtCellRef.EnabledChanged, _
                            tbxKeyPhraseCol.EnabledChanged, _
                            tbxReplaceCol.EnabledChanged

        Dim ctlTemp As TextBox = sender
        If ctlTemp.Enabled Then ctlTemp.BackColor = Color.WhiteSmoke _
                                           Else ctlTemp.BackColor = Color.Silver
        If ctlTemp.Enabled Then
            ctlTemp.BorderStyle = BorderStyle.FixedSingle
        Else
            ctlTemp.BorderStyle = BorderStyle.Fixed3D
        End If
    End Sub
    Private Sub cb_EnabledChanged(ByVal sender As Object, _
                        ByVal e As System.EventArgs) _
                Handles cbPhraseSht.EnabledChanged, _
                        cbKeyPhraseCol.EnabledChanged, _
                        cbReplaceCol.EnabledChanged

        ' ComboBox has no BorderStyle, so only the colour marks the enabled state.
        Dim ctlTemp As ComboBox = sender
        If ctlTemp.Enabled Then ctlTemp.BackColor = Color.WhiteSmoke _
                                           Else ctlTemp.BackColor = Color.Silver
    End Sub
    ''' <summary>
    ''' A disabled button goes flat with grey text and border, using the form's enable and disable
    ''' colours.
    ''' </summary>
    Private Sub btn_EnabledChanged(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) _
                           Handles btnSwap.EnabledChanged, _
                                   btnAcquire.EnabledChanged
        Dim btnTemp As Button = sender
        If btnTemp.Enabled Then
            btnTemp.FlatStyle = FlatStyle.Standard
            btnTemp.FlatAppearance.BorderColor = clrBorderEnable
            btnTemp.ForeColor = Color.Black
        Else
            btnTemp.FlatStyle = FlatStyle.Flat
            btnTemp.FlatAppearance.BorderColor = clrBorderDisable
            btnTemp.ForeColor = clrBorderDisable
        End If
    End Sub
    ''' <summary>
    ''' A run writes progress into lblStatus. Leaving the button puts the default text back.
    ''' </summary>
    Private Sub btnAcquire_Leave(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) _
                         Handles btnAcquire.Leave
        lblStatus.Text = strDefault
    End Sub

    Private Sub btnSwap_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles btnSwap.Click
        On Error GoTo ErrorProcError
10:     lblShowRunDetails.Visible = False
20:     If oPhrase Is Nothing Then Exit Sub
30:     oPhrase.DoSwap = True
40:     oPhrase.GetUserRunPrefs(Me, meltemexApp) 'setting up runprefs
50:     oPhrase.NoGo = False
60:     oPhrase.UpdatesToBar = pbarProgress
70:     oPhrase.UpdatesToLabel = lblStatus
80:     Call DoTheWork()

100:    On Error Resume Next
110:    lblShowRunDetails.Visible = False
120:    If oPhrase.RunDetails.Length > 0 Then lblShowRunDetails.Visible = True
130:    Me.Activate()
        Exit Sub

ErrorProcError:
        'using this structure to allow user to just ignore one or more errors

        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                            "Occurred in function btnSwap_Click." & vbCrLf & My.Resources.PsMessages.lbl_010, _
                             vbYesNo, "Continue on Error?") = vbYes Then
                Resume Next
            End If
        End If

        Resume 100
    End Sub

    ''' <summary>
    ''' Same status reset as for btnAcquire.
    ''' </summary>
    Private Sub btnSwap_Leave(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                            Handles btnSwap.Leave
        lblStatus.Text = strDefault
    End Sub
    Private Sub btnPhraseLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                        Handles btnPhraseLibrary.Click
        On Error GoTo ErrorProcError
10:     If FileDialogRequested(wbkLibrary, dlgFindLibrary) Then
20:         boolGuessLibrary = True
30:         If wbkLibrary Is Nothing Then
40:             MsgBox(My.Resources.PsMessages.lbl_022, MsgBoxStyle.Critical, "Error")
50:         Else
60:             txtPhraseRepos.Text = wbkLibrary.Name
70:         End If
80:     End If

100:     On Error Resume Next
         boolGuessLibrary = False
110:     Me.Activate()
         Exit Sub

ErrorProcError:
         'using this structure to allow user to just ignore one or more errors

         If meltemexMode = "Debug" Then
             If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                             "Occurred in function btnPhraseLibrary_Click." & vbCrLf & My.Resources.PsMessages.lbl_010, _
                              vbYesNo, "Continue on Error?") = vbYes Then
                 Resume Next
             End If
         End If

         Resume 100

    End Sub

    Private Sub cbPhraseSht_MouseDoubleClick(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.MouseEventArgs) _
                        Handles cbPhraseSht.MouseDoubleClick
        On Error GoTo ErrorProcError

10:
        ' The guard is cleared first, so setting the index to -1 below still reaches
        ' cbPhraseSht_SelectedIndexChanged. That handler then reloads the library lists with no
        ' sheet filter.
        boolLibUpdating = False
        boolGuessLibrary = False 'clear out any synthetic guesses
20:     cbPhraseSht.SelectedIndex = -1
60:     On Error Resume Next
        Exit Sub

ErrorProcError:
        'using this structure to allow user to just ignore one or more errors

        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                            "Occurred in function cbPhraseSht_MouseDoubleClick." & vbCrLf & My.Resources.PsMessages.lbl_010, _
                             vbYesNo, "Continue on Error?") = vbYes Then
                Resume Next
            End If
        End If

        Resume 60
    End Sub
    Private Sub cbPhraseSht_SelectedIndexChanged(ByVal sender As Object, _
                            ByVal e As System.EventArgs) _
                    Handles cbPhraseSht.SelectedIndexChanged
        On Error GoTo ErrorProcError

        ' Re-entry guard: filling the combos fires this event again. During a run, the sheet lists
        ' also stay unchanged.
        If boolLibUpdating Then Exit Sub
        If boolUsingNewSheet Then Exit Sub

10:     boolLibUpdating = True ' stop other subs from working
20:     cbRange.SelectedIndex = -1 'not sure this wouldn't cause problems somewhere. 

40:     If cbPhraseSht.SelectedIndex >= 0 And cbxFilter.Checked Then
50:         Call PopulateLibrarySelections(cbPhraseSht.Items(cbPhraseSht.SelectedIndex).ToString)
60:     Else
70:         Call PopulateLibrarySelections("")
80:     End If
        ResetColumnPicker()

100:    boolLibUpdating = False
120:    On Error Resume Next

        Exit Sub
' Clears the guard before resuming, for the same reason as in cbRange_SelectedIndexChanged.
ErrorProcError:
130:    boolLibUpdating = False
        'using this structure to allow user to just ignore one or more errors

        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                            "Occurred in function cbPhraseSht_SelectedIndexChanged." & vbCrLf & My.Resources.PsMessages.lbl_010, _
                             vbYesNo, "Continue on Error?") = vbYes Then
                Resume Next
            End If
        End If

        Resume 120

    End Sub
    Private Sub cbRange_MouseDoubleClick(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.MouseEventArgs) _
                    Handles cbRange.MouseDoubleClick
        On Error GoTo ErrorProcError

10:
        ' The guard is cleared first, so the -1 selection below still reaches
        ' cbRange_SelectedIndexChanged. That handler skips the lookup and reapplies the name
        ' enables.
        boolLibUpdating = False
        boolGuessLibrary = False 'clear out any synthetic guesses
20:     cbRange.SelectedIndex = -1 'not sure this wouldn't cause problems somewhere. 
60:     On Error Resume Next
        Exit Sub

ErrorProcError:
        'using this structure to allow user to just ignore one or more errors

        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                            "Occurred in function cbRange_MouseDoubleClick." & vbCrLf & My.Resources.PsMessages.lbl_010, _
                             vbYesNo, "Continue on Error?") = vbYes Then
                Resume Next
            End If
        End If

        Resume 60
    End Sub
    Private Sub cbRange_SelectedIndexChanged(ByVal sender As Object, _
                            ByVal e As System.EventArgs) _
                    Handles cbRange.SelectedIndexChanged
        On Error GoTo ErrorProcError

        Dim intI As Integer 'sheet counter with Library workbook
        Dim strDestSheet As String
        Dim rngTemp As excel.Range
        Dim strComboSelection As String()

        ' boolLibUpdating stays True while cbPhraseSht.SelectedIndex is set below, so the sheet
        ' handler exits early and does not repopulate or clear cbRange.
        If Not boolLibUpdating And Not boolUsingNewSheet Then
            ' If the name resolves to no range, strDestSheet stays Nothing. IndexOf then returns
            ' -1 and the current sheet pick is kept.
            strDestSheet = Nothing
            rngTemp = Nothing

10:         boolLibUpdating = True ' stop other subs from working
20:         cbPhraseSht.Enabled = True
30:         lblPhraseSht.Enabled = True
50:         If cbRange.SelectedIndex > 0 And Not wbkLibrary Is Nothing Then
                'this came about because the selected index gets fired whenever a combo gets data
60:             rngTemp = meltemexCopyright.GetNameRange(wbkLibrary, cbRange.Items(cbRange.SelectedIndex).ToString)
70:             If Not rngTemp Is Nothing Then strDestSheet = rngTemp.Worksheet.Name

80:             ReDim Preserve strComboSelection(cbPhraseSht.Items.Count - 1)
90:             cbPhraseSht.Items.CopyTo(strComboSelection, 0)
100:            intI = Array.IndexOf(strComboSelection, strDestSheet)
110:            If intI >= 0 Then cbPhraseSht.SelectedIndex = intI

                'non-print range should get picked up when the names are read
130:            If cbRange.SelectedItem.ToString <> oPhrase.Library.DefaultNoNameRange Then
140:                oPhrase.Library.LibraryRangeName = cbRange.SelectedItem.ToString
                    ' The column picker is reset only for a real named range. The default no-name
                    ' entry leaves the library range name and columns unchanged.
                    ResetColumnPicker()
150:            End If
160:        End If
170:        boolLibUpdating = False
        End If
180:    Call LibraryNameEnables()
190:    On Error Resume Next

        Exit Sub
' The guard flag is cleared here too, so a failure cannot leave it set and block every later sheet
' or range selection.
ErrorProcError:
200:    boolLibUpdating = False
        'using this structure to allow user to just ignore one or more errors

        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                            "Occurred in function cbRange_SelectedIndexChanged." & vbCrLf & My.Resources.PsMessages.lbl_010, _
                             vbYesNo, "Continue on Error?") = vbYes Then
                Resume Next
            End If
        End If

        Resume 190
    End Sub

    ''' <summary>
    ''' Click is used rather than CheckedChanged. Code that sets Checked directly does not update
    ''' these enables.
    ''' </summary>
    Private Sub cbxCheckFormulaWUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCheckFormulaWUser.Click
        If cbxCheckFormulaWUser.Checked Then
            txtFormulaFlag.Enabled = True
            lblFormulaFlag.Enabled = True
            cbxNeverReplaceFormula.Enabled = True
        Else
            txtFormulaFlag.Enabled = False
            lblFormulaFlag.Enabled = False
            cbxNeverReplaceFormula.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same rule as the formula check: only a user click keeps the flag text and never-replace box
    ''' in step with the check.
    ''' </summary>
    Private Sub cbxCheckValWUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCheckValWUser.Click
        If cbxCheckValWUser.Checked Then
            txtValFlag.Enabled = True
            lblValFlag.Enabled = True
            cbxNeverReplaceVal.Enabled = True
        Else
            lblValFlag.Enabled = False
            txtValFlag.Enabled = False
            cbxNeverReplaceVal.Enabled = False
        End If
    End Sub

    Private Sub txtPhraseRepos_DoubleClick(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                        Handles txtPhraseRepos.DoubleClick
        'Clean up any Insight Summary that is displayed
        lblShowRunDetails.Visible = False

        ClearLibraryPicks()
        ' Swap stays available only while a library is loaded and Acquire is enabled, which in
        ' turn needs a target.
        btnSwap.Enabled = ((Not oPhrase.Library.LibraryWorkbook Is Nothing)) And btnAcquire.Enabled
    End Sub
    Private Sub txtPhraseRepos_DragDrop(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.DragEventArgs) _
                          Handles txtPhraseRepos.DragDrop
        Dim strDroppedFiles() As String
        Dim strPhrasereposFilename As String
        Dim intFile As Integer 'index for cycling thru filtered drop list

        Try
            '*got to make the window the top one
            Call PutThisOnTop()
            'returns string.empty if no dropped Excel file opens
            strPhrasereposFilename = eUtility.GetFileDrop(e, oPhrase.NoMacros, _
                                                          xlExistingWindowState, _
                                                          lblStatus, pbarProgress)

            ' After Excel shut down, or if it was never attached, a fresh application is obtained
            ' before the dropped file is used.
            If meltemexApp Is Nothing Or boolRenewExcel Then Call GetExcelApp()
            ' Setting the text fires TextChanged, which resets the library selections before the
            ' file is loaded.
            txtPhraseRepos.Text = strPhrasereposFilename
            Call PutThisOnTop() 'window has hopefully been without answer because of dialog opened

            oUtility.LoadTextBox(txtPhraseRepos, strPhrasereposFilename)

            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                'it is one or more files
                strDroppedFiles = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
                ' Every non-empty dropped path goes into the recent-files list, not only the one
                ' loaded.
                If strDroppedFiles.Length > 0 Then
                    'there is at least one Excel file dropped
                    For intFile = 0 To strDroppedFiles.GetUpperBound(0)
                        If strDroppedFiles(intFile).Length > 0 Then MruListedExcel.Add(strDroppedFiles(intFile))
                    Next

                End If
            End If

        Catch ex As Exception
            'not a major flaw
        End Try

        ' Runs even after a swallowed error, so the status line never keeps drop progress text.
        lblStatus.Text = strDefault
    End Sub
    Private Sub txtPhraseRepos_DragEnter(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.DragEventArgs) _
                          Handles txtPhraseRepos.DragEnter
        Dim strDroppedFiles() As String

        strDroppedFiles = Nothing
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                'as far as I can tell, an array of file paths can be processed one at a time
                strDroppedFiles = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            Else 'this works in any case for a single file path
                If e.Data.GetDataPresent(DataFormats.StringFormat) Then
                    ' ReDim Preserve on a Nothing array creates a one-element array to hold the
                    ' single path.
                    ReDim Preserve strDroppedFiles(0)
                    strDroppedFiles(0) = CType(e.Data.GetData(DataFormats.StringFormat), String)
                End If
            End If

        Catch ex As Exception
            'do nothing
        Finally
            ' The Finally block runs even if reading the drag data threw. Unless the check passes,
            ' Effect keeps its default and the drop is refused.
            If oUtility.StringEndsLike(My.Resources.PsMessages.CodeCk_001, strDroppedFiles, meltemexUtility.ComparisonModes.ssEndsWith) Then e.Effect = DragDropEffects.Link
        End Try

    End Sub
    Private Sub txtPhraseRepos_DragLeave(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                     Handles txtPhraseRepos.DragLeave
        Dim dragArgs As DragEventArgs = TryCast(e, DragEventArgs)
        If dragArgs IsNot Nothing Then dragArgs.Effect = DragDropEffects.None
    End Sub
    Private Sub txtPhraseRepos_TextChanged(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                        Handles txtPhraseRepos.TextChanged
        ' Any change to the library file name invalidates the sheet, range and column picks made
        ' from the old file.
        LibraryFileReset()
    End Sub

    Private Sub txtTarget_DoubleClick(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                        Handles txtTarget.DoubleClick
        'Clean up any Insight Summary that is displayed
        lblShowRunDetails.Visible = False
        ' Neither run can work without a target, so both run buttons are disabled with it.
        ClearTargetPicks()
        btnSwap.Enabled = False
        btnAcquire.Enabled = False
    End Sub
    Private Sub txtTarget_DragDrop(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.DragEventArgs) _
                          Handles txtTarget.DragDrop
        Dim strDroppedFiles() As String
        Dim strFilename As String
        Dim intFile As Integer 'index for cycling thru filtered drop list

        Try
            '*got to make the window the top one
            Call PutThisOnTop()
            'returns string.empty if no dropped Excel file opens
            strFilename = eUtility.GetFileDrop(e, oPhrase.NoMacros, _
                                               xlExistingWindowState, _
                                               lblStatus, pbarProgress)

            ' Same Excel renewal as for the library drop.
            If meltemexApp Is Nothing Or boolRenewExcel Then Call GetExcelApp()
            Call PutThisOnTop() 'window has hopefully been without answer because of dialog opened
            oUtility.LoadTextBox(txtTarget, strFilename)
            ' The target lists are reset after the text box is loaded.
            Call TargetFileReset()

            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                'it is one or more files
                strDroppedFiles = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
                If strDroppedFiles.Length > 0 Then
                    'there is at least one Excel file dropped
                    For intFile = 0 To strDroppedFiles.GetUpperBound(0)
                        If strDroppedFiles(intFile).Length > 0 Then MruListedExcel.Add(strDroppedFiles(intFile))
                    Next

                End If
            End If

        Catch ex As Exception
            'not a major flaw
        End Try

        ' Runs even after a swallowed error, so the status line is always reset.
        lblStatus.Text = strDefault
    End Sub
    Private Sub txtTarget_DragEnter(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.DragEventArgs) _
                          Handles txtTarget.DragEnter
        Dim strDroppedFiles() As String

        strDroppedFiles = Nothing
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                'as far as I can tell, an array of file paths can be processed one at a time
                strDroppedFiles = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            Else 'this works in any case for a single file path
                If e.Data.GetDataPresent(DataFormats.StringFormat) Then
                    ReDim Preserve strDroppedFiles(0)
                    strDroppedFiles(0) = CType(e.Data.GetData(DataFormats.StringFormat), String)
                End If
            End If

        Catch ex As Exception
            'do nothing
        Finally
            ' Same acceptance check as for the library box. Link is the only effect ever offered.
            If oUtility.StringEndsLike(My.Resources.PsMessages.CodeCk_001, strDroppedFiles, meltemexUtility.ComparisonModes.ssEndsWith) Then e.Effect = DragDropEffects.Link
        End Try

    End Sub
    Private Sub txtTarget_DragLeave(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                     Handles txtTarget.DragLeave
        Dim dragArgs As DragEventArgs = TryCast(e, DragEventArgs)
        If dragArgs IsNot Nothing Then dragArgs.Effect = DragDropEffects.None
    End Sub
    Private Sub txtTarget_TextChanged(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                        Handles txtTarget.TextChanged
        'Clean up any Insight Summary that is displayed
        lblShowRunDetails.Visible = False
        ' Any change to the target file name rebuilds the target selections.
        Call TargetFileReset()
    End Sub

    ''' <summary>
    ''' Both Excel references are cleared before ReleaseThis runs.
    ''' </summary>
    Private Sub frmMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            If Not eUtility Is Nothing Then eUtility.theExcelApp = Nothing

            meltemexApp = Nothing 'Re-release running Excel object

        Catch ex As Exception
            'do nothing
        End Try

        Call ReleaseThis()

    End Sub

#End Region

End Class
