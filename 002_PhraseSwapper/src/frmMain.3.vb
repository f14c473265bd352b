Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Control Declarations"

#End Region

End Class
