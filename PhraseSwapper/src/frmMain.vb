' Declares the main window's controls and the form-level state that its code shares. That state
' includes two Excel workbook references, an Excel application reference that raises events,
' helper objects, theme colours and mouse-drag tracking values. Dispose frees the designer's
' component container before it hands disposal to the base Form. Option Compare Text makes string
' comparisons with =, <>, Like and Select Case in this file case-insensitive, so "Sheet1" =
' "SHEET1" evaluates True.
Option Compare Text

Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Text
Imports System.ComponentModel
Imports PhraseSwapper.albeRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Windows Form Designer generated code
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when Dispose is called from code. On the finalizer path it is
        ' False, and managed objects such as the component container must not be touched there.
        If disposing Then
            ' components stays Nothing when no designer component needed a container, so this test
            ' prevents a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the Form can release its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field lets a method handle that object's events with a Handles clause.
    ''' Assigning a new instance to the field detaches those handlers from the old instance and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents dlgFindTarget As OpenFileDialog
    Friend WithEvents dlgFindLibrary As OpenFileDialog
    Friend WithEvents lblTarget As Label
    Friend WithEvents txtTarget As TextBox
    Friend WithEvents btnSelectTarget As Button
    Friend WithEvents lblOpenWbks As Label
    Friend WithEvents lstOpenWbks As ListBox
    Friend WithEvents lstSheets As ListBox
    Friend WithEvents btnTarget As Button
    Friend WithEvents btnLibrary As Button
    Friend WithEvents lblTargetSelections As Label
    Friend WithEvents cbxAskBySheet As CheckBox
    Friend WithEvents lblReplaceApprovals As Label
    Friend WithEvents lblFormulaFlag As Label
    Friend WithEvents cbxCheckValWUser As CheckBox
    Friend WithEvents cbxCheckFormulaWUser As CheckBox
    Friend WithEvents txtFormulaFlag As TextBox
    Friend WithEvents cbxNeverReplaceFormula As CheckBox
    Friend WithEvents cbxNeverReplaceVal As CheckBox
    Friend WithEvents txtValFlag As TextBox
    Friend WithEvents lblValFlag As Label
    Friend WithEvents btnPhraseLibrary As Button
    Friend WithEvents txtPhraseRepos As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cbRange As ComboBox
    Friend WithEvents lblRangeName As Label
    Friend WithEvents lblPhraseSht As Label
    Friend WithEvents cbPhraseSht As ComboBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnAcquire As Button
    Friend WithEvents btnSwap As Button
    Friend WithEvents lblStart1 As Label
    Friend WithEvents lblStart2 As Label
    Friend WithEvents lblStart3 As Label
    Friend WithEvents pbarProgress As ProgressBar
    Friend WithEvents lblCheckFor As Label
    Friend WithEvents lblStatus As Label
    Friend WithEvents pnlSwap As Panel
    Friend WithEvents txtCellRef As TextBox
    Friend WithEvents lblCellRef As Label
    Friend WithEvents pnlLibrary As Panel
    Friend WithEvents pnlTarget As Panel
    Friend WithEvents cbxFilter As CheckBox
    ''' <summary>
    ''' This is a field of type ctlMenuListItems.MruMenuManager, and it is declared WithEvents like
    ''' the controls. MruListedLibrary and MruListedExcel further down share the same type.
    ''' </summary>
    Friend WithEvents mruListedTarget As ctlMenuListItems.MruMenuManager
    Friend WithEvents PsMenuStrip As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents toolStripSeparator As ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RecentItemsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents RecentLibrariesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RecentExcelFilesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RefreshToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MruListedLibrary As ctlMenuListItems.MruMenuManager
    Friend WithEvents MruListedExcel As ctlMenuListItems.MruMenuManager
    Friend WithEvents pnlCheckFor As Panel
    Friend WithEvents lblDataColSuffix As Label
    Friend WithEvents cbxIgnoreHiddenCells As CheckBox
    Friend WithEvents txtDataRows As TextBox
    Friend WithEvents cbxDataRange As CheckBox
    Friend WithEvents cbxOLEObjects As CheckBox
    Friend WithEvents txtDataCols As TextBox
    Friend WithEvents cbxLabels As CheckBox
    Friend WithEvents lblDataRows As Label
    Friend WithEvents cbxFormulas As CheckBox
    Friend WithEvents lblDataCols As Label
    Friend WithEvents cbxComments As CheckBox
    Friend WithEvents cbxEmbedCharts As CheckBox
    Friend WithEvents cbxTabNames As CheckBox
    Friend WithEvents cbxValidation As CheckBox
    Friend WithEvents cbxNamedFormulas As CheckBox
    Friend WithEvents cbxCondFormats As CheckBox
    Friend WithEvents cbxPivotSrcCols As CheckBox
    Friend WithEvents pnlInstructions As Panel
    Friend WithEvents pnlControls As Panel
    Friend WithEvents pnlSelections As Panel
    Friend WithEvents pnlSearch As Panel
    Friend WithEvents pnlSwapPicks As Panel
    Friend WithEvents pnlLayoutTable As TableLayoutPanel
    Friend WithEvents btnPlaceFactoryReset As Button
    Friend WithEvents btnSwapFactoryReset As Button
    Friend WithEvents lblReplaceCol As Label
    Friend WithEvents lblKeyColumn As Label
    Friend WithEvents tbxReplaceCol As TextBox
    Friend WithEvents tbxKeyPhraseCol As TextBox
    Friend WithEvents cbxHasHeaders As CheckBox
    Friend WithEvents cbKeyPhraseCol As ComboBox
    Friend WithEvents cbReplaceCol As ComboBox
    Friend WithEvents lblShowRunDetails As Label
    Friend WithEvents lblQuickStart As Label
    Friend WithEvents lblStart4 As Label
    Friend WithEvents cbxActiveX As CheckBox
    Friend WithEvents lblTrialEd As Label
    Friend WithEvents ttOpt_1 As ToolTip
    Friend WithEvents RegisterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btn_Interrupt As Button
    ''' <summary>
    ''' Declared WithEvents so that DoWork, ProgressChanged and RunWorkerCompleted can be handled
    ''' through Handles clauses. DoWork runs on a thread-pool thread, so it must not touch the
    ''' controls above directly, while ProgressChanged and RunWorkerCompleted are raised back on the
    ''' thread that started the worker.
    ''' </summary>
    Friend WithEvents bac_Worker As BackgroundWorker
    Friend WithEvents iLogo As PictureBox
    Friend WithEvents HelpInformationToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' These three constants are fixed when the code is built, so any branch that tests them is
    ''' decided then and cannot change at run time.
    ''' </summary>
    Private Const meltemexMode As String = "Normal"
    Private Const boolRunAsyncIsOK As Boolean = True
    Private Const boolIgnoreTrial As Boolean = False
    ''' <summary>
    ''' Reference-type fields such as this one start as Nothing and must be assigned before any
    ''' member is used.
    ''' </summary>
    Private oSecInfo As Global.albeRia.tsInfo
    Private strTrialKey As String
    Private boolIsTrial As Boolean
    Private str_pKey As String
    ''' <summary>
    ''' Both arrays are Nothing until assigned, so reading an element or Length before that throws a
    ''' NullReferenceException.
    ''' </summary>
    Private strFileDelims As Char()
    Private strFirstPicks As String()
    ''' <summary>
    ''' Both workbook fields hold Excel COM interop references and are Nothing until something
    ''' assigns them.
    ''' </summary>
    Private wbkTarget As Excel.Workbook
    Private wbkLibrary As Excel.Workbook
    Private oPhrase As ctsleuPhraseSwap
    Private oUtility As meltemexUtility
    Private boolLibUpdating As Boolean
    Private boolGuessLibrary As Boolean
    Private boolUsingNewWorkbook As Boolean
    Private boolUsingNewSheet As Boolean
    Private boolWbkIsDefault As Boolean
    Private strDefault As String
    ''' <summary>
    ''' WithEvents on the interop Application object lets methods subscribe to Excel's
    ''' application-level events through Handles clauses. Those events come from Excel, not from the
    ''' form's own controls.
    ''' </summary>
    Friend WithEvents meltemexApp As Excel.Application
    Private boolRenewExcel As Boolean
    Private eUtility As ctsleuExcel
    ''' <summary>
    ''' Holds an Excel.XlWindowState value, the enumeration Excel uses for normal, minimized and
    ''' maximized windows.
    ''' </summary>
    Private xlExistingWindowState As Excel.XlWindowState
    Private boolDoSkins As Boolean
    Private boolNoFrames As Boolean
    ''' <summary>
    ''' Color is a structure, so each colour field holds Color.Empty until it is assigned.
    ''' </summary>
    Private clrTranslucent As Color
    Private clrMain As Color
    Private clrHighlight As Color
    Private oFormPainter As frmGraphics
    Private clrToolMain As Color
    Private clrToolSecondary As Color
    Private clrBorderDisable As Color
    Private clrBorderEnable As Color
    Private clrMenuBack As Color
    ''' <summary>
    ''' The drag-tracking fields are value types. The Boolean starts False, the Integers start at 0,
    ''' and the Rectangle and Point start empty at the origin, so they need no setup before first
    ''' use.
    ''' </summary>
    Private _Moving As Boolean
    Private X_Offset As Integer
    Private Y_Offset As Integer
    Private dragBoxFromMouseDown As Rectangle
    Private screenOffset As Point
    Private intOpenWbkIndexDrag As Integer
End Class
