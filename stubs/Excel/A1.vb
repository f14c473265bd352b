' Stand-in for Microsoft Excel: reference text. Areas of cells, A1 addresses, sheet-name quoting,
' and the A1 <-> R1C1 conversion behind Application.ConvertFormula.
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>A rectangle of cells, 1-based and inclusive, always inside the sheet.</summary>
    Friend Structure Area
        Friend ReadOnly R1, C1, R2, C2 As Integer

        Friend Sub New(row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
            If Math.Min(row1, row2) < 1 OrElse Math.Max(row1, row2) > A1.MaxRow OrElse
               Math.Min(col1, col2) < 1 OrElse Math.Max(col1, col2) > A1.MaxCol Then
                ' This stub throws ArgumentOutOfRangeException for a reference beyond the sheet,
                ' whereas Excel's interop raises a COMException.
                Throw New ArgumentOutOfRangeException("row1", "The reference lies outside the sheet.")
            End If
            R1 = Math.Min(row1, row2) : R2 = Math.Max(row1, row2)
            C1 = Math.Min(col1, col2) : C2 = Math.Max(col1, col2)
        End Sub

        Friend ReadOnly Property Rows As Integer
            Get
                Return R2 - R1 + 1
            End Get
        End Property

        Friend ReadOnly Property Cols As Integer
            Get
                Return C2 - C1 + 1
            End Get
        End Property

        Friend Function Contains(row As Integer, col As Integer) As Boolean
            Return row >= R1 AndAlso row <= R2 AndAlso col >= C1 AndAlso col <= C2
        End Function

        Friend Function Overlap(other As Area) As Area?
            If other.R1 > R2 OrElse other.R2 < R1 OrElse other.C1 > C2 OrElse other.C2 < C1 Then Return Nothing
            Return New Area(Math.Max(R1, other.R1), Math.Max(C1, other.C1), Math.Min(R2, other.R2), Math.Min(C2, other.C2))
        End Function

        ''' <summary>"$A$1", "$B$3:$C$9", "$2:$2" or "$A:$A"; in R1C1 style "R1C1", "R2", "C1".</summary>
        Friend Function Text(rowAbs As Boolean, colAbs As Boolean, r1c1 As Boolean) As String
            Dim rp = If(rowAbs, "$", ""), cp = If(colAbs, "$", "")
            If C1 = 1 AndAlso C2 = A1.MaxCol Then
                If r1c1 Then Return "R" & R1 & If(R2 = R1, "", ":R" & R2)
                Return rp & R1 & ":" & rp & R2
            ElseIf R1 = 1 AndAlso R2 = A1.MaxRow Then
                If r1c1 Then Return "C" & C1 & If(C2 = C1, "", ":C" & C2)
                Return cp & A1.ColName(C1) & ":" & cp & A1.ColName(C2)
            End If
            Dim first = If(r1c1, "R" & R1 & "C" & C1, cp & A1.ColName(C1) & rp & R1)
            If R1 = R2 AndAlso C1 = C2 Then Return first
            Return first & ":" & If(r1c1, "R" & R2 & "C" & C2, cp & A1.ColName(C2) & rp & R2)
        End Function
    End Structure

    Friend Module A1
        Friend Const MaxRow As Integer = 1048576
        Friend Const MaxCol As Integer = 16384

        Private ReadOnly CellRx As New Regex("^\$?([A-Z]{1,3})\$?(\d{1,7})$", RegexOptions.IgnoreCase)
        Private ReadOnly ColRx As New Regex("^\$?([A-Z]{1,3})$", RegexOptions.IgnoreCase)
        Private ReadOnly RowRx As New Regex("^\$?(\d{1,7})$")
        Private ReadOnly PlainSheetRx As New Regex("^[A-Z_][A-Z0-9_.]*$", RegexOptions.IgnoreCase)
        ' References in A1 style: a cell, a column span (A:C) or a row span (2:5).
        Private ReadOnly A1Rx As New Regex(
            "(?<![\w.$])(?:(?<ca>\$?)(?<c>[A-Z]{1,3})(?<ra>\$?)(?<r>\d{1,7})" &
            "|(?<ca>\$?)(?<c>[A-Z]{1,3}):(?<ca2>\$?)(?<c2>[A-Z]{1,3})" &
            "|(?<ra>\$?)(?<r>\d{1,7}):(?<ra2>\$?)(?<r2>\d{1,7}))(?![\w(!])", RegexOptions.IgnoreCase)
        ' References in R1C1 style: RC, R2C3, R[-1]C[2], or a whole row (R2) or column (C3).
        Private ReadOnly R1C1Rx As New Regex(
            "(?<![\w.$\]])(?:R(?<r>\[-?\d+\]|\d+)?C(?<c>\[-?\d+\]|\d+)?|R(?<ro>\[-?\d+\]|\d+)|C(?<co>\[-?\d+\]|\d+))(?![\w(!\[])",
            RegexOptions.IgnoreCase)

        Friend Function ColName(col As Integer) As String
            Dim s = ""
            Do While col > 0
                s = ChrW(65 + (col - 1) Mod 26) & s
                col = (col - 1) \ 26
            Loop
            Return s
        End Function

        Friend Function ColNumber(letters As String) As Integer
            Dim n = 0
            For Each ch In letters.ToUpperInvariant()
                n = n * 26 + AscW(ch) - 64
            Next
            Return n
        End Function

        ''' <summary>Parses "B3", "$B$3:$C$9", "A:C" or "2:5" (no sheet part).</summary>
        Friend Function ParseArea(text As String) As Area
            Dim ends = text.Trim().Split(":"c)
            If ends.Length = 1 Then ends = {ends(0), ends(0)}
            If ends.Length = 2 Then
                Dim a = CellRx.Match(ends(0)), b = CellRx.Match(ends(1))
                If a.Success AndAlso b.Success Then
                    Return New Area(CInt(a.Groups(2).Value), ColNumber(a.Groups(1).Value), CInt(b.Groups(2).Value), ColNumber(b.Groups(1).Value))
                End If
                a = ColRx.Match(ends(0)) : b = ColRx.Match(ends(1))
                If a.Success AndAlso b.Success AndAlso text.Contains(":") Then
                    Return New Area(1, ColNumber(a.Groups(1).Value), MaxRow, ColNumber(b.Groups(1).Value))
                End If
                a = RowRx.Match(ends(0)) : b = RowRx.Match(ends(1))
                If a.Success AndAlso b.Success AndAlso text.Contains(":") Then
                    Return New Area(CInt(a.Groups(1).Value), 1, CInt(b.Groups(1).Value), MaxCol)
                End If
            End If
            ' In this stub, an address this parser does not accept throws ArgumentException,
            ' whereas Excel's interop reports a bad address as a COMException.
            Throw New ArgumentException("'" & text & "' is not a cell reference.")
        End Function

        ''' <summary>Splits text on a separator that is outside double or single quotes.</summary>
        Friend Function SplitOutsideQuotes(text As String, separator As Char) As List(Of String)
            Dim parts As New List(Of String), start = 0, quote As Char = Nothing
            For i = 0 To text.Length - 1
                Dim ch = text(i)
                If quote <> Nothing Then
                    If ch = quote Then quote = Nothing
                ElseIf ch = """"c OrElse ch = "'"c Then
                    quote = ch
                ElseIf ch = separator Then
                    parts.Add(text.Substring(start, i - start)) : start = i + 1
                End If
            Next
            If quote <> Nothing Then Throw New ArgumentException("Unbalanced quotes in '" & text & "'.")
            parts.Add(text.Substring(start))
            Return parts
        End Function

        ''' <summary>Splits "'My Sheet'!$A$1" into the sheet name (unquoted, "" when none) and the address.</summary>
        Friend Function SplitSheet(reference As String, ByRef sheet As String) As String
            Dim bang = reference.LastIndexOf("!"c)
            sheet = ""
            If bang < 0 Then Return reference.Trim()
            sheet = reference.Substring(0, bang).Trim()
            If sheet.Length > 1 AndAlso sheet.StartsWith("'") AndAlso sheet.EndsWith("'") Then
                sheet = sheet.Substring(1, sheet.Length - 2).Replace("''", "'")
            End If
            Return reference.Substring(bang + 1).Trim()
        End Function

        ''' <summary>The sheet name as a reference prefix needs it: quoted unless plain.</summary>
        Friend Function QuoteSheet(name As String) As String
            If PlainSheetRx.IsMatch(name) AndAlso Not CellRx.IsMatch(name) AndAlso Not R1C1Rx.IsMatch(name) Then Return name
            Return "'" & name.Replace("'", "''") & "'"
        End Function

        ''' <summary>True when the text holds an R1C1-style cell reference outside string literals.</summary>
        Friend Function HasR1C1Reference(formula As String) As Boolean
            Dim found = False
            EachUnquoted(formula,
                Function(chunk As String) As String
                    For Each m As Match In R1C1Rx.Matches(chunk)
                        If m.Groups("r").Success OrElse m.Groups("c").Success Then found = True
                    Next
                    Return chunk
                End Function)
            Return found
        End Function

        ''' <summary>
        ''' Rewrites every reference of a formula from one style to the other. refType follows
        ''' XlReferenceType (1 absolute, 2 absolute row, 3 absolute column, 4 relative; anything
        ''' else keeps each reference as it is, and True (-1) counts as absolute). Relative R1C1
        ''' offsets are taken from (baseRow, baseCol).
        ''' </summary>
        Friend Function ConvertReferences(formula As String, fromR1C1 As Boolean, toR1C1 As Boolean,
                                          refType As Integer, baseRow As Integer, baseCol As Integer) As String
            Dim fixRow As Boolean? = Nothing, fixCol As Boolean? = Nothing
            Select Case refType
                Case 1, -1 : fixRow = True : fixCol = True
                Case 2 : fixRow = True : fixCol = False
                Case 3 : fixRow = False : fixCol = True
                Case 4 : fixRow = False : fixCol = False
            End Select
            Dim rowText As Func(Of Integer, Boolean, String) =
                Function(n As Integer, abs As Boolean) As String
                    abs = If(fixRow, abs)
                    If Not toR1C1 Then Return If(abs, "$", "") & n
                    Return If(abs, "R" & n, If(n = baseRow, "R", "R[" & (n - baseRow) & "]"))
                End Function
            Dim colText As Func(Of Integer, Boolean, String) =
                Function(n As Integer, abs As Boolean) As String
                    abs = If(fixCol, abs)
                    If Not toR1C1 Then Return If(abs, "$", "") & ColName(n)
                    Return If(abs, "C" & n, If(n = baseCol, "C", "C[" & (n - baseCol) & "]"))
                End Function
            Dim rx = If(fromR1C1, R1C1Rx, A1Rx)
            Return EachUnquoted(formula,
                Function(chunk As String) As String
                    Dim swap As MatchEvaluator =
                        Function(m As Match) As String
                            Try
                                If fromR1C1 Then Return R1C1Match(m, chunk, toR1C1, rowText, colText, baseRow, baseCol)
                                Return A1Match(m, toR1C1, rowText, colText)
                            Catch ex As ArgumentOutOfRangeException
                                Return m.Value          ' beyond the sheet: not a reference, keep the text
                            End Try
                        End Function
                    Return rx.Replace(chunk, swap)
                End Function)
        End Function

        Private Function A1Match(m As Match, toR1C1 As Boolean, rowText As Func(Of Integer, Boolean, String),
                                colText As Func(Of Integer, Boolean, String)) As String
            Dim g = m.Groups
            If g("c").Success AndAlso g("r").Success Then
                Dim row = CInt(g("r").Value), col = ColNumber(g("c").Value)
                CheckCell(row, col)
                Return If(toR1C1, rowText(row, g("ra").Value = "$") & colText(col, g("ca").Value = "$"),
                                  colText(col, g("ca").Value = "$") & rowText(row, g("ra").Value = "$"))
            End If
            Dim first, last As String
            If g("c2").Success Then
                CheckCell(1, Math.Max(ColNumber(g("c").Value), ColNumber(g("c2").Value)))
                first = colText(ColNumber(g("c").Value), g("ca").Value = "$") : last = colText(ColNumber(g("c2").Value), g("ca2").Value = "$")
            Else
                CheckCell(Math.Max(CInt(g("r").Value), CInt(g("r2").Value)), 1)
                first = rowText(CInt(g("r").Value), g("ra").Value = "$") : last = rowText(CInt(g("r2").Value), g("ra2").Value = "$")
            End If
            Return If(toR1C1 AndAlso first = last, first, first & ":" & last)
        End Function

        Private Function R1C1Match(m As Match, chunk As String, toR1C1 As Boolean, rowText As Func(Of Integer, Boolean, String),
                                  colText As Func(Of Integer, Boolean, String), baseRow As Integer, baseCol As Integer) As String
            Dim rAbs, cAbs As Boolean
            Dim g = m.Groups
            ' A lone row or column stands for the whole row or column; next to ":" it is one end of a span.
            Dim inSpan = (m.Index > 0 AndAlso chunk(m.Index - 1) = ":"c) OrElse
                         (m.Index + m.Length < chunk.Length AndAlso chunk(m.Index + m.Length) = ":"c)
            If g("ro").Success OrElse g("co").Success Then
                Dim t As String
                If g("ro").Success Then
                    Dim row = RcPart(g("ro"), baseRow, rAbs)
                    CheckCell(row, 1) : t = rowText(row, rAbs)
                Else
                    Dim col = RcPart(g("co"), baseCol, cAbs)
                    CheckCell(1, col) : t = colText(col, cAbs)
                End If
                Return If(inSpan OrElse toR1C1, t, t & ":" & t)
            End If
            Dim r = RcPart(g("r"), baseRow, rAbs), c = RcPart(g("c"), baseCol, cAbs)
            CheckCell(r, c)
            Return If(toR1C1, rowText(r, rAbs) & colText(c, cAbs), colText(c, cAbs) & rowText(r, rAbs))
        End Function

        ''' <summary>One R1C1 part: absent means the base line, "[n]" an offset from it, "n" itself.</summary>
        Private Function RcPart(g As Group, base As Integer, ByRef abs As Boolean) As Integer
            abs = g.Success AndAlso Not g.Value.StartsWith("[")
            If Not g.Success Then Return base
            If abs Then Return CInt(g.Value)
            Return base + CInt(g.Value.Trim("["c, "]"c))
        End Function

        Private Sub CheckCell(row As Integer, col As Integer)
            If row < 1 OrElse row > MaxRow OrElse col < 1 OrElse col > MaxCol Then
                Throw New ArgumentOutOfRangeException("row", "The reference lies outside the sheet.")
            End If
        End Sub

        ''' <summary>Applies change to each stretch of the formula outside string literals and quoted sheet names.</summary>
        Private Function EachUnquoted(formula As String, change As Func(Of String, String)) As String
            Dim result As New StringBuilder(), chunk As New StringBuilder(), quote As Char = Nothing
            For Each ch In formula
                If quote <> Nothing Then
                    result.Append(ch)
                    If ch = quote Then quote = Nothing
                ElseIf ch = """"c OrElse ch = "'"c Then
                    result.Append(change(chunk.ToString())).Append(ch)
                    chunk.Clear() : quote = ch
                Else
                    chunk.Append(ch)
                End If
            Next
            If quote <> Nothing Then Throw New ArgumentException("Unbalanced quotes in '" & formula & "'.")
            Return result.Append(change(chunk.ToString())).ToString()
        End Function

    End Module

End Namespace
