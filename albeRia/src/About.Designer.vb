<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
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
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelCompanyName As System.Windows.Forms.Label
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(About))
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblDash2 = New System.Windows.Forms.Label
        Me.lblDash1 = New System.Windows.Forms.Label
        Me.tbxPart5 = New System.Windows.Forms.MaskedTextBox
        Me.imgError = New System.Windows.Forms.PictureBox
        Me.tbxPart4 = New System.Windows.Forms.MaskedTextBox
        Me.tbxPart3 = New System.Windows.Forms.MaskedTextBox
        Me.tbxPart2 = New System.Windows.Forms.MaskedTextBox
        Me.tbxPart1 = New System.Windows.Forms.MaskedTextBox
        Me.lblEnterSN = New System.Windows.Forms.Label
        Me.lblSerialNo = New System.Windows.Forms.Label
        Me.LabelCompanyName = New System.Windows.Forms.Label
        Me.LabelCopyright = New System.Windows.Forms.Label
        Me.LabelProductName = New System.Windows.Forms.Label
        Me.LabelVersion = New System.Windows.Forms.Label
        Me.lblDash3 = New System.Windows.Forms.Label
        Me.lblDash4 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnNext = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblTrialNotice = New System.Windows.Forms.Label
        Me.TableLayoutPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.imgError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.ColumnCount = 2
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 67.0!))
        Me.TableLayoutPanel.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.PictureBox1, 0, 1)
        Me.TableLayoutPanel.Controls.Add(Me.PictureBox2, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Panel2, 1, 1)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel.Font = New System.Drawing.Font("Trebuchet MS", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TableLayoutPanel.Location = New System.Drawing.Point(9, 9)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 2
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(493, 251)
        Me.TableLayoutPanel.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.lblDash2)
        Me.Panel1.Controls.Add(Me.lblDash1)
        Me.Panel1.Controls.Add(Me.tbxPart5)
        Me.Panel1.Controls.Add(Me.imgError)
        Me.Panel1.Controls.Add(Me.tbxPart4)
        Me.Panel1.Controls.Add(Me.tbxPart3)
        Me.Panel1.Controls.Add(Me.tbxPart2)
        Me.Panel1.Controls.Add(Me.tbxPart1)
        Me.Panel1.Controls.Add(Me.lblEnterSN)
        Me.Panel1.Controls.Add(Me.lblSerialNo)
        Me.Panel1.Controls.Add(Me.LabelCompanyName)
        Me.Panel1.Controls.Add(Me.LabelCopyright)
        Me.Panel1.Controls.Add(Me.LabelProductName)
        Me.Panel1.Controls.Add(Me.LabelVersion)
        Me.Panel1.Controls.Add(Me.lblDash3)
        Me.Panel1.Controls.Add(Me.lblDash4)
        Me.Panel1.Location = New System.Drawing.Point(165, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(323, 182)
        Me.Panel1.TabIndex = 1
        '
        'lblDash2
        '
        Me.lblDash2.AutoSize = True
        Me.lblDash2.Location = New System.Drawing.Point(129, 159)
        Me.lblDash2.Name = "lblDash2"
        Me.lblDash2.Size = New System.Drawing.Size(12, 16)
        Me.lblDash2.TabIndex = 18
        Me.lblDash2.Text = "-"
        '
        'lblDash1
        '
        Me.lblDash1.AutoSize = True
        Me.lblDash1.Location = New System.Drawing.Point(77, 159)
        Me.lblDash1.Name = "lblDash1"
        Me.lblDash1.Size = New System.Drawing.Size(12, 16)
        Me.lblDash1.TabIndex = 17
        Me.lblDash1.Text = "-"
        '
        'tbxPart5
        '
        Me.tbxPart5.AllowPromptAsInput = False
        Me.tbxPart5.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.tbxPart5.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.tbxPart5.Location = New System.Drawing.Point(251, 155)
        Me.tbxPart5.Mask = ">AAA"
        Me.tbxPart5.Name = "tbxPart5"
        Me.tbxPart5.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.tbxPart5.Size = New System.Drawing.Size(27, 20)
        Me.tbxPart5.TabIndex = 4
        Me.tbxPart5.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'imgError
        '
        Me.imgError.BackColor = System.Drawing.Color.Transparent
        Me.imgError.Image = My.Resources.Resources._error
        Me.imgError.Location = New System.Drawing.Point(284, 153)
        Me.imgError.Name = "imgError"
        Me.imgError.Size = New System.Drawing.Size(24, 26)
        Me.imgError.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgError.TabIndex = 4
        Me.imgError.TabStop = False
        Me.imgError.Visible = False
        '
        'tbxPart4
        '
        Me.tbxPart4.AllowPromptAsInput = False
        Me.tbxPart4.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.tbxPart4.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.tbxPart4.Location = New System.Drawing.Point(192, 155)
        Me.tbxPart4.Mask = ">AAAAA"
        Me.tbxPart4.Name = "tbxPart4"
        Me.tbxPart4.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.tbxPart4.Size = New System.Drawing.Size(36, 20)
        Me.tbxPart4.TabIndex = 3
        Me.tbxPart4.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'tbxPart3
        '
        Me.tbxPart3.AllowPromptAsInput = False
        Me.tbxPart3.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.tbxPart3.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.tbxPart3.Location = New System.Drawing.Point(141, 155)
        Me.tbxPart3.Mask = ">AAAAA"
        Me.tbxPart3.Name = "tbxPart3"
        Me.tbxPart3.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.tbxPart3.Size = New System.Drawing.Size(36, 20)
        Me.tbxPart3.TabIndex = 2
        Me.tbxPart3.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'tbxPart2
        '
        Me.tbxPart2.AllowPromptAsInput = False
        Me.tbxPart2.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.tbxPart2.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.tbxPart2.Location = New System.Drawing.Point(90, 155)
        Me.tbxPart2.Mask = ">AAAAA"
        Me.tbxPart2.Name = "tbxPart2"
        Me.tbxPart2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.tbxPart2.Size = New System.Drawing.Size(36, 20)
        Me.tbxPart2.TabIndex = 1
        Me.tbxPart2.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'tbxPart1
        '
        Me.tbxPart1.AllowPromptAsInput = False
        Me.tbxPart1.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.tbxPart1.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.tbxPart1.Location = New System.Drawing.Point(39, 155)
        Me.tbxPart1.Mask = ">AAAAA"
        Me.tbxPart1.Name = "tbxPart1"
        Me.tbxPart1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.tbxPart1.Size = New System.Drawing.Size(36, 20)
        Me.tbxPart1.TabIndex = 0
        Me.tbxPart1.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'lblEnterSN
        '
        Me.lblEnterSN.AutoSize = True
        Me.lblEnterSN.Location = New System.Drawing.Point(3, 136)
        Me.lblEnterSN.Name = "lblEnterSN"
        Me.lblEnterSN.Size = New System.Drawing.Size(317, 16)
        Me.lblEnterSN.TabIndex = 6
        Me.lblEnterSN.Text = "Please Enter your Registration Number to unlock all resources"
        '
        'lblSerialNo
        '
        Me.lblSerialNo.AutoSize = True
        Me.lblSerialNo.Location = New System.Drawing.Point(3, 109)
        Me.lblSerialNo.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblSerialNo.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblSerialNo.Name = "lblSerialNo"
        Me.lblSerialNo.Size = New System.Drawing.Size(51, 16)
        Me.lblSerialNo.TabIndex = 1
        Me.lblSerialNo.Text = "Serial No"
        Me.lblSerialNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCompanyName
        '
        Me.LabelCompanyName.AutoSize = True
        Me.LabelCompanyName.Location = New System.Drawing.Point(3, 82)
        Me.LabelCompanyName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelCompanyName.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelCompanyName.Name = "LabelCompanyName"
        Me.LabelCompanyName.Size = New System.Drawing.Size(83, 16)
        Me.LabelCompanyName.TabIndex = 0
        Me.LabelCompanyName.Text = "Company Name"
        Me.LabelCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.LabelCopyright.Location = New System.Drawing.Point(3, 55)
        Me.LabelCopyright.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelCopyright.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelCopyright.MinimumSize = New System.Drawing.Size(23, 0)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(58, 16)
        Me.LabelCopyright.TabIndex = 0
        Me.LabelCopyright.Text = "Copyright"
        Me.LabelCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.Location = New System.Drawing.Point(3, 1)
        Me.LabelProductName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelProductName.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelProductName.Name = "LabelProductName"
        Me.LabelProductName.Size = New System.Drawing.Size(78, 16)
        Me.LabelProductName.TabIndex = 0
        Me.LabelProductName.Text = "Product Name"
        Me.LabelProductName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.Location = New System.Drawing.Point(3, 28)
        Me.LabelVersion.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelVersion.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(46, 16)
        Me.LabelVersion.TabIndex = 0
        Me.LabelVersion.Text = "Version"
        Me.LabelVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDash3
        '
        Me.lblDash3.AutoSize = True
        Me.lblDash3.Location = New System.Drawing.Point(181, 159)
        Me.lblDash3.Name = "lblDash3"
        Me.lblDash3.Size = New System.Drawing.Size(12, 16)
        Me.lblDash3.TabIndex = 19
        Me.lblDash3.Text = "-"
        '
        'lblDash4
        '
        Me.lblDash4.AutoSize = True
        Me.lblDash4.Location = New System.Drawing.Point(240, 159)
        Me.lblDash4.Name = "lblDash4"
        Me.lblDash4.Size = New System.Drawing.Size(12, 16)
        Me.lblDash4.TabIndex = 16
        Me.lblDash4.Text = "-"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 191)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(151, 49)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnNext, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(137, 25)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'btnNext
        '
        Me.btnNext.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNext.Location = New System.Drawing.Point(3, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(67, 23)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "Next"
        Me.btnNext.Visible = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.Gumshoe1
        Me.PictureBox2.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(151, 175)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.lblTrialNotice)
        Me.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel2.Location = New System.Drawing.Point(204, 191)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(286, 57)
        Me.Panel2.TabIndex = 1
        '
        'lblTrialNotice
        '
        Me.lblTrialNotice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTrialNotice.AutoSize = True
        Me.lblTrialNotice.Location = New System.Drawing.Point(166, 6)
        Me.lblTrialNotice.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblTrialNotice.MaximumSize = New System.Drawing.Size(0, 17)
        Me.lblTrialNotice.MinimumSize = New System.Drawing.Size(23, 0)
        Me.lblTrialNotice.Name = "lblTrialNotice"
        Me.lblTrialNotice.Size = New System.Drawing.Size(114, 16)
        Me.lblTrialNotice.TabIndex = 4
        Me.lblTrialNotice.Text = "Press Cancel for Trial"
        Me.lblTrialNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(511, 269)
        Me.Controls.Add(Me.TableLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About PhraseSwapper"
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.TableLayoutPanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.imgError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblSerialNo As System.Windows.Forms.Label
    Friend WithEvents lblEnterSN As System.Windows.Forms.Label
    Friend WithEvents tbxPart1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblDash3 As System.Windows.Forms.Label
    Friend WithEvents lblDash2 As System.Windows.Forms.Label
    Friend WithEvents lblDash1 As System.Windows.Forms.Label
    Friend WithEvents lblDash4 As System.Windows.Forms.Label
    Friend WithEvents tbxPart5 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tbxPart4 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tbxPart3 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tbxPart2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents imgError As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblTrialNotice As System.Windows.Forms.Label

End Class
