' Stand-in for Microsoft Excel: the application. Every New Application() is a view of one running
' Excel: the open workbooks, the settings and the lock that guards them are shared.
Imports System.Globalization
Imports System.IO
Imports System.Threading

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>The state of the one running Excel, and the lock every member takes.</summary>
    Friend Module Xl
        Friend ReadOnly Gate As New Object()
        Friend ReadOnly Books As New List(Of Workbook)
        Friend ActiveBook As Workbook
        Friend NewBookCount As Integer
        Private ReadOnly Apps As New List(Of WeakReference)
        Private ExitHooked As Boolean

        Friend Function Read(Of T)(f As Func(Of T)) As T
            SyncLock Gate
                Return f()
            End SyncLock
        End Function

        ''' <summary>Runs a change to a workbook under the lock and marks the workbook changed.</summary>
        Friend Sub Edit(book As Workbook, change As Action)
            SyncLock Gate
                change()
                book.Changed = True
            End SyncLock
        End Sub

        Friend Sub AddBook(book As Workbook)
            Books.Add(book)
            ActiveBook = book
            If Not ExitHooked Then
                ExitHooked = True
                AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf SaveChangedBooks
            End If
        End Sub

        Friend Sub Register(app As Application)
            SyncLock Gate
                Apps.RemoveAll(Function(w) Not w.IsAlive)
                Apps.Add(New WeakReference(app))
            End SyncLock
        End Sub

        ''' <summary>Raises an application event on every live Application, outside the lock.</summary>
        Friend Sub Raise(handler As Action(Of Application))
            If Not Application.EventsOn Then Return
            Dim live As List(Of Application)
            SyncLock Gate
                live = Apps.Select(Function(w) TryCast(w.Target, Application)).Where(Function(a) a IsNot Nothing).ToList()
            End SyncLock
            For Each app In live
                Try
                    handler(app)
                Catch ex As Exception
                    ' As with COM event sinks, a failing handler does not reach the caller.
                End Try
            Next
        End Sub

        ''' <summary>
        ''' There is no spreadsheet window here in which a user would save, so at exit every changed
        ''' workbook is written back to its file (a new one as Name.xlsx in the working folder).
        ''' </summary>
        Private Sub SaveChangedBooks(sender As Object, e As EventArgs)
            If Not Monitor.TryEnter(Gate, TimeSpan.FromSeconds(10)) Then Return
            Try
                For Each book In Books.Where(Function(b) b.Changed)
                    Try
                        book.Save()
                    Catch ex As Exception
                        Console.Error.WriteLine("Excel stand-in: " & book.Name & " was not saved: " & ex.Message)
                    End Try
                Next
            Finally
                Monitor.Exit(Gate)
            End Try
        End Sub

        Friend Function NoModel(what As String) As Exception
            Return New NotSupportedException(what & " cannot be read or changed here: ClosedXML has no model for it.")
        End Function
    End Module

    ''' <summary>A collection read afresh, under the lock, each time it is counted or walked.</summary>
    Public MustInherit Class Items(Of T)
        Implements IEnumerable

        Friend MustOverride Function All() As List(Of T)

        Public ReadOnly Property Count As Integer
            Get
                Return Read(Function() All().Count)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Read(Function() All()).GetEnumerator()
        End Function
    End Class

    Public Class Application
        Private Shared _visible As Boolean
        Private Shared _screenUpdating As Boolean = True
        Private Shared _enableEvents As Boolean = True
        Private Shared _displayStatusBar As Boolean = True
        Private Shared _statusBar As Object = False
        Private Shared _calculation As XlCalculation = XlCalculation.xlCalculationAutomatic
        Private Shared _cursor As XlMousePointer = XlMousePointer.xlDefault
        Private Shared _security As Global.Microsoft.Office.Core.MsoAutomationSecurity =
            Global.Microsoft.Office.Core.MsoAutomationSecurity.msoAutomationSecurityLow

        Public Event NewWorkbook(Wb As Workbook)
        Public Event WorkbookOpen(Wb As Workbook)
        Public Event WorkbookBeforeClose(Wb As Workbook, ByRef Cancel As Boolean)
        Public Event WorkbookBeforeSave(Wb As Workbook, SaveAsUI As Boolean, ByRef Cancel As Boolean)
        Public Event WorkbookNewSheet(Wb As Workbook, Sh As Object)

        Public Sub New()
            Register(Me)
        End Sub

        Friend Shared ReadOnly Property EventsOn As Boolean
            Get
                Return _enableEvents
            End Get
        End Property

        Friend Sub OnNewWorkbook(book As Workbook)
            RaiseEvent NewWorkbook(book)
        End Sub

        Friend Sub OnWorkbookOpen(book As Workbook)
            RaiseEvent WorkbookOpen(book)
        End Sub

        Friend Sub OnWorkbookNewSheet(book As Workbook, sheet As Worksheet)
            RaiseEvent WorkbookNewSheet(book, sheet)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return New Workbooks()
            End Get
        End Property

        ''' <summary>The active cell of the active sheet of the active workbook; Nothing with no workbook open.</summary>
        Public ReadOnly Property ActiveCell As Range
            Get
                Return Read(Function()
                                If ActiveBook Is Nothing Then Return Nothing
                                Dim sheet = ActiveBook.ActiveSheet()
                                Dim cell = sheet.XL.ActiveCell
                                If cell Is Nothing Then Return sheet.CellAt(1, 1)
                                Return sheet.CellAt(cell.Address.RowNumber, cell.Address.ColumnNumber)
                            End Function)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return ActiveSheetCells().Rows
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return ActiveSheetCells().Columns
            End Get
        End Property

        Private Function ActiveSheetCells() As Range
            Return Read(Function()
                            If ActiveBook Is Nothing Then Throw New InvalidOperationException("No workbook is open.")
                            Return ActiveBook.ActiveSheet().Cells
                        End Function)
        End Function

        Public ReadOnly Property Version As String
            Get
                ' Always "16.0" in this stub, whatever is installed, while Excel reports the
                ' version of the application that is running.
                Return "16.0"
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                ' Only the shared flag is stored here and no window appears or hides, while
                ' setting Visible in Excel shows or hides the application window.
                _visible = value
            End Set
        End Property

        Public Property ScreenUpdating As Boolean
            Get
                Return _screenUpdating
            End Get
            Set(value As Boolean)
                ' Stored only and read back, with nothing redrawn or held back, while False in
                ' Excel stops the screen from redrawing until it is set True again.
                _screenUpdating = value
            End Set
        End Property

        Public Property EnableEvents As Boolean
            Get
                Return _enableEvents
            End Get
            Set(value As Boolean)
                _enableEvents = value
            End Set
        End Property

        Public Property DisplayStatusBar As Boolean
            Get
                Return _displayStatusBar
            End Get
            Set(value As Boolean)
                _displayStatusBar = value
            End Set
        End Property

        ''' <summary>A message, or False when Excel shows its own text.</summary>
        Public Property StatusBar As Object
            Get
                Return _statusBar
            End Get
            Set(value As Object)
                _statusBar = value
            End Set
        End Property

        Public Property Calculation As XlCalculation
            Get
                Return _calculation
            End Get
            Set(value As XlCalculation)
                ' Stored only: no formula is ever recalculated here, while in Excel this switches
                ' the calculation mode of the running application.
                _calculation = value
            End Set
        End Property

        Public Property Cursor As XlMousePointer
            Get
                Return _cursor
            End Get
            Set(value As XlMousePointer)
                _cursor = value
            End Set
        End Property

        Public Property AutomationSecurity As Global.Microsoft.Office.Core.MsoAutomationSecurity
            Get
                Return _security
            End Get
            Set(value As Global.Microsoft.Office.Core.MsoAutomationSecurity)
                _security = value
            End Set
        End Property

        ''' <summary>Regional settings; this Excel runs with the invariant (en-US style) ones.</summary>
        Public ReadOnly Property International(Optional Index As Object = Nothing) As Object
            Get
                Dim culture = CultureInfo.InvariantCulture
                Select Case CType(Index, XlApplicationInternational)
                    Case XlApplicationInternational.xlListSeparator : Return culture.TextInfo.ListSeparator
                    Case XlApplicationInternational.xlDecimalSeparator : Return culture.NumberFormat.NumberDecimalSeparator
                    Case XlApplicationInternational.xlThousandsSeparator : Return culture.NumberFormat.NumberGroupSeparator
                End Select
                ' Any index other than the three above throws in this stub, including an omitted
                ' one (which converts to 0), while Excel returns a value for each of its many
                ' XlApplicationInternational indexes.
                Throw New ArgumentOutOfRangeException(NameOf(Index), "This regional setting is not kept here.")
            End Get
        End Property

        ''' <summary>
        ''' Rewrites the references of a formula between A1 and R1C1 style. ToAbsolute follows
        ''' XlReferenceType (True counts as absolute); RelativeTo (a cell) anchors relative R1C1
        ''' references, A1 of the sheet when omitted.
        ''' </summary>
        Public Function ConvertFormula(Formula As Object, FromReferenceStyle As XlReferenceStyle,
                                       Optional ToReferenceStyle As Object = Nothing,
                                       Optional ToAbsolute As Object = Nothing,
                                       Optional RelativeTo As Object = Nothing) As Object
            Dim target = If(ToReferenceStyle Is Nothing, FromReferenceStyle, CType(ToReferenceStyle, XlReferenceStyle))
            Dim refType = If(ToAbsolute Is Nothing, 0, CInt(ToAbsolute))
            Dim baseRow = 1, baseCol = 1
            Dim anchor = TryCast(RelativeTo, Range)
            If anchor IsNot Nothing Then baseRow = anchor.Row : baseCol = anchor.Column
            Return ConvertReferences(CStr(Formula), FromReferenceStyle = XlReferenceStyle.xlR1C1,
                                     target = XlReferenceStyle.xlR1C1, refType, baseRow, baseCol)
        End Function

    End Class

End Namespace
