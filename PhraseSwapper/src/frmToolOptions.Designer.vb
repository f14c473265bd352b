<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolOptions))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlLayoutTable = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.pnlBranding = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.pnlExcludeHeaders = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cbxVanillaForms = New System.Windows.Forms.CheckBox()
        Me.txtNumRecent = New System.Windows.Forms.TextBox()
        Me.txtNumLibrary = New System.Windows.Forms.TextBox()
        Me.txtNumTarget = New System.Windows.Forms.TextBox()
        Me.pnlExcludeDetails = New System.Windows.Forms.Panel()
        Me.txtAcquireFuncExclud = New System.Windows.Forms.TextBox()
        Me.txtSwapFuncExclud = New System.Windows.Forms.TextBox()
        Me.llbResetToFactorySwap = New System.Windows.Forms.LinkLabel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.llbResetToMySwap = New System.Windows.Forms.LinkLabel()
        Me.llbResetToFactoryAcquire = New System.Windows.Forms.LinkLabel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.llbResetToMyAcquire = New System.Windows.Forms.LinkLabel()
        Me.lstSwapFuncExclud = New System.Windows.Forms.ListBox()
        Me.lstAcquireFuncExclud = New System.Windows.Forms.ListBox()
        Me.btnSwapFnRemove = New System.Windows.Forms.Button()
        Me.btnAcquireFnRemove = New System.Windows.Forms.Button()
        Me.btnSwapFnAdd = New System.Windows.Forms.Button()
        Me.btnAcquireFnAdd = New System.Windows.Forms.Button()
        Me.pnlPhraseLimitDetail = New System.Windows.Forms.Panel()
        Me.cbxIgnoreFileNames = New System.Windows.Forms.CheckBox()
        Me.cbxIgnoreURL = New System.Windows.Forms.CheckBox()
        Me.txtMaxPhraseLen = New System.Windows.Forms.TextBox()
        Me.llbResetToFactoryLimits = New System.Windows.Forms.LinkLabel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.llbResetToMyLimits = New System.Windows.Forms.LinkLabel()
        Me.txtSymbolList = New System.Windows.Forms.TextBox()
        Me.txtMinPhraseLen = New System.Windows.Forms.TextBox()
        Me.pnlPhraseLimitHdrs = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.llbToShowExcluded = New System.Windows.Forms.LinkLabel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.llbToShowPhraseLimits = New System.Windows.Forms.LinkLabel()
        Me.pnlReset = New System.Windows.Forms.Panel()
        Me.llbResetToAllFactoryPrefs = New System.Windows.Forms.LinkLabel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.llbResetToAllMyPrefs = New System.Windows.Forms.LinkLabel()
        Me.pnlPrefSet = New System.Windows.Forms.Panel()
        Me.cbxSaveAsMyPreferences = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ttOpt_1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.pnlLayoutTable.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlBranding.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlExcludeHeaders.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlExcludeDetails.SuspendLayout()
        Me.pnlPhraseLimitDetail.SuspendLayout()
        Me.pnlPhraseLimitHdrs.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.pnlReset.SuspendLayout()
        Me.pnlPrefSet.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(7, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(172, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Show this number of recent files:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(32, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Target Files"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(30, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Library Files"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(31, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Recent Files"
        '
        'pnlLayoutTable
        '
        Me.pnlLayoutTable.AutoSize = True
        Me.pnlLayoutTable.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlLayoutTable.BackColor = System.Drawing.Color.Transparent
        Me.pnlLayoutTable.ColumnCount = 3
        Me.pnlLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnlLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnlLayoutTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnlLayoutTable.Controls.Add(Me.Panel1, 1, 0)
        Me.pnlLayoutTable.Controls.Add(Me.pnlBranding, 2, 6)
        Me.pnlLayoutTable.Controls.Add(Me.pnlExcludeHeaders, 1, 2)
        Me.pnlLayoutTable.Controls.Add(Me.Panel3, 2, 0)
        Me.pnlLayoutTable.Controls.Add(Me.pnlExcludeDetails, 2, 2)
        Me.pnlLayoutTable.Controls.Add(Me.pnlPhraseLimitDetail, 2, 5)
        Me.pnlLayoutTable.Controls.Add(Me.pnlPhraseLimitHdrs, 1, 5)
        Me.pnlLayoutTable.Controls.Add(Me.Panel9, 0, 2)
        Me.pnlLayoutTable.Controls.Add(Me.Panel10, 0, 5)
        Me.pnlLayoutTable.Controls.Add(Me.pnlReset, 0, 6)
        Me.pnlLayoutTable.Controls.Add(Me.pnlPrefSet, 1, 6)
        Me.pnlLayoutTable.Controls.Add(Me.Panel2, 0, 0)
        Me.pnlLayoutTable.Location = New System.Drawing.Point(0, 24)
        Me.pnlLayoutTable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlLayoutTable.Name = "pnlLayoutTable"
        Me.pnlLayoutTable.RowCount = 7
        Me.pnlLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlLayoutTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.pnlLayoutTable.Size = New System.Drawing.Size(668, 505)
        Me.pnlLayoutTable.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(277, 4)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(103, 91)
        Me.Panel1.TabIndex = 6
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(6, 75)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 16)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Use Plain Window"
        '
        'pnlBranding
        '
        Me.pnlBranding.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBranding.Controls.Add(Me.btnCancel)
        Me.pnlBranding.Controls.Add(Me.btnOK)
        Me.pnlBranding.Controls.Add(Me.PictureBox2)
        Me.pnlBranding.Location = New System.Drawing.Point(389, 440)
        Me.pnlBranding.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlBranding.Name = "pnlBranding"
        Me.pnlBranding.Size = New System.Drawing.Size(276, 61)
        Me.pnlBranding.TabIndex = 24
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Trebuchet MS", 9.0!)
        Me.btnCancel.Location = New System.Drawing.Point(206, 32)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(66, 23)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "Cancel"
        Me.ttOpt_1.SetToolTip(Me.btnCancel, "Cancels all changes that you made on this form (unless you reset to My Preferenc" & _
        "es or Default.")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnOK.Location = New System.Drawing.Point(205, 6)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(66, 23)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "OK"
        Me.ttOpt_1.SetToolTip(Me.btnOK, "Clicking on this will keep these changes for your session and set them as your pr" & _
        "eferences if the box is checked.")
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(59, 4)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(137, 55)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 11
        Me.PictureBox2.TabStop = False
        Me.ttOpt_1.SetToolTip(Me.PictureBox2, "Visit us at www.ZensaFen.example")
        '
        'pnlExcludeHeaders
        '
        Me.pnlExcludeHeaders.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlExcludeHeaders.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlExcludeHeaders.Controls.Add(Me.Label15)
        Me.pnlExcludeHeaders.Controls.Add(Me.Label14)
        Me.pnlExcludeHeaders.Controls.Add(Me.Label7)
        Me.pnlExcludeHeaders.Controls.Add(Me.Label8)
        Me.pnlExcludeHeaders.Location = New System.Drawing.Point(255, 106)
        Me.pnlExcludeHeaders.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlExcludeHeaders.Name = "pnlExcludeHeaders"
        Me.pnlExcludeHeaders.Size = New System.Drawing.Size(125, 154)
        Me.pnlExcludeHeaders.TabIndex = 12
        Me.pnlExcludeHeaders.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(5, 123)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(117, 16)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Function Name to Add"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(5, 25)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(117, 16)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Function Name to Add"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Underline)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(2, 106)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 16)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Swap Exclusions"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Underline)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(2, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Acquire Exclusions"
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel3.Controls.Add(Me.cbxVanillaForms)
        Me.Panel3.Controls.Add(Me.txtNumRecent)
        Me.Panel3.Controls.Add(Me.txtNumLibrary)
        Me.Panel3.Controls.Add(Me.txtNumTarget)
        Me.Panel3.Location = New System.Drawing.Point(386, 4)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(40, 94)
        Me.Panel3.TabIndex = 14
        '
        'cbxVanillaForms
        '
        Me.cbxVanillaForms.AutoSize = True
        Me.cbxVanillaForms.Location = New System.Drawing.Point(10, 77)
        Me.cbxVanillaForms.Name = "cbxVanillaForms"
        Me.cbxVanillaForms.Size = New System.Drawing.Size(15, 14)
        Me.cbxVanillaForms.TabIndex = 3
        Me.cbxVanillaForms.UseVisualStyleBackColor = True
        '
        'txtNumRecent
        '
        Me.txtNumRecent.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNumRecent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumRecent.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.txtNumRecent.ForeColor = System.Drawing.Color.Black
        Me.txtNumRecent.Location = New System.Drawing.Point(3, 49)
        Me.txtNumRecent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNumRecent.Name = "txtNumRecent"
        Me.txtNumRecent.Size = New System.Drawing.Size(34, 20)
        Me.txtNumRecent.TabIndex = 2
        Me.ttOpt_1.SetToolTip(Me.txtNumRecent, "Number of Recent Excel files opened")
        '
        'txtNumLibrary
        '
        Me.txtNumLibrary.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNumLibrary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumLibrary.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.txtNumLibrary.ForeColor = System.Drawing.Color.Black
        Me.txtNumLibrary.Location = New System.Drawing.Point(3, 25)
        Me.txtNumLibrary.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNumLibrary.Name = "txtNumLibrary"
        Me.txtNumLibrary.Size = New System.Drawing.Size(34, 20)
        Me.txtNumLibrary.TabIndex = 1
        Me.ttOpt_1.SetToolTip(Me.txtNumLibrary, "Number of recent Library files to show")
        '
        'txtNumTarget
        '
        Me.txtNumTarget.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNumTarget.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumTarget.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.txtNumTarget.ForeColor = System.Drawing.Color.Black
        Me.txtNumTarget.Location = New System.Drawing.Point(3, 2)
        Me.txtNumTarget.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNumTarget.Name = "txtNumTarget"
        Me.txtNumTarget.Size = New System.Drawing.Size(34, 20)
        Me.txtNumTarget.TabIndex = 0
        Me.ttOpt_1.SetToolTip(Me.txtNumTarget, "Number of recent Target Files to show")
        '
        'pnlExcludeDetails
        '
        Me.pnlExcludeDetails.AutoSize = True
        Me.pnlExcludeDetails.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlExcludeDetails.Controls.Add(Me.txtAcquireFuncExclud)
        Me.pnlExcludeDetails.Controls.Add(Me.txtSwapFuncExclud)
        Me.pnlExcludeDetails.Controls.Add(Me.llbResetToFactorySwap)
        Me.pnlExcludeDetails.Controls.Add(Me.Label16)
        Me.pnlExcludeDetails.Controls.Add(Me.llbResetToMySwap)
        Me.pnlExcludeDetails.Controls.Add(Me.llbResetToFactoryAcquire)
        Me.pnlExcludeDetails.Controls.Add(Me.Label13)
        Me.pnlExcludeDetails.Controls.Add(Me.Label12)
        Me.pnlExcludeDetails.Controls.Add(Me.Label11)
        Me.pnlExcludeDetails.Controls.Add(Me.llbResetToMyAcquire)
        Me.pnlExcludeDetails.Controls.Add(Me.lstSwapFuncExclud)
        Me.pnlExcludeDetails.Controls.Add(Me.lstAcquireFuncExclud)
        Me.pnlExcludeDetails.Controls.Add(Me.btnSwapFnRemove)
        Me.pnlExcludeDetails.Controls.Add(Me.btnAcquireFnRemove)
        Me.pnlExcludeDetails.Controls.Add(Me.btnSwapFnAdd)
        Me.pnlExcludeDetails.Controls.Add(Me.btnAcquireFnAdd)
        Me.pnlExcludeDetails.Location = New System.Drawing.Point(386, 106)
        Me.pnlExcludeDetails.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlExcludeDetails.Name = "pnlExcludeDetails"
        Me.pnlExcludeDetails.Size = New System.Drawing.Size(279, 207)
        Me.pnlExcludeDetails.TabIndex = 15
        Me.pnlExcludeDetails.Visible = False
        '
        'txtAcquireFuncExclud
        '
        Me.txtAcquireFuncExclud.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtAcquireFuncExclud.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAcquireFuncExclud.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.txtAcquireFuncExclud.ForeColor = System.Drawing.Color.Black
        Me.txtAcquireFuncExclud.Location = New System.Drawing.Point(3, 19)
        Me.txtAcquireFuncExclud.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAcquireFuncExclud.Name = "txtAcquireFuncExclud"
        Me.txtAcquireFuncExclud.Size = New System.Drawing.Size(100, 20)
        Me.txtAcquireFuncExclud.TabIndex = 0
        Me.ttOpt_1.SetToolTip(Me.txtAcquireFuncExclud, "Type in the Excel Function that should be ignored during an Acquire")
        '
        'txtSwapFuncExclud
        '
        Me.txtSwapFuncExclud.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtSwapFuncExclud.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSwapFuncExclud.ForeColor = System.Drawing.Color.Black
        Me.txtSwapFuncExclud.Location = New System.Drawing.Point(3, 121)
        Me.txtSwapFuncExclud.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSwapFuncExclud.Name = "txtSwapFuncExclud"
        Me.txtSwapFuncExclud.Size = New System.Drawing.Size(100, 20)
        Me.txtSwapFuncExclud.TabIndex = 2
        Me.ttOpt_1.SetToolTip(Me.txtSwapFuncExclud, "Type in the Excel Function that should be ignored during a Swap")
        '
        'llbResetToFactorySwap
        '
        Me.llbResetToFactorySwap.AutoSize = True
        Me.llbResetToFactorySwap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llbResetToFactorySwap.Font = New System.Drawing.Font("Trebuchet MS", 8.0!, System.Drawing.FontStyle.Bold)
        Me.llbResetToFactorySwap.ForeColor = System.Drawing.Color.White
        Me.llbResetToFactorySwap.LinkColor = System.Drawing.Color.DarkBlue
        Me.llbResetToFactorySwap.Location = New System.Drawing.Point(22, 175)
        Me.llbResetToFactorySwap.Name = "llbResetToFactorySwap"
        Me.llbResetToFactorySwap.Size = New System.Drawing.Size(51, 16)
        Me.llbResetToFactorySwap.TabIndex = 13
        Me.llbResetToFactorySwap.TabStop = True
        Me.llbResetToFactorySwap.Text = "Defaults"
        Me.ttOpt_1.SetToolTip(Me.llbResetToFactorySwap, "Reset this list of functions to the ones when the application was installed.")
        Me.llbResetToFactorySwap.VisitedLinkColor = System.Drawing.Color.DarkSalmon
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(7, 147)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 16)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "Reset To..."
        '
        'llbResetToMySwap
        '
        Me.llbResetToMySwap.AutoSize = True
        Me.llbResetToMySwap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llbResetToMySwap.Font = New System.Drawing.Font("Trebuchet MS", 8.0!, System.Drawing.FontStyle.Bold)
        Me.llbResetToMySwap.ForeColor = System.Drawing.Color.White
        Me.llbResetToMySwap.LinkColor = System.Drawing.Color.DarkBlue
        Me.llbResetToMySwap.Location = New System.Drawing.Point(22, 160)
        Me.llbResetToMySwap.Name = "llbResetToMySwap"
        Me.llbResetToMySwap.Size = New System.Drawing.Size(93, 16)
        Me.llbResetToMySwap.TabIndex = 11
        Me.llbResetToMySwap.TabStop = True
        Me.llbResetToMySwap.Text = "My Preferences"
        Me.ttOpt_1.SetToolTip(Me.llbResetToMySwap, "Reset this list of functions to preferences you saved.")
        Me.llbResetToMySwap.VisitedLinkColor = System.Drawing.Color.DarkSalmon
        '
        'llbResetToFactoryAcquire
        '
        Me.llbResetToFactoryAcquire.AutoSize = True
        Me.llbResetToFactoryAcquire.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llbResetToFactoryAcquire.Font = New System.Drawing.Font("Trebuchet MS", 8.0!, System.Drawing.FontStyle.Bold)
        Me.llbResetToFactoryAcquire.ForeColor = System.Drawing.Color.White
        Me.llbResetToFactoryAcquire.LinkColor = System.Drawing.Color.DarkBlue
        Me.llbResetToFactoryAcquire.Location = New System.Drawing.Point(22, 79)
        Me.llbResetToFactoryAcquire.Name = "llbResetToFactoryAcquire"
        Me.llbResetToFactoryAcquire.Size = New System.Drawing.Size(51, 16)
        Me.llbResetToFactoryAcquire.TabIndex = 10
        Me.llbResetToFactoryAcquire.TabStop = True
        Me.llbResetToFactoryAcquire.Text = "Defaults"
        Me.ttOpt_1.SetToolTip(Me.llbResetToFactoryAcquire, "Reset this list of functions to the ones when the application was installed.")
        Me.llbResetToFactoryAcquire.VisitedLinkColor = System.Drawing.Color.DarkSalmon
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(91, 106)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(184, 16)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "Function Names to Exclude at Swap"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(79, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(197, 16)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Function Names to Exclude at Acquire"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(7, 49)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 16)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Reset To..."
        '
        'llbResetToMyAcquire
        '
        Me.llbResetToMyAcquire.AutoSize = True
        Me.llbResetToMyAcquire.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llbResetToMyAcquire.Font = New System.Drawing.Font("Trebuchet MS", 8.0!, System.Drawing.FontStyle.Bold)
        Me.llbResetToMyAcquire.ForeColor = System.Drawing.Color.White
        Me.llbResetToMyAcquire.LinkColor = System.Drawing.Color.DarkBlue
        Me.llbResetToMyAcquire.Location = New System.Drawing.Point(22, 64)
        Me.llbResetToMyAcquire.Name = "llbResetToMyAcquire"
        Me.llbResetToMyAcquire.Size = New System.Drawing.Size(93, 16)
        Me.llbResetToMyAcquire.TabIndex = 12
        Me.llbResetToMyAcquire.TabStop = True
        Me.llbResetToMyAcquire.Text = "My Preferences"
        Me.ttOpt_1.SetToolTip(Me.llbResetToMyAcquire, "Reset this list of functions to preferences you saved.")
        Me.llbResetToMyAcquire.VisitedLinkColor = System.Drawing.Color.DarkSalmon
        '
        'lstSwapFuncExclud
        '
        Me.lstSwapFuncExclud.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lstSwapFuncExclud.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstSwapFuncExclud.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.lstSwapFuncExclud.ForeColor = System.Drawing.Color.Black
        Me.lstSwapFuncExclud.FormattingEnabled = True
        Me.lstSwapFuncExclud.ItemHeight = 16
        Me.lstSwapFuncExclud.Location = New System.Drawing.Point(153, 121)
        Me.lstSwapFuncExclud.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstSwapFuncExclud.Name = "lstSwapFuncExclud"
        Me.lstSwapFuncExclud.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstSwapFuncExclud.Size = New System.Drawing.Size(120, 82)
        Me.lstSwapFuncExclud.TabIndex = 6
        Me.ttOpt_1.SetToolTip(Me.lstSwapFuncExclud, "If any of these functions are in a formula, the entire formula is ignored during " & _
        "a Swap")
        '
        'lstAcquireFuncExclud
        '
        Me.lstAcquireFuncExclud.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lstAcquireFuncExclud.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstAcquireFuncExclud.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.lstAcquireFuncExclud.ForeColor = System.Drawing.Color.Black
        Me.lstAcquireFuncExclud.FormattingEnabled = True
        Me.lstAcquireFuncExclud.ItemHeight = 16
        Me.lstAcquireFuncExclud.Location = New System.Drawing.Point(153, 19)
        Me.lstAcquireFuncExclud.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lstAcquireFuncExclud.Name = "lstAcquireFuncExclud"
        Me.lstAcquireFuncExclud.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstAcquireFuncExclud.Size = New System.Drawing.Size(120, 82)
        Me.lstAcquireFuncExclud.TabIndex = 4
        Me.ttOpt_1.SetToolTip(Me.lstAcquireFuncExclud, "If any of these functions are in a formula, the entire formula is ignored during " & _
        "an Acquire.")
        '
        'btnSwapFnRemove
        '
        Me.btnSwapFnRemove.Enabled = False
        Me.btnSwapFnRemove.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnSwapFnRemove.Location = New System.Drawing.Point(109, 143)
        Me.btnSwapFnRemove.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSwapFnRemove.Name = "btnSwapFnRemove"
        Me.btnSwapFnRemove.Size = New System.Drawing.Size(35, 20)
        Me.btnSwapFnRemove.TabIndex = 7
        Me.btnSwapFnRemove.Text = "<<  "
        Me.ttOpt_1.SetToolTip(Me.btnSwapFnRemove, "Removes the function from the exclusion list.")
        Me.btnSwapFnRemove.UseVisualStyleBackColor = True
        '
        'btnAcquireFnRemove
        '
        Me.btnAcquireFnRemove.Enabled = False
        Me.btnAcquireFnRemove.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnAcquireFnRemove.Location = New System.Drawing.Point(109, 43)
        Me.btnAcquireFnRemove.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAcquireFnRemove.Name = "btnAcquireFnRemove"
        Me.btnAcquireFnRemove.Size = New System.Drawing.Size(35, 20)
        Me.btnAcquireFnRemove.TabIndex = 5
        Me.btnAcquireFnRemove.Text = "<<  "
        Me.ttOpt_1.SetToolTip(Me.btnAcquireFnRemove, "Removes the function from the exclusion list.")
        Me.btnAcquireFnRemove.UseVisualStyleBackColor = True
        '
        'btnSwapFnAdd
        '
        Me.btnSwapFnAdd.Enabled = False
        Me.btnSwapFnAdd.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnSwapFnAdd.Location = New System.Drawing.Point(109, 121)
        Me.btnSwapFnAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSwapFnAdd.Name = "btnSwapFnAdd"
        Me.btnSwapFnAdd.Size = New System.Drawing.Size(35, 20)
        Me.btnSwapFnAdd.TabIndex = 3
        Me.btnSwapFnAdd.Text = "  >>"
        Me.ttOpt_1.SetToolTip(Me.btnSwapFnAdd, "Adds the function to the exclusion list.")
        Me.btnSwapFnAdd.UseVisualStyleBackColor = True
        '
        'btnAcquireFnAdd
        '
        Me.btnAcquireFnAdd.Enabled = False
        Me.btnAcquireFnAdd.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.btnAcquireFnAdd.Location = New System.Drawing.Point(109, 19)
        Me.btnAcquireFnAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAcquireFnAdd.Name = "btnAcquireFnAdd"
        Me.btnAcquireFnAdd.Size = New System.Drawing.Size(35, 20)
        Me.btnAcquireFnAdd.TabIndex = 1
        Me.btnAcquireFnAdd.Text = "  >>"
        Me.ttOpt_1.SetToolTip(Me.btnAcquireFnAdd, "Adds the function to the exclusion list.")
        Me.btnAcquireFnAdd.UseVisualStyleBackColor = True
        '
        'pnlPhraseLimitDetail
        '
        Me.pnlPhraseLimitDetail.AutoSize = True
        Me.pnlPhraseLimitDetail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlPhraseLimitDetail.Controls.Add(Me.cbxIgnoreFileNames)
        Me.pnlPhraseLimitDetail.Controls.Add(Me.cbxIgnoreURL)
        Me.pnlPhraseLimitDetail.Controls.Add(Me.txtMaxPhraseLen)
        Me.pnlPhraseLimitDetail.Controls.Add(Me.llbResetToFactoryLimits)
        Me.pnlPhraseLimitDetail.Controls.Add(Me.Label10)
        Me.pnlPhraseLimitDetail.Controls.Add(Me.llbResetToMyLimits)
        Me.pnlPhraseLimitDetail.Controls.Add(Me.txtSymbolList)
        Me.pnlPhraseLimitDetail.Controls.Add(Me.txtMinPhraseLen)
        Me.pnlPhraseLimitDetail.Location = New System.Drawing.Point(386, 321)
        Me.pnlPhraseLimitDetail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlPhraseLimitDetail.Name = "pnlPhraseLimitDetail"
        Me.pnlPhraseLimitDetail.Size = New System.Drawing.Size(217, 111)
        Me.pnlPhraseLimitDetail.TabIndex = 17
        Me.pnlPhraseLimitDetail.Visible = False
        '
        'cbxIgnoreFileNames
        '
        Me.cbxIgnoreFileNames.AutoSize = True
        Me.cbxIgnoreFileNames.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxIgnoreFileNames.Checked = True
        Me.cbxIgnoreFileNames.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxIgnoreFileNames.ForeColor = System.Drawing.Color.Black
        Me.cbxIgnoreFileNames.Location = New System.Drawing.Point(3, 71)
        Me.cbxIgnoreFileNames.Name = "cbxIgnoreFileNames"
        Me.cbxIgnoreFileNames.Size = New System.Drawing.Size(191, 20)
        Me.cbxIgnoreFileNames.TabIndex = 16
        Me.cbxIgnoreFileNames.Text = "a File Path (ex. ""C:\data\file.xls"")"
        Me.ttOpt_1.SetToolTip(Me.cbxIgnoreFileNames, "To ignore listing or replacing anything that has a disk location, this should be c" & _
        "hecked")
        Me.cbxIgnoreFileNames.UseVisualStyleBackColor = True
        '
        'cbxIgnoreURL
        '
        Me.cbxIgnoreURL.AutoSize = True
        Me.cbxIgnoreURL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbxIgnoreURL.Checked = True
        Me.cbxIgnoreURL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxIgnoreURL.ForeColor = System.Drawing.Color.Black
        Me.cbxIgnoreURL.Location = New System.Drawing.Point(4, 88)
        Me.cbxIgnoreURL.Name = "cbxIgnoreURL"
        Me.cbxIgnoreURL.Size = New System.Drawing.Size(190, 20)
        Me.cbxIgnoreURL.TabIndex = 17
        Me.cbxIgnoreURL.Text = "or an Internet Address (http://)"
        Me.ttOpt_1.SetToolTip(Me.cbxIgnoreURL, "Check this if any Internet address (URL, HTTS, FTP) is to be ignored.")
        Me.cbxIgnoreURL.UseVisualStyleBackColor = True
        '
        'txtMaxPhraseLen
        '
        Me.txtMaxPhraseLen.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtMaxPhraseLen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMaxPhraseLen.ForeColor = System.Drawing.Color.Black
        Me.txtMaxPhraseLen.Location = New System.Drawing.Point(3, 26)
        Me.txtMaxPhraseLen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMaxPhraseLen.Name = "txtMaxPhraseLen"
        Me.txtMaxPhraseLen.Size = New System.Drawing.Size(35, 20)
        Me.txtMaxPhraseLen.TabIndex = 16
        Me.ttOpt_1.SetToolTip(Me.txtMaxPhraseLen, "Phrases must be shorter than this number")
        '
        'llbResetToFactoryLimits
        '
        Me.llbResetToFactoryLimits.AutoSize = True
        Me.llbResetToFactoryLimits.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llbResetToFactoryLimits.Font = New System.Drawing.Font("Trebuchet MS", 8.0!, System.Drawing.FontStyle.Bold)
        Me.llbResetToFactoryLimits.ForeColor = System.Drawing.Color.White
        Me.llbResetToFactoryLimits.LinkColor = System.Drawing.Color.DarkBlue
        Me.llbResetToFactoryLimits.Location = New System.Drawing.Point(121, 39)
        Me.llbResetToFactoryLimits.Name = "llbResetToFactoryLimits"
        Me.llbResetToFactoryLimits.Size = New System.Drawing.Size(51, 16)
        Me.llbResetToFactoryLimits.TabIndex = 3
        Me.llbResetToFactoryLimits.TabStop = True
        Me.llbResetToFactoryLimits.Text = "Defaults"
        Me.ttOpt_1.SetToolTip(Me.llbResetToFactoryLimits, "Reset these selections to the ones when the application was installed.")
        Me.llbResetToFactoryLimits.VisitedLinkColor = System.Drawing.Color.DarkSalmon
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(106, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 16)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Reset To..."
        '
        'llbResetToMyLimits
        '
        Me.llbResetToMyLimits.AutoSize = True
        Me.llbResetToMyLimits.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llbResetToMyLimits.Font = New System.Drawing.Font("Trebuchet MS", 8.0!, System.Drawing.FontStyle.Bold)
        Me.llbResetToMyLimits.ForeColor = System.Drawing.Color.White
        Me.llbResetToMyLimits.LinkColor = System.Drawing.Color.DarkBlue
        Me.llbResetToMyLimits.Location = New System.Drawing.Point(121, 24)
        Me.llbResetToMyLimits.Name = "llbResetToMyLimits"
        Me.llbResetToMyLimits.Size = New System.Drawing.Size(93, 16)
        Me.llbResetToMyLimits.TabIndex = 2
        Me.llbResetToMyLimits.TabStop = True
        Me.llbResetToMyLimits.Text = "My Preferences"
        Me.ttOpt_1.SetToolTip(Me.llbResetToMyLimits, "Reset these selections to the ones you saved.")
        Me.llbResetToMyLimits.VisitedLinkColor = System.Drawing.Color.DarkSalmon
        '
        'txtSymbolList
        '
        Me.txtSymbolList.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtSymbolList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSymbolList.ForeColor = System.Drawing.Color.Black
        Me.txtSymbolList.Location = New System.Drawing.Point(3, 48)
        Me.txtSymbolList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSymbolList.Name = "txtSymbolList"
        Me.txtSymbolList.Size = New System.Drawing.Size(100, 20)
        Me.txtSymbolList.TabIndex = 1
        Me.ttOpt_1.SetToolTip(Me.txtSymbolList, "List of symbols, such as %, ?, { to exclude.")
        Me.txtSymbolList.Visible = False
        '
        'txtMinPhraseLen
        '
        Me.txtMinPhraseLen.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtMinPhraseLen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMinPhraseLen.ForeColor = System.Drawing.Color.Black
        Me.txtMinPhraseLen.Location = New System.Drawing.Point(3, 4)
        Me.txtMinPhraseLen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMinPhraseLen.Name = "txtMinPhraseLen"
        Me.txtMinPhraseLen.Size = New System.Drawing.Size(35, 20)
        Me.txtMinPhraseLen.TabIndex = 0
        Me.ttOpt_1.SetToolTip(Me.txtMinPhraseLen, "Phrases must be longer than this number.")
        '
        'pnlPhraseLimitHdrs
        '
        Me.pnlPhraseLimitHdrs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPhraseLimitHdrs.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlPhraseLimitHdrs.Controls.Add(Me.Label18)
        Me.pnlPhraseLimitHdrs.Controls.Add(Me.Label6)
        Me.pnlPhraseLimitHdrs.Controls.Add(Me.Label9)
        Me.pnlPhraseLimitHdrs.Controls.Add(Me.Label5)
        Me.pnlPhraseLimitHdrs.Location = New System.Drawing.Point(236, 321)
        Me.pnlPhraseLimitHdrs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlPhraseLimitHdrs.Name = "pnlPhraseLimitHdrs"
        Me.pnlPhraseLimitHdrs.Size = New System.Drawing.Size(144, 109)
        Me.pnlPhraseLimitHdrs.TabIndex = 16
        Me.pnlPhraseLimitHdrs.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(32, 73)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(108, 16)
        Me.Label18.TabIndex = 16
        Me.Label18.Text = "Ignore anything like"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(12, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Maximum Phrase Length"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(23, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(118, 16)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Exclude these Symbols"
        Me.Label9.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(16, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(125, 16)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Minimum Phrase Length"
        '
        'Panel9
        '
        Me.Panel9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel9.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel9.Controls.Add(Me.llbToShowExcluded)
        Me.Panel9.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.Panel9.Location = New System.Drawing.Point(3, 106)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(220, 20)
        Me.Panel9.TabIndex = 19
        '
        'llbToShowExcluded
        '
        Me.llbToShowExcluded.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llbToShowExcluded.Dock = System.Windows.Forms.DockStyle.Right
        Me.llbToShowExcluded.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.llbToShowExcluded.ForeColor = System.Drawing.Color.White
        Me.llbToShowExcluded.LinkColor = System.Drawing.Color.DarkBlue
        Me.llbToShowExcluded.Location = New System.Drawing.Point(20, 0)
        Me.llbToShowExcluded.Name = "llbToShowExcluded"
        Me.llbToShowExcluded.Size = New System.Drawing.Size(200, 20)
        Me.llbToShowExcluded.TabIndex = 1
        Me.llbToShowExcluded.TabStop = True
        Me.llbToShowExcluded.Text = "Function Exclusions (Show Options)"
        Me.llbToShowExcluded.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttOpt_1.SetToolTip(Me.llbToShowExcluded, "Show or Hide the lists of" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Functions that must be ignored.")
        Me.llbToShowExcluded.VisitedLinkColor = System.Drawing.Color.DarkSalmon
        '
        'Panel10
        '
        Me.Panel10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel10.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel10.Controls.Add(Me.llbToShowPhraseLimits)
        Me.Panel10.Location = New System.Drawing.Point(3, 321)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(220, 20)
        Me.Panel10.TabIndex = 20
        '
        'llbToShowPhraseLimits
        '
        Me.llbToShowPhraseLimits.AutoEllipsis = True
        Me.llbToShowPhraseLimits.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llbToShowPhraseLimits.Dock = System.Windows.Forms.DockStyle.Right
        Me.llbToShowPhraseLimits.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.llbToShowPhraseLimits.ForeColor = System.Drawing.Color.White
        Me.llbToShowPhraseLimits.LinkColor = System.Drawing.Color.DarkBlue
        Me.llbToShowPhraseLimits.Location = New System.Drawing.Point(20, 0)
        Me.llbToShowPhraseLimits.Name = "llbToShowPhraseLimits"
        Me.llbToShowPhraseLimits.Size = New System.Drawing.Size(200, 20)
        Me.llbToShowPhraseLimits.TabIndex = 1
        Me.llbToShowPhraseLimits.TabStop = True
        Me.llbToShowPhraseLimits.Text = "Define Phrase Limits (Show Options)"
        Me.llbToShowPhraseLimits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttOpt_1.SetToolTip(Me.llbToShowPhraseLimits, "Change the Phrase Size Limits" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or ignore File names" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or ignore Internet address" & _
        "es")
        Me.llbToShowPhraseLimits.VisitedLinkColor = System.Drawing.Color.DarkSalmon
        '
        'pnlReset
        '
        Me.pnlReset.Controls.Add(Me.llbResetToAllFactoryPrefs)
        Me.pnlReset.Controls.Add(Me.Label17)
        Me.pnlReset.Controls.Add(Me.llbResetToAllMyPrefs)
        Me.pnlReset.Location = New System.Drawing.Point(3, 440)
        Me.pnlReset.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlReset.Name = "pnlReset"
        Me.pnlReset.Size = New System.Drawing.Size(163, 60)
        Me.pnlReset.TabIndex = 21
        '
        'llbResetToAllFactoryPrefs
        '
        Me.llbResetToAllFactoryPrefs.AutoSize = True
        Me.llbResetToAllFactoryPrefs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llbResetToAllFactoryPrefs.Font = New System.Drawing.Font("Trebuchet MS", 8.0!, System.Drawing.FontStyle.Bold)
        Me.llbResetToAllFactoryPrefs.ForeColor = System.Drawing.Color.White
        Me.llbResetToAllFactoryPrefs.LinkColor = System.Drawing.Color.DarkBlue
        Me.llbResetToAllFactoryPrefs.Location = New System.Drawing.Point(65, 33)
        Me.llbResetToAllFactoryPrefs.Name = "llbResetToAllFactoryPrefs"
        Me.llbResetToAllFactoryPrefs.Size = New System.Drawing.Size(51, 16)
        Me.llbResetToAllFactoryPrefs.TabIndex = 16
        Me.llbResetToAllFactoryPrefs.TabStop = True
        Me.llbResetToAllFactoryPrefs.Text = "Defaults"
        Me.ttOpt_1.SetToolTip(Me.llbResetToAllFactoryPrefs, "Reset these selections to the ones when the application was installed.")
        Me.llbResetToAllFactoryPrefs.VisitedLinkColor = System.Drawing.Color.DarkSalmon
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(16, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(76, 16)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Reset All To..."
        '
        'llbResetToAllMyPrefs
        '
        Me.llbResetToAllMyPrefs.AutoSize = True
        Me.llbResetToAllMyPrefs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llbResetToAllMyPrefs.Font = New System.Drawing.Font("Trebuchet MS", 8.0!, System.Drawing.FontStyle.Bold)
        Me.llbResetToAllMyPrefs.ForeColor = System.Drawing.Color.White
        Me.llbResetToAllMyPrefs.LinkColor = System.Drawing.Color.DarkBlue
        Me.llbResetToAllMyPrefs.Location = New System.Drawing.Point(65, 17)
        Me.llbResetToAllMyPrefs.Name = "llbResetToAllMyPrefs"
        Me.llbResetToAllMyPrefs.Size = New System.Drawing.Size(93, 16)
        Me.llbResetToAllMyPrefs.TabIndex = 14
        Me.llbResetToAllMyPrefs.TabStop = True
        Me.llbResetToAllMyPrefs.Text = "My Preferences"
        Me.ttOpt_1.SetToolTip(Me.llbResetToAllMyPrefs, "Reset these selections to the ones you saved.")
        Me.llbResetToAllMyPrefs.VisitedLinkColor = System.Drawing.Color.DarkSalmon
        '
        'pnlPrefSet
        '
        Me.pnlPrefSet.AutoSize = True
        Me.pnlPrefSet.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlPrefSet.Controls.Add(Me.cbxSaveAsMyPreferences)
        Me.pnlPrefSet.Location = New System.Drawing.Point(229, 440)
        Me.pnlPrefSet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlPrefSet.Name = "pnlPrefSet"
        Me.pnlPrefSet.Size = New System.Drawing.Size(151, 60)
        Me.pnlPrefSet.TabIndex = 22
        '
        'cbxSaveAsMyPreferences
        '
        Me.cbxSaveAsMyPreferences.AutoSize = True
        Me.cbxSaveAsMyPreferences.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.cbxSaveAsMyPreferences.ForeColor = System.Drawing.Color.Black
        Me.cbxSaveAsMyPreferences.Location = New System.Drawing.Point(3, 36)
        Me.cbxSaveAsMyPreferences.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cbxSaveAsMyPreferences.Name = "cbxSaveAsMyPreferences"
        Me.cbxSaveAsMyPreferences.Size = New System.Drawing.Size(145, 20)
        Me.cbxSaveAsMyPreferences.TabIndex = 17
        Me.cbxSaveAsMyPreferences.Text = "Save as My Preferences"
        Me.ttOpt_1.SetToolTip(Me.cbxSaveAsMyPreferences, "Check this box to save these selections as your preferences.")
        Me.cbxSaveAsMyPreferences.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.AutoSize = True
        Me.Panel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(5, 4)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(218, 91)
        Me.Panel2.TabIndex = 6
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(16, 75)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(199, 16)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Display (updates on Next Use if saved)"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ttOpt_1
        '
        Me.ttOpt_1.ToolTipTitle = "Info"
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(395, 24)
        Me.lblTitle.TabIndex = 6
        Me.lblTitle.Text = "PhraseSwapper Options"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblTitle.Visible = False
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.Black
        Me.pnlHeader.Controls.Add(Me.lblTitle)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(672, 24)
        Me.pnlHeader.TabIndex = 7
        '
        'frmToolOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(672, 522)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.pnlLayoutTable)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Trebuchet MS", 8.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmToolOptions"
        Me.ShowInTaskbar = False
        Me.Text = "Options for PhraseSwapper"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.Maroon
        Me.pnlLayoutTable.ResumeLayout(False)
        Me.pnlLayoutTable.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlBranding.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlExcludeHeaders.ResumeLayout(False)
        Me.pnlExcludeHeaders.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlExcludeDetails.ResumeLayout(False)
        Me.pnlExcludeDetails.PerformLayout()
        Me.pnlPhraseLimitDetail.ResumeLayout(False)
        Me.pnlPhraseLimitDetail.PerformLayout()
        Me.pnlPhraseLimitHdrs.ResumeLayout(False)
        Me.pnlPhraseLimitHdrs.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.pnlReset.ResumeLayout(False)
        Me.pnlReset.PerformLayout()
        Me.pnlPrefSet.ResumeLayout(False)
        Me.pnlPrefSet.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlHeader.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlLayoutTable As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlBranding As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlExcludeHeaders As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pnlExcludeDetails As System.Windows.Forms.Panel
    Friend WithEvents pnlPhraseLimitDetail As System.Windows.Forms.Panel
    Friend WithEvents txtMinPhraseLen As System.Windows.Forms.TextBox
    Friend WithEvents pnlPhraseLimitHdrs As System.Windows.Forms.Panel
    Friend WithEvents txtNumLibrary As System.Windows.Forms.TextBox
    Friend WithEvents txtNumTarget As System.Windows.Forms.TextBox
    Friend WithEvents txtSwapFuncExclud As System.Windows.Forms.TextBox
    Friend WithEvents txtAcquireFuncExclud As System.Windows.Forms.TextBox
    Friend WithEvents txtNumRecent As System.Windows.Forms.TextBox
    Friend WithEvents btnSwapFnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAcquireFnRemove As System.Windows.Forms.Button
    Friend WithEvents btnSwapFnAdd As System.Windows.Forms.Button
    Friend WithEvents btnAcquireFnAdd As System.Windows.Forms.Button
    Friend WithEvents ttOpt_1 As System.Windows.Forms.ToolTip
    Friend WithEvents lstSwapFuncExclud As System.Windows.Forms.ListBox
    Friend WithEvents lstAcquireFuncExclud As System.Windows.Forms.ListBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSymbolList As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents llbResetToMyAcquire As System.Windows.Forms.LinkLabel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents llbResetToFactoryAcquire As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents llbResetToFactorySwap As System.Windows.Forms.LinkLabel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents llbResetToMySwap As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlReset As System.Windows.Forms.Panel
    Friend WithEvents llbResetToAllFactoryPrefs As System.Windows.Forms.LinkLabel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents llbResetToAllMyPrefs As System.Windows.Forms.LinkLabel
    Friend WithEvents llbToShowPhraseLimits As System.Windows.Forms.LinkLabel
    Friend WithEvents llbResetToFactoryLimits As System.Windows.Forms.LinkLabel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents llbResetToMyLimits As System.Windows.Forms.LinkLabel
    Friend WithEvents llbToShowExcluded As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlPrefSet As System.Windows.Forms.Panel
    Friend WithEvents cbxSaveAsMyPreferences As System.Windows.Forms.CheckBox
    Friend WithEvents txtMaxPhraseLen As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbxIgnoreURL As System.Windows.Forms.CheckBox
    Friend WithEvents cbxIgnoreFileNames As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents cbxVanillaForms As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
End Class
