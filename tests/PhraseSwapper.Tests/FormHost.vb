Imports System.Reflection
Imports System.Threading
Imports ClosedXML.Excel
Imports PhraseSwapper

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's main form as the program does (its default instance, which the run also
''' reads), answers the dialogs it opens, and makes workbooks to work on.
''' </summary>
Friend Module FormHost

    Friend ReadOnly Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "PhraseSwapperTests", Guid.NewGuid.ToString("N"))).FullName

    ''' <summary>Every dialog seen since the form started, in order.</summary>
    Friend ReadOnly Dialogs As New List(Of Form)

    ''' <summary>What to do with a dialog, by its type name; any other dialog is closed.</summary>
    Friend ReadOnly Answers As New Dictionary(Of String, Action(Of Form))

    Private boolHooked As Boolean

    Friend Function StartForm() As frmMain
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        For Each frmLeft As frmMain In Application.OpenForms.OfType(Of frmMain).ToArray
            frmLeft.Close()
        Next
        Dialogs.Clear()
        Answers.Clear()
        If Not boolHooked Then AddHandler Application.Idle, AddressOf AnswerDialogs
        boolHooked = True
        Dim frm As frmMain = PhraseSwapper.My.MyProject.Forms.frmMain
        frm.Show()
        Pump()
        Return frm
    End Function

    Friend Sub EndForm(ByVal frm As frmMain)
        frm.Close()
        Pump()
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToArray
            If TypeOf frmOpen Is frmMain OrElse Dialogs.Contains(frmOpen) OrElse Not frmOpen.Visible Then Continue For
            Dialogs.Add(frmOpen)
            Dim actAnswer As Action(Of Form) = Nothing
            If Answers.TryGetValue(frmOpen.GetType.Name, actAnswer) Then actAnswer(frmOpen) Else frmOpen.Close()
        Next
    End Sub

    ''' <summary>The text a message box shows.</summary>
    Friend Function MessageText(ByVal m As Form) As String
        Return CStr(m.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(m))
    End Function

    ''' <summary>The titles of the message boxes shown so far.</summary>
    Friend Function MessageTitles() As String()
        Return Dialogs.Where(Function(d) d.GetType.Name = "MessageBoxForm").Select(Function(d) d.Text).ToArray
    End Function

    Friend Function DialogTitles() As String()
        Return Dialogs.Select(Function(d) d.Text).ToArray
    End Function

    Friend Sub Pump()
        For intI As Integer = 1 To 10
            Application.DoEvents()
            Thread.Sleep(5)
        Next
    End Sub

    ''' <summary>Waits for the background run to end and the form to take it back.</summary>
    Friend Sub WaitForRun(ByVal frm As frmMain)
        Dim dteLimit As Date = Now.AddSeconds(60)
        ' A question the run asks opens inside DoEvents, where Mono raises no Idle: a timer answers it.
        Using tmrAnswer As New System.Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
            AddHandler tmrAnswer.Tick, AddressOf AnswerDialogs
            Pump()
            Do While (frm.bac_Worker.IsBusy OrElse frm.btn_Interrupt.Visible) AndAlso Now < dteLimit
                Application.DoEvents()
                Thread.Sleep(10)
            Loop
            Pump()
        End Using
    End Sub

    ''' <summary>Raises a control's event as a user's action would, e.g. Fire(lst, "DoubleClick").</summary>
    Friend Sub Fire(ByVal ctl As Object, ByVal strEvent As String, Optional ByVal e As EventArgs = Nothing)
        Dim oMethod As MethodInfo = ctl.GetType.GetMethod("On" & strEvent, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        oMethod.Invoke(ctl, {If(e, EventArgs.Empty)})
        Pump()
    End Sub

    ''' <summary>Opens a workbook and makes it the target or the library with that button.</summary>
    Friend Function Pick(ByVal btnRole As Button, ByVal strPath As String) As String
        Dim frm As frmMain = DirectCast(btnRole.FindForm(), frmMain)
        Dim strName As String = IO.Path.GetFileName(strPath)
        frm.OpenTheFile(strPath)
        frm.lstOpenWbks.SelectedItem = strName
        Fire(frm.lstOpenWbks, "Click")
        btnRole.PerformClick()
        Pump()
        Return strName
    End Function

    Friend Function FileDrop(ByVal ParamArray strPaths() As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, strPaths), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
    End Function

    Friend Function MakeBook(ByVal strName As String, ByVal fill As Action(Of XLWorkbook)) As String
        Dim strPath As String = IO.Path.Combine(Folder, strName)
        Using wb As New XLWorkbook()
            fill(wb)
            wb.SaveAs(strPath)
        End Using
        Return strPath
    End Function

    ''' <summary>A workbook as the running (stand-in) Excel holds it.</summary>
    Friend Function OpenBook(ByVal strName As String) As Microsoft.Office.Interop.Excel.Workbook
        Return New Microsoft.Office.Interop.Excel.Application().Workbooks(strName)
    End Function

    Friend Function Items(ByVal oItems As IEnumerable) As String()
        Return oItems.Cast(Of Object).Select(Function(o) o.ToString).ToArray
    End Function

End Module
