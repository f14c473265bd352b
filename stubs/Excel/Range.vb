' Stand-in for Microsoft Excel: ranges of cells, and their font, fill and borders.
Imports System.Globalization

Namespace Microsoft.Office.Interop.Excel

    Friend Enum RangeView
        Cells
        Rows
        Columns
    End Enum

    ''' <summary>
    ''' One or more areas of one sheet, seen as cells, or (through Rows / Columns) as rows or
    ''' columns: that view decides what Count, Item and For Each count and return.
    ''' </summary>
    Public Class Range
        Implements IEnumerable

        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Areas As List(Of Area)
        Private ReadOnly View As RangeView

        Friend Sub New(sheet As Worksheet, areas As IEnumerable(Of Area), Optional view As RangeView = RangeView.Cells)
            Me.Sheet = sheet : Me.Areas = areas.ToList() : Me.View = view
            If Me.Areas.Count = 0 Then Throw New ArgumentException("A range needs at least one cell.")
        End Sub

        Friend ReadOnly Property FirstCell As IXLCell
            Get
                Return Sheet.XL.Cell(Areas(0).R1, Areas(0).C1)
            End Get
        End Property

        Friend Function XLRanges() As IEnumerable(Of IXLRange)
            Return Areas.Select(Function(a) Sheet.XL.Range(a.R1, a.C1, a.R2, a.C2)).ToList()
        End Function

        Private Iterator Function CellsInOrder() As IEnumerable(Of IXLCell)
            For Each a In Areas
                For r = a.R1 To a.R2
                    For c = a.C1 To a.C2
                        Yield Sheet.XL.Cell(r, c)
                    Next
                Next
            Next
        End Function

        Private Function Make(ParamArray areas() As Area) As Range
            Return New Range(Sheet, areas)
        End Function

        ''' <summary>Cells(row, column) from the top-left cell, Cells(n) along the rows; Rows(n) / Columns(n) in those views.</summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Dim a = Areas(0), i = CInt(RowIndex)
                Select Case View
                    Case RangeView.Rows : Return Make(New Area(a.R1 + i - 1, a.C1, a.R1 + i - 1, a.C2))
                    Case RangeView.Columns : Return Make(New Area(a.R1, a.C1 + i - 1, a.R2, a.C1 + i - 1))
                End Select
                If ColumnIndex Is Nothing Then Return Sheet.CellAt(a.R1 + (i - 1) \ a.Cols, a.C1 + (i - 1) Mod a.Cols)
                Dim col = If(TypeOf ColumnIndex Is String, ColNumber(CStr(ColumnIndex)), CInt(ColumnIndex))
                Return Sheet.CellAt(a.R1 + i - 1, a.C1 + col - 1)
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                ' Each call gives a new Application in this stub, unlike Excel, where every range
                ' reports the one running application object.
                Return New Application()
            End Get
        End Property

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return Sheet
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, Areas, RangeView.Cells)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, Areas, RangeView.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Sheet, Areas, RangeView.Columns)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Sheet, Areas.Select(Function(a) New Area(a.R1, 1, a.R2, A1.MaxCol)))
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Sheet, Areas.Select(Function(a) New Area(1, a.C1, A1.MaxRow, a.C2)))
            End Get
        End Property

        ''' <summary>The whole array formula the first cell belongs to; throws when it has none.</summary>
        Public ReadOnly Property CurrentArray As Range
            Get
                Return Read(Function()
                                If Not FirstCell.HasArrayFormula Then Throw New InvalidOperationException("The cell is not part of an array formula.")
                                Dim a = FirstCell.FormulaReference
                                Return Make(New Area(a.FirstAddress.RowNumber, a.FirstAddress.ColumnNumber, a.LastAddress.RowNumber, a.LastAddress.ColumnNumber))
                            End Function)
            End Get
        End Property

        ''' <summary>Cells of all areas; rows or columns of the first area in those views.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Select Case View
                    Case RangeView.Rows : Return Areas(0).Rows
                    Case RangeView.Columns : Return Areas(0).Cols
                End Select
                Return CInt(Areas.Sum(Function(a) CLng(a.Rows) * a.Cols))
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return Areas(0).R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return Areas(0).C1
            End Get
        End Property

        ''' <summary>"$A$1", "$B$3:$C$10", areas joined by ","; without the sheet name.</summary>
        Public ReadOnly Property Address(Optional RowAbsolute As Object = Nothing, Optional ColumnAbsolute As Object = Nothing,
                                         Optional ReferenceStyle As XlReferenceStyle = XlReferenceStyle.xlA1,
                                         Optional External As Object = Nothing, Optional RelativeTo As Object = Nothing) As String
            Get
                Dim rowAbs = RowAbsolute Is Nothing OrElse CBool(RowAbsolute)
                Dim colAbs = ColumnAbsolute Is Nothing OrElse CBool(ColumnAbsolute)
                ' External and RelativeTo are ignored in this stub, unlike Excel, where
                ' External:=True puts the workbook and sheet names in front of the address and
                ' RelativeTo is the cell that relative R1C1 references are counted from.
                Return String.Join(",", Areas.Select(Function(a) a.Text(rowAbs, colAbs, ReferenceStyle = XlReferenceStyle.xlR1C1)))
            End Get
        End Property

        Public ReadOnly Property Offset(Optional RowOffset As Object = Nothing, Optional ColumnOffset As Object = Nothing) As Range
            Get
                Dim dr = If(RowOffset Is Nothing, 0, CInt(RowOffset)), dc = If(ColumnOffset Is Nothing, 0, CInt(ColumnOffset))
                Return New Range(Sheet, Areas.Select(Function(a) New Area(a.R1 + dr, a.C1 + dc, a.R2 + dr, a.C2 + dc)), View)
            End Get
        End Property

        ''' <summary>Like Ctrl+arrow: the end of the filled block, or the next filled cell, or the sheet's edge.</summary>
        Public ReadOnly Property [End](Direction As XlDirection) As Range
            Get
                Return Read(Function()
                                Dim dr = If(Direction = XlDirection.xlDown, 1, If(Direction = XlDirection.xlUp, -1, 0))
                                Dim dc = If(Direction = XlDirection.xlToRight, 1, If(Direction = XlDirection.xlToLeft, -1, 0))
                                Dim inside = Function(r As Integer, c As Integer) r >= 1 AndAlso r <= A1.MaxRow AndAlso c >= 1 AndAlso c <= A1.MaxCol
                                Dim filled = Function(r As Integer, c As Integer) inside(r, c) AndAlso Not IsBlank(Sheet.XL.Cell(r, c))
                                Dim row = Areas(0).R1, col = Areas(0).C1
                                If filled(row, col) AndAlso filled(row + dr, col + dc) Then
                                    Do While filled(row + dr, col + dc)
                                        row += dr : col += dc
                                    Loop
                                Else
                                    Do While inside(row + dr, col + dc)
                                        row += dr : col += dc
                                        If filled(row, col) Then Exit Do
                                    Loop
                                End If
                                Return Sheet.CellAt(row, col)
                            End Function)
            End Get
        End Property

        ''' <summary>
        ''' The cells of a kind inside the range (on one cell: inside the used range), as areas;
        ''' throws when there are none. LastCell is the bottom-right cell of the used range.
        ''' </summary>
        Public Function SpecialCells(Type As XlCellType, Optional Value As Object = Nothing) As Range
            ' The Value argument is ignored in this stub, unlike Excel, where it narrows constants
            ' and formulas to numbers, text, logicals or errors. Kinds without a branch below,
            ' such as visible cells, throw here, though Excel supports them.
            Return Read(Function()
                            Dim used = Sheet.UsedArea()
                            If Type = XlCellType.xlCellTypeLastCell Then Return Make(New Area(used.R2, used.C2, used.R2, used.C2))
                            Dim oneCell = Areas.Count = 1 AndAlso Areas(0).Rows = 1 AndAlso Areas(0).Cols = 1
                            Dim scope = If(oneCell, {used}.ToList(),
                                           Areas.Select(Function(a) a.Overlap(used)).Where(Function(a) a.HasValue).Select(Function(a) a.Value).ToList())
                            Dim found As New SortedSet(Of Long)
                            Dim add = Sub(r As Integer, c As Integer) found.Add(CLng(r) * (A1.MaxCol + 1) + c)
                            Dim covered As IEnumerable(Of IXLRange) = Nothing
                            Select Case Type
                                Case XlCellType.xlCellTypeAllFormatConditions : covered = Sheet.XL.ConditionalFormats.SelectMany(Function(f) f.Ranges)
                                Case XlCellType.xlCellTypeAllValidation : covered = Sheet.XL.DataValidations.SelectMany(Function(v) v.Ranges)
                            End Select
                            If covered IsNot Nothing Then
                                For Each part In covered.ToList()
                                    Dim ra = part.RangeAddress
                                    Dim rule = New Area(ra.FirstAddress.RowNumber, ra.FirstAddress.ColumnNumber, ra.LastAddress.RowNumber, ra.LastAddress.ColumnNumber)
                                    For Each a In scope
                                        Dim o = a.Overlap(rule)
                                        If Not o.HasValue Then Continue For
                                        For r = o.Value.R1 To o.Value.R2
                                            For c = o.Value.C1 To o.Value.C2
                                                add(r, c)
                                            Next
                                        Next
                                    Next
                                Next
                                Return Gather(found)
                            End If
                            Dim test As Func(Of IXLCell, Boolean)
                            Select Case Type
                                Case XlCellType.xlCellTypeConstants : test = Function(cell) Not cell.HasFormula AndAlso Not cell.Value.IsBlank
                                Case XlCellType.xlCellTypeFormulas : test = Function(cell) cell.HasFormula
                                Case XlCellType.xlCellTypeBlanks : test = Function(cell) IsBlank(cell)
                                Case XlCellType.xlCellTypeComments : test = Function(cell) cell.HasComment
                                Case Else : Throw New NotSupportedException("SpecialCells(" & CInt(Type) & ") is not kept here.")
                            End Select
                            For Each a In scope
                                For r = a.R1 To a.R2
                                    For c = a.C1 To a.C2
                                        If test(Sheet.XL.Cell(r, c)) Then add(r, c)
                                    Next
                                Next
                            Next
                            Return Gather(found)
                        End Function)
        End Function

        ''' <summary>Joins cells (keys row * (MaxCol + 1) + column, in order) into areas: runs along rows, stacked when alike.</summary>
        Private Function Gather(found As SortedSet(Of Long)) As Range
            If found.Count = 0 Then Throw New InvalidOperationException("No cells were found.")
            Dim areas As New List(Of Area), lastOfSpan As New Dictionary(Of Long, Integer)
            Dim runRow = -1, runStart = 0, runEnd = 0
            Dim flush = Sub()
                            Dim span = CLng(runStart) * (A1.MaxCol + 1) + runEnd, at As Integer
                            If lastOfSpan.TryGetValue(span, at) AndAlso areas(at).R2 = runRow - 1 Then
                                areas(at) = New Area(areas(at).R1, runStart, runRow, runEnd)
                            Else
                                areas.Add(New Area(runRow, runStart, runRow, runEnd))
                                lastOfSpan(span) = areas.Count - 1
                            End If
                        End Sub
            For Each key In found
                Dim r = CInt(key \ (A1.MaxCol + 1)), c = CInt(key Mod (A1.MaxCol + 1))
                If r = runRow AndAlso c = runEnd + 1 Then
                    runEnd = c
                Else
                    If runRow > 0 Then flush()
                    runRow = r : runStart = c : runEnd = c
                End If
            Next
            flush()
            Return New Range(Sheet, areas)
        End Function

        ''' <summary>
        ''' The value of the first cell (Nothing when empty; an error as its Int32 code), or a
        ''' 1-based array for several cells. Set: text starting with ' is stored as that text, other
        ''' text is read as typed (a formula, a number, TRUE / FALSE, else text).
        ''' </summary>
        Public Property Value(Optional RangeValueDataType As Object = Nothing) As Object
            Get
                ' RangeValueDataType is ignored, so this always reads plain values, unlike Excel,
                ' which returns XML text for xlRangeValueXMLSpreadsheet.
                Return Read(Function()
                                Dim a = Areas(0)
                                If a.Rows = 1 AndAlso a.Cols = 1 Then Return ValueOf(FirstCell)
                                Dim values = Array.CreateInstance(GetType(Object), {a.Rows, a.Cols}, {1, 1})
                                For r = 1 To a.Rows
                                    For c = 1 To a.Cols
                                        values.SetValue(ValueOf(Sheet.XL.Cell(a.R1 + r - 1, a.C1 + c - 1)), r, c)
                                    Next
                                Next
                                Return values
                            End Function)
            End Get
            Set(value As Object)
                Edit(Sheet.Book, Sub()
                                     For Each cell In CellsInOrder()
                                         Store(cell, value)
                                     Next
                                 End Sub)
            End Set
        End Property

        ''' <summary>The first cell's formula with "=", or its constant as text ("" when empty). Set: relative references move with each cell.</summary>
        Public Property Formula As Object
            Get
                ' Only the first cell's formula comes back in this stub, unlike Excel, where
                ' Formula on several cells gives a 1-based array of their formulas.
                Return Read(Function() FormulaOf(FirstCell))
            End Get
            Set(value As Object)
                Dim text = TryCast(value, String)
                Edit(Sheet.Book, Sub()
                                     If text Is Nothing OrElse text.Length < 2 OrElse Not text.StartsWith("=") Then
                                         For Each cell In CellsInOrder()
                                             Store(cell, value)
                                         Next
                                         Return
                                     End If
                                     Dim head = FirstCell
                                     ClearQuotePrefix(head)
                                     head.FormulaA1 = text
                                     Dim shifting = head.FormulaR1C1
                                     For Each cell In CellsInOrder().Skip(1)
                                         ClearQuotePrefix(cell)
                                         cell.FormulaR1C1 = shifting
                                     Next
                                 End Sub)
            End Set
        End Property

        ''' <summary>Set: one array formula over the first area; changing part of an existing array throws.</summary>
        Public Property FormulaArray As Object
            Get
                Return Read(Function() FormulaOf(FirstCell))
            End Get
            Set(value As Object)
                Edit(Sheet.Book, Sub() XLRanges().First().FormulaArrayA1 = CStr(value))
            End Set
        End Property

        Public ReadOnly Property HasArray As Object
            Get
                Return Read(Function() CObj(FirstCell.HasArrayFormula))
            End Get
        End Property

        ''' <summary>For entire rows or columns: True when all are hidden, False when none, Null when mixed.</summary>
        Public ReadOnly Property Hidden As Object
            Get
                ' Hidden can only be read in this stub, unlike Excel, where setting Hidden on
                ' entire rows or columns hides or shows them.
                Return Read(Function()
                                Dim a = Areas(0)
                                Dim flags As IEnumerable(Of Boolean)
                                If a.C1 = 1 AndAlso a.C2 = A1.MaxCol Then
                                    flags = Enumerable.Range(a.R1, a.Rows).Select(Function(r) Sheet.XL.Row(r).IsHidden)
                                ElseIf a.R1 = 1 AndAlso a.R2 = A1.MaxRow Then
                                    flags = Enumerable.Range(a.C1, a.Cols).Select(Function(c) Sheet.XL.Column(c).IsHidden)
                                Else
                                    Throw New InvalidOperationException("Hidden belongs to entire rows or columns.")
                                End If
                                Dim hiddenCount = flags.Count(Function(f) f)
                                If hiddenCount = 0 Then Return CObj(False)
                                If hiddenCount = If(a.C2 = A1.MaxCol, a.Rows, a.Cols) Then Return CObj(True)
                                Return DBNull.Value
                            End Function)
            End Get
        End Property

        Public Property ColumnWidth As Object
            Get
                ' The first column's width is returned even when the columns differ, unlike Excel,
                ' which gives Null for a range whose columns have different widths.
                Return Read(Function() CObj(Sheet.XL.Column(Areas(0).C1).Width))
            End Get
            Set(value As Object)
                Dim width = CDbl(value)
                Edit(Sheet.Book, Sub()
                                     For Each a In Areas
                                         For c = a.C1 To a.C2
                                             Sheet.XL.Column(c).Width = width
                                         Next
                                     Next
                                 End Sub)
            End Set
        End Property

        Private Shared ReadOnly HorizontalCodes As New Dictionary(Of Integer, XLAlignmentHorizontalValues) From {
            {1, XLAlignmentHorizontalValues.General}, {-4131, XLAlignmentHorizontalValues.Left},
            {-4108, XLAlignmentHorizontalValues.Center}, {-4152, XLAlignmentHorizontalValues.Right},
            {5, XLAlignmentHorizontalValues.Fill}, {-4130, XLAlignmentHorizontalValues.Justify},
            {7, XLAlignmentHorizontalValues.CenterContinuous}, {-4117, XLAlignmentHorizontalValues.Distributed}}
        Private Shared ReadOnly VerticalCodes As New Dictionary(Of Integer, XLAlignmentVerticalValues) From {
            {-4160, XLAlignmentVerticalValues.Top}, {-4108, XLAlignmentVerticalValues.Center},
            {-4107, XLAlignmentVerticalValues.Bottom}, {-4130, XLAlignmentVerticalValues.Justify},
            {-4117, XLAlignmentVerticalValues.Distributed}}

        ''' <summary>Excel's alignment numbers, e.g. xlCenter -4108.</summary>
        Public Property HorizontalAlignment As Object
            Get
                ' Only the first cell is sampled here, unlike Excel, which returns Null when the
                ' range's cells are aligned differently; the same holds for VerticalAlignment.
                Return Read(Function() CObj(HorizontalCodes.First(Function(p) p.Value = FirstCell.Style.Alignment.Horizontal).Key))
            End Get
            Set(value As Object)
                Dim align = HorizontalCodes(CInt(value))
                Edit(Sheet.Book, Sub() XLRanges().ToList().ForEach(Sub(r) r.Style.Alignment.Horizontal = align))
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return Read(Function() CObj(VerticalCodes.First(Function(p) p.Value = FirstCell.Style.Alignment.Vertical).Key))
            End Get
            Set(value As Object)
                Dim align = VerticalCodes(CInt(value))
                Edit(Sheet.Book, Sub() XLRanges().ToList().ForEach(Sub(r) r.Style.Alignment.Vertical = align))
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        ''' <summary>The note of the first cell; Nothing when it has none.</summary>
        Public ReadOnly Property Comment As Comment
            Get
                Return Read(Function() If(FirstCell.HasComment, New Comment(Sheet, Areas(0).R1, Areas(0).C1), Nothing))
            End Get
        End Property

        ''' <summary>The first cell's validation; its Type throws when the cell has none.</summary>
        Public ReadOnly Property Validation As Validation
            Get
                Return New Validation(Sheet, Areas(0).R1, Areas(0).C1)
            End Get
        End Property

        Public ReadOnly Property FormatConditions As FormatConditions
            Get
                Return New FormatConditions(Me)
            End Get
        End Property

        Public Function [Select]() As Object
            ' Select only makes the first cell active in this stub, unlike Excel, where Select
            ' makes the whole range the selection.
            Return Activate()
        End Function

        ''' <summary>Makes the first cell the active cell, its sheet and workbook the active ones.</summary>
        Public Function Activate() As Object
            SyncLock Gate
                For Each other In Sheet.Book.XL.Worksheets
                    other.TabActive = other Is Sheet.XL
                Next
                FirstCell.SetActive()
                ActiveBook = Sheet.Book
            End SyncLock
            Return True
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Parts().GetEnumerator()
        End Function

        Private Iterator Function Parts() As IEnumerable(Of Range)
            For Each a In Areas
                Select Case View
                    Case RangeView.Rows
                        For r = a.R1 To a.R2
                            Yield Make(New Area(r, a.C1, r, a.C2))
                        Next
                    Case RangeView.Columns
                        For c = a.C1 To a.C2
                            Yield Make(New Area(a.R1, c, a.R2, c))
                        Next
                    Case Else
                        For r = a.R1 To a.R2
                            For c = a.C1 To a.C2
                                Yield Sheet.CellAt(r, c)
                            Next
                        Next
                End Select
            Next
        End Function

        Friend Shared Function IsBlank(cell As IXLCell) As Boolean
            Return Not cell.HasFormula AndAlso cell.Value.IsBlank
        End Function

        ''' <summary>The cell's value as interop gives it: Double, String, Boolean, Date, an Int32 error code, or Nothing.</summary>
        Friend Shared Function ValueOf(cell As IXLCell) As Object
            Dim v As XLCellValue
            Try
                v = cell.Value
            Catch ex As Exception
                v = cell.CachedValue          ' a formula ClosedXML cannot evaluate keeps its saved result
            End Try
            Select Case v.Type
                Case XLDataType.Boolean : Return v.GetBoolean()
                Case XLDataType.Number : Return v.GetNumber()
                Case XLDataType.Text : Return v.GetText()
                Case XLDataType.DateTime : Return v.GetDateTime()
                Case XLDataType.TimeSpan : Return DateTime.FromOADate(v.GetTimeSpan().TotalDays)
                Case XLDataType.Error : Return ErrorCodes(CInt(v.GetError()))
            End Select
            Return Nothing
        End Function

        ' #NULL!, #DIV/0!, #VALUE!, #REF!, #NAME?, #NUM!, #N/A in XLError order, as the HRESULTs interop hands back.
        Private Shared ReadOnly ErrorCodes As Integer() =
            {2000, 2007, 2015, 2023, 2029, 2036, 2042}.Select(Function(code) &H800A0000I + code).ToArray()

        Friend Shared Function FormulaOf(cell As IXLCell) As String
            If cell.HasFormula Then Return "=" & cell.FormulaA1
            Dim v = ValueOf(cell)
            If v Is Nothing Then Return ""
            If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
            If TypeOf v Is Double Then Return CDbl(v).ToString("R", CultureInfo.InvariantCulture)
            If TypeOf v Is Date Then
                Dim d = CDate(v)
                Return d.ToString(If(d.TimeOfDay = TimeSpan.Zero, "M/d/yyyy", "M/d/yyyy H:mm:ss"), CultureInfo.InvariantCulture)
            End If
            If TypeOf v Is Integer Then Return cell.Value.ToString()
            Return CStr(v)
        End Function

        Private Shared Sub ClearQuotePrefix(cell As IXLCell)
            If cell.Style.IncludeQuotePrefix Then cell.Style.IncludeQuotePrefix = False
        End Sub

        ''' <summary>Writes one value into a cell as Excel takes a typed or assigned value.</summary>
        Friend Shared Sub Store(cell As IXLCell, value As Object)
            ClearQuotePrefix(cell)
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                cell.Value = Blank.Value
                Return
            End If
            Select Case Type.GetTypeCode(value.GetType())
                Case TypeCode.Boolean : cell.Value = CBool(value)
                Case TypeCode.DateTime : cell.Value = CDate(value)
                Case TypeCode.SByte, TypeCode.Byte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    cell.Value = Convert.ToDouble(value, CultureInfo.InvariantCulture)
                Case TypeCode.String
                    Dim text = CStr(value), number As Double
                    If text.StartsWith("'") Then
                        cell.Value = text.Substring(1)          ' Excel's text prefix: kept as text
                        cell.Style.IncludeQuotePrefix = True
                    ElseIf text.Length > 1 AndAlso text.StartsWith("=") Then
                        cell.FormulaA1 = text
                    ElseIf Double.TryParse(text, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, number) Then
                        cell.Value = number
                    ElseIf text.Equals("TRUE", StringComparison.OrdinalIgnoreCase) OrElse text.Equals("FALSE", StringComparison.OrdinalIgnoreCase) Then
                        cell.Value = text.Equals("TRUE", StringComparison.OrdinalIgnoreCase)
                    Else
                        cell.Value = text
                    End If
                Case Else : cell.Value = value.ToString()
            End Select
        End Sub
    End Class

    ''' <summary>Excel's ColorIndex: 1 to 56 are the workbook palette's indexed colours 8 to 63.</summary>
    Friend Module Palette
        Friend Const Automatic As Integer = -4105
        Friend Const None As Integer = -4142

        ''' <summary>0 is taken as automatic, as the program writes 0 for black.</summary>
        Friend Function ColorOf(index As Integer) As XLColor
            If index = 0 OrElse index = Automatic Then Return XLColor.FromIndex(64)
            If index < 1 OrElse index > 56 Then Throw New ArgumentOutOfRangeException(NameOf(index), "ColorIndex runs from 1 to 56.")
            Return XLColor.FromIndex(index + 7)
        End Function

        ''' <summary>The palette entry of a colour, or the nearest one to an RGB colour.</summary>
        Friend Function IndexOf(color As XLColor) As Integer
            If color.ColorType = XLColorType.Indexed Then
                Return If(color.Indexed >= 8 AndAlso color.Indexed <= 63, color.Indexed - 7, Automatic)
            ElseIf color.ColorType <> XLColorType.Color Then
                Return Automatic
            End If
            Dim rgb = color.Color
            Return Enumerable.Range(1, 56).OrderBy(
                Function(i)
                    Dim p = XLColor.FromIndex(i + 7).Color
                    Return (CInt(p.R) - rgb.R) ^ 2 + (CInt(p.G) - rgb.G) ^ 2 + (CInt(p.B) - rgb.B) ^ 2
                End Function).First()
        End Function
    End Module

    ''' <summary>The font of a range's cells, or of some characters of a note.</summary>
    Public Class Font
        Private ReadOnly Owner As Range
        Private ReadOnly Note As Comment
        Private ReadOnly Start, Length As Integer

        Friend Sub New(owner As Range)
            Me.Owner = owner
        End Sub

        Friend Sub New(note As Comment, start As Integer, length As Integer)
            Me.Note = note : Me.Start = start : Me.Length = length
        End Sub

        ''' <summary>The font of the first cell, or of the note's character at Start.</summary>
        Private Function Sample() As IXLFontBase
            ' Bold, Underline and ColorIndex read through this take the first cell's font, unlike
            ' Excel, which gives Null when the range's cells differ.
            If Owner IsNot Nothing Then Return Owner.FirstCell.Style.Font
            Dim seen = 0
            For Each run In Note.XL
                seen += run.Text.Length
                If seen >= Start Then Return run
            Next
            Throw New ArgumentOutOfRangeException("Start", "The note has no character there.")
        End Function

        Private Sub Apply(onCells As Action(Of IXLFont), onText As Action(Of IXLFormattedText(Of IXLComment)))
            Edit(If(Owner IsNot Nothing, Owner.Sheet, Note.Sheet).Book,
                 Sub()
                     If Owner IsNot Nothing Then
                         For Each r In Owner.XLRanges()
                             onCells(r.Style.Font)
                         Next
                     ElseIf Length > 0 Then
                         onText(Note.XL.Substring(Start - 1, Length))
                     End If
                 End Sub)
        End Sub

        Public Property Bold As Object
            Get
                Return Read(Function() CObj(Sample().Bold))
            End Get
            Set(value As Object)
                Dim flag = CBool(value)
                Apply(Sub(f) f.Bold = flag, Sub(t) t.SetBold(flag))
            End Set
        End Property

        Private Shared ReadOnly UnderlineCodes As New Dictionary(Of XLFontUnderlineValues, Integer) From {
            {XLFontUnderlineValues.None, -4142}, {XLFontUnderlineValues.Single, 2}, {XLFontUnderlineValues.Double, -4119},
            {XLFontUnderlineValues.SingleAccounting, 4}, {XLFontUnderlineValues.DoubleAccounting, 5}}

        ''' <summary>Excel's number as an Int32 (-4142 none, 2 single, ...); set also takes True / False.</summary>
        Public Property Underline As Object
            Get
                Return Read(Function() CObj(UnderlineCodes(Sample().Underline)))
            End Get
            Set(value As Object)
                Dim style As XLFontUnderlineValues
                If TypeOf value Is Boolean Then
                    style = If(CBool(value), XLFontUnderlineValues.Single, XLFontUnderlineValues.None)
                Else
                    style = UnderlineCodes.First(Function(p) p.Value = CInt(value)).Key
                End If
                Apply(Sub(f) f.Underline = style, Sub(t) t.SetUnderline(style))
            End Set
        End Property

        Public Property ColorIndex As Object
            Get
                Return Read(Function() CObj(Palette.IndexOf(Sample().FontColor)))
            End Get
            Set(value As Object)
                Dim color = Palette.ColorOf(CInt(value))
                Apply(Sub(f) f.FontColor = color, Sub(t) t.SetFontColor(color))
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly Owner As Range

        Friend Sub New(owner As Range)
            Me.Owner = owner
        End Sub

        ''' <summary>The fill's palette index; -4142 (xlNone) when there is no fill.</summary>
        Public Property ColorIndex As Object
            Get
                Return Read(Function()
                                Dim fill = Owner.FirstCell.Style.Fill
                                Return CObj(If(fill.PatternType = XLFillPatternValues.None, Palette.None, Palette.IndexOf(fill.BackgroundColor)))
                            End Function)
            End Get
            Set(value As Object)
                Dim index = CInt(value)
                Edit(Owner.Sheet.Book, Sub()
                                           For Each r In Owner.XLRanges()
                                               If index = Palette.None OrElse index = 0 OrElse index = Palette.Automatic Then
                                                   r.Style.Fill.PatternType = XLFillPatternValues.None
                                               Else
                                                   r.Style.Fill.BackgroundColor = Palette.ColorOf(index)
                                               End If
                                           Next
                                       End Sub)
            End Set
        End Property
    End Class

    ''' <summary>All borders of a range's cells, outside and inside.</summary>
    Public Class Borders
        Private ReadOnly Owner As Range

        Friend Sub New(owner As Range)
            Me.Owner = owner
        End Sub

        ' Excel's line styles (xlContinuous 1, xlDash -4115, xlDot -4118, xlDouble -4119, xlDashDot 4,
        ' xlDashDotDot 5, xlSlantDashDot 13, xlLineStyleNone -4142); the first style of a number is the one written.
        Private Shared ReadOnly LineCodes As (Style As XLBorderStyleValues, Code As Integer)() = {
            (XLBorderStyleValues.None, -4142), (XLBorderStyleValues.Thin, 1), (XLBorderStyleValues.Medium, 1),
            (XLBorderStyleValues.Thick, 1), (XLBorderStyleValues.Hair, 1), (XLBorderStyleValues.Dashed, -4115),
            (XLBorderStyleValues.MediumDashed, -4115), (XLBorderStyleValues.Dotted, -4118), (XLBorderStyleValues.Double, -4119),
            (XLBorderStyleValues.DashDot, 4), (XLBorderStyleValues.MediumDashDot, 4), (XLBorderStyleValues.DashDotDot, 5),
            (XLBorderStyleValues.MediumDashDotDot, 5), (XLBorderStyleValues.SlantDashDot, 13)}

        Private Sub Apply(change As Action(Of IXLBorder))
            Edit(Owner.Sheet.Book, Sub() Owner.XLRanges().ToList().ForEach(Sub(r) change(r.Style.Border)))
        End Sub

        Public Property ColorIndex As Object
            Get
                Return Read(Function() CObj(Palette.IndexOf(Owner.FirstCell.Style.Border.LeftBorderColor)))
            End Get
            Set(value As Object)
                Dim color = Palette.ColorOf(CInt(value))
                Apply(Sub(b)
                          b.OutsideBorderColor = color
                          b.InsideBorderColor = color
                      End Sub)
            End Set
        End Property

        Public Property LineStyle As Object
            Get
                Return Read(Function() CObj(LineCodes.First(Function(p) p.Style = Owner.FirstCell.Style.Border.LeftBorder).Code))
            End Get
            Set(value As Object)
                Dim style = LineCodes.First(Function(p) p.Code = CInt(value)).Style
                Apply(Sub(b)
                          b.OutsideBorder = style
                          b.InsideBorder = style
                      End Sub)
            End Set
        End Property
    End Class

End Namespace
