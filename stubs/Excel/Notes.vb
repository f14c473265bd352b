' Stand-in for Microsoft Excel: cell notes (comments) and their text frame, data validation and
' conditional formats.
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>The notes of a sheet, row by row.</summary>
    Public Class Comments
        Inherits Items(Of Comment)

        Private ReadOnly Sheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            Me.Sheet = sheet
        End Sub

        Friend Overrides Function All() As List(Of Comment)
            Return Sheet.XL.CellsUsed(XLCellsUsedOptions.Comments, Function(c) c.HasComment).
                Select(Function(c) New Comment(Sheet, c.Address.RowNumber, c.Address.ColumnNumber)).ToList()
        End Function
    End Class

    Public Class Comment
        Friend ReadOnly Sheet As Worksheet
        Private ReadOnly Row, Col As Integer

        Friend Sub New(sheet As Worksheet, row As Integer, col As Integer)
            Me.Sheet = sheet : Me.Row = row : Me.Col = col
        End Sub

        Friend ReadOnly Property XL As IXLComment
            Get
                Return Sheet.XL.Cell(Row, Col).GetComment()
            End Get
        End Property

        ''' <summary>The cell the note belongs to.</summary>
        Public ReadOnly Property Parent As Object
            Get
                Return Sheet.CellAt(Row, Col)
            End Get
        End Property

        Public ReadOnly Property Shape As Shape
            Get
                Return New Shape(Me)
            End Get
        End Property

        ''' <summary>
        ''' Returns the whole text. With NewText: replaces the whole text, or from Start on inserts it
        ''' (Overwrite True: writes over the characters there); the new text has the note's plain font.
        ''' </summary>
        Public Function Text(Optional NewText As Object = Nothing, Optional Start As Object = Nothing,
                             Optional Overwrite As Object = Nothing) As String
            If NewText Is Nothing Then Return Read(Function() XL.Text)
            Dim result As String = Nothing
            Edit(Sheet.Book, Sub()
                                 Dim note = XL, old = note.Text, given = CStr(NewText)
                                 If Start Is Nothing Then
                                     result = given
                                 Else
                                     Dim at = Math.Min(Math.Max(CInt(Start) - 1, 0), old.Length)
                                     Dim after = If(Overwrite IsNot Nothing AndAlso CBool(Overwrite), Math.Min(at + given.Length, old.Length), at)
                                     result = old.Substring(0, at) & given & old.Substring(after)
                                 End If
                                 note.ClearText()
                                 If result.Length > 0 Then note.AddText(result)
                             End Sub)
            Return result
        End Function
    End Class

    ''' <summary>The drawing object of a note; other shapes have no model here.</summary>
    Public Class Shape
        Private ReadOnly Note As Comment

        Friend Sub New(note As Comment)
            Me.Note = note
        End Sub

        Public ReadOnly Property Name As String
            Get
                ' The name is built from the note's cell address, for example "Comment B3", while
                ' Excel names comment shapes with a running number such as "Comment 1", so the two
                ' never match.
                Return "Comment " & CType(Note.Parent, Range).Address(False, False)
            End Get
        End Property

        Public ReadOnly Property Type As MsoShapeType
            Get
                Return MsoShapeType.msoComment
            End Get
        End Property

        Public Property AlternativeText As String
            Get
                Throw NoModel("The alternative text of a note")
            End Get
            Set(value As String)
                Throw NoModel("The alternative text of a note")
            End Set
        End Property

        Public ReadOnly Property TextFrame As TextFrame
            Get
                Return New TextFrame(Note)
            End Get
        End Property

        Public ReadOnly Property TextFrame2 As Object
            Get
                Throw NoModel("TextFrame2 of a note")
            End Get
        End Property

        ''' <summary>Only a group has group items; a note is not one.</summary>
        Public ReadOnly Property GroupItems As GroupShapes
            Get
                Throw New InvalidOperationException("This shape is not a group.")
            End Get
        End Property
    End Class

    Public Class TextFrame
        Private ReadOnly Note As Comment

        Friend Sub New(note As Comment)
            Me.Note = note
        End Sub

        ''' <summary>Characters Start (1-based) onwards, Length of them or to the end.</summary>
        Public Function Characters(Optional Start As Object = Nothing, Optional Length As Object = Nothing) As Characters
            Dim first = If(Start Is Nothing, 1, CInt(Start))
            Dim total = Read(Function() Note.XL.Text.Length)
            Dim count = If(Length Is Nothing, total - first + 1, Math.Min(CInt(Length), total - first + 1))
            Return New Characters(Note, first, Math.Max(count, 0))
        End Function
    End Class

    Public Class Characters
        Private ReadOnly Note As Comment
        Private ReadOnly Start, Length As Integer

        Friend Sub New(note As Comment, start As Integer, length As Integer)
            Me.Note = note : Me.Start = start : Me.Length = length
        End Sub

        Public Property Text As String
            Get
                Return Read(Function() Note.XL.Text.Substring(Start - 1, Length))
            End Get
            Set(value As String)
                Dim old = Read(Function() Note.XL.Text)
                ' Goes through Comment.Text, which clears the whole note and writes it back in the
                ' note's plain font, so formatting of characters outside Start..Start+Length-1 is
                ' lost too, while Excel keeps the formatting of the characters it does not
                ' replace.
                Note.Text(old.Substring(0, Start - 1) & value & old.Substring(Start - 1 + Length))
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Note, Start, Length)
            End Get
        End Property
    End Class

    ''' <summary>The data validation of one cell. Changes apply to that cell alone, as in Excel.</summary>
    Public Class Validation
        Private ReadOnly Sheet As Worksheet
        Private ReadOnly Row, Col As Integer

        Private Shared ReadOnly Kinds As XLAllowedValues() = {
            XLAllowedValues.AnyValue, XLAllowedValues.WholeNumber, XLAllowedValues.Decimal, XLAllowedValues.List,
            XLAllowedValues.Date, XLAllowedValues.Time, XLAllowedValues.TextLength, XLAllowedValues.Custom}

        Friend Sub New(sheet As Worksheet, row As Integer, col As Integer)
            Me.Sheet = sheet : Me.Row = row : Me.Col = col
        End Sub

        ''' <summary>The rule of the cell; throws when the cell has none.</summary>
        Private Function Rule() As IXLDataValidation
            Dim cell = Sheet.XL.Cell(Row, Col)
            If Not cell.HasDataValidation Then Throw New InvalidOperationException("The cell has no validation.")
            Return cell.GetDataValidation()
        End Function

        ''' <summary>A rule for this cell alone, split off a rule shared with other cells.</summary>
        Private Function OwnRule() As IXLDataValidation
            Dim common = Rule()
            Dim ranges = common.Ranges.ToList()
            If ranges.Count = 1 AndAlso ranges(0).RangeAddress.FirstAddress.Equals(ranges(0).RangeAddress.LastAddress) Then Return common
            Dim own = Sheet.XL.Cell(Row, Col).CreateDataValidation()
            own.AllowedValues = common.AllowedValues : own.Operator = common.Operator
            own.MinValue = common.MinValue : own.MaxValue = common.MaxValue
            own.IgnoreBlanks = common.IgnoreBlanks : own.InCellDropdown = common.InCellDropdown
            own.ShowInputMessage = common.ShowInputMessage : own.ShowErrorMessage = common.ShowErrorMessage
            own.ErrorStyle = common.ErrorStyle
            own.InputTitle = common.InputTitle : own.InputMessage = common.InputMessage
            own.ErrorTitle = common.ErrorTitle : own.ErrorMessage = common.ErrorMessage
            Return own
        End Function

        Private Sub Change(action As Action(Of IXLDataValidation))
            Edit(Sheet.Book, Sub() action(OwnRule()))
        End Sub

        ''' <summary>The XlDVType number (3 = list); throws when the cell has no validation.</summary>
        Public ReadOnly Property Type As Integer
            Get
                Return Read(Function() Array.IndexOf(Kinds, Rule().AllowedValues))
            End Get
        End Property

        Public Property InputTitle As String
            Get
                Return Read(Function() If(Rule().InputTitle, ""))
            End Get
            Set(value As String)
                Change(Sub(d) d.InputTitle = value)
            End Set
        End Property

        Public Property ErrorTitle As String
            Get
                Return Read(Function() If(Rule().ErrorTitle, ""))
            End Get
            Set(value As String)
                Change(Sub(d) d.ErrorTitle = value)
            End Set
        End Property

        Public Property InputMessage As String
            Get
                Return Read(Function() If(Rule().InputMessage, ""))
            End Get
            Set(value As String)
                Change(Sub(d) d.InputMessage = value)
            End Set
        End Property

        Public Property ErrorMessage As String
            Get
                Return Read(Function() If(Rule().ErrorMessage, ""))
            End Get
            Set(value As String)
                Change(Sub(d) d.ErrorMessage = value)
            End Set
        End Property

        ''' <summary>A list as "Yes,No,Maybe", a list taken from cells as "=$A$1:$A$3", a bound such as "1".</summary>
        Public ReadOnly Property Formula1 As String
            Get
                Return Read(Function()
                                Dim d = Rule()
                                Return Shown(d.MinValue, d.AllowedValues = XLAllowedValues.List)
                            End Function)
            End Get
        End Property

        ''' <summary>The upper bound of a between / not-between rule; "" for the others, lists included.</summary>
        Public ReadOnly Property Formula2 As String
            Get
                Return Read(Function()
                                Dim d = Rule()
                                If d.AllowedValues = XLAllowedValues.List OrElse String.IsNullOrEmpty(d.MaxValue) Then Return ""
                                Return Shown(d.MaxValue, False)
                            End Function)
            End Get
        End Property

        ''' <summary>A stored formula as Excel shows it: a quoted list bare, a number bare, anything else with "=".</summary>
        Private Shared Function Shown(raw As String, isList As Boolean) As String
            If String.IsNullOrEmpty(raw) Then Return ""
            If isList AndAlso raw.Length > 1 AndAlso raw.StartsWith("""") AndAlso raw.EndsWith("""") Then
                Return raw.Substring(1, raw.Length - 2).Replace("""""", """")
            End If
            Dim number As Double
            If Not isList AndAlso Double.TryParse(raw, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number) Then Return raw
            Return "=" & raw
        End Function

        ''' <summary>Text as Excel takes it: "=..." is a formula, other text of a list is the list itself.</summary>
        Private Shared Function Stored(text As String, isList As Boolean) As String
            If text.StartsWith("=") Then Return text.Substring(1)
            If isList Then Return """" & text.Replace("""", """""") & """"
            Return text
        End Function

        ''' <summary>Changes the rule of this cell: its type, alert style and the formulas given.</summary>
        Public Sub Modify(Optional Type As Object = Nothing, Optional AlertStyle As Object = Nothing,
                          Optional [Operator] As Object = Nothing, Optional Formula1 As Object = Nothing,
                          Optional Formula2 As Object = Nothing)
            ' Operator is accepted but never applied in this stub, so the rule keeps whatever
            ' comparison it had, while Excel's Validation.Modify sets the comparison given.
            Change(Sub(d)
                       If Type IsNot Nothing Then d.AllowedValues = Kinds(CInt(Type))
                       If AlertStyle IsNot Nothing Then d.ErrorStyle = CType(CInt(AlertStyle) - 1, XLErrorStyle) ' xlValidAlertStop 1, Warning 2, Information 3
                       Dim isList = d.AllowedValues = XLAllowedValues.List
                       If Formula1 IsNot Nothing Then d.MinValue = Stored(CStr(Formula1), isList)
                       If Formula2 IsNot Nothing Then d.MaxValue = Stored(CStr(Formula2), False)
                   End Sub)
        End Sub
    End Class

    ''' <summary>The conditional formats that reach a range, in the sheet's order.</summary>
    Public Class FormatConditions
        Implements IEnumerable

        Private ReadOnly Items As List(Of FormatCondition)

        Friend Sub New(owner As Range)
            Items = Read(Function() owner.Sheet.XL.ConditionalFormats.Where(
                                  Function(cf) cf.Ranges.Any(Function(r) owner.XLRanges().Any(Function(o) o.Intersects(r)))).
                              Select(Function(cf) New FormatCondition(owner.Sheet, cf)).ToList())
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Function Item(Index As Object) As Object
            Return Items(CInt(Index) - 1)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    Public Class FormatCondition
        Private ReadOnly Sheet As Worksheet
        Private XL As IXLConditionalFormat

        Friend Sub New(sheet As Worksheet, format As IXLConditionalFormat)
            Me.Sheet = sheet : XL = format
        End Sub

        ''' <summary>Formula n with "=", relative to the top-left cell of AppliesTo; throws when there is none.</summary>
        Private Function FormulaText(n As Integer) As String
            Return Read(Function()
                            Dim f As XLFormula = Nothing
                            If Not XL.Values.TryGetValue(n, f) OrElse f Is Nothing OrElse String.IsNullOrEmpty(f.Value) Then
                                Throw New InvalidOperationException("The condition has no formula " & n & ".")
                            End If
                            Return "=" & f.Value.TrimStart("="c)
                        End Function)
        End Function

        Public ReadOnly Property Formula1 As String
            Get
                Return FormulaText(1)
            End Get
        End Property

        Public ReadOnly Property Formula2 As String
            Get
                Return FormulaText(2)
            End Get
        End Property

        ''' <summary>xlCellValue for a cell-value condition, xlExpression for any other.</summary>
        Public ReadOnly Property Type As Integer
            Get
                ' Every format that is not a cell-value rule reports xlExpression here, including
                ' color scales, data bars, icon sets and top/bottom rules, while Excel reports
                ' each of these with its own XlFormatConditionType number.
                Return Read(Function() If(XL.ConditionalFormatType = XLConditionalFormatType.CellIs, XlFormatConditionType.xlCellValue, XlFormatConditionType.xlExpression))
            End Get
        End Property

        ''' <summary>
        ''' A cell-value condition's comparison as Excel numbers it (xlBetween 1 to xlLessEqual 8);
        ''' any other condition has none and throws, as in Excel.
        ''' </summary>
        Public ReadOnly Property [Operator] As Integer
            Get
                Return Read(Function()
                                If XL.ConditionalFormatType <> XLConditionalFormatType.CellIs Then Throw New InvalidOperationException("The condition has no operator.")
                                ' By XLCFOperator: Equal, NotEqual, GreaterThan, LessThan, EqualOrGreaterThan, EqualOrLessThan, Between, NotBetween.
                                Return {3, 4, 5, 6, 7, 8, 1, 2}(XL.Operator)
                            End Function)
            End Get
        End Property

        Public ReadOnly Property AppliesTo As Range
            Get
                Return Read(Function() New Range(Sheet, XL.Ranges.Select(
                    Function(r) New Area(r.RangeAddress.FirstAddress.RowNumber, r.RangeAddress.FirstAddress.ColumnNumber,
                                         r.RangeAddress.LastAddress.RowNumber, r.RangeAddress.LastAddress.ColumnNumber))))
            End Get
        End Property

        ''' <summary>
        ''' Gives the condition new formulas, written in A1 style as the application's reference
        ''' style is (R1C1 references are refused). xlExpression turns a cell-value condition into a
        ''' formula condition with the same format; xlCellValue keeps a cell-value condition and its
        ''' comparison (Operator is not changed here).
        ''' </summary>
        Public Sub Modify(Type As XlFormatConditionType, Optional [Operator] As Object = Nothing,
                          Optional Formula1 As Object = Nothing, Optional Formula2 As Object = Nothing)
            Dim texts = {Formula1, Formula2}.Select(Function(f) If(f Is Nothing, Nothing, CStr(f).TrimStart("="c))).ToArray()
            If texts.Any(Function(t) t IsNot Nothing AndAlso HasR1C1Reference(t)) Then
                Throw New ArgumentException("The formula is not valid in A1 reference style.")
            End If
            Edit(Sheet.Book, Sub()
                                 If Type = XlFormatConditionType.xlExpression AndAlso XL.ConditionalFormatType <> XLConditionalFormatType.Expression Then
                                     Dim old = XL, ranges = old.Ranges.ToList()
                                     Dim fresh = ranges(0).AddConditionalFormat()
                                     fresh.WhenIsTrue(If(texts(0), old.Values(1).Value))
                                     For Each other In ranges.Skip(1)
                                         fresh.Ranges.Add(other)
                                     Next
                                     fresh.Style = old.Style
                                     fresh.SetStopIfTrue(old.StopIfTrue)
                                     Sheet.XL.ConditionalFormats.Remove(Function(cf) cf Is old)
                                     XL = fresh
                                 ElseIf Type = XlFormatConditionType.xlExpression OrElse XL.ConditionalFormatType = XLConditionalFormatType.CellIs Then
                                     If texts(0) IsNot Nothing Then XL.Values(1) = New XLFormula("=" & texts(0))
                                 Else
                                     Throw New NotSupportedException("Only cell-value and expression conditions can be modified here.")
                                 End If
                                 If texts(1) IsNot Nothing AndAlso XL.ConditionalFormatType = XLConditionalFormatType.CellIs Then
                                     XL.Values(2) = New XLFormula("=" & texts(1))
                                 End If
                             End Sub)
        End Sub
    End Class

End Namespace
