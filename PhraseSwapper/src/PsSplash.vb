''' <summary>
''' Splash screen shown by the application framework at start-up (on its own thread, so it must
''' not touch frmMain or Excel), and the Help > About dialog (frmMain.ShowAbout). Shows the title,
''' version and copyright from My.Application.Info. The framework closes the splash itself; when
''' shown as a dialog, the Close button, Esc or a click closes it.
''' </summary>
Public Class PsSplash
    Inherits Form

    Private ReadOnly lblTitle As New Label
    Private ReadOnly lblVersion As New Label
    Private ReadOnly lblCopyright As New Label
    Private ReadOnly btnClose As New Button

    Public Sub New()
        Me.SuspendLayout()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(360, 170)
        Me.BackColor = Color.White

        lblTitle.Font = New Font("Trebuchet MS", 16.0!, FontStyle.Bold)
        lblTitle.SetBounds(12, 20, 336, 36)
        lblVersion.SetBounds(12, 66, 336, 20)
        lblCopyright.SetBounds(12, 90, 336, 20)
        For Each lbl As Label In New Label() {lblTitle, lblVersion, lblCopyright}
            lbl.TextAlign = ContentAlignment.MiddleCenter
            AddHandler lbl.Click, AddressOf CloseIfDialog
        Next

        btnClose.Text = "Close"
        btnClose.DialogResult = DialogResult.Cancel
        btnClose.SetBounds(143, 128, 75, 25)
        btnClose.Visible = False

        Me.CancelButton = btnClose
        Me.Controls.AddRange(New Control() {lblTitle, lblVersion, lblCopyright, btnClose})
        Me.ResumeLayout(False)
    End Sub

    Private Sub PsSplash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strTitle As String = My.Application.Info.Title
        If strTitle = "" Then strTitle = IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        Me.Text = strTitle
        lblTitle.Text = strTitle
        lblVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        lblCopyright.Text = My.Application.Info.Copyright
        ' Only the About dialog offers a way to close; the framework closes the start-up splash.
        btnClose.Visible = Me.Modal
    End Sub

    Private Sub CloseIfDialog(sender As Object, e As EventArgs) Handles MyBase.Click
        If Me.Modal Then Me.Close()
    End Sub

    ' A borderless form has no frame, so draw a thin one.
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle, Color.DimGray, ButtonBorderStyle.Solid)
    End Sub
End Class
