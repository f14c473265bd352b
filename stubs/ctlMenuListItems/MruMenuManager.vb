' Stand-in for the outside recent-files menu component (ctlMenuListItems.MruMenuManager):
' keeps a list of recently used files, shows it under a ToolStripMenuItem and keeps it across runs.
Namespace ctlMenuListItems

    ''' <summary>
    ''' Keeps recently used file names, most recent first and without duplicates, shows them as
    ''' items under <see cref="MruListMenu"/> and stores them in a small file per <see cref="SettingsKey"/>.
    ''' </summary>
    Public Class MruMenuManager
        Inherits Component
        Implements ISupportInitialize

        ' Used until the program sets its own maximum: the largest the program accepts, so that
        ' nothing stored is cut off before the program's setting arrives.
        Private Const DefaultMaximumItems As Integer = 24

        Private ReadOnly files As New List(Of String)
        Private ReadOnly shownItems As New List(Of ToolStripMenuItem)
        Private shownIn As ToolStripMenuItem
        Private menu As ToolStripMenuItem
        Private maxItems As Integer = DefaultMaximumItems
        Private initializing As Boolean

        ''' <summary>Raised when a listed file that exists is clicked.</summary>
        Public Event MruMenuItemClick As EventHandler(Of MruMenuItemClickEventArgs)

        ''' <summary>Raised when a listed file that no longer exists is clicked.</summary>
        Public Event MruMenuItemFileMissing As EventHandler(Of MruMenuItemFileMissingEventArgs)

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>How the items are labelled.</summary>
        Public Property DisplayStyle As MruListDisplayStyle = MruListDisplayStyle.AsNumbers

        ''' <summary>The menu item whose drop-down shows the files.</summary>
        Public Property MruListMenu As ToolStripMenuItem
            Get
                Return menu
            End Get
            Set(value As ToolStripMenuItem)
                menu = value
                If Not initializing Then RefreshMenu()
            End Set
        End Property

        ''' <summary>The name under which the list is kept between runs.</summary>
        Public Property SettingsKey As String

        ''' <summary>The most files listed; lowering it drops the oldest.</summary>
        Public Property MaximumItems As Integer
            Get
                Return maxItems
            End Get
            Set(value As Integer)
                maxItems = Math.Max(0, value)
                If files.Count > maxItems AndAlso Not initializing Then
                    TrimToMaximum()
                    RefreshMenu()
                    Save()
                End If
            End Set
        End Property

        ''' <summary>Puts a file at the top of the list, removing an earlier entry for it.</summary>
        Public Sub Add(filename As String)
            If String.IsNullOrWhiteSpace(filename) Then Return
            RemoveEntry(filename)
            files.Insert(0, filename)
            TrimToMaximum()
            RefreshMenu()
            Save()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            initializing = True
        End Sub

        ''' <summary>Loads the stored list and shows it, once the designer has set the properties.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            initializing = False
            Load()
            TrimToMaximum()
            RefreshMenu()
        End Sub

        Private Sub Item_Click(sender As Object, e As EventArgs)
            Dim filename = CStr(DirectCast(sender, ToolStripMenuItem).Tag)
            If File.Exists(filename) Then
                RaiseEvent MruMenuItemClick(Me, New MruMenuItemClickEventArgs(filename))
            Else
                Dim args As New MruMenuItemFileMissingEventArgs(filename)
                RaiseEvent MruMenuItemFileMissing(Me, args)
                If args.RemoveFromMru AndAlso RemoveEntry(filename) Then
                    RefreshMenu()
                    Save()
                End If
            End If
        End Sub

        Private Function RemoveEntry(filename As String) As Boolean
            Dim index = files.FindIndex(Function(f) String.Equals(f, filename, StringComparison.OrdinalIgnoreCase))
            If index < 0 Then Return False
            files.RemoveAt(index)
            Return True
        End Function

        Private Sub TrimToMaximum()
            If files.Count > maxItems Then files.RemoveRange(maxItems, files.Count - maxItems)
        End Sub

        ' Replaces the items this component put in the menu with one item per listed file.
        Private Sub RefreshMenu()
            For Each item In shownItems
                If shownIn IsNot Nothing Then shownIn.DropDownItems.Remove(item)
                RemoveHandler item.Click, AddressOf Item_Click
                item.Dispose()
            Next
            shownItems.Clear()
            shownIn = menu
            If menu Is Nothing Then Return

            For index = 0 To files.Count - 1
                Dim item As New ToolStripMenuItem(ItemText(index, files(index))) With {.Tag = files(index)}
                AddHandler item.Click, AddressOf Item_Click
                shownItems.Add(item)
                menu.DropDownItems.Add(item)
            Next
            menu.Enabled = menu.DropDownItems.Count > 0
        End Sub

        Private Function ItemText(index As Integer, filename As String) As String
            ' A single "&" would be taken as a mnemonic marker and hidden.
            Dim shown = filename.Replace("&", "&&")
            If DisplayStyle = MruListDisplayStyle.AsNumbers Then shown = (index + 1).ToString() & " " & shown
            Return shown
        End Function

        ' One file per key under the user's application-data folder; Nothing when there is no key.
        Private Function StorePath() As String
            If String.IsNullOrWhiteSpace(SettingsKey) Then Return Nothing
            Dim name = SettingsKey.Trim()
            For Each bad In Path.GetInvalidFileNameChars()
                name = name.Replace(bad, "_"c)
            Next
            Dim folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ctlMenuListItems")
            Return Path.Combine(folder, name & ".txt")
        End Function

        Private Sub Load()
            files.Clear()
            Dim store = StorePath()
            If store Is Nothing OrElse Not File.Exists(store) Then Return
            Try
                For Each line In File.ReadAllLines(store, Text.Encoding.UTF8)
                    If line.Trim().Length > 0 AndAlso Not files.Exists(Function(f) String.Equals(f, line, StringComparison.OrdinalIgnoreCase)) Then
                        files.Add(line)
                    End If
                Next
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                ' An unreadable store leaves the list empty rather than stopping the program.
            End Try
        End Sub

        Private Sub Save()
            Dim store = StorePath()
            If store Is Nothing Then Return
            Try
                Directory.CreateDirectory(Path.GetDirectoryName(store))
                File.WriteAllLines(store, files, Text.Encoding.UTF8)
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                ' The list still works for this run when it cannot be written.
            End Try
        End Sub

    End Class

End Namespace
