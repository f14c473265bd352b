' Stand-in for Microsoft Excel: workbooks, sheets, page setup and defined names, kept in ClosedXML.
Imports System.IO

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>The workbooks open in the one running Excel.</summary>
    Public Class Workbooks
        Implements IEnumerable

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Read(Function() Books.Count)
            End Get
        End Property

        ''' <summary>By position (1-based) or by Name, ignoring case; throws when there is none.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Workbook
            Get
                Return Read(Function()
                                If TypeOf Index Is String Then
                                    Dim found = Books.FirstOrDefault(Function(b) String.Equals(b.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                                    If found Is Nothing Then Throw New ArgumentException("No open workbook is named '" & CStr(Index) & "'.")
                                    Return found
                                End If
                                Return Books(CInt(Index) - 1)
                            End Function)
            End Get
        End Property

        ''' <summary>
        ''' Loads an .xlsx/.xlsm file and makes it the active workbook. A file of that path already
        ''' open is returned as it is; another open workbook of the same file name, a missing file or
        ''' a format ClosedXML cannot read throws.
        ''' </summary>
        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing,
                             Optional Format As Object = Nothing, Optional Password As Object = Nothing,
                             Optional WriteResPassword As Object = Nothing, Optional IgnoreReadOnlyRecommended As Object = Nothing,
                             Optional Origin As Object = Nothing, Optional Delimiter As Object = Nothing,
                             Optional Editable As Object = Nothing, Optional Notify As Object = Nothing,
                             Optional Converter As Object = Nothing, Optional AddToMru As Object = Nothing,
                             Optional Local As Object = Nothing, Optional CorruptLoad As Object = Nothing) As Workbook
            ' Every argument but Filename is ignored here, so ReadOnly, Password, UpdateLinks and
            ' the rest change nothing; in Excel they take effect, for example Password opens a
            ' protected workbook and ReadOnly opens it read-only.
            Dim opened = False
            Dim book = Read(Function()
                                Dim same = Books.FirstOrDefault(Function(b) String.Equals(b.FullName, Filename, StringComparison.OrdinalIgnoreCase))
                                If same IsNot Nothing Then ActiveBook = same : Return same
                                Dim name = Filename.Substring(Filename.LastIndexOfAny({"\"c, Path.DirectorySeparatorChar}) + 1)
                                If Books.Any(Function(b) String.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase)) Then
                                    Throw New InvalidOperationException("A workbook named '" & name & "' is already open.")
                                End If
                                Dim loaded As New XLWorkbook(New MemoryStream(File.ReadAllBytes(Filename)))
                                Dim added As New Workbook(loaded, name, Filename)
                                AddBook(added) : opened = True
                                Return added
                            End Function)
            If opened Then Raise(Sub(app) app.OnWorkbookOpen(book))
            Return book
        End Function

        ''' <summary>A new workbook, Book1, Book2 and so on, with one sheet.</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' Template is ignored, so the new workbook always starts with one sheet named Sheet1,
            ' unlike Excel, where a template file or sheet type given here shapes the new
            ' workbook.
            Dim book = Read(Function()
                                NewBookCount += 1
                                Dim blank As New XLWorkbook()
                                blank.AddWorksheet("Sheet1")
                                Dim added As New Workbook(blank, "Book" & NewBookCount, Nothing)
                                AddBook(added)
                                Return added
                            End Function)
            Raise(Sub(app) app.OnNewWorkbook(book))
            Return book
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Read(Function() Books.ToList()).GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly XL As XLWorkbook
        Friend Changed As Boolean
        Private _name, _fullName As String
        Private ReadOnly Wrapped As New Dictionary(Of IXLWorksheet, Worksheet)

        ''' <summary>Not raised here: nothing closes a workbook.</summary>
        Public Event BeforeClose(ByRef Cancel As Boolean)

        Friend Sub New(book As XLWorkbook, name As String, fullName As String)
            XL = book : _name = name : _fullName = fullName
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Read(Function() _name)
            End Get
        End Property

        ''' <summary>The path as it was given to Open; the Name of a workbook never saved.</summary>
        Public ReadOnly Property FullName As String
            Get
                Return Read(Function() If(_fullName, _name))
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me, False)
            End Get
        End Property

        ''' <summary>Chart sheets: always empty here, ClosedXML has no model for them.</summary>
        Public ReadOnly Property Charts As Sheets
            Get
                Return New Sheets(Me, True)
            End Get
        End Property

        Public ReadOnly Property Names As Names
            Get
                Return New Names(Me)
            End Get
        End Property

        ''' <summary>Writes the workbook to its file; one never saved goes to Name.xlsx in the working folder.</summary>
        Public Sub Save()
            SyncLock Gate
                If _fullName Is Nothing Then
                    Dim target = Path.Combine(Environment.CurrentDirectory, _name & ".xlsx")
                    XL.SaveAs(target)
                    _name = Path.GetFileName(target) : _fullName = target
                Else
                    XL.SaveAs(_fullName)
                End If
                Changed = False
            End SyncLock
        End Sub

        Friend Function Wrap(sheet As IXLWorksheet) As Worksheet
            Dim known As Worksheet = Nothing
            If Not Wrapped.TryGetValue(sheet, known) Then
                known = New Worksheet(Me, sheet)
                Wrapped(sheet) = known
            End If
            Return known
        End Function

        Friend Function ActiveSheet() As Worksheet
            Return Wrap(If(XL.Worksheets.FirstOrDefault(Function(s) s.TabActive), XL.Worksheet(1)))
        End Function
    End Class

    ''' <summary>The worksheets of a workbook in tab order, or its chart sheets (none here).</summary>
    Public Class Sheets
        Inherits Items(Of Object)

        Private ReadOnly Book As Workbook
        Private ReadOnly ChartSheets As Boolean

        Friend Sub New(book As Workbook, chartSheets As Boolean)
            Me.Book = book : Me.ChartSheets = chartSheets
        End Sub

        Friend Overrides Function All() As List(Of Object)
            If ChartSheets Then Return New List(Of Object)
            Return Book.XL.Worksheets.OrderBy(Function(s) s.Position).Select(Function(s) CObj(Book.Wrap(s))).ToList()
        End Function

        ''' <summary>By position (1-based) or by sheet name, ignoring case.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Return Read(Function()
                                Dim list = All()
                                If TypeOf Index Is String Then
                                    Dim found = list.FirstOrDefault(Function(s) String.Equals(DirectCast(s, Worksheet).XL.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                                    If found Is Nothing Then Throw New ArgumentException("No sheet is named '" & CStr(Index) & "'.")
                                    Return found
                                End If
                                Return list(CInt(Index) - 1)
                            End Function)
            End Get
        End Property

        ''' <summary>
        ''' Adds Count worksheets (default one) before the active sheet, or Before/After the sheet
        ''' given, named SheetN; the last one added becomes active and is returned.
        ''' </summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing,
                            Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Object
            If ChartSheets Then Throw NoModel("A chart sheet")
            ' Type is ignored, so a new worksheet is always added, unlike Excel, where Type can
            ' ask for a chart sheet or another kind of sheet.
            Dim added As New List(Of Worksheet)
            Edit(Book, Sub()
                           Dim ws = Book.XL.Worksheets
                           Dim position = Book.ActiveSheet().XL.Position
                           If Before IsNot Nothing Then position = DirectCast(Before, Worksheet).XL.Position
                           If After IsNot Nothing Then position = DirectCast(After, Worksheet).XL.Position + 1
                           For i = 1 To If(Count Is Nothing, 1, CInt(Count))
                               Dim n = ws.Count + 1
                               Do While ws.Contains("Sheet" & n)
                                   n += 1
                               Loop
                               Dim sheet = ws.Add("Sheet" & n, position)
                               For Each other In ws
                                   other.TabActive = False
                               Next
                               sheet.SetTabActive()
                               added.Add(Book.Wrap(sheet))
                           Next
                       End Sub)
            For Each sheet In added
                Raise(Sub(app) app.OnWorkbookNewSheet(Book, sheet))
            Next
            Return added.Last()
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly XL As IXLWorksheet

        Friend Sub New(book As Workbook, sheet As IXLWorksheet)
            Me.Book = book : XL = sheet
        End Sub

        ''' <summary>The tab name; an invalid, reserved or duplicate name throws, the same name changes nothing.</summary>
        Public Property Name As String
            Get
                Return Read(Function() XL.Name)
            End Get
            Set(value As String)
                If String.Equals(value, "History", StringComparison.OrdinalIgnoreCase) Then
                    Throw New ArgumentException("'History' is a reserved sheet name.")
                End If
                If value = Read(Function() XL.Name) Then Return
                Edit(Book, Sub() XL.Name = value)
            End Set
        End Property

        Public Property Visible As XlSheetVisibility
            Get
                Return Read(Function()
                                Select Case XL.Visibility
                                    Case XLWorksheetVisibility.Hidden : Return XlSheetVisibility.xlSheetHidden
                                    Case XLWorksheetVisibility.VeryHidden : Return XlSheetVisibility.xlSheetVeryHidden
                                End Select
                                Return XlSheetVisibility.xlSheetVisible
                            End Function)
            End Get
            Set(value As XlSheetVisibility)
                ' No check stops the last visible sheet from being hidden, unlike Excel, which
                ' throws when hiding would leave a workbook with no visible sheet.
                Edit(Book, Sub()
                               Select Case value
                                   Case XlSheetVisibility.xlSheetHidden : XL.Visibility = XLWorksheetVisibility.Hidden
                                   Case XlSheetVisibility.xlSheetVeryHidden : XL.Visibility = XLWorksheetVisibility.VeryHidden
                                   Case Else : XL.Visibility = XLWorksheetVisibility.Visible
                               End Select
                           End Sub)
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, {New Area(1, 1, A1.MaxRow, A1.MaxCol)})
            End Get
        End Property

        ''' <summary>The rectangle of cells holding values, formulas, formats, comments or validation; $A$1 on an empty sheet.</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Return Read(Function() New Range(Me, {UsedArea()}))
            End Get
        End Property

        Friend Function UsedArea() As Area
            Dim used = XL.RangeUsed(XLCellsUsedOptions.All And Not XLCellsUsedOptions.ConditionalFormats)
            If used Is Nothing Then Return New Area(1, 1, 1, 1)
            Dim a = used.RangeAddress
            Return New Area(a.FirstAddress.RowNumber, a.FirstAddress.ColumnNumber, a.LastAddress.RowNumber, a.LastAddress.ColumnNumber)
        End Function

        Friend Function CellAt(row As Integer, col As Integer) As Range
            Return New Range(Me, {New Area(row, col, row, col)})
        End Function

        ''' <summary>
        ''' An address ("B3", "$A$1:$D$20", "A1,C3", "A:B") or a defined name on this sheet; with two
        ''' arguments (cells or addresses) the rectangle spanning both.
        ''' </summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Return Read(Function()
                                Dim first = Resolve(Cell1)
                                If Cell2 Is Nothing Then Return first
                                Dim all = first.Areas.Concat(Resolve(Cell2).Areas).ToList()
                                Return New Range(Me, {New Area(all.Min(Function(a) a.R1), all.Min(Function(a) a.C1),
                                                               all.Max(Function(a) a.R2), all.Max(Function(a) a.C2))})
                            End Function)
            End Get
        End Property

        Private Function Resolve(cell As Object) As Range
            Dim given = TryCast(cell, Range)
            If given IsNot Nothing AndAlso given.Sheet IsNot Me Then Throw New ArgumentException("The cell is on another sheet.")
            If given IsNot Nothing Then Return given
            Dim text = CStr(cell)
            Try
                Return New Range(Me, SplitOutsideQuotes(text, ","c).Select(
                    Function(part)
                        Dim sheet As String = Nothing
                        Dim address = SplitSheet(part, sheet)
                        If sheet.Length > 0 AndAlso Not String.Equals(sheet, XL.Name, StringComparison.OrdinalIgnoreCase) Then
                            Throw New ArgumentException("'" & part & "' is on another sheet.")
                        End If
                        Return ParseArea(address)
                    End Function).ToList())
            Catch ex As ArgumentException
                Dim named = Book.Names.Find(text)
                If named IsNot Nothing Then
                    Dim target = named.RefersToRange
                    If target.Sheet Is Me Then Return target
                End If
                Throw
            End Try
        End Function

        Public ReadOnly Property Comments As Comments
            Get
                Return New Comments(Me)
            End Get
        End Property

        ''' <summary>Drawing objects: always empty here, ClosedXML has no model for shapes.</summary>
        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes()
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(Me)
            End Get
        End Property

        ''' <summary>OLE and ActiveX controls: always empty here.</summary>
        Public Function OLEObjects(Optional Index As Object = Nothing) As Object
            If Index IsNot Nothing Then Throw New ArgumentException("The sheet has no such OLE object.")
            Return New OLEObjects()
        End Function

        ''' <summary>Embedded charts: always empty here.</summary>
        Public Function ChartObjects(Optional Index As Object = Nothing) As Object
            If Index IsNot Nothing Then Throw New ArgumentException("The sheet has no such chart.")
            Return New ChartObjects()
        End Function

        ''' <summary>Pivot tables: always empty here, ClosedXML keeps their source and place to itself.</summary>
        Public Function PivotTables(Optional Index As Object = Nothing) As Object
            If Index IsNot Nothing Then Throw New ArgumentException("The sheet has no such pivot table.")
            Return New PivotTables()
        End Function
    End Class

    ''' <summary>The header and footer texts of a sheet (odd or only pages), with Excel's &amp; codes.</summary>
    Public Class PageSetup
        Private ReadOnly Sheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            Me.Sheet = sheet
        End Sub

        Private Function Part(footer As Boolean, place As Integer) As IXLHFItem
            Dim hf = If(footer, Sheet.XL.PageSetup.Footer, Sheet.XL.PageSetup.Header)
            Return If(place = 0, hf.Left, If(place = 1, hf.Center, hf.Right))
        End Function

        Private Function GetPart(footer As Boolean, place As Integer) As String
            Return Read(Function() If(Part(footer, place).GetText(XLHFOccurrence.OddPages), ""))
        End Function

        Private Sub SetPart(footer As Boolean, place As Integer, text As String)
            Edit(Sheet.Book, Sub()
                                 Dim item = Part(footer, place)
                                 item.Clear(XLHFOccurrence.OddPages)
                                 If Not String.IsNullOrEmpty(text) Then item.AddText(text, XLHFOccurrence.OddPages)
                             End Sub)
        End Sub

        Public Property LeftHeader As String
            Get
                Return GetPart(False, 0)
            End Get
            Set(value As String)
                SetPart(False, 0, value)
            End Set
        End Property

        Public Property CenterHeader As String
            Get
                Return GetPart(False, 1)
            End Get
            Set(value As String)
                SetPart(False, 1, value)
            End Set
        End Property

        Public Property RightHeader As String
            Get
                Return GetPart(False, 2)
            End Get
            Set(value As String)
                SetPart(False, 2, value)
            End Set
        End Property

        Public Property LeftFooter As String
            Get
                Return GetPart(True, 0)
            End Get
            Set(value As String)
                SetPart(True, 0, value)
            End Set
        End Property

        Public Property CenterFooter As String
            Get
                Return GetPart(True, 1)
            End Get
            Set(value As String)
                SetPart(True, 1, value)
            End Set
        End Property

        Public Property RightFooter As String
            Get
                Return GetPart(True, 2)
            End Get
            Set(value As String)
                SetPart(True, 2, value)
            End Set
        End Property
    End Class

    ''' <summary>The defined names of a workbook: its own, then each sheet's (named "Sheet1!Name").</summary>
    Public Class Names
        Inherits Items(Of Name)

        Private ReadOnly Book As Workbook

        Friend Sub New(book As Workbook)
            Me.Book = book
        End Sub

        Friend Overrides Function All() As List(Of Name)
            Dim list = Book.XL.DefinedNames.Select(Function(n) New Name(Book, n, Nothing)).ToList()
            For Each sheet In Book.XL.Worksheets
                list.AddRange(sheet.DefinedNames.Select(Function(n) New Name(Book, n, sheet)))
            Next
            Return list
        End Function

        Friend Function Find(text As String) As Name
            Return Read(Function() All().FirstOrDefault(Function(n) String.Equals(n.Name, text, StringComparison.OrdinalIgnoreCase)))
        End Function

        ''' <summary>
        ''' Defines a workbook name ("Sheet1!Name": a sheet's name), or gives an existing one (same
        ''' name, any case) the new RefersTo.
        ''' </summary>
        Public Function Add(Optional Name As Object = Nothing, Optional RefersTo As Object = Nothing,
                            Optional Visible As Object = Nothing, Optional MacroType As Object = Nothing,
                            Optional ShortcutKey As Object = Nothing, Optional Category As Object = Nothing,
                            Optional NameLocal As Object = Nothing, Optional RefersToLocal As Object = Nothing,
                            Optional CategoryLocal As Object = Nothing, Optional RefersToR1C1 As Object = Nothing,
                            Optional RefersToR1C1Local As Object = Nothing) As Name
            Dim text = CStr(Name), formula = Global.Microsoft.Office.Interop.Excel.Name.FormulaText(RefersTo)
            Dim result As Global.Microsoft.Office.Interop.Excel.Name = Nothing
            Edit(Book, Sub()
                           Dim sheetName As String = Nothing, scope As IXLWorksheet = Nothing
                           Dim bare = SplitSheet(text, sheetName)
                           If sheetName.Length > 0 AndAlso Not Book.XL.TryGetWorksheet(sheetName, scope) Then
                               Throw New ArgumentException("No sheet is named '" & sheetName & "'.")
                           End If
                           Dim defined = If(scope Is Nothing, Book.XL.DefinedNames, scope.DefinedNames)
                           Dim known As IXLDefinedName = Nothing
                           If defined.TryGetValue(bare, known) Then
                               known.RefersTo = formula
                           Else
                               known = defined.Add(bare, formula)
                           End If
                           If Visible IsNot Nothing Then known.Visible = CBool(Visible)
                           result = New Global.Microsoft.Office.Interop.Excel.Name(Book, known, scope)
                       End Sub)
            Return result
        End Function
    End Class

    Public Class Name
        Private ReadOnly Book As Workbook
        Private ReadOnly XL As IXLDefinedName
        Private ReadOnly Scope As IXLWorksheet

        Friend Sub New(book As Workbook, name As IXLDefinedName, scope As IXLWorksheet)
            Me.Book = book : XL = name : Me.Scope = scope
        End Sub

        ''' <summary>The formula of a RefersTo argument without its "="; plain text becomes a text constant.</summary>
        Friend Shared Function FormulaText(value As Object) As String
            Dim text = CStr(value)
            If text.StartsWith("=") Then Return text.Substring(1)
            Return """" & text.Replace("""", """""") & """"
        End Function

        Public Property Name As String
            Get
                Return Read(Function() If(Scope Is Nothing, "", QuoteSheet(Scope.Name) & "!") & XL.Name)
            End Get
            Set(value As String)
                Edit(Book, Sub() XL.Name = value)
            End Set
        End Property

        ''' <summary>The formula with its "=", e.g. "=Sheet1!$B$3:$C$9" or "=""Yes""".</summary>
        Public Property RefersTo As Object
            Get
                Return Read(Function()
                                Dim target = TryRange()
                                If target Is Nothing Then Return "=" & XL.RefersTo
                                Dim prefix = QuoteSheet(target.Sheet.XL.Name) & "!"
                                Return "=" & String.Join(",", target.Areas.Select(Function(a) prefix & a.Text(True, True, False)))
                            End Function)
            End Get
            Set(value As Object)
                Dim formula = FormulaText(value)
                SplitOutsideQuotes(formula, ","c)           ' throws on unbalanced quotes
                Edit(Book, Sub() XL.RefersTo = formula)
            End Set
        End Property

        ''' <summary>The cells the name refers to; throws for a name that is a constant or a formula.</summary>
        Public ReadOnly Property RefersToRange As Range
            Get
                Return Read(Function()
                                Dim target = TryRange()
                                If target Is Nothing Then Throw New InvalidOperationException("The name '" & XL.Name & "' does not refer to a range.")
                                Return target
                            End Function)
            End Get
        End Property

        ''' <summary>The range of a RefersTo made only of cell references on one sheet, otherwise Nothing.</summary>
        Private Function TryRange() As Range
            Dim sheet As IXLWorksheet = Nothing
            Dim areas As New List(Of Area)
            Try
                For Each part In SplitOutsideQuotes(XL.RefersTo.TrimStart("="c), ","c)
                    Dim sheetName As String = Nothing
                    Dim address = SplitSheet(part, sheetName)
                    Dim partSheet As IXLWorksheet = Scope
                    If sheetName.Length > 0 AndAlso Not Book.XL.TryGetWorksheet(sheetName, partSheet) Then Return Nothing
                    If partSheet Is Nothing OrElse (sheet IsNot Nothing AndAlso sheet IsNot partSheet) Then Return Nothing
                    sheet = partSheet
                    areas.Add(ParseArea(address))
                Next
            Catch ex As ArgumentException
                Return Nothing
            End Try
            Return New Range(Book.Wrap(sheet), areas)
        End Function
    End Class

End Namespace
