Imports Microsoft.Office.Interop
Imports System.Windows.Forms

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '---------------- Controls: STARTUP PANEL -------------------------

    'cb label

    'cb range

    'cb Sheet

    '---------------- Controls: SWAP PANEL -------------------------

    '--------Controls: TARGET FRAME -------

    '--------Controls: MENU STRIP ---------

End Class
