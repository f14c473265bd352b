Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.dlgFindTarget = New System.Windows.Forms.OpenFileDialog
        Me.dlgFindLibrary = New System.Windows.Forms.OpenFileDialog
        Me.lblTarget = New System.Windows.Forms.Label
        Me.txtTarget = New System.Windows.Forms.TextBox
        Me.btnSelectTarget = New System.Windows.Forms.Button
        Me.lblOpenWbks = New System.Windows.Forms.Label
        Me.lstOpenWbks = New System.Windows.Forms.ListBox
        Me.lstSheets = New System.Windows.Forms.ListBox
        Me.btnTarget = New System.Windows.Forms.Button
        Me.btnLibrary = New System.Windows.Forms.Button
        Me.lblTargetSelections = New System.Windows.Forms.Label
        Me.cbxAskBySheet = New System.Windows.Forms.CheckBox
        Me.lblReplaceApprovals = New System.Windows.Forms.Label
        Me.lblFormulaFlag = New System.Windows.Forms.Label
        Me.cbxCheckValWUser = New System.Windows.Forms.CheckBox
        Me.cbxCheckFormulaWUser = New System.Windows.Forms.CheckBox
        Me.txtFormulaFlag = New System.Windows.Forms.TextBox
        Me.cbxNeverReplaceFormula = New System.Windows.Forms.CheckBox
        Me.cbxNeverReplaceVal = New System.Windows.Forms.CheckBox
        Me.txtValFlag = New System.Windows.Forms.TextBox
        Me.lblValFlag = New System.Windows.Forms.Label
        Me.btnPhraseLibrary = New System.Windows.Forms.Button
        Me.txtPhraseRepos = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbRange = New System.Windows.Forms.ComboBox
        Me.lblRangeName = New System.Windows.Forms.Label
        Me.lblPhraseSht = New System.Windows.Forms.Label
        Me.cbPhraseSht = New System.Windows.Forms.ComboBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAcquire = New System.Windows.Forms.Button
        Me.btnSwap = New System.Windows.Forms.Button
        Me.lblStart1 = New System.Windows.Forms.Label
        Me.lblStart2 = New System.Windows.Forms.Label
        Me.lblStart3 = New System.Windows.Forms.Label
        Me.pbarProgress = New System.Windows.Forms.ProgressBar
        Me.lblCheckFor = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.pnlSwap = New System.Windows.Forms.Panel
        Me.tbxReplaceCol = New System.Windows.Forms.TextBox
        Me.cbReplaceCol = New System.Windows.Forms.ComboBox
        Me.btnSwapFactoryReset = New System.Windows.Forms.Button
        Me.lblReplaceCol = New System.Windows.Forms.Label
        Me.txtCellRef = New System.Windows.Forms.TextBox
        Me.lblCellRef = New System.Windows.Forms.Label
        Me.pnlLibrary = New System.Windows.Forms.Panel
        Me.tbxKeyPhraseCol = New System.Windows.Forms.TextBox
        Me.lblKeyColumn = New System.Windows.Forms.Label
        Me.cbxFilter = New System.Windows.Forms.CheckBox
        Me.cbKeyPhraseCol = New System.Windows.Forms.ComboBox
        Me.cbxHasHeaders = New System.Windows.Forms.CheckBox
        Me.pnlTarget = New System.Windows.Forms.Panel
        Me.PsMenuStrip = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.RecentItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RecentLibrariesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RecentExcelFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlCheckFor = New System.Windows.Forms.Panel
        Me.cbxActiveX = New System.Windows.Forms.CheckBox
        Me.btnPlaceFactoryReset = New System.Windows.Forms.Button
        Me.lblDataColSuffix = New System.Windows.Forms.Label
        Me.txtDataRows = New System.Windows.Forms.TextBox
        Me.txtDataCols = New System.Windows.Forms.TextBox
        Me.lblDataRows = New System.Windows.Forms.Label
        Me.lblDataCols = New System.Windows.Forms.Label
        Me.cbxIgnoreHiddenCells = New System.Windows.Forms.CheckBox
        Me.cbxDataRange = New System.Windows.Forms.CheckBox
        Me.cbxOLEObjects = New System.Windows.Forms.CheckBox
        Me.cbxLabels = New System.Windows.Forms.CheckBox
        Me.cbxComments = New System.Windows.Forms.CheckBox
        Me.cbxFormulas = New System.Windows.Forms.CheckBox
        Me.cbxEmbedCharts = New System.Windows.Forms.CheckBox
        Me.cbxTabNames = New System.Windows.Forms.CheckBox
        Me.cbxValidation = New System.Windows.Forms.CheckBox
        Me.cbxNamedFormulas = New System.Windows.Forms.CheckBox
        Me.cbxCondFormats = New System.Windows.Forms.CheckBox
        Me.cbxPivotSrcCols = New System.Windows.Forms.CheckBox
        Me.pnlInstructions = New System.Windows.Forms.Panel
        Me.lblStart4 = New System.Windows.Forms.Label
        Me.lblQuickStart = New System.Windows.Forms.Label
        Me.lblShowRunDetails = New System.Windows.Forms.Label
        Me.pnlControls = New System.Windows.Forms.Panel
        Me.btn_Interrupt = New System.Windows.Forms.Button
        Me.lblTrialEd = New System.Windows.Forms.Label
        Me.iLogo = New System.Windows.Forms.PictureBox
        Me.pnlSelections = New System.Windows.Forms.Panel
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.pnlSwapPicks = New System.Windows.Forms.Panel
        Me.pnlLayoutTable = New System.Windows.Forms.TableLayoutPanel
        Me.ttOpt_1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bac_Worker = New System.ComponentModel.BackgroundWorker
        Me.mruListedTarget = New ctlMenuListItems.MruMenuManager(Me.components)
        Me.MruListedLibrary = New ctlMenuListItems.MruMenuManager(Me.components)
        Me.MruListedExcel = New ctlMenuListItems.MruMenuManager(Me.components)
        Me.pnlSwap.SuspendLayout()
        Me.pnlLibrary.SuspendLayout()
        Me.pnlTarget.SuspendLayout()
        Me.PsMenuStrip.SuspendLayout()
        Me.pnlCheckFor.SuspendLayout()
        Me.pnlInstructions.SuspendLayout()
        Me.pnlControls.SuspendLayout()
        CType(Me.iLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSelections.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.pnlSwapPicks.SuspendLayout()
        Me.pnlLayoutTable.SuspendLayout()
        CType(Me.mruListedTarget, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MruListedLibrary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MruListedExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dlgFindTarget
        '
        Me.dlgFindTarget.DefaultExt = "xls"
        Me.dlgFindTarget.Tag = "OptExcelPhraseSwapv*"
        Me.dlgFindTarget.Title = "Open Target File"
        '
        'dlgFindLibrary
        '
        Me.dlgFindLibrary.DefaultExt = "xls"
        Me.dlgFindLibrary.Title = "Open Library File"
        '
        'lblTarget
        '
        Me.lblTarget.AutoSize = True
        Me.lblTarget.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblTarget.Location = New System.Drawing.Point(24, 9)
        Me.lblTarget.Name = "lblTarget"
        Me.lblTarget.Size = New System.Drawing.Size(62, 16)
        Me.lblTarget.TabIndex = 4
        Me.lblTarget.Text = "Target File"
        Me.lblTarget.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTarget
        '
        Me.txtTarget.AllowDrop = True
        Me.txtTarget.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtTarget.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTarget.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.txtTarget.Location = New System.Drawing.Point(84, 5)
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(111, 20)
        Me.txtTarget.TabIndex = 4
        Me.ttOpt_1.SetToolTip(Me.txtTarget, "The name of the Target File")
        '
        'btnSelectTarget
        '
        Me.btnSelectTarget.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnSelectTarget.Location = New System.Drawing.Point(199, 6)
        Me.btnSelectTarget.Name = "btnSelectTarget"
        Me.btnSelectTarget.Size = New System.Drawing.Size(25, 19)
        Me.btnSelectTarget.TabIndex = 5
        Me.btnSelectTarget.Text = "..."
        Me.ttOpt_1.SetToolTip(Me.btnSelectTarget, "Browse to a Microsoft Excel File.")
        Me.btnSelectTarget.UseVisualStyleBackColor = True
        '
        'lblOpenWbks
        '
        Me.lblOpenWbks.AutoSize = True
        Me.lblOpenWbks.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblOpenWbks.Location = New System.Drawing.Point(18, 11)
        Me.lblOpenWbks.Name = "lblOpenWbks"
        Me.lblOpenWbks.Size = New System.Drawing.Size(150, 16)
        Me.lblOpenWbks.TabIndex = 0
        Me.lblOpenWbks.Text = "Workbooks Open && Available"
        Me.lblOpenWbks.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstOpenWbks
        '
        Me.lstOpenWbks.AllowDrop = True
        Me.lstOpenWbks.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lstOpenWbks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstOpenWbks.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lstOpenWbks.FormattingEnabled = True
        Me.lstOpenWbks.ItemHeight = 16
        Me.lstOpenWbks.Location = New System.Drawing.Point(21, 29)
        Me.lstOpenWbks.Name = "lstOpenWbks"
        Me.lstOpenWbks.Size = New System.Drawing.Size(136, 98)
        Me.lstOpenWbks.TabIndex = 1
        Me.ttOpt_1.SetToolTip(Me.lstOpenWbks, "List of Workbooks that are currently open in Excel." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Update using Menu View/Refresh.")
        '
        'lstSheets
        '
        Me.lstSheets.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lstSheets.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstSheets.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lstSheets.FormattingEnabled = True
        Me.lstSheets.ItemHeight = 16
        Me.lstSheets.Location = New System.Drawing.Point(84, 31)
        Me.lstSheets.Name = "lstSheets"
        Me.lstSheets.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSheets.Size = New System.Drawing.Size(140, 82)
        Me.lstSheets.TabIndex = 6
        Me.ttOpt_1.SetToolTip(Me.lstSheets, "The list of worksheets and Charts in the Target. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "One or more may be selected." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "PhraseSwapper" & _
                " assumes All sheets are to be processed.")
        '
        'btnTarget
        '
        Me.btnTarget.Enabled = False
        Me.btnTarget.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnTarget.Location = New System.Drawing.Point(164, 60)
        Me.btnTarget.Name = "btnTarget"
        Me.btnTarget.Size = New System.Drawing.Size(56, 24)
        Me.btnTarget.TabIndex = 2
        Me.btnTarget.Text = "Target"
        Me.ttOpt_1.SetToolTip(Me.btnTarget, "Designate the selected file as the Target file that is the focus for supplying ne" & _
                "w phrases or having them swapped out..")
        Me.btnTarget.UseVisualStyleBackColor = True
        '
        'btnLibrary
        '
        Me.btnLibrary.Enabled = False
        Me.btnLibrary.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnLibrary.Location = New System.Drawing.Point(164, 84)
        Me.btnLibrary.Name = "btnLibrary"
        Me.btnLibrary.Size = New System.Drawing.Size(56, 24)
        Me.btnLibrary.TabIndex = 3
        Me.btnLibrary.Text = "Library"
        Me.ttOpt_1.SetToolTip(Me.btnLibrary, "Designates the selected file as the Library that holds a list of Phrases and thei" & _
                "r alternates.")
        Me.btnLibrary.UseVisualStyleBackColor = True
        '
        'lblTargetSelections
        '
        Me.lblTargetSelections.AutoSize = True
        Me.lblTargetSelections.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblTargetSelections.Location = New System.Drawing.Point(3, 31)
        Me.lblTargetSelections.Name = "lblTargetSelections"
        Me.lblTargetSelections.Size = New System.Drawing.Size(80, 16)
        Me.lblTargetSelections.TabIndex = 7
        Me.lblTargetSelections.Text = "Specify Sheets"
        Me.lblTargetSelections.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxAskBySheet
        '
        Me.cbxAskBySheet.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxAskBySheet.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxAskBySheet.Location = New System.Drawing.Point(18, 46)
        Me.cbxAskBySheet.Name = "cbxAskBySheet"
        Me.cbxAskBySheet.Size = New System.Drawing.Size(63, 17)
        Me.cbxAskBySheet.TabIndex = 7
        Me.cbxAskBySheet.Text = "or Ask"
        Me.cbxAskBySheet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttOpt_1.SetToolTip(Me.cbxAskBySheet, "PhraseSwapper will ask whether or not" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to process a specific sheet.")
        Me.cbxAskBySheet.UseVisualStyleBackColor = True
        '
        'lblReplaceApprovals
        '
        Me.lblReplaceApprovals.AutoSize = True
        Me.lblReplaceApprovals.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblReplaceApprovals.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReplaceApprovals.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblReplaceApprovals.Location = New System.Drawing.Point(25, 0)
        Me.lblReplaceApprovals.Name = "lblReplaceApprovals"
        Me.lblReplaceApprovals.Size = New System.Drawing.Size(148, 13)
        Me.lblReplaceApprovals.TabIndex = 8
        Me.lblReplaceApprovals.Text = "Show Swap Restriction Setup"
        '
        'lblFormulaFlag
        '
        Me.lblFormulaFlag.AutoSize = True
        Me.lblFormulaFlag.Enabled = False
        Me.lblFormulaFlag.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblFormulaFlag.Location = New System.Drawing.Point(125, 34)
        Me.lblFormulaFlag.Name = "lblFormulaFlag"
        Me.lblFormulaFlag.Size = New System.Drawing.Size(112, 16)
        Me.lblFormulaFlag.TabIndex = 34
        Me.lblFormulaFlag.Text = "If Comment includes:"
        '
        'cbxCheckValWUser
        '
        Me.cbxCheckValWUser.AutoSize = True
        Me.cbxCheckValWUser.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxCheckValWUser.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxCheckValWUser.Location = New System.Drawing.Point(24, 57)
        Me.cbxCheckValWUser.Name = "cbxCheckValWUser"
        Me.cbxCheckValWUser.Size = New System.Drawing.Size(101, 20)
        Me.cbxCheckValWUser.TabIndex = 6
        Me.cbxCheckValWUser.Text = "Values (Labels)"
        Me.cbxCheckValWUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttOpt_1.SetToolTip(Me.cbxCheckValWUser, resources.GetString("cbxCheckValWUser.ToolTip"))
        Me.cbxCheckValWUser.UseVisualStyleBackColor = True
        '
        'cbxCheckFormulaWUser
        '
        Me.cbxCheckFormulaWUser.AutoSize = True
        Me.cbxCheckFormulaWUser.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxCheckFormulaWUser.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxCheckFormulaWUser.Location = New System.Drawing.Point(54, 31)
        Me.cbxCheckFormulaWUser.Name = "cbxCheckFormulaWUser"
        Me.cbxCheckFormulaWUser.Size = New System.Drawing.Size(71, 20)
        Me.cbxCheckFormulaWUser.TabIndex = 3
        Me.cbxCheckFormulaWUser.Text = "Formulas"
        Me.cbxCheckFormulaWUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttOpt_1.SetToolTip(Me.cbxCheckFormulaWUser, resources.GetString("cbxCheckFormulaWUser.ToolTip"))
        Me.cbxCheckFormulaWUser.UseVisualStyleBackColor = True
        '
        'txtFormulaFlag
        '
        Me.txtFormulaFlag.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtFormulaFlag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFormulaFlag.Enabled = False
        Me.txtFormulaFlag.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.txtFormulaFlag.Location = New System.Drawing.Point(237, 30)
        Me.txtFormulaFlag.Name = "txtFormulaFlag"
        Me.txtFormulaFlag.Size = New System.Drawing.Size(70, 20)
        Me.txtFormulaFlag.TabIndex = 4
        Me.ttOpt_1.SetToolTip(Me.txtFormulaFlag, "Enter the Phrase that is to be found within a cell" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "comment if that cell is to be ignored." & _
                "  May be different" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for Formulas and Values (Labels)." & _
                "")
        '
        'cbxNeverReplaceFormula
        '
        Me.cbxNeverReplaceFormula.AutoSize = True
        Me.cbxNeverReplaceFormula.Enabled = False
        Me.cbxNeverReplaceFormula.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxNeverReplaceFormula.Location = New System.Drawing.Point(313, 30)
        Me.cbxNeverReplaceFormula.Name = "cbxNeverReplaceFormula"
        Me.cbxNeverReplaceFormula.Size = New System.Drawing.Size(74, 20)
        Me.cbxNeverReplaceFormula.TabIndex = 5
        Me.cbxNeverReplaceFormula.Text = "Never OK"
        Me.ttOpt_1.SetToolTip(Me.cbxNeverReplaceFormula, "Allows you to ignore formula cells" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "containing the associated comment. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If Never OK is checked, it ignor" & _
                "es the cell " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "without asking you first.")
        Me.cbxNeverReplaceFormula.UseVisualStyleBackColor = True
        '
        'cbxNeverReplaceVal
        '
        Me.cbxNeverReplaceVal.AutoSize = True
        Me.cbxNeverReplaceVal.Enabled = False
        Me.cbxNeverReplaceVal.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxNeverReplaceVal.Location = New System.Drawing.Point(313, 56)
        Me.cbxNeverReplaceVal.Name = "cbxNeverReplaceVal"
        Me.cbxNeverReplaceVal.Size = New System.Drawing.Size(74, 20)
        Me.cbxNeverReplaceVal.TabIndex = 8
        Me.cbxNeverReplaceVal.Text = "Never OK"
        Me.ttOpt_1.SetToolTip(Me.cbxNeverReplaceVal, "Allows you to ignore Value or Label cells" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "containing the associated comment. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If Never OK is checked, it ignore" & _
                "s the cell " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "without asking you first.")
        Me.cbxNeverReplaceVal.UseVisualStyleBackColor = True
        '
        'txtValFlag
        '
        Me.txtValFlag.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtValFlag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtValFlag.Enabled = False
        Me.txtValFlag.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.txtValFlag.Location = New System.Drawing.Point(237, 56)
        Me.txtValFlag.Name = "txtValFlag"
        Me.txtValFlag.Size = New System.Drawing.Size(70, 20)
        Me.txtValFlag.TabIndex = 7
        Me.ttOpt_1.SetToolTip(Me.txtValFlag, "Enter the Phrase that is to be found within a cell" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "comment if that cell is to be ignored." & _
                "  May be different" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for Formulas and Values (Labels)." & _
                "")
        '
        'lblValFlag
        '
        Me.lblValFlag.AutoSize = True
        Me.lblValFlag.Enabled = False
        Me.lblValFlag.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblValFlag.Location = New System.Drawing.Point(125, 60)
        Me.lblValFlag.Name = "lblValFlag"
        Me.lblValFlag.Size = New System.Drawing.Size(112, 16)
        Me.lblValFlag.TabIndex = 38
        Me.lblValFlag.Text = "If Comment includes:"
        '
        'btnPhraseLibrary
        '
        Me.btnPhraseLibrary.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPhraseLibrary.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnPhraseLibrary.Location = New System.Drawing.Point(219, 6)
        Me.btnPhraseLibrary.Name = "btnPhraseLibrary"
        Me.btnPhraseLibrary.Size = New System.Drawing.Size(25, 19)
        Me.btnPhraseLibrary.TabIndex = 2
        Me.btnPhraseLibrary.Text = "..."
        Me.ttOpt_1.SetToolTip(Me.btnPhraseLibrary, "Browse to a Microsoft Excel File.")
        Me.btnPhraseLibrary.UseVisualStyleBackColor = True
        '
        'txtPhraseRepos
        '
        Me.txtPhraseRepos.AllowDrop = True
        Me.txtPhraseRepos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPhraseRepos.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtPhraseRepos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPhraseRepos.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.txtPhraseRepos.Location = New System.Drawing.Point(104, 6)
        Me.txtPhraseRepos.Name = "txtPhraseRepos"
        Me.txtPhraseRepos.Size = New System.Drawing.Size(111, 20)
        Me.txtPhraseRepos.TabIndex = 0
        Me.ttOpt_1.SetToolTip(Me.txtPhraseRepos, "The name of the Library File")
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.Label2.Location = New System.Drawing.Point(3, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 16)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Phrase Library File"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbRange
        '
        Me.cbRange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbRange.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cbRange.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbRange.FormattingEnabled = True
        Me.cbRange.Location = New System.Drawing.Point(104, 80)
        Me.cbRange.Name = "cbRange"
        Me.cbRange.Size = New System.Drawing.Size(140, 24)
        Me.cbRange.TabIndex = 6
        Me.ttOpt_1.SetToolTip(Me.cbRange, "Select the Range Name where the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Library is to be found.")
        '
        'lblRangeName
        '
        Me.lblRangeName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRangeName.AutoSize = True
        Me.lblRangeName.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblRangeName.Location = New System.Drawing.Point(7, 77)
        Me.lblRangeName.Name = "lblRangeName"
        Me.lblRangeName.Size = New System.Drawing.Size(100, 16)
        Me.lblRangeName.TabIndex = 19
        Me.lblRangeName.Text = "<or> Named Range"
        Me.lblRangeName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPhraseSht
        '
        Me.lblPhraseSht.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPhraseSht.AutoSize = True
        Me.lblPhraseSht.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblPhraseSht.Location = New System.Drawing.Point(11, 32)
        Me.lblPhraseSht.Name = "lblPhraseSht"
        Me.lblPhraseSht.Size = New System.Drawing.Size(95, 16)
        Me.lblPhraseSht.TabIndex = 15
        Me.lblPhraseSht.Text = "Phrase List Sheet"
        Me.lblPhraseSht.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbPhraseSht
        '
        Me.cbPhraseSht.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbPhraseSht.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cbPhraseSht.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbPhraseSht.FormattingEnabled = True
        Me.cbPhraseSht.Location = New System.Drawing.Point(104, 29)
        Me.cbPhraseSht.Name = "cbPhraseSht"
        Me.cbPhraseSht.Size = New System.Drawing.Size(140, 24)
        Me.cbPhraseSht.TabIndex = 3
        Me.ttOpt_1.SetToolTip(Me.cbPhraseSht, "Select the worksheet that the Library" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "is to be found or placed.")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnCancel.Location = New System.Drawing.Point(177, 75)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(66, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Close"
        Me.ttOpt_1.SetToolTip(Me.btnCancel, "Close PhraseSwapper.  Does not close Excel.")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnAcquire
        '
        Me.btnAcquire.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnAcquire.Enabled = False
        Me.btnAcquire.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnAcquire.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAcquire.Location = New System.Drawing.Point(177, 28)
        Me.btnAcquire.Name = "btnAcquire"
        Me.btnAcquire.Size = New System.Drawing.Size(66, 23)
        Me.btnAcquire.TabIndex = 3
        Me.btnAcquire.Text = "Acquire"
        Me.ttOpt_1.SetToolTip(Me.btnAcquire, "Builds the list of Phrases and " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "adds them into the Library." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Library Phrase Lists are" & _
                " Unique.")
        Me.btnAcquire.UseVisualStyleBackColor = True
        '
        'btnSwap
        '
        Me.btnSwap.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSwap.Enabled = False
        Me.btnSwap.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnSwap.Location = New System.Drawing.Point(177, 51)
        Me.btnSwap.Name = "btnSwap"
        Me.btnSwap.Size = New System.Drawing.Size(66, 23)
        Me.btnSwap.TabIndex = 4
        Me.btnSwap.Text = "Swap"
        Me.ttOpt_1.SetToolTip(Me.btnSwap, "Uses the Library list to replace the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Phrases found in the Target.")
        Me.btnSwap.UseVisualStyleBackColor = True
        '
        'lblStart1
        '
        Me.lblStart1.AutoSize = True
        Me.lblStart1.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblStart1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblStart1.Location = New System.Drawing.Point(13, 39)
        Me.lblStart1.Name = "lblStart1"
        Me.lblStart1.Size = New System.Drawing.Size(215, 16)
        Me.lblStart1.TabIndex = 14
        Me.lblStart1.Text = "1) Select the Target and specify sheet(s) "
        Me.lblStart1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblStart1.Visible = False
        '
        'lblStart2
        '
        Me.lblStart2.AutoSize = True
        Me.lblStart2.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblStart2.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblStart2.Location = New System.Drawing.Point(13, 54)
        Me.lblStart2.Name = "lblStart2"
        Me.lblStart2.Size = New System.Drawing.Size(198, 16)
        Me.lblStart2.TabIndex = 15
        Me.lblStart2.Text = "2) Pick the Library Workbook && Sheet"
        Me.lblStart2.Visible = False
        '
        'lblStart3
        '
        Me.lblStart3.AutoSize = True
        Me.lblStart3.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblStart3.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblStart3.Location = New System.Drawing.Point(13, 69)
        Me.lblStart3.Name = "lblStart3"
        Me.lblStart3.Size = New System.Drawing.Size(196, 16)
        Me.lblStart3.TabIndex = 16
        Me.lblStart3.Text = "3) Pick the Library RangeName or Cell"
        Me.lblStart3.Visible = False
        '
        'pbarProgress
        '
        Me.pbarProgress.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pbarProgress.Location = New System.Drawing.Point(31, 40)
        Me.pbarProgress.Name = "pbarProgress"
        Me.pbarProgress.Size = New System.Drawing.Size(136, 10)
        Me.pbarProgress.TabIndex = 1
        '
        'lblCheckFor
        '
        Me.lblCheckFor.AutoSize = True
        Me.lblCheckFor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCheckFor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckFor.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblCheckFor.Location = New System.Drawing.Point(24, 0)
        Me.lblCheckFor.Name = "lblCheckFor"
        Me.lblCheckFor.Size = New System.Drawing.Size(118, 13)
        Me.lblCheckFor.TabIndex = 6
        Me.lblCheckFor.Text = "Show Places to Search"
        Me.lblCheckFor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.pnlLayoutTable.SetColumnSpan(Me.lblStatus, 2)
        Me.lblStatus.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblStatus.Location = New System.Drawing.Point(3, 479)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(107, 16)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "Waiting Instruction"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'pnlSwap
        '
        Me.pnlSwap.AutoSize = True
        Me.pnlSwap.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlSwap.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlSwap.Controls.Add(Me.tbxReplaceCol)
        Me.pnlSwap.Controls.Add(Me.cbReplaceCol)
        Me.pnlSwap.Controls.Add(Me.btnSwapFactoryReset)
        Me.pnlSwap.Controls.Add(Me.lblReplaceCol)
        Me.pnlSwap.Controls.Add(Me.cbxCheckFormulaWUser)
        Me.pnlSwap.Controls.Add(Me.cbxCheckValWUser)
        Me.pnlSwap.Controls.Add(Me.cbxNeverReplaceFormula)
        Me.pnlSwap.Controls.Add(Me.cbxNeverReplaceVal)
        Me.pnlSwap.Controls.Add(Me.txtFormulaFlag)
        Me.pnlSwap.Controls.Add(Me.txtValFlag)
        Me.pnlSwap.Controls.Add(Me.lblFormulaFlag)
        Me.pnlSwap.Controls.Add(Me.lblValFlag)
        Me.pnlSwap.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.pnlSwap.Location = New System.Drawing.Point(16, 14)
        Me.pnlSwap.Name = "pnlSwap"
        Me.pnlSwap.Size = New System.Drawing.Size(462, 84)
        Me.pnlSwap.TabIndex = 9
        Me.pnlSwap.Visible = False
        '
        'tbxReplaceCol
        '
        Me.tbxReplaceCol.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tbxReplaceCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbxReplaceCol.Location = New System.Drawing.Point(237, 5)
        Me.tbxReplaceCol.Name = "tbxReplaceCol"
        Me.tbxReplaceCol.Size = New System.Drawing.Size(70, 20)
        Me.tbxReplaceCol.TabIndex = 1
        Me.ttOpt_1.SetToolTip(Me.tbxReplaceCol, "Index number of the column to be used as the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "source of Replacement Phrases." & _
                " Starts at zero (0).")
        '
        'cbReplaceCol
        '
        Me.cbReplaceCol.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cbReplaceCol.FormattingEnabled = True
        Me.cbReplaceCol.Location = New System.Drawing.Point(239, 3)
        Me.cbReplaceCol.Name = "cbReplaceCol"
        Me.cbReplaceCol.Size = New System.Drawing.Size(121, 24)
        Me.cbReplaceCol.TabIndex = 2
        Me.ttOpt_1.SetToolTip(Me.cbReplaceCol, "Heading of the column to be used as the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "source of Replacement Ph" & _
                "rases.")
        Me.cbReplaceCol.Visible = False
        '
        'btnSwapFactoryReset
        '
        Me.btnSwapFactoryReset.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnSwapFactoryReset.Location = New System.Drawing.Point(399, 51)
        Me.btnSwapFactoryReset.Name = "btnSwapFactoryReset"
        Me.btnSwapFactoryReset.Size = New System.Drawing.Size(56, 23)
        Me.btnSwapFactoryReset.TabIndex = 9
        Me.btnSwapFactoryReset.Text = "Reset"
        Me.ttOpt_1.SetToolTip(Me.btnSwapFactoryReset, "Click to return selections to the defaults")
        Me.btnSwapFactoryReset.UseVisualStyleBackColor = True
        '
        'lblReplaceCol
        '
        Me.lblReplaceCol.AutoSize = True
        Me.lblReplaceCol.Location = New System.Drawing.Point(122, 8)
        Me.lblReplaceCol.Name = "lblReplaceCol"
        Me.lblReplaceCol.Size = New System.Drawing.Size(114, 16)
        Me.lblReplaceCol.TabIndex = 21
        Me.lblReplaceCol.Text = "Replacements Column"
        '
        'txtCellRef
        '
        Me.txtCellRef.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCellRef.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtCellRef.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCellRef.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.txtCellRef.Location = New System.Drawing.Point(104, 56)
        Me.txtCellRef.Name = "txtCellRef"
        Me.txtCellRef.Size = New System.Drawing.Size(52, 20)
        Me.txtCellRef.TabIndex = 4
        Me.ttOpt_1.SetToolTip(Me.txtCellRef, "Identifies the Top left cells of the Library.")
        '
        'lblCellRef
        '
        Me.lblCellRef.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCellRef.AutoSize = True
        Me.lblCellRef.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblCellRef.Location = New System.Drawing.Point(38, 59)
        Me.lblCellRef.Name = "lblCellRef"
        Me.lblCellRef.Size = New System.Drawing.Size(66, 16)
        Me.lblCellRef.TabIndex = 17
        Me.lblCellRef.Text = "Start in Cell"
        Me.lblCellRef.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlLibrary
        '
        Me.pnlLibrary.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlLibrary.Controls.Add(Me.tbxKeyPhraseCol)
        Me.pnlLibrary.Controls.Add(Me.lblKeyColumn)
        Me.pnlLibrary.Controls.Add(Me.lblCellRef)
        Me.pnlLibrary.Controls.Add(Me.txtCellRef)
        Me.pnlLibrary.Controls.Add(Me.txtPhraseRepos)
        Me.pnlLibrary.Controls.Add(Me.cbPhraseSht)
        Me.pnlLibrary.Controls.Add(Me.cbRange)
        Me.pnlLibrary.Controls.Add(Me.lblPhraseSht)
        Me.pnlLibrary.Controls.Add(Me.lblRangeName)
        Me.pnlLibrary.Controls.Add(Me.btnPhraseLibrary)
        Me.pnlLibrary.Controls.Add(Me.Label2)
        Me.pnlLibrary.Controls.Add(Me.cbxFilter)
        Me.pnlLibrary.Controls.Add(Me.cbKeyPhraseCol)
        Me.pnlLibrary.Controls.Add(Me.cbxHasHeaders)
        Me.pnlLibrary.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.pnlLibrary.Location = New System.Drawing.Point(490, 3)
        Me.pnlLibrary.Name = "pnlLibrary"
        Me.pnlLibrary.Size = New System.Drawing.Size(252, 163)
        Me.pnlLibrary.TabIndex = 5
        '
        'tbxKeyPhraseCol
        '
        Me.tbxKeyPhraseCol.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tbxKeyPhraseCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbxKeyPhraseCol.Location = New System.Drawing.Point(110, 130)
        Me.tbxKeyPhraseCol.Name = "tbxKeyPhraseCol"
        Me.tbxKeyPhraseCol.Size = New System.Drawing.Size(76, 20)
        Me.tbxKeyPhraseCol.TabIndex = 8
        Me.ttOpt_1.SetToolTip(Me.tbxKeyPhraseCol, "Index number of the column to be used as the Key phrase list; " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "where the list of Acquired Phrases are placed. Starts at zero (0).")
        '
        'lblKeyColumn
        '
        Me.lblKeyColumn.AutoSize = True
        Me.lblKeyColumn.ForeColor = System.Drawing.Color.Black
        Me.lblKeyColumn.Location = New System.Drawing.Point(8, 134)
        Me.lblKeyColumn.Name = "lblKeyColumn"
        Me.lblKeyColumn.Size = New System.Drawing.Size(101, 16)
        Me.lblKeyColumn.TabIndex = 20
        Me.lblKeyColumn.Text = "Key Phrase Column"
        '
        'cbxFilter
        '
        Me.cbxFilter.AutoSize = True
        Me.cbxFilter.Checked = True
        Me.cbxFilter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxFilter.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxFilter.Location = New System.Drawing.Point(7, 91)
        Me.cbxFilter.Name = "cbxFilter"
        Me.cbxFilter.Size = New System.Drawing.Size(103, 20)
        Me.cbxFilter.TabIndex = 5
        Me.cbxFilter.Text = "from this Sheet"
        Me.cbxFilter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttOpt_1.SetToolTip(Me.cbxFilter, "Show only the Range Names from the selected sheet.")
        Me.cbxFilter.UseVisualStyleBackColor = True
        '
        'cbKeyPhraseCol
        '
        Me.cbKeyPhraseCol.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cbKeyPhraseCol.FormattingEnabled = True
        Me.cbKeyPhraseCol.Location = New System.Drawing.Point(110, 131)
        Me.cbKeyPhraseCol.Name = "cbKeyPhraseCol"
        Me.cbKeyPhraseCol.Size = New System.Drawing.Size(121, 24)
        Me.cbKeyPhraseCol.TabIndex = 9
        Me.ttOpt_1.SetToolTip(Me.cbKeyPhraseCol, "Heading of the column to be used as the Key phrase list; " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "where the list of Acquired Phrases are plac" & _
                "ed.")
        Me.cbKeyPhraseCol.Visible = False
        '
        'cbxHasHeaders
        '
        Me.cbxHasHeaders.AutoSize = True
        Me.cbxHasHeaders.Location = New System.Drawing.Point(7, 115)
        Me.cbxHasHeaders.Name = "cbxHasHeaders"
        Me.cbxHasHeaders.Size = New System.Drawing.Size(179, 20)
        Me.cbxHasHeaders.TabIndex = 7
        Me.cbxHasHeaders.Text = "Phrase Columns have Headings"
        Me.ttOpt_1.SetToolTip(Me.cbxHasHeaders, "If checked, the column headings are displayed below.")
        Me.cbxHasHeaders.UseVisualStyleBackColor = True
        '
        'pnlTarget
        '
        Me.pnlTarget.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlTarget.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTarget.Controls.Add(Me.txtTarget)
        Me.pnlTarget.Controls.Add(Me.lstSheets)
        Me.pnlTarget.Controls.Add(Me.cbxAskBySheet)
        Me.pnlTarget.Controls.Add(Me.lblTargetSelections)
        Me.pnlTarget.Controls.Add(Me.btnSelectTarget)
        Me.pnlTarget.Controls.Add(Me.lblTarget)
        Me.pnlTarget.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.pnlTarget.Location = New System.Drawing.Point(232, 8)
        Me.pnlTarget.Name = "pnlTarget"
        Me.pnlTarget.Size = New System.Drawing.Size(234, 142)
        Me.pnlTarget.TabIndex = 4
        '
        'PsMenuStrip
        '
        Me.PsMenuStrip.BackColor = System.Drawing.SystemColors.Control
        Me.PsMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ViewToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.PsMenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.PsMenuStrip.Name = "PsMenuStrip"
        Me.PsMenuStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.PsMenuStrip.Size = New System.Drawing.Size(751, 24)
        Me.PsMenuStrip.TabIndex = 19
        Me.PsMenuStrip.Text = "PsMenuStrip"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.toolStripSeparator, Me.RecentItemsToolStripMenuItem, Me.RecentLibrariesToolStripMenuItem, Me.RecentExcelFilesToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(162, 6)
        '
        'RecentItemsToolStripMenuItem
        '
        Me.RecentItemsToolStripMenuItem.Name = "RecentItemsToolStripMenuItem"
        Me.RecentItemsToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.RecentItemsToolStripMenuItem.Text = "Recent Targets"
        '
        'RecentLibrariesToolStripMenuItem
        '
        Me.RecentLibrariesToolStripMenuItem.Name = "RecentLibrariesToolStripMenuItem"
        Me.RecentLibrariesToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.RecentLibrariesToolStripMenuItem.Text = "Recent Libraries"
        '
        'RecentExcelFilesToolStripMenuItem
        '
        Me.RecentExcelFilesToolStripMenuItem.Name = "RecentExcelFilesToolStripMenuItem"
        Me.RecentExcelFilesToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.RecentExcelFilesToolStripMenuItem.Text = "Recent Excel Files"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(162, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(113, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripSeparator5, Me.AboutToolStripMenuItem, Me.RegisterToolStripMenuItem, Me.HelpInformationToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(162, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.RegisterToolStripMenuItem.Text = "Register..."
        '
        'HelpInformationToolStripMenuItem
        '
        Me.HelpInformationToolStripMenuItem.Name = "HelpInformationToolStripMenuItem"
        Me.HelpInformationToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.HelpInformationToolStripMenuItem.Text = "Help Information"
        '
        'pnlCheckFor
        '
        Me.pnlCheckFor.AutoSize = True
        Me.pnlCheckFor.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlCheckFor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlCheckFor.Controls.Add(Me.cbxActiveX)
        Me.pnlCheckFor.Controls.Add(Me.btnPlaceFactoryReset)
        Me.pnlCheckFor.Controls.Add(Me.lblDataColSuffix)
        Me.pnlCheckFor.Controls.Add(Me.txtDataRows)
        Me.pnlCheckFor.Controls.Add(Me.txtDataCols)
        Me.pnlCheckFor.Controls.Add(Me.lblDataRows)
        Me.pnlCheckFor.Controls.Add(Me.lblDataCols)
        Me.pnlCheckFor.Controls.Add(Me.cbxIgnoreHiddenCells)
        Me.pnlCheckFor.Controls.Add(Me.cbxDataRange)
        Me.pnlCheckFor.Controls.Add(Me.cbxOLEObjects)
        Me.pnlCheckFor.Controls.Add(Me.cbxLabels)
        Me.pnlCheckFor.Controls.Add(Me.cbxComments)
        Me.pnlCheckFor.Controls.Add(Me.cbxFormulas)
        Me.pnlCheckFor.Controls.Add(Me.cbxEmbedCharts)
        Me.pnlCheckFor.Controls.Add(Me.cbxTabNames)
        Me.pnlCheckFor.Controls.Add(Me.cbxValidation)
        Me.pnlCheckFor.Controls.Add(Me.cbxNamedFormulas)
        Me.pnlCheckFor.Controls.Add(Me.cbxCondFormats)
        Me.pnlCheckFor.Controls.Add(Me.cbxPivotSrcCols)
        Me.pnlCheckFor.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.pnlCheckFor.Location = New System.Drawing.Point(16, 11)
        Me.pnlCheckFor.MinimumSize = New System.Drawing.Size(457, 4)
        Me.pnlCheckFor.Name = "pnlCheckFor"
        Me.pnlCheckFor.Size = New System.Drawing.Size(462, 172)
        Me.pnlCheckFor.TabIndex = 7
        Me.pnlCheckFor.Visible = False
        '
        'cbxActiveX
        '
        Me.cbxActiveX.AutoSize = True
        Me.cbxActiveX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxActiveX.Enabled = False
        Me.cbxActiveX.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxActiveX.Location = New System.Drawing.Point(308, 81)
        Me.cbxActiveX.Name = "cbxActiveX"
        Me.cbxActiveX.Size = New System.Drawing.Size(109, 20)
        Me.cbxActiveX.TabIndex = 13
        Me.cbxActiveX.Text = "ActiveX Objects"
        Me.cbxActiveX.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxActiveX.UseVisualStyleBackColor = True
        '
        'btnPlaceFactoryReset
        '
        Me.btnPlaceFactoryReset.Location = New System.Drawing.Point(399, 120)
        Me.btnPlaceFactoryReset.Name = "btnPlaceFactoryReset"
        Me.btnPlaceFactoryReset.Size = New System.Drawing.Size(56, 23)
        Me.btnPlaceFactoryReset.TabIndex = 16
        Me.btnPlaceFactoryReset.Text = "Reset"
        Me.ttOpt_1.SetToolTip(Me.btnPlaceFactoryReset, "Click to return selections to the defaults")
        Me.btnPlaceFactoryReset.UseVisualStyleBackColor = True
        '
        'lblDataColSuffix
        '
        Me.lblDataColSuffix.AutoSize = True
        Me.lblDataColSuffix.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblDataColSuffix.Location = New System.Drawing.Point(310, 146)
        Me.lblDataColSuffix.Name = "lblDataColSuffix"
        Me.lblDataColSuffix.Size = New System.Drawing.Size(28, 16)
        Me.lblDataColSuffix.TabIndex = 15
        Me.lblDataColSuffix.Text = "Cols"
        Me.lblDataColSuffix.Visible = False
        '
        'txtDataRows
        '
        Me.txtDataRows.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDataRows.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDataRows.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.txtDataRows.Location = New System.Drawing.Point(255, 122)
        Me.txtDataRows.Name = "txtDataRows"
        Me.txtDataRows.Size = New System.Drawing.Size(53, 20)
        Me.txtDataRows.TabIndex = 7
        Me.txtDataRows.Text = "10"
        Me.txtDataRows.Visible = False
        '
        'txtDataCols
        '
        Me.txtDataCols.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDataCols.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDataCols.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.txtDataCols.Location = New System.Drawing.Point(255, 145)
        Me.txtDataCols.Name = "txtDataCols"
        Me.txtDataCols.Size = New System.Drawing.Size(53, 20)
        Me.txtDataCols.TabIndex = 8
        Me.txtDataCols.Text = "10"
        Me.txtDataCols.Visible = False
        '
        'lblDataRows
        '
        Me.lblDataRows.AutoSize = True
        Me.lblDataRows.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblDataRows.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lblDataRows.Location = New System.Drawing.Point(198, 124)
        Me.lblDataRows.Name = "lblDataRows"
        Me.lblDataRows.Size = New System.Drawing.Size(59, 16)
        Me.lblDataRows.TabIndex = 6
        Me.lblDataRows.Text = "More than"
        Me.lblDataRows.Visible = False
        '
        'lblDataCols
        '
        Me.lblDataCols.AutoSize = True
        Me.lblDataCols.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblDataCols.Location = New System.Drawing.Point(310, 124)
        Me.lblDataCols.Name = "lblDataCols"
        Me.lblDataCols.Size = New System.Drawing.Size(48, 16)
        Me.lblDataCols.TabIndex = 8
        Me.lblDataCols.Text = "Rows by"
        Me.lblDataCols.Visible = False
        '
        'cbxIgnoreHiddenCells
        '
        Me.cbxIgnoreHiddenCells.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxIgnoreHiddenCells.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxIgnoreHiddenCells.Location = New System.Drawing.Point(87, 63)
        Me.cbxIgnoreHiddenCells.Name = "cbxIgnoreHiddenCells"
        Me.cbxIgnoreHiddenCells.Size = New System.Drawing.Size(102, 17)
        Me.cbxIgnoreHiddenCells.TabIndex = 3
        Me.cbxIgnoreHiddenCells.Text = "Hidden Cells"
        Me.cbxIgnoreHiddenCells.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxIgnoreHiddenCells.UseVisualStyleBackColor = True
        '
        'cbxDataRange
        '
        Me.cbxDataRange.AutoSize = True
        Me.cbxDataRange.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxDataRange.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxDataRange.Location = New System.Drawing.Point(111, 122)
        Me.cbxDataRange.Name = "cbxDataRange"
        Me.cbxDataRange.Size = New System.Drawing.Size(78, 20)
        Me.cbxDataRange.TabIndex = 6
        Me.cbxDataRange.Text = "Data Lists"
        Me.cbxDataRange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxDataRange.UseVisualStyleBackColor = True
        Me.cbxDataRange.Visible = False
        '
        'cbxOLEObjects
        '
        Me.cbxOLEObjects.AutoSize = True
        Me.cbxOLEObjects.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxOLEObjects.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxOLEObjects.Location = New System.Drawing.Point(286, 63)
        Me.cbxOLEObjects.Name = "cbxOLEObjects"
        Me.cbxOLEObjects.Size = New System.Drawing.Size(131, 20)
        Me.cbxOLEObjects.TabIndex = 12
        Me.cbxOLEObjects.Text = "Buttons, Shapes, etc"
        Me.cbxOLEObjects.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttOpt_1.SetToolTip(Me.cbxOLEObjects, "Includes Drawing shapes")
        Me.cbxOLEObjects.UseVisualStyleBackColor = True
        '
        'cbxLabels
        '
        Me.cbxLabels.AutoSize = True
        Me.cbxLabels.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxLabels.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxLabels.Location = New System.Drawing.Point(68, 6)
        Me.cbxLabels.Name = "cbxLabels"
        Me.cbxLabels.Size = New System.Drawing.Size(121, 20)
        Me.cbxLabels.TabIndex = 0
        Me.cbxLabels.Text = "Label or Value cells"
        Me.cbxLabels.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxLabels.UseVisualStyleBackColor = True
        '
        'cbxComments
        '
        Me.cbxComments.AutoSize = True
        Me.cbxComments.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxComments.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxComments.Location = New System.Drawing.Point(91, 44)
        Me.cbxComments.Name = "cbxComments"
        Me.cbxComments.Size = New System.Drawing.Size(98, 20)
        Me.cbxComments.TabIndex = 2
        Me.cbxComments.Text = "Cell Comments"
        Me.cbxComments.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxComments.UseVisualStyleBackColor = True
        '
        'cbxFormulas
        '
        Me.cbxFormulas.AutoSize = True
        Me.cbxFormulas.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxFormulas.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxFormulas.Location = New System.Drawing.Point(118, 25)
        Me.cbxFormulas.Name = "cbxFormulas"
        Me.cbxFormulas.Size = New System.Drawing.Size(71, 20)
        Me.cbxFormulas.TabIndex = 1
        Me.cbxFormulas.Text = "Formulas"
        Me.cbxFormulas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxFormulas.UseVisualStyleBackColor = True
        '
        'cbxEmbedCharts
        '
        Me.cbxEmbedCharts.AutoSize = True
        Me.cbxEmbedCharts.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxEmbedCharts.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxEmbedCharts.Location = New System.Drawing.Point(25, 99)
        Me.cbxEmbedCharts.Name = "cbxEmbedCharts"
        Me.cbxEmbedCharts.Size = New System.Drawing.Size(164, 20)
        Me.cbxEmbedCharts.TabIndex = 5
        Me.cbxEmbedCharts.Text = "Chart Titles and Axis Labels"
        Me.cbxEmbedCharts.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxEmbedCharts.UseVisualStyleBackColor = True
        '
        'cbxTabNames
        '
        Me.cbxTabNames.AutoSize = True
        Me.cbxTabNames.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxTabNames.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxTabNames.Location = New System.Drawing.Point(5, 81)
        Me.cbxTabNames.Name = "cbxTabNames"
        Me.cbxTabNames.Size = New System.Drawing.Size(184, 20)
        Me.cbxTabNames.TabIndex = 4
        Me.cbxTabNames.Text = "Sheet Names, Headers, Footers"
        Me.cbxTabNames.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxTabNames.UseVisualStyleBackColor = True
        '
        'cbxValidation
        '
        Me.cbxValidation.AutoSize = True
        Me.cbxValidation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxValidation.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxValidation.Location = New System.Drawing.Point(313, 44)
        Me.cbxValidation.Name = "cbxValidation"
        Me.cbxValidation.Size = New System.Drawing.Size(104, 20)
        Me.cbxValidation.TabIndex = 11
        Me.cbxValidation.Text = "Data Validation"
        Me.cbxValidation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxValidation.UseVisualStyleBackColor = True
        '
        'cbxNamedFormulas
        '
        Me.cbxNamedFormulas.AutoSize = True
        Me.cbxNamedFormulas.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxNamedFormulas.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxNamedFormulas.Location = New System.Drawing.Point(310, 100)
        Me.cbxNamedFormulas.Name = "cbxNamedFormulas"
        Me.cbxNamedFormulas.Size = New System.Drawing.Size(107, 20)
        Me.cbxNamedFormulas.TabIndex = 14
        Me.cbxNamedFormulas.Text = "Named Formulas"
        Me.cbxNamedFormulas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxNamedFormulas.UseVisualStyleBackColor = True
        '
        'cbxCondFormats
        '
        Me.cbxCondFormats.AutoSize = True
        Me.cbxCondFormats.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxCondFormats.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxCondFormats.Location = New System.Drawing.Point(290, 25)
        Me.cbxCondFormats.Name = "cbxCondFormats"
        Me.cbxCondFormats.Size = New System.Drawing.Size(127, 20)
        Me.cbxCondFormats.TabIndex = 10
        Me.cbxCondFormats.Text = "Conditional Formats"
        Me.cbxCondFormats.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxCondFormats.UseVisualStyleBackColor = True
        '
        'cbxPivotSrcCols
        '
        Me.cbxPivotSrcCols.AutoSize = True
        Me.cbxPivotSrcCols.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxPivotSrcCols.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxPivotSrcCols.Location = New System.Drawing.Point(206, 6)
        Me.cbxPivotSrcCols.Name = "cbxPivotSrcCols"
        Me.cbxPivotSrcCols.Size = New System.Drawing.Size(211, 20)
        Me.cbxPivotSrcCols.TabIndex = 9
        Me.cbxPivotSrcCols.Text = "Source Data Headers (Pivot Reports)"
        Me.cbxPivotSrcCols.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxPivotSrcCols.UseVisualStyleBackColor = True
        '
        'pnlInstructions
        '
        Me.pnlInstructions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlInstructions.AutoSize = True
        Me.pnlInstructions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlInstructions.Controls.Add(Me.lblStart4)
        Me.pnlInstructions.Controls.Add(Me.lblQuickStart)
        Me.pnlInstructions.Controls.Add(Me.lblShowRunDetails)
        Me.pnlInstructions.Controls.Add(Me.lblStart1)
        Me.pnlInstructions.Controls.Add(Me.lblStart3)
        Me.pnlInstructions.Controls.Add(Me.lblStart2)
        Me.pnlInstructions.Location = New System.Drawing.Point(511, 257)
        Me.pnlInstructions.Name = "pnlInstructions"
        Me.pnlInstructions.Size = New System.Drawing.Size(231, 101)
        Me.pnlInstructions.TabIndex = 20
        '
        'lblStart4
        '
        Me.lblStart4.AutoSize = True
        Me.lblStart4.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.lblStart4.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblStart4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblStart4.Location = New System.Drawing.Point(13, 85)
        Me.lblStart4.Name = "lblStart4"
        Me.lblStart4.Size = New System.Drawing.Size(128, 16)
        Me.lblStart4.TabIndex = 19
        Me.lblStart4.Text = "4) Click Acquire or Swap"
        Me.lblStart4.Visible = False
        '
        'lblQuickStart
        '
        Me.lblQuickStart.AutoSize = True
        Me.lblQuickStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblQuickStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuickStart.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblQuickStart.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblQuickStart.Location = New System.Drawing.Point(13, 26)
        Me.lblQuickStart.Name = "lblQuickStart"
        Me.lblQuickStart.Size = New System.Drawing.Size(83, 13)
        Me.lblQuickStart.TabIndex = 18
        Me.lblQuickStart.Text = "Quick Start Tips"
        Me.ttOpt_1.SetToolTip(Me.lblQuickStart, "Displays a general process to use this tool")
        '
        'lblShowRunDetails
        '
        Me.lblShowRunDetails.AutoSize = True
        Me.lblShowRunDetails.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowRunDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShowRunDetails.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblShowRunDetails.Location = New System.Drawing.Point(13, 10)
        Me.lblShowRunDetails.Name = "lblShowRunDetails"
        Me.lblShowRunDetails.Size = New System.Drawing.Size(104, 13)
        Me.lblShowRunDetails.TabIndex = 17
        Me.lblShowRunDetails.Text = "View Exceptions List"
        Me.ttOpt_1.SetToolTip(Me.lblShowRunDetails, "Display a list of phrase locations that could not be swapped or acquired.")
        Me.lblShowRunDetails.Visible = False
        '
        'pnlControls
        '
        Me.pnlControls.Controls.Add(Me.btn_Interrupt)
        Me.pnlControls.Controls.Add(Me.lblTrialEd)
        Me.pnlControls.Controls.Add(Me.pbarProgress)
        Me.pnlControls.Controls.Add(Me.btnAcquire)
        Me.pnlControls.Controls.Add(Me.btnSwap)
        Me.pnlControls.Controls.Add(Me.iLogo)
        Me.pnlControls.Controls.Add(Me.btnCancel)
        Me.pnlControls.Location = New System.Drawing.Point(490, 364)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(252, 112)
        Me.pnlControls.TabIndex = 21
        '
        'btn_Interrupt
        '
        Me.btn_Interrupt.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Interrupt.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btn_Interrupt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Interrupt.Location = New System.Drawing.Point(177, 5)
        Me.btn_Interrupt.Name = "btn_Interrupt"
        Me.btn_Interrupt.Size = New System.Drawing.Size(66, 23)
        Me.btn_Interrupt.TabIndex = 7
        Me.btn_Interrupt.Text = "Cancel"
        Me.ttOpt_1.SetToolTip(Me.btn_Interrupt, "Builds the list of Phrases and " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "adds them into the Library." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Library Phrase Lists are" & _
                " Unique.")
        Me.btn_Interrupt.UseVisualStyleBackColor = True
        Me.btn_Interrupt.Visible = False
        '
        'lblTrialEd
        '
        Me.lblTrialEd.AutoSize = True
        Me.lblTrialEd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrialEd.ForeColor = System.Drawing.Color.Firebrick
        Me.lblTrialEd.Location = New System.Drawing.Point(6, 13)
        Me.lblTrialEd.Name = "lblTrialEd"
        Me.lblTrialEd.Size = New System.Drawing.Size(170, 13)
        Me.lblTrialEd.TabIndex = 6
        Me.lblTrialEd.Text = "Trial Edition, 15 Phrase Limit"
        Me.ttOpt_1.SetToolTip(Me.lblTrialEd, "This product requires a Product Key " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in order to list or swap more than 1" & _
                "5 phrases.")
        Me.lblTrialEd.Visible = False
        '
        'iLogo
        '
        Me.iLogo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.iLogo.Image = CType(resources.GetObject("iLogo.Image"), System.Drawing.Image)
        Me.iLogo.Location = New System.Drawing.Point(32, 55)
        Me.iLogo.Name = "iLogo"
        Me.iLogo.Size = New System.Drawing.Size(137, 43)
        Me.iLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.iLogo.TabIndex = 0
        Me.iLogo.TabStop = False
        Me.ttOpt_1.SetToolTip(Me.iLogo, "Visit us at www.toolmaker.example")
        '
        'pnlSelections
        '
        Me.pnlSelections.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlSelections.Controls.Add(Me.lblOpenWbks)
        Me.pnlSelections.Controls.Add(Me.lstOpenWbks)
        Me.pnlSelections.Controls.Add(Me.btnLibrary)
        Me.pnlSelections.Controls.Add(Me.btnTarget)
        Me.pnlSelections.Controls.Add(Me.pnlTarget)
        Me.pnlSelections.Location = New System.Drawing.Point(3, 3)
        Me.pnlSelections.Name = "pnlSelections"
        Me.pnlSelections.Size = New System.Drawing.Size(473, 163)
        Me.pnlSelections.TabIndex = 22
        '
        'pnlSearch
        '
        Me.pnlSearch.AutoSize = True
        Me.pnlSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlSearch.Controls.Add(Me.lblCheckFor)
        Me.pnlSearch.Controls.Add(Me.pnlCheckFor)
        Me.pnlSearch.Location = New System.Drawing.Point(3, 172)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(481, 186)
        Me.pnlSearch.TabIndex = 23
        '
        'pnlSwapPicks
        '
        Me.pnlSwapPicks.AutoSize = True
        Me.pnlSwapPicks.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlSwapPicks.Controls.Add(Me.lblReplaceApprovals)
        Me.pnlSwapPicks.Controls.Add(Me.pnlSwap)
        Me.pnlSwapPicks.Location = New System.Drawing.Point(3, 364)
        Me.pnlSwapPicks.Name = "pnlSwapPicks"
        Me.pnlSwapPicks.Size = New System.Drawing.Size(481, 112)
        Me.pnlSwapPicks.TabIndex = 24
        '
        'pnlLayoutTable
        '
        Me.pnlLayoutTable.AutoSize = True
        Me.pnlLayoutTable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlLayoutTable.BackColor = System.Drawing.Color.Transparent
        Me.pnlLayoutTable.ColumnCount = 2
        Me.pnlLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnlLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnlLayoutTable.Controls.Add(Me.pnlLibrary, 1, 0)
        Me.pnlLayoutTable.Controls.Add(Me.pnlSearch, 0, 1)
        Me.pnlLayoutTable.Controls.Add(Me.pnlControls, 1, 2)
        Me.pnlLayoutTable.Controls.Add(Me.pnlSelections, 0, 0)
        Me.pnlLayoutTable.Controls.Add(Me.lblStatus, 0, 3)
        Me.pnlLayoutTable.Controls.Add(Me.pnlSwapPicks, 0, 2)
        Me.pnlLayoutTable.Controls.Add(Me.pnlInstructions, 1, 1)
        Me.pnlLayoutTable.Location = New System.Drawing.Point(0, 27)
        Me.pnlLayoutTable.Name = "pnlLayoutTable"
        Me.pnlLayoutTable.RowCount = 4
        Me.pnlLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlLayoutTable.Size = New System.Drawing.Size(745, 495)
        Me.pnlLayoutTable.TabIndex = 25
        '
        'bac_Worker
        '
        Me.bac_Worker.WorkerSupportsCancellation = True
        '
        'mruListedTarget
        '
        Me.mruListedTarget.DisplayStyle = ctlMenuListItems.MruListDisplayStyle.AsNumbers
        Me.mruListedTarget.MruListMenu = Me.RecentItemsToolStripMenuItem
        Me.mruListedTarget.SettingsKey = "MruMenuManager.TargetMruItems"
        '
        'MruListedLibrary
        '
        Me.MruListedLibrary.DisplayStyle = ctlMenuListItems.MruListDisplayStyle.AsNumbers
        Me.MruListedLibrary.MruListMenu = Me.RecentLibrariesToolStripMenuItem
        Me.MruListedLibrary.SettingsKey = "MruMenuManager.MruLibraryItems"
        '
        'MruListedExcel
        '
        Me.MruListedExcel.DisplayStyle = ctlMenuListItems.MruListDisplayStyle.AsNumbers
        Me.MruListedExcel.MruListMenu = Me.RecentExcelFilesToolStripMenuItem
        Me.MruListedExcel.SettingsKey = "MruMenuManager.MruExcelItems"
        '
        'frmMain
        '
        Me.AccessibleDescription = "This screen allows Target and Library File Pick as well as change what is include" & _
    "d for Acquire or Swap Actions and then do the Acquire or Swap"
        Me.AccessibleName = "PhraseSwapper Acquire and Swap Screen"
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Silver
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(751, 538)
        Me.Controls.Add(Me.PsMenuStrip)
        Me.Controls.Add(Me.pnlLayoutTable)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.PsMenuStrip
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "OptExcelPhraseSwapv"
        Me.Text = "PhraseSwapper"
        Me.TransparencyKey = System.Drawing.Color.Maroon
        Me.pnlSwap.ResumeLayout(False)
        Me.pnlSwap.PerformLayout()
        Me.pnlLibrary.ResumeLayout(False)
        Me.pnlLibrary.PerformLayout()
        Me.pnlTarget.ResumeLayout(False)
        Me.pnlTarget.PerformLayout()
        Me.PsMenuStrip.ResumeLayout(False)
        Me.PsMenuStrip.PerformLayout()
        Me.pnlCheckFor.ResumeLayout(False)
        Me.pnlCheckFor.PerformLayout()
        Me.pnlInstructions.ResumeLayout(False)
        Me.pnlInstructions.PerformLayout()
        Me.pnlControls.ResumeLayout(False)
        Me.pnlControls.PerformLayout()
        CType(Me.iLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSelections.ResumeLayout(False)
        Me.pnlSelections.PerformLayout()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.pnlSwapPicks.ResumeLayout(False)
        Me.pnlSwapPicks.PerformLayout()
        Me.pnlLayoutTable.ResumeLayout(False)
        Me.pnlLayoutTable.PerformLayout()
        CType(Me.mruListedTarget, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MruListedLibrary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MruListedExcel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
