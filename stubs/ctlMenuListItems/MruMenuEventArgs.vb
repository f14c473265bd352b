' Stand-in for the outside recent-files menu component (ctlMenuListItems): the event data and
' display style that go with MruMenuManager.
Namespace ctlMenuListItems

    ''' <summary>How MruMenuManager labels its items.</summary>
    Public Enum MruListDisplayStyle
        ''' <summary>Each file is shown after its place in the list: "1 ", "2 ", ...</summary>
        AsNumbers = 0
    End Enum

    ''' <summary>Data for MruMenuManager.MruMenuItemClick: the file that was picked.</summary>
    Public Class MruMenuItemClickEventArgs
        Inherits EventArgs

        Public Sub New(filename As String)
            Me.Filename = filename
        End Sub

        Public ReadOnly Property Filename As String
    End Class

    ''' <summary>
    ''' Data for MruMenuManager.MruMenuItemFileMissing: the file that was picked but no longer
    ''' exists. Setting RemoveFromMru drops it from the list and the menu.
    ''' </summary>
    Public Class MruMenuItemFileMissingEventArgs
        Inherits EventArgs

        Public Sub New(filename As String)
            Me.Filename = filename
        End Sub

        Public ReadOnly Property Filename As String

        Public Property RemoveFromMru As Boolean
    End Class

End Namespace
