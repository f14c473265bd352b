Option Compare Text

Imports Microsoft.Office.Interop
Imports PhraseSwapper.albeRia

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Control Declarations"

#End Region

#Region "Start-up"

    ''' <summary>
    ''' Builds what the form reads before Load: the painter hooks Load to restyle the form, and the
    ''' swap object starts in the edition that EditionCheck finds.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Plain windows off: translucent skins and no frame, as in frmToolOptions.
        boolDoSkins = Not My.Settings.opt_PlainWindows
        boolNoFrames = Not My.Settings.opt_PlainWindows
        clrTranslucent = Me.TransparencyKey
        clrMain = Color.Gainsboro
        clrHighlight = Color.Gray
        clrMenuBack = Me.TransparencyKey
        clrToolMain = Color.DimGray
        clrToolSecondary = Color.Black
        clrBorderEnable = Color.Black
        clrBorderDisable = Color.DarkGray
        oFormPainter = New frmGraphics(Me, boolDoSkins, boolNoFrames, clrTranslucent, clrMain, clrHighlight)

        oUtility = New meltemexUtility
        strDefault = lblStatus.Text
        strFirstPicks = New String() {My.Resources.PsMessages.Sel_001, My.Resources.PsMessages.Sel_003}

        oSecInfo = New Global.albeRia.tsInfo()
        oSecInfo.forCompany = My.Application.Info.CompanyName
        oSecInfo.forApplication = My.Application.Info.ProductName
        oSecInfo.appKey("") = "SerialNo"
        oSecInfo("") = My.Application.Info.ProductName
        oSecInfo.AppCon2("") = 13
        oSecInfo.AppCon3("") = 23
        oSecInfo.UseHash("") = "SHA1"

        oPhrase = New ctsleuPhraseSwap()
        EditionCheck()
        oPhrase.ShowUserOptions(Me)
    End Sub

    ''' <summary>
    ''' Only a serial that albeRia finds valid lifts the trial limits.
    ''' </summary>
    Private Sub EditionCheck()
        strTrialKey = "Trial"
        If New Global.albeRia.tsGoInfo(oSecInfo).isValid() Then strTrialKey = "YOUR_UNLOCK_CODE"
        boolIsTrial = oPhrase.CheckForTrial(strTrialKey)
        lblTrialEd.Visible = boolIsTrial
    End Sub

    ''' <summary>
    ''' The form works in the Excel that eUtility attached to, or started when it opened a file.
    ''' </summary>
    Private Sub GetExcelApp()
        boolRenewExcel = False
        If Not eUtility Is Nothing Then meltemexApp = eUtility.theExcelApp
    End Sub

#End Region

#Region "Workbook Picks"

    ''' <summary>
    ''' Lists every open workbook but wb, which is closing.
    ''' </summary>
    Private Sub UpdateSelectBoxes(ByVal wb As Excel.Workbook)
        Dim strNames As New List(Of String)
        If meltemexApp Is Nothing Then GetExcelApp()
        If meltemexApp Is Nothing Then Exit Sub
        For Each wbk As Excel.Workbook In meltemexApp.Workbooks
            If Not wbk Is wb Then strNames.Add(wbk.Name)
        Next
        oUtility.LoadListBox(lstOpenWbks, strNames.ToArray, "")
    End Sub

    ''' <summary>
    ''' Worksheet names, and chart sheet names when boolWithCharts; never Nothing.
    ''' </summary>
    Private Function LoadMySheets(ByVal wbk As Excel.Workbook, ByVal boolWithCharts As Boolean) As String()
        Dim strSheets As New List(Of String)
        If Not wbk Is Nothing Then
            For Each sht As Excel.Worksheet In wbk.Worksheets
                strSheets.Add(sht.Name)
            Next
            If boolWithCharts Then
                For Each cht As Excel.Chart In wbk.Charts
                    strSheets.Add(cht.Name)
                Next
            End If
        End If
        Return strSheets.ToArray
    End Function

    Friend Function OpenTheFile(ByVal strPath As String) As Excel.Workbook
        Dim wbk As Excel.Workbook = eUtility.OpenExcelFile(strPath, oPhrase.NoMacros, xlExistingWindowState, lblStatus, pbarProgress)
        GetExcelApp()
        UpdateSelectBoxes(Nothing)
        lblStatus.Text = strDefault
        Return wbk
    End Function

    ''' <summary>
    ''' True when the user picked a file, even if it did not open.
    ''' </summary>
    Private Function FileDialogRequested(ByRef wbk As Excel.Workbook, Optional ByVal dlgFind As OpenFileDialog = Nothing) As Boolean
        If dlgFind Is Nothing Then dlgFind = dlgFindTarget
        dlgFind.Filter = "Excel files|*.xl*"
        If dlgFind.ShowDialog(Me) <> DialogResult.OK Then Return False
        wbk = OpenTheFile(dlgFind.FileName)
        Return True
    End Function

    ''' <summary>
    ''' Fills the target's sheet picks. Setting a new name in txtTarget comes back here through
    ''' TargetFileReset.
    ''' </summary>
    Private Sub PopulateTargetSelections()
        If wbkTarget Is Nothing Then Exit Sub
        If txtTarget.Text <> wbkTarget.Name Then
            oUtility.LoadTextBox(txtTarget, wbkTarget.Name)
            Exit Sub
        End If
        oUtility.LoadListBox(lstSheets, oUtility.MergeArr(strFirstPicks, LoadMySheets(wbkTarget, True), True), "")
        oPhrase.SetSource(wbkTarget, meltemexApp)
        btnAcquire.Enabled = True
        btnSwap.Enabled = oPhrase.Library.LibraryWorkbook IsNot Nothing
        mruListedTarget.Add(wbkTarget.FullName)
    End Sub

    ''' <summary>
    ''' Finds the open workbook named in txtTarget; without one, the target picks are cleared.
    ''' </summary>
    Private Sub TargetFileReset()
        wbkTarget = Nothing
        If Len(txtTarget.Text) >= 5 Then
            If meltemexApp Is Nothing Then GetExcelApp()
            If Not meltemexApp Is Nothing Then wbkTarget = meltemexCopyright.GetWorkbookRef(meltemexApp, "", txtTarget.Text, False)
        End If
        If wbkTarget Is Nothing Then
            oPhrase.SetSource(Nothing, meltemexApp)
            oUtility.LoadListBox(lstSheets, Nothing, "")
            btnAcquire.Enabled = False
            btnSwap.Enabled = False
        Else
            PopulateTargetSelections()
        End If
    End Sub

    Private Sub ClearTargetPicks()
        oUtility.LoadTextBox(txtTarget, "")
        TargetFileReset()
    End Sub

    ''' <summary>
    ''' Lists the library's sheets and its range names, only those on strSheet when one is given,
    ''' with the no-name entry first, and hands the workbook to the library.
    ''' </summary>
    Private Sub PopulateLibrarySelections(ByVal strSheet As String)
        Dim strNames As New List(Of String)
        Dim boolWasUpdating As Boolean = boolLibUpdating
        If wbkLibrary Is Nothing Then Exit Sub

        boolLibUpdating = True
        oPhrase.Library.xlApp = meltemexApp
        oPhrase.Library.LibraryWorkbook = wbkLibrary
        oUtility.LoadComboBox(cbPhraseSht, LoadMySheets(wbkLibrary, False), "")
        If strSheet.Length > 0 Then cbPhraseSht.SelectedItem = strSheet
        For Each oName As Excel.Name In wbkLibrary.Names
            Try
                ' A named formula has no range and is left out, as are print ranges.
                Dim rngNamed As Excel.Range = oName.RefersToRange
                If Not rngNamed Is Nothing AndAlso (strSheet.Length = 0 OrElse rngNamed.Worksheet.Name = strSheet) AndAlso _
                    Not oName.Name Like "*Print_*" Then strNames.Add(oName.Name)
            Catch ex As Exception
            End Try
        Next
        oUtility.LoadComboBox(cbRange, strNames.ToArray, oPhrase.Library.DefaultNoNameRange)
        boolLibUpdating = boolWasUpdating

        If boolGuessLibrary AndAlso cbRange.Items.Contains(oPhrase.Library.DefaultLibrName) Then cbRange.SelectedItem = oPhrase.Library.DefaultLibrName
        LibraryNameEnables()
        btnSwap.Enabled = btnAcquire.Enabled
    End Sub

    ''' <summary>
    ''' Finds the open workbook named in txtPhraseRepos. The old sheet, range and column picks go
    ''' either way.
    ''' </summary>
    Private Sub LibraryFileReset()
        Dim boolWasUpdating As Boolean = boolLibUpdating
        boolLibUpdating = True
        wbkLibrary = Nothing
        oPhrase.Library.LibraryWorkbook = Nothing
        oUtility.LoadComboBox(cbPhraseSht, Nothing, "")
        oUtility.LoadComboBox(cbRange, Nothing, "")
        oUtility.LoadTextBox(txtCellRef, "")
        ResetColumnPicker()
        boolLibUpdating = boolWasUpdating

        If Len(txtPhraseRepos.Text) >= 5 Then
            If meltemexApp Is Nothing Then GetExcelApp()
            If Not meltemexApp Is Nothing Then wbkLibrary = meltemexCopyright.GetWorkbookRef(meltemexApp, "", txtPhraseRepos.Text, False)
        End If
        If wbkLibrary Is Nothing Then
            LibraryNameEnables()
            btnSwap.Enabled = False
        Else
            PopulateLibrarySelections("")
            MruListedLibrary.Add(wbkLibrary.FullName)
        End If
    End Sub

    Private Sub ClearLibraryPicks()
        boolGuessLibrary = False
        oUtility.LoadTextBox(txtPhraseRepos, "")
        LibraryFileReset()
    End Sub

    ''' <summary>
    ''' A named range fixes the library's place, so the start cell is then not asked for.
    ''' </summary>
    Private Sub LibraryNameEnables()
        Dim boolNamed As Boolean = cbRange.SelectedIndex > 0 AndAlso cbRange.SelectedItem.ToString <> oPhrase.Library.DefaultNoNameRange
        txtCellRef.Enabled = Not boolNamed
        lblCellRef.Enabled = Not boolNamed
    End Sub

    Private Sub lstOpenWbks_MouseDown(sender As Object, e As MouseEventArgs) Handles lstOpenWbks.MouseDown
        ' A drag starts once the pointer leaves this box around the pressed item.
        intOpenWbkIndexDrag = lstOpenWbks.IndexFromPoint(e.X, e.Y)
        If intOpenWbkIndexDrag <> ListBox.NoMatches Then
            Dim szDrag As Size = SystemInformation.DragSize
            dragBoxFromMouseDown = New Rectangle(New Point(e.X - szDrag.Width \ 2, e.Y - szDrag.Height \ 2), szDrag)
        Else
            dragBoxFromMouseDown = Rectangle.Empty
        End If
    End Sub

#End Region

#Region "Release"

    Private Sub frmPhraseActions(ByRef frmTarget As frmMain, ByVal strAction As String)
        If strAction = "ExcelClose" Then frmTarget.ReleaseThis()
    End Sub

    Private Sub frmActions(ByRef frmTarget As Form, ByVal strAction As String)
        Select Case strAction
            Case "Activate" : frmTarget.Activate()
            Case "Refresh" : frmTarget.Refresh()
        End Select
    End Sub

    ''' <summary>
    ''' Drops every Excel reference the form and its swap object hold.
    ''' </summary>
    Friend Sub ReleaseThis()
        Try
            If Not oPhrase Is Nothing Then
                oPhrase.SetSource(Nothing, meltemexApp)
                oPhrase.Library.LibraryWorkbook = Nothing
            End If
            meltemexCopyright.ReleaseThis(wbkTarget)
            meltemexCopyright.ReleaseThis(wbkLibrary)
            meltemexApp = Nothing
            If Not eUtility Is Nothing Then eUtility.theExcelApp = Nothing
        Catch ex As Exception
        End Try
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

#End Region

End Class
