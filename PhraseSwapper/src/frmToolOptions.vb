' Provides a settings dialog for a ctsleuPhraseSwap object: list sizes, phrase length limits,
' ignore flags and two lists of excluded formula names. Assigning oPhraseSwap copies the object's
' values into the controls through UpdateDisplay, and OK writes the controls back through
' UpdatePrefs. The object may save them as the user's preferences. The reset links change the
' object at once and refresh only the controls they affect. When plain windows are off, Load wraps
' the header and section links in albeRia painter objects. It also routes mouse events from
' several panels to oFormPainter, so the borderless window can be dragged.
Option Compare Text
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.ToolTip
Imports PhraseSwapper.albeRia

Public Class frmToolOptions
    ''UPDATE Settings to swap these
    Private thmSelection As Integer
    ''' <summary>
    ''' Both flags are read from My.Settings when the form is constructed. Field initializers run in
    ''' the order they are written, so these must stay above oFormPainter, which receives them as
    ''' arguments.
    ''' </summary>
    Private boolDoSkins As Boolean = Not My.Settings.opt_PlainWindows  ''Use translucent drawings
    Private boolNoFrames As Boolean = Not My.Settings.opt_PlainWindows ''These draw separate panels outside custom form
    ''' <summary>
    ''' These colours are passed to the painter objects built below and in Load.
    ''' </summary>
    Private clrTranslucent As Color = Color.Maroon
    Private clrMain As Color = Color.Gainsboro
    Private clrHighlight As Color = Color.Gray
    Private clrTitleFont As Color = Color.WhiteSmoke
    Private clrToolMain As Color = Color.DimGray
    Private clrToolSecondary As Color = Color.Black
    ''' <summary>
    ''' Each theme array below holds three entries that line up by position with these names.
    ''' </summary>
    Private strThemeNames() As String = New String() {"Default", "Docks at Night", "Light of Day"}
    Private thmlnkColor() As Color = New Color() {Color.Blue, Color.Khaki, Color.Blue}
    Private thmlnkVisited() As Color = New Color() {Color.Purple, Color.DarkSalmon, Color.Purple}
    Private thmlnkActive() As Color = New Color() {Color.Red, Color.Red, Color.Red}
    Private thmLabel() As Color = New Color() {Color.Black, Color.White, Color.Black}
    Private thmTranslucent() As Color = New Color() {Color.Aqua, Color.Maroon, Color.Maroon}
    Private thmMain() As Color = New Color() {Color.Silver, Color.DimGray, Color.Beige}
    Private thmHighlight() As Color = New Color() {Color.Silver, Color.Black, Color.Bisque}
    Private thmBoxBackground() As Color = New Color() {Color.Transparent, Color.DimGray, Color.Transparent}
    Private thmBoxForeground() As Color = New Color() {Color.Black, Color.White, Color.Black}
    Private thmBoxBorder() As BorderStyle = New BorderStyle() {BorderStyle.Fixed3D, BorderStyle.FixedSingle, BorderStyle.FixedSingle}


    Private oPhrase As albeRia.ctsleuPhraseSwap
    Private oUtility As New albeRia.meltemexUtility
    ''' <summary>
    ''' Constructed during field initialization, before Load runs, using the flag and colour values
    ''' already assigned above.
    ''' </summary>
    Private oFormPainter As New albeRia.frmGraphics(Me, boolDoSkins, boolNoFrames, clrTranslucent, clrMain, clrHighlight) 'to help make custom moving window
    Private oPanelHeader As albeRia.pnlGraphics
    Private olblHeader As albeRia.lblGraphics
    Private olblPhraseOpts As albeRia.lnkGraphics
    Private olblSwapOpts As albeRia.lnkGraphics
    Private clrLblMain As Color = Color.DimGray
    Private clrLblSecondary As Color = Color.Black

    ''' <summary>
    ''' The Add button is enabled only while the box holds text, so btnSwapFnAdd_Click normally
    ''' never sees an empty box.
    ''' </summary>
    Private Sub txtSwapFuncExclud_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtSwapFuncExclud.TextChanged
        btnSwapFnAdd.Enabled = txtSwapFuncExclud.TextLength > 0
    End Sub

    Private Sub txtAcquireFuncExclud_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtAcquireFuncExclud.TextChanged
        btnAcquireFnAdd.Enabled = txtAcquireFuncExclud.TextLength > 0
    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when nothing is selected, which disables Remove.
    ''' </summary>
    Private Sub lstAcquireFuncExclud_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstAcquireFuncExclud.SelectedIndexChanged
        btnAcquireFnRemove.Enabled = lstAcquireFuncExclud.SelectedIndex >= 0
    End Sub

    Private Sub lstSwapFuncExclud_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstSwapFuncExclud.SelectedIndexChanged
        btnSwapFnRemove.Enabled = lstSwapFuncExclud.SelectedIndex >= 0
    End Sub

    ''' <summary>
    ''' Closes without calling UpdatePrefs, so values typed into the controls are discarded. Changes
    ''' already made to oPhrase by a reset link stay applied.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        UpdatePrefs(True)
        Me.Close()
    End Sub

    ''' <summary>
    ''' oPhrase must already be set, because each line dereferences it. boolDoPreferences only
    ''' controls whether the options are also saved as user preferences.
    ''' </summary>
    Private Sub UpdatePrefs(Optional boolDoPreferences As Boolean = True)
        ' A box that holds no number gives -1, which each of these properties ignores, so that
        ' option keeps its value and the other boxes still apply.
        oPhrase.ListExcelItems = If(IsNumeric(txtNumRecent.Text), CInt(txtNumRecent.Text), -1)
        oPhrase.ListLibraryItems = If(IsNumeric(txtNumLibrary.Text), CInt(txtNumLibrary.Text), -1)
        oPhrase.ListTargetItems = If(IsNumeric(txtNumTarget.Text), CInt(txtNumTarget.Text), -1)
        ' Check boxes are copied directly, because they cannot hold an invalid value.
        oPhrase.UsePlainWindows = cbxVanillaForms.Checked

        oPhrase.MinPhraseLength = If(IsNumeric(txtMinPhraseLen.Text), CInt(txtMinPhraseLen.Text), -1)
        oPhrase.MaxPhraseLength = If(IsNumeric(txtMaxPhraseLen.Text), CInt(txtMaxPhraseLen.Text), -1)
        oPhrase.IgnoreFilePaths = cbxIgnoreFileNames.Checked
        oPhrase.IgnoreURLs = cbxIgnoreURL.Checked
        ' Starting from Nothing, Array.Resize creates an array sized exactly to the item count, so
        ' CopyTo fills it with no spare slots. An empty list gives a zero-length array, not
        ' Nothing.
        Dim aryExcludes As String() = Nothing
        Array.Resize(aryExcludes, lstAcquireFuncExclud.Items.Count)
        lstAcquireFuncExclud.Items.CopyTo(aryExcludes, 0)
        oPhrase.AcquireFormulaExcludes = aryExcludes

        ' The same variable is resized for the second list before copying. The property receives
        ' whatever array aryExcludes refers to after this call.
        Array.Resize(aryExcludes, lstSwapFuncExclud.Items.Count)
        lstSwapFuncExclud.Items.CopyTo(aryExcludes, 0)
        oPhrase.SwapFormulaExcludes = aryExcludes

        ' Saving needs both the check box and the caller's flag. Without it, the options change
        ' only on oPhrase.
        If cbxSaveAsMyPreferences.Checked AndAlso boolDoPreferences Then
            oPhrase.SaveUserOptions()
        End If

    End Sub

    ''' <summary>
    ''' Returns quietly when no object has been assigned. Any exception ends the refresh silently,
    ''' so controls after the failing line keep their earlier contents.
    ''' </summary>
    Friend Sub UpdateDisplay()
        If oPhrase Is Nothing Then Return
        Try
            oUtility.LoadListBox(lstAcquireFuncExclud, oPhrase.AcquireFormulaExcludes, "")
            oUtility.LoadListBox(lstSwapFuncExclud, oPhrase.SwapFormulaExcludes, "")
            txtNumLibrary.Text = oPhrase.ListLibraryItems.ToString
            txtNumRecent.Text = oPhrase.ListExcelItems.ToString
            txtNumTarget.Text = oPhrase.ListTargetItems.ToString
            cbxVanillaForms.Checked = oPhrase.UsePlainWindows
            txtMinPhraseLen.Text = oPhrase.MinPhraseLength.ToString
            txtMaxPhraseLen.Text = oPhrase.MaxPhraseLength.ToString
            cbxIgnoreFileNames.Checked = oPhrase.IgnoreFilePaths
            cbxIgnoreURL.Checked = oPhrase.IgnoreURLs
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Toggles pnl1 and then sets pnl2 to the same state, so the two panels stay in step even if
    ''' they started out different. The link text becomes the section label plus a resource suffix
    ''' chosen by the new state.
    ''' </summary>
    Private Sub ShowHideSection(ByVal llButton As LinkLabel, ByVal strMainLabel As String, ByVal pnl1 As Panel, ByVal pnl2 As Panel)
        pnl1.Visible = Not pnl1.Visible
        pnl2.Visible = pnl1.Visible
        If pnl1.Visible Then
            llButton.Text = strMainLabel & My.Resources.PsMessages.lbl_001
        Else
            llButton.Text = strMainLabel & My.Resources.PsMessages.lbl_002
        End If
    End Sub

    ''' <summary>
    ''' The setter refreshes every control straight away. Assigning Nothing leaves the controls
    ''' unchanged, because UpdateDisplay returns early.
    ''' </summary>
    Friend Property oPhraseSwap As ctsleuPhraseSwap
        Get
            Return oPhrase
        End Get
        Set(ByVal value As ctsleuPhraseSwap)
            oPhrase = value
            UpdateDisplay()
        End Set
    End Property

    ''' <summary>
    ''' Each link toggles its own pair of header and detail panels.
    ''' </summary>
    Private Sub llbToShowExcluded_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbToShowExcluded.LinkClicked
        ShowHideSection(llbToShowExcluded, My.Resources.PsMessages.lbl_036, pnlExcludeHeaders, pnlExcludeDetails)
    End Sub

    Private Sub llbToShowPhraseLimits_Click(sender As System.Object, e As System.EventArgs) Handles llbToShowPhraseLimits.Click
        ShowHideSection(llbToShowPhraseLimits, My.Resources.PsMessages.lbl_025, pnlPhraseLimitHdrs, pnlPhraseLimitDetail)
    End Sub

    ''' <summary>
    ''' DefaultButton2 makes No the default choice, so pressing Enter cancels the reset. A full
    ''' reset changes every option, so the whole display is reloaded.
    ''' </summary>
    Private Sub llbResetToAllFactoryPrefs_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbResetToAllFactoryPrefs.LinkClicked
        If MsgBox(My.Resources.PsMessages.lbl_055 & vbCrLf & "Continue anyway?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            oPhrase.GetFactoryOptions()
            Me.UpdateDisplay()
        End If
    End Sub

    ''' <summary>
    ''' Only the acquire exclusion list is reset and reloaded. Other controls keep any edits not yet
    ''' applied.
    ''' </summary>
    Private Sub llbResetToFactoryAcquire_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbResetToFactoryAcquire.LinkClicked
        If MsgBox(My.Resources.PsMessages.lbl_053 & vbCrLf & My.Resources.PsMessages.lbl_018, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            oPhrase.GetFactoryAcquireExcludes()
            Me.oUtility.LoadListBox(lstAcquireFuncExclud, oPhrase.AcquireFormulaExcludes, "")
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the acquire reset, but for the swap exclusion list.
    ''' </summary>
    Private Sub llbResetToFactorySwap_Click(sender As System.Object, e As System.EventArgs) Handles llbResetToFactorySwap.Click
        If MsgBox(My.Resources.PsMessages.lbl_053 & vbCrLf & My.Resources.PsMessages.lbl_018, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            oPhrase.GetFactorySwapExcludes()
            Me.oUtility.LoadListBox(lstSwapFuncExclud, oPhrase.SwapFormulaExcludes, "")

        End If
    End Sub

    ''' <summary>
    ''' The limits reset touches four options, so only those four controls are refreshed from
    ''' oPhrase.
    ''' </summary>
    Private Sub llbResetToFactoryLimits_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbResetToFactoryLimits.LinkClicked
        If MsgBox(My.Resources.PsMessages.lbl_054 & vbCrLf & My.Resources.PsMessages.lbl_018, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            oPhrase.GetFactoryLimits()
            txtMinPhraseLen.Text = oPhrase.MinPhraseLength.ToString
            txtMaxPhraseLen.Text = oPhrase.MaxPhraseLength.ToString
            cbxIgnoreFileNames.Checked = oPhrase.IgnoreFilePaths
            cbxIgnoreURL.Checked = oPhrase.IgnoreURLs
        End If
    End Sub


    ''' <summary>
    ''' Restores the user's saved options on oPhrase and reloads every control. Unapplied edits in
    ''' the form are lost.
    ''' </summary>
    Private Sub llbResetToAllMyPrefs_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbResetToAllMyPrefs.LinkClicked
        If MsgBox(My.Resources.PsMessages.lbl_055 & vbCrLf & My.Resources.PsMessages.lbl_018, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            oPhrase.GetUserOptions()
            Me.UpdateDisplay()
        End If
    End Sub

    ''' <summary>
    ''' Reloads only the acquire exclusion list from the user's saved values.
    ''' </summary>
    Private Sub llbResetToMyAcquire_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbResetToMyAcquire.LinkClicked
        If MsgBox(My.Resources.PsMessages.lbl_053 & vbCrLf & My.Resources.PsMessages.lbl_018, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            oPhrase.GetUserAcquireExcludes()
            Me.oUtility.LoadListBox(lstAcquireFuncExclud, oPhrase.AcquireFormulaExcludes, "")
        End If
    End Sub

    ''' <summary>
    ''' Reloads only the swap exclusion list from the user's saved values.
    ''' </summary>
    Private Sub llbResetToMySwap_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbResetToMySwap.LinkClicked
        If MsgBox(My.Resources.PsMessages.lbl_053 & vbCrLf & My.Resources.PsMessages.lbl_018, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            oPhrase.GetUserSwapExcludes()
            Me.oUtility.LoadListBox(lstSwapFuncExclud, oPhrase.SwapFormulaExcludes, "")
        End If
    End Sub


    ''' <summary>
    ''' Restores the user's saved limit options, then refreshes the two length boxes and the two
    ''' ignore check boxes.
    ''' </summary>
    Private Sub llbResetToMyLimits_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbResetToMyLimits.LinkClicked
        If MsgBox(My.Resources.PsMessages.lbl_054 & vbCrLf & My.Resources.PsMessages.lbl_018, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            oPhrase.GetUserLimits()
            txtMinPhraseLen.Text = oPhrase.MinPhraseLength.ToString
            txtMaxPhraseLen.Text = oPhrase.MaxPhraseLength.ToString
            cbxIgnoreFileNames.Checked = oPhrase.IgnoreFilePaths
            cbxIgnoreURL.Checked = oPhrase.IgnoreURLs
        End If
    End Sub

    ''' <summary>
    ''' The text is added only when HasBadChars returns False. No check is made for an existing
    ''' entry, so the same name can be listed twice.
    ''' </summary>
    Private Sub btnAcquireFnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAcquireFnAdd.Click
        If Me.txtAcquireFuncExclud.Text.Length > 0 Then
            If oUtility.HasBadChars(txtAcquireFuncExclud.Text, Nothing, True) = False Then
                lstAcquireFuncExclud.Items.Add(txtAcquireFuncExclud.Text)
            Else
                MsgBox(My.Resources.PsMessages.lbl_020 & ControlChars.Quote & txtAcquireFuncExclud.Text & ControlChars.Quote, MsgBoxStyle.Exclamation, My.Resources.PsMessages.lbl_028)
                'you didn't type in just a name for a function
            End If
            ' The box is cleared whether or not the name was accepted, so rejected input must be
            ' typed again. Clearing also fires TextChanged, which disables the Add button.
            txtAcquireFuncExclud.Clear()
            txtAcquireFuncExclud.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Handles several selected items at once.
    ''' </summary>
    Private Sub btnAcquireFnRemove_Click(sender As System.Object, e As System.EventArgs) Handles btnAcquireFnRemove.Click
        If Me.lstAcquireFuncExclud.SelectedItems.Count > 0 Then
            Dim intListIndex As Integer = 0
            Dim strItms() As String = Nothing
            Array.Resize(strItms, lstAcquireFuncExclud.SelectedItems.Count)
            ' The selection is copied first because removing items changes SelectedItems, and
            ' iterating it directly would skip or fail on entries.
            Me.lstAcquireFuncExclud.SelectedItems.CopyTo(strItms, 0) 'get the items you want to remove
            For intListIndex = strItms.GetLowerBound(0) To strItms.GetUpperBound(0) 'now run through the ones you want to remove and take them off
                ' Remove deletes the first item equal to the string. With duplicate names, an
                ' earlier copy may go instead of the selected one.
                lstAcquireFuncExclud.Items.Remove(strItms(intListIndex))
            Next
            txtAcquireFuncExclud.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the acquire Add button, applied to the swap exclusion list.
    ''' </summary>
    Private Sub btnSwapFnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnSwapFnAdd.Click
        If Me.txtSwapFuncExclud.Text.Length > 0 Then
            If oUtility.HasBadChars(txtSwapFuncExclud.Text, Nothing, True) = False Then 'and it isn't a function (like "(SUM") 
                lstSwapFuncExclud.Items.Add(txtSwapFuncExclud.Text)
            Else
                MsgBox(My.Resources.PsMessages.lbl_020 & ControlChars.Quote & txtSwapFuncExclud.Text & ControlChars.Quote, MsgBoxStyle.Exclamation, My.Resources.PsMessages.lbl_028)
                'you didn't type in just a name for a function
            End If
            txtSwapFuncExclud.Clear()
            txtSwapFuncExclud.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Same copy-then-remove approach as btnAcquireFnRemove_Click, for the swap list.
    ''' </summary>
    Private Sub btnSwapFnRemove_Click(sender As System.Object, e As System.EventArgs) Handles btnSwapFnRemove.Click
        If Me.lstSwapFuncExclud.SelectedItems.Count > 0 Then
            Dim intListIndex As Integer = 0
            Dim strItms() As String = Nothing
            Array.Resize(strItms, lstSwapFuncExclud.SelectedItems.Count)

            Me.lstSwapFuncExclud.SelectedItems.CopyTo(strItms, 0) 'get the items you want to remove
            For intListIndex = strItms.GetLowerBound(0) To strItms.GetUpperBound(0) 'now run through the ones you want to remove and take them off
                lstSwapFuncExclud.Items.Remove(strItms(intListIndex))
            Next
            txtSwapFuncExclud.Focus()

        End If

    End Sub
    ''' <summary>
    ''' The three handlers below forward mouse events unchanged to oFormPainter, which handles
    ''' dragging the window. They take effect only on controls wired to them in Load.
    ''' </summary>
    Private Sub _HandleMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        oFormPainter._MouseDown(e)
    End Sub

    Private Sub _HandleMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        oFormPainter._MouseUp(e)
    End Sub

    Private Sub _HandleMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        oFormPainter._MouseMoving(e)
    End Sub

    ''' <summary>
    ''' The painter objects are created only when plain windows are off. Otherwise oPanelHeader and
    ''' the label and link painters stay Nothing.
    ''' </summary>
    Private Sub frmToolOptions_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If My.Settings.opt_PlainWindows = False Then
            ' The header panel uses the translucent colour for all three of its colour arguments.
            oPanelHeader = New albeRia.pnlGraphics(Me.pnlHeader, boolDoSkins, boolNoFrames, clrTranslucent, clrTranslucent, clrTranslucent)
            olblHeader = New albeRia.lblGraphics(Me.lblTitle, boolDoSkins, boolNoFrames, clrTranslucent, clrToolMain, clrToolSecondary)  'bkg, fore, line

            ' Both section links get the same colours and corner radii: 12 on the top corners and
            ' 1 on the bottom.
            olblPhraseOpts = New albeRia.lnkGraphics(llbToShowExcluded, boolDoSkins, boolNoFrames, Color.Transparent, clrLblMain, clrLblSecondary) ' Handled by Linklabels
            olblPhraseOpts.TopLeftRad = 12 : olblPhraseOpts.TopRightRad = 12 : olblPhraseOpts.LowerLeftRad = 1 : olblPhraseOpts.LowerRightRad = 1
            olblSwapOpts = New albeRia.lnkGraphics(llbToShowPhraseLimits, boolDoSkins, boolNoFrames, Color.Transparent, clrLblMain, clrLblSecondary) ' Handled by Linklabels
            olblSwapOpts.TopLeftRad = 12 : olblSwapOpts.TopRightRad = 12 : olblSwapOpts.LowerLeftRad = 1 : olblSwapOpts.LowerRightRad = 1

        End If

        ' boolNoFrames equals Not opt_PlainWindows as read at construction, so the title and
        ' header panel appear only for custom-drawn windows.
        Me.lblTitle.Visible = boolNoFrames '//On Vanilla windows, show a form header
        Me.pnlHeader.Visible = boolNoFrames

        If boolNoFrames = True Then
            lblTitle.ForeColor = clrTitleFont
        End If

        ' Only the form and these six controls start a drag. Mouse events on other child controls
        ' are not forwarded.
        AddHandler Me.MouseDown, AddressOf _HandleMouseDown 'make any control under here be able to move window by mouse dragging
        AddHandler pnlLayoutTable.MouseDown, AddressOf _HandleMouseDown
        AddHandler pnlBranding.MouseDown, AddressOf _HandleMouseDown
        AddHandler pnlReset.MouseDown, AddressOf _HandleMouseDown
        AddHandler pnlPrefSet.MouseDown, AddressOf _HandleMouseDown
        AddHandler pnlHeader.MouseDown, AddressOf _HandleMouseDown
        AddHandler lblTitle.MouseDown, AddressOf _HandleMouseDown

        AddHandler Me.MouseUp, AddressOf _HandleMouseUp 'make any control under here be able to move window by mouse dragging
        AddHandler pnlLayoutTable.MouseUp, AddressOf _HandleMouseUp
        AddHandler pnlBranding.MouseUp, AddressOf _HandleMouseUp
        AddHandler pnlReset.MouseUp, AddressOf _HandleMouseUp
        AddHandler pnlPrefSet.MouseUp, AddressOf _HandleMouseUp
        AddHandler pnlHeader.MouseUp, AddressOf _HandleMouseUp
        AddHandler lblTitle.MouseUp, AddressOf _HandleMouseUp

        AddHandler Me.MouseMove, AddressOf _HandleMouseMove 'make any control under here be able to move window by mouse dragging
        AddHandler pnlLayoutTable.MouseMove, AddressOf _HandleMouseMove
        AddHandler pnlBranding.MouseMove, AddressOf _HandleMouseMove
        AddHandler pnlReset.MouseMove, AddressOf _HandleMouseMove
        AddHandler pnlPrefSet.MouseMove, AddressOf _HandleMouseMove
        AddHandler pnlHeader.MouseMove, AddressOf _HandleMouseMove
        AddHandler lblTitle.MouseMove, AddressOf _HandleMouseMove


    End Sub

End Class
