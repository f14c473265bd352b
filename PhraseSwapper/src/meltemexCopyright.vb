Option Compare Text
Module meltemexCopyright
    ''' <summary>
    ''' Debug branches run only when this equals "Debug", and Option Compare Text makes that test
    ''' ignore case. In any other mode, errors in these helpers are swallowed.
    ''' </summary>
    Private Const meltemexMode As String = "Normal"
    '   ADD A REFERENCE TO Microsoft Excel Object Library (Microsoft.Office.Interop)
    '
    '   Just before you start a long-running process, like a loop, call PrepRunLong.
    '
    '   At the end of a long-running loop, even though it will be cleaned up when a message box is displayed anyway,
    '   call StopRunLong.
    '
    '   COLLECTION   I N S T A N C I N G   G L O B A L   S E T T I N G S :
    Private usrStatusBar As Boolean
    ''' <summary>
    ''' One saved copy for the whole module. A second PrepRunLong before StopRunLong saves the
    ''' already-changed settings, and StopRunLong then restores those.
    ''' </summary>
    Private usrCalculation As Microsoft.Office.Interop.Excel.XlCalculation
    '
    '   CALLED   @ Begin / restore long-runner:
    '
    Sub PrepRunLong(ByRef meltemexXLApp As Microsoft.Office.Interop.Excel.Application, Optional setCalculation As Microsoft.Office.Interop.Excel.XlCalculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationAutomatic, Optional DisableEvents As Boolean = True)
        Try
            usrStatusBar = True         ' Avoid StopRunLong crash on error when display status bar on
            usrCalculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationAutomatic
            ' The live settings are read after the defaults, so if reading throws, the defaults
            ' remain for StopRunLong.
            usrStatusBar = meltemexXLApp.DisplayStatusBar
            usrCalculation = meltemexXLApp.Calculation
            meltemexXLApp.DisplayStatusBar = True
            If meltemexMode <> "Debug" Then
                ' Outside Debug, screen updating goes off and the wait cursor on; in Debug both
                ' stay as they are, so each change can be watched.
                meltemexXLApp.ScreenUpdating = False
                meltemexXLApp.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
            End If
            ' Calculation is set last; an exception earlier in this block skips it and leaves the
            ' old mode in place.
            meltemexXLApp.Calculation = setCalculation
        Catch ex As Exception
            If meltemexMode = "Debug" Then
                ' In Debug a failure restores everything at once; otherwise the exception is
                ' dropped, and whatever was already changed stays changed.
                StopRunLong(meltemexXLApp)
                MsgBox(My.Resources.PsMessages.lbl_026 & _
                       Err.Number & ": " & Err.Description & vbCrLf & _
                       "Occurred in PrepRunLong.  Attempting to resume.")
            End If
        End Try
        '
        '   One third of run time on loops with EnableEvents can be lost in DoEvents,
        '   so making sure it gets set to false is a priority for long-runners where event loops
        '   are not required to process.
        '
        If DisableEvents Then
            ' A separate Try, so events are still disabled when the block above failed partway.
            Try
                meltemexXLApp.EnableEvents = False
            Catch ex As Exception
                If meltemexMode = "Debug" Then
                    StopRunLong(meltemexXLApp)
                    MsgBox(My.Resources.PsMessages.lbl_026 & _
                           Err.Number & ": " & Err.Description & vbCrLf & _
                           "Occurred in PrepRunLong.  Attempting to resume.")
                End If
            End Try
        End If
    End Sub
    '
    '   CALLED   @ Begin inner loop:
    '
    Sub MsgInRunLong(ByRef meltemexXLApp As Microsoft.Office.Interop.Excel.Application, strNewMessage As String, Optional boolDoBeep As Boolean = False)
        ' Starts True so that, if ScreenUpdating cannot be read, the restore below leaves the
        ' screen updating.
        Dim boolHoldScreenUpdating As Boolean = True
        Try
            boolHoldScreenUpdating = meltemexXLApp.ScreenUpdating
            meltemexXLApp.ScreenUpdating = True            '   This is the only way to display a message at runtime unless Visible is True.
            ' The message is cut to 254 characters: a 300-character text shows its first 254, and
            ' a 40-character one shows whole.
            meltemexXLApp.StatusBar = Left(strNewMessage, CInt(IIf(Len(strNewMessage) < 254, Len(strNewMessage), 254)))
            If boolDoBeep Then Beep()
        Catch ex As Exception
            If meltemexMode = "Debug" Then
                StopRunLong(meltemexXLApp)
                MsgBox(My.Resources.PsMessages.lbl_026 & _
                       Err.Number & ": " & Err.Description & vbCrLf & _
                       "Occurred in MsgInRunLong.  Attempting to resume.")
            End If
        End Try
        ' Own Try, so the caller's ScreenUpdating state, normally False during a run, is put back
        ' even when the status bar write failed.
        Try
            meltemexXLApp.ScreenUpdating = boolHoldScreenUpdating
        Catch
        End Try
    End Sub
    '
    '   CALLED   @ Safe exit without error handler:
    '
    Sub StopRunLong(ByRef meltemexXLApp As Microsoft.Office.Interop.Excel.Application)
        Try
            ' Events are re-enabled first, so they come back even if a later setting throws.
            meltemexXLApp.EnableEvents = True
            meltemexXLApp.ScreenUpdating = True
            ' False hands the status bar back to Excel's own text instead of leaving the last
            ' message.
            meltemexXLApp.StatusBar = False
            ' usrCalculation is only zero when PrepRunLong has not run in this session, since
            ' PrepRunLong sets it before touching Excel. A fixed mode is then written instead of
            ' zero.
            If usrCalculation = 0 Then usrCalculation = Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationAutomatic
            ' From here usrStatusBar is always True, so the status bar is always shown after this
            ' call, whatever PrepRunLong saved.
            If usrStatusBar = False Then usrStatusBar = True    ' Have seen usrStatusBar crash instance on the equals side
            meltemexXLApp.DisplayStatusBar = usrStatusBar
            meltemexXLApp.Calculation = usrCalculation
        Catch ex As Exception
            If meltemexMode = "Debug" Then
                MsgBox(My.Resources.PsMessages.lbl_026 & _
                       Err.Number & ": " & Err.Description & vbCrLf & _
                       "Occurred in StopRunLong.  Attempting to resume.")
            End If
        End Try
        ' Separate Try, so the cursor and screen updating are reset even when the restore above
        ' stopped partway.
        Try
            meltemexXLApp.Cursor = -4143   '   Values were tested to me vs version of Const equals
            meltemexXLApp.Application.ScreenUpdating = True    '   Seems to stick if you let it - save the day
        Catch
        End Try
    End Sub
    '
    '   Reference prior to app termination:
    '
    Sub ReleaseThis(ByRef refReference As Microsoft.Office.Interop.Excel.Workbook)

        Try
            ' ReleaseComObject returns the remaining reference count. Looping to zero drops every
            ' runtime wrapper reference in the process, so any other variable holding the same
            ' workbook can no longer be used. An exception, such as for Nothing, is swallowed and
            ' the variable is still cleared.
            Do While System.Runtime.InteropServices.Marshal.ReleaseComObject(refReference) > 0
            Loop
        Catch ex As Exception
            '   Fail silently - reference probably never existed
        Finally
            refReference = Nothing
        End Try
    End Sub
    '
    '   Reference prior to app termination:
    '
    Sub ReleaseThis(ByRef refReference As Microsoft.Office.Interop.Excel.Worksheet)

        Try
            ' Same release loop as the Workbook overload: every other variable holding this sheet
            ' becomes unusable too.
            Do While System.Runtime.InteropServices.Marshal.ReleaseComObject(refReference) > 0
            Loop
        Catch ex As Exception
            '   Fail silently - reference probably never existed
        Finally
            refReference = Nothing
        End Try
    End Sub
    '
    '   Reference prior to app termination:
    '
    Sub ReleaseThis(ByRef refReference As Microsoft.Office.Interop.Excel.Chart)

        Try
            ' Same release loop as the Workbook overload: every other variable holding this chart
            ' becomes unusable too.
            Do While System.Runtime.InteropServices.Marshal.ReleaseComObject(refReference) > 0
            Loop
        Catch ex As Exception
            '   Fail silently - reference probably never existed
        Finally
            refReference = Nothing
        End Try
    End Sub
    '
    '   General purpose information:
    '
    Sub UI_Display(ByRef meltemexXLApp As Microsoft.Office.Interop.Excel.Application, strmsg As String, boolUseMsgBox As Boolean)

        ' When writing to the status bar fails nothing is shown; only the message-box mode reports
        ' the error, then exits through JumpCalc.
        On Error GoTo JumpFailedCall
        If boolUseMsgBox Then
            MsgBox(strmsg)
        Else
            meltemexXLApp.StatusBar = strmsg
        End If
JumpCalc:
        On Error Resume Next

        Exit Sub
JumpFailedCall:
        If boolUseMsgBox Then
            MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                       "Occurred in function UI_Display.")
        End If
        Resume JumpCalc
    End Sub
    '
    '   PRIVATE SUPPORT FUNCTIONS:   F O R   E N T I R E   M O D U L E
    '
    Private Function MaxAreaExceeded(curCell As Microsoft.Office.Interop.Excel.Range, _
                                     intMaxDRRows As Integer, _
                                     intMaxDRCols As Integer, _
                                     Optional boolNoFormulasAllowed As Boolean = True) As Boolean

        MaxAreaExceeded = False
        '
        '   Determine why data range is being checked at this time by adding functions here.
        '
        ' Each call tests a rectangle from curCell to a corner intMaxDRRows by intMaxDRCols away.
        ' The four sign pairs cover the four directions, and the first True ends the checks.
        MaxAreaExceeded = OffsetRangeCheckExceeded(curCell, intMaxDRRows, intMaxDRCols, boolNoFormulasAllowed)
        '
        '   Check top left as well as bottom right
        '
        If Not MaxAreaExceeded Then
            MaxAreaExceeded = OffsetRangeCheckExceeded(curCell, -intMaxDRRows, -intMaxDRCols, boolNoFormulasAllowed)
        End If
        '
        '   Check other quadrants
        '
        If Not MaxAreaExceeded Then
            MaxAreaExceeded = OffsetRangeCheckExceeded(curCell, intMaxDRRows, -intMaxDRCols, boolNoFormulasAllowed)
        End If
        If Not MaxAreaExceeded Then
            MaxAreaExceeded = OffsetRangeCheckExceeded(curCell, -intMaxDRRows, intMaxDRCols, boolNoFormulasAllowed)
        End If
        '
        '   Return value:
        '
        Return MaxAreaExceeded

    End Function
    '
    '   This function checks an offset range to determine whether it contains and data that is contiguous or not.
    '   If it does, then the function returns boolReturn = True.  Specifying that there can be no formulas present
    '   is actually a significant redesign as formula functionality for the main functions drops out (or is conoverted
    '   entirely to values) if the area has formulas.
    '
    Private Function OffsetRangeCheckExceeded(curCell As Microsoft.Office.Interop.Excel.Range, _
                                              intRowOffset As Integer, intColOffset As Integer, _
                                              Optional boolNoFormulasAllowed As Boolean = True, _
                                              Optional intMaxNoBlankInRegion As Integer = 1) As Boolean
        ' Returns True when the rectangle from curCell to the offset corner is nearly all blank,
        ' or holds at most intMaxNoBlankInRegion constants or, with boolNoFormulasAllowed, at most
        ' that many formulas. A corner outside the sheet, or any other Excel error, gives False.
        Dim intBlanksInGrp As Integer = 0
        Dim intConstantsInGrp As Integer = 0
        Dim intFormulasInGrp As Integer = 0
        Dim intCellsInGrp As Integer = 0
        Dim intMaxRows As Integer
        Dim intMaxCols As Integer
        Dim boolReturn As Boolean = False
        '
        '   Defaults accomodate the human experience in the majority of cases.
        '
        intMaxRows = curCell.Application.Rows.Count
        intMaxCols = curCell.Application.Columns.Count
        '
        '   Verify no rejections based on area being checked:
        '
        If curCell.Row + intRowOffset > 0 Then
            '
            '   indicates a cell range is inside one of the four corners (defined):
            '
            If curCell.Row + intRowOffset < intMaxRows Then
                If curCell.Column + intColOffset > 0 Then
                    ' The limits are strict, so a corner on the last row or column of the sheet is
                    ' rejected too.
                    If curCell.Column + intColOffset < intMaxCols Then
                        Dim oRange As Microsoft.Office.Interop.Excel.Range = Nothing
                        Try
                            oRange = curCell.Worksheet.Range(curCell, curCell.Offset(intRowOffset, intColOffset))
                            If Not oRange Is Nothing Then
                                intCellsInGrp = oRange.Cells.Count
                                ' SpecialCells throws when no cell matches. A rectangle with no
                                ' blanks therefore falls to the Catch with boolReturn False, and
                                ' the constants test never runs.
                                intBlanksInGrp = oRange.SpecialCells(Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeBlanks).Cells.Count
                                '
                                '   Not contiguous (desired) if the majority are not blank
                                '
                                boolReturn = (intCellsInGrp <= (intBlanksInGrp + intMaxNoBlankInRegion))
                                ' With the default of 1, a 10 by 10 rectangle (100 cells) passes
                                ' with 99 blanks. With 98 blanks, the constants count decides.
                                If Not boolReturn Then
                                    '
                                    '   Not contiguous (desired) if any non-numeric constants are found
                                    '
                                    intConstantsInGrp = oRange.SpecialCells(Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeConstants).Cells.Count
                                    ' xlCellTypeConstants counts text and numbers alike; formulas
                                    ' are not included.
                                    boolReturn = (intConstantsInGrp <= intMaxNoBlankInRegion)
                                End If
                            End If
                        Catch ex As Exception
                            '   Fail silently
                        End Try
                        If boolNoFormulasAllowed Then              '   This is a cell that is empty or value only:
                            If Not boolReturn Then
                                '
                                '   Not contiguous (desired) if these is a formula in region being considered
                                '
                                Try
                                    If oRange IsNot Nothing Then
                                        intFormulasInGrp = oRange.SpecialCells(Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeFormulas).Cells.Count
                                    End If
                                Catch ex As Exception
                                    '   Fail silently
                                End Try
                                If oRange IsNot Nothing Then boolReturn = (intFormulasInGrp <= intMaxNoBlankInRegion)
                            End If
                        End If          '   if no formulas allowed
                    End If
                End If
            End If
        End If
        OffsetRangeCheckExceeded = boolReturn
    End Function
    '
    '   PUBLIC SUPPORT FUNCTION:   F O R   E N T I R E    M O D U L E
    '
    Public Enum meltemexContigiousDecisionMethod
        meltemexMaxCells = 0
        meltemexMaxRows = 1
        meltemexMaxColumns = 2
    End Enum
    '
    '   Function to derive contiguous range in which to operate
    '   This all started when I needed to remove just the top
    '   row of styles from a sheet.
    '
    Function GetContiguousRange(ByVal curCell As Microsoft.Office.Interop.Excel.Range, intMaxDRRows As Integer, intMaxDRCols As Integer, Optional ByVal eDecisionMethod As meltemexContigiousDecisionMethod = meltemexContigiousDecisionMethod.meltemexMaxCells) As Microsoft.Office.Interop.Excel.Range
        ' Returns Nothing unless one of the four test rectangles passes, so callers must check for
        ' Nothing. The search always stops at formulas as well as constants.
        Dim oReturnRange As Microsoft.Office.Interop.Excel.Range = Nothing
        '
        '   Determine if the Max Data Range is being exceeding which will determine whether we . . .
        '
        If MaxAreaExceeded(curCell, intMaxDRRows, intMaxDRCols) Then
            oReturnRange = ContiguousUsedRange(curCell, True, eDecisionMethod)
        End If
        '
        '   Return value:
        '
        GetContiguousRange = oReturnRange
    End Function

    Private Function ContiguousUsedRange(curCell As Microsoft.Office.Interop.Excel.Range, _
                                         boolNoFormulas As Boolean, _
                                         Optional ByVal eDecisionMethod As meltemexContigiousDecisionMethod = meltemexContigiousDecisionMethod.meltemexMaxCells) As Microsoft.Office.Interop.Excel.Range
        Dim orangeCandidate As Microsoft.Office.Interop.Excel.Range = curCell
        ' Select changes the user's selection on the sheet.
        curCell.Select()
        '
        '   Syntax to determine range with data could be simplified but left to intere as is for instruction.
        '   ( Max contiguous row/col range specified on command line can make this operation obselete )
        '
        Dim intUsedRows As Integer = curCell.End(Microsoft.Office.Interop.Excel.XlDirection.xlDown).Row - curCell.Row
        Dim intUsedCols As Integer = curCell.End(Microsoft.Office.Interop.Excel.XlDirection.xlToRight).Column - curCell.Column
        Dim oCellarbit As Microsoft.Office.Interop.Excel.Range = curCell.Worksheet.Range(curCell, curCell.Offset(intUsedRows, intUsedCols))
        Dim intBiggestCompliedRowOffset As Integer = intUsedRows
        Dim intBiggestCompliedColOffset As Integer = intUsedCols
        Dim intFailedRowOffset As Integer
        Dim intFailedColOffset As Integer
        '
        '   Determine which budges are enclosed in this range and choose the smallest
        '   range to return so that we get the largest contiguous cell range.
        '
        Dim oRngFailedCell As Microsoft.Office.Interop.Excel.Range
        Try
            ' Every constant in the block, curCell itself included, is a stopping point: a
            ' constant at offset (2, 1) cuts the row limit to 2. Only one axis shrinks per cell,
            ' the column only when the row offset is not smaller. SpecialCells throws when there
            ' are none, keeping the full block.
            For Each oRngFailedCell In oCellarbit.SpecialCells(Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeConstants)
                intFailedRowOffset = oRngFailedCell.Row - curCell.Row
                intFailedColOffset = oRngFailedCell.Column - curCell.Column
                If intFailedRowOffset < intBiggestCompliedRowOffset Then
                    intBiggestCompliedRowOffset = intFailedRowOffset
                ElseIf intFailedColOffset < intBiggestCompliedColOffset Then
                    intBiggestCompliedColOffset = intFailedColOffset
                End If
            Next
        Catch ex As Exception
            '   error means nothing to do - use initial values above
        End Try
        '
        '   Repeat with second parse on formulas if the intent is to stop at these
        '
        If boolNoFormulas Then
            Try
                ' Same rule for formula cells, applied on top of the limits left by constants.
                For Each oRngFailedCell In oCellarbit.SpecialCells(Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeFormulas)
                    intFailedRowOffset = oRngFailedCell.Row - curCell.Row
                    intFailedColOffset = oRngFailedCell.Column - curCell.Column
                    If intFailedRowOffset < intBiggestCompliedRowOffset Then
                        intBiggestCompliedRowOffset = intFailedRowOffset
                    ElseIf intFailedColOffset < intBiggestCompliedColOffset Then
                        intBiggestCompliedColOffset = intFailedColOffset
                    End If
                Next
            Catch ex As Exception
                '   error means nothing to do - use initial values above
            End Try
        End If
        '
        '   Determine return based on most operations on one axis:
        '
        Select Case eDecisionMethod
            Case meltemexContigiousDecisionMethod.meltemexMaxCells
                ' Keeps whichever shrunk axis gives the larger area and restores the other to
                ' full. With 10 used rows, 4 used columns and limits of 3 rows and 2 columns, 3 *
                ' 4 = 12 is less than 10 * 2 = 20, so the result spans 10 rows down and 2 columns
                ' right.
                If intBiggestCompliedRowOffset * intUsedCols > intUsedRows * intBiggestCompliedColOffset Then
                    intBiggestCompliedColOffset = intUsedCols
                Else
                    intBiggestCompliedRowOffset = intUsedRows
                End If
            ' meltemexMaxColumns keeps full width and the row limit; meltemexMaxRows keeps full
            ' height and the column limit.
            Case meltemexContigiousDecisionMethod.meltemexMaxColumns
                intBiggestCompliedColOffset = intUsedCols
            Case meltemexContigiousDecisionMethod.meltemexMaxRows
                intBiggestCompliedRowOffset = intUsedRows
        End Select
        '
        '   This data range can be expanded with usedrange later to add formatting
        '   not considered in grow, minimum required contiguous data:
        '
        orangeCandidate = curCell.Worksheet.Range(curCell, curCell.Offset(intBiggestCompliedRowOffset, intBiggestCompliedColOffset))
        '
        '   Return value:
        '
        ContiguousUsedRange = orangeCandidate
    End Function

    Function IsNamedFormula(ByRef nmTarget As Microsoft.Office.Interop.Excel.Name) As Boolean
        IsNamedFormula = False
        On Error Resume Next
        '
        '   Formula in a named range errors when referring to range address
        '
        Dim strRefCheck As String = nmTarget.RefersToRange.Address(ReferenceStyle:=Microsoft.Office.Interop.Excel.XlReferenceStyle.xlA1)
        IsNamedFormula = (Err.Number <> 0)

JumpCalc:
        On Error Resume Next
        ' Clears the error so it does not reach the caller's Err.
        Err.Clear()
        Exit Function

JumpFail:
        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                      "Occurred in function " & "IsNamedFormula" & "." & vbCrLf & _
                      My.Resources.PsMessages.lbl_010, vbYesNo, "Continue on Error?") = vbYes Then Resume Next
        End If
        Resume JumpCalc

    End Function

    ''' <summary>
    ''' Returns strPath up to and including its last delimiter that is not the final character.
    ''' "C:\a\b\c.txt" gives "C:\a\b\", and "C:\a\b\" gives "C:\a\". With no inner delimiter,
    ''' strPath comes back unchanged.
    ''' </summary>
    Function ParentPath(strPath As String, strPathDelim As String) As String
        On Error GoTo JumpFail
        Dim intPos As Integer = 1
        Dim intPath As Integer = 0
        Dim intDelimCount As Integer = Len(strPathDelim)
        Dim intLoops As Integer = 0
        Dim strReturn As String = strPath
        '
        '   Handle UNC cases of top two or three leading delimiters without special logic:
        '
        Do
            ' The search starts after intPos, so a delimiter in the first position is skipped;
            ' "\\srv\share\f" gives "\\srv\share\".
            intPath = InStr(intPos + intDelimCount, strPath, strPathDelim)
            If intPath > 0 Then
                ' A run of delimiters counts as one, the match moving to its last character.
                While Mid(strPath, intPath + intDelimCount, intDelimCount) = strPathDelim AndAlso intLoops <= 20
                    intPath = intPath + intDelimCount
                    intLoops += 1
                End While
                If intPath < Len(strPath) Then
                    intPos = intPath
                    strReturn = Left(strPath, intPos)
                End If
            End If
            intLoops += 1
        Loop While intPath >= 1 AndAlso (intPath < Len(strPath) AndAlso intLoops <= 20)
JumpCalc:
        On Error Resume Next

        Return strReturn
        Exit Function
JumpFail:
        MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                  "Occurred in function " & "ParentPath" & ".")
        Resume JumpCalc

    End Function
    '
    '   PARSE ME Function:  F O R   E N T I R E   M O D U L E
    '
    Function ParseMe2(strTarget As String, strDelimiter As String, _
                      boolDoublesAsChar As Boolean, _
                      Optional ByVal boolFullyDelimited As Boolean = False, _
                      Optional ByVal boolTrim As Boolean = True) As String()

        Dim k As Integer
        Dim boolDoublesCheck As Boolean
        Dim strParseMe(), strChunk, strDelim As String
        strDelim = ""
        '   New parsing code reference
        Dim strCharDebug As String = ""
        strChunk = ""
        Dim intElements As Integer = 0
        ' Only the last character of strDelimiter is used. An empty delimiter leaves parseChars
        ' empty, and String.Split then breaks on white space.
        strDelim = Right(strDelimiter, 1)   ' Base delim to test for doubles situation
        Dim parseChars() As Char = strDelim.ToCharArray
        ReDim strParseMe(0)
        ' An empty strTarget comes back as a one-element array holding it.
        strParseMe(0) = strTarget
        On Error GoTo JumpFail
        If Len(strTarget) > 0 Then
            boolDoublesCheck = False
            Dim arrStrings As String() = strTarget.Split(parseChars)
            For k = LBound(arrStrings) To UBound(arrStrings)
                ' In fully delimited mode only odd pieces are kept, the text between delimiter
                ' pairs. "'a' 'b'" with "'" splits to "", "a", " ", "b", "" and yields "a" and
                ' "b".
                If Not boolFullyDelimited Or (boolFullyDelimited And (k Mod 2) = 1) Then
                    '
                    '   Find next delimiter: k becomes Found Element position
                    '   If no more delimiters, parse remaining value and exit
                    '
                    strChunk &= arrStrings(k)
                    If boolDoublesCheck Then
                        ' Fully delimited, the empty piece of a doubled delimiter is even and
                        ' skipped, so the next kept piece goes on with the chunk and clears the flag.
                        If Len(arrStrings(k)) < 1 Or boolFullyDelimited Then boolDoublesCheck = False
                    End If
                    If k + 2 <= UBound(arrStrings) Then        ' if not the last element:s
                        ' An empty next piece means a doubled delimiter. One delimiter character
                        ' joins the chunk and the chunk stays open, so "a,,b,c" gives "a,", "b"
                        ' and "c".
                        If boolDoublesAsChar And Len(arrStrings(k + 1)) < 1 Then
                            strChunk &= strDelim
                            boolDoublesCheck = True
                        End If
                    End If
                    If Not boolDoublesCheck Then
                        ReDim Preserve strParseMe(intElements)
                        If boolTrim Then
                            strChunk = strChunk.Trim
                        End If
                        strParseMe(intElements) = strChunk
                        intElements += 1
                        strCharDebug = strCharDebug & vbCrLf & k & ") >>> " & strChunk
                        strChunk = ""
                    End If
                Else
                    strCharDebug = strCharDebug & vbCrLf & k & ") " & arrStrings(k)
                End If
            Next
            If meltemexMode = "Debug" Then
                MsgBox(strCharDebug)
            End If
        End If
JumpCalc:
        On Error Resume Next

        ParseMe2 = strParseMe
        Exit Function
JumpFail:
        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                      "Occurred in function " & "ParseMe2" & "." & vbCrLf & _
                      My.Resources.PsMessages.lbl_010, vbYesNo, "Continue on Error?") = vbYes Then Resume Next
        End If
        Resume JumpCalc
    End Function
    '
    '   PARSE ME Function:  F O R   E N T I R E   M O D U L E
    '
    Function ParseMe(strTarget As String, strDelimiter As String, _
                      boolDoublesAsChar As Boolean, _
                      Optional ByVal boolFullyDelimited As Boolean = False, _
                      Optional ByVal boolTrim As Boolean = True) As String()
        Dim intDelimPos As Integer
        Dim intStartPos As Integer = 1
        Dim boolDoublesCheck As Boolean
        Dim strParseMe(), strChunk As String
        Dim intElements As Integer = 0
        ReDim strParseMe(0)
        strParseMe(0) = strTarget
        ' The delimiter is trimmed, so one made only of spaces becomes empty, and the whole target
        ' returns as the single element.
        strDelimiter = Trim(strDelimiter)
        Dim intDelimLen As Integer = Len(strDelimiter)
        On Error GoTo JumpFail
        If intDelimLen > 0 Then
            If boolFullyDelimited Then
                intStartPos = InStr(intStartPos, strTarget, strDelimiter)
                If intStartPos > 0 Then intStartPos = intStartPos + intDelimLen
            End If
            While intStartPos <= Len(strTarget) And intStartPos >= 1
                strChunk = ""
                boolDoublesCheck = False
                If Not boolDoublesAsChar Then
                    ' The search below starts one past intStartPos, so a delimiter right at the
                    ' start is caught here and gives an empty field.
                    If Mid(strTarget, intStartPos, intDelimLen) = strDelimiter Then
                        intDelimPos = intStartPos
                        boolDoublesCheck = True
                    End If
                End If
                If Not boolDoublesCheck Then
                    '
                    '   Find next delimiter: k becomes Found Element position
                    '   If no more delimiters, parse remaining value and exit
                    '
                    intDelimPos = InStr(intStartPos + 1, strTarget, strDelimiter)
                    ' Doubled delimiters stay inside the chunk: "ab,,cd,ef" gives "ab,,cd" and
                    ' "ef". The check reads one character, so only one-character delimiters are
                    ' recognised as doubled.
                    If boolDoublesAsChar Then
                        If intDelimPos > 0 Then
                            If intDelimPos <> Len(strTarget) Then
                                Dim strCheck As String = Mid(strTarget, intDelimPos + 1, 1)
                                Dim boolIsDoubleDelim As Boolean = strCheck = strDelimiter
                                While boolIsDoubleDelim
                                    intDelimPos = intDelimPos + 2
                                    intDelimPos = InStr(intDelimPos, strTarget, strDelimiter)
                                    strCheck = Mid(strTarget, intDelimPos + 1, 1)
                                    ' InStr gives 0 when no delimiter is left; Mid then reads the first character.
                                    boolIsDoubleDelim = intDelimPos > 0 AndAlso strCheck = strDelimiter
                                End While
                            End If
                        End If
                    End If
                    '
                    '   No more delimiters?  Parse what's left and exit
                    '
                    If intDelimPos < 1 Then
                        intDelimPos = Len(strTarget)
                        If Not boolFullyDelimited Then
                            strChunk = Mid(strTarget, intStartPos, intDelimPos - intStartPos + 1)
                        End If
                        intStartPos = Len(strTarget) + 1
                    Else
                        '   Parse and prepare for next loop
                        strChunk = Mid(strTarget, intStartPos, intDelimPos - intStartPos)
                        intStartPos = intDelimPos + intDelimLen
                        ' In fully delimited mode, the text after a closing delimiter is skipped
                        ' up to the next opening one: "'ab' 'cd'" yields "ab" and "cd".
                        If boolFullyDelimited Then
                            intStartPos = InStr(intStartPos, strTarget, strDelimiter)
                            If intStartPos > 0 Then intStartPos = intStartPos + intDelimLen
                        End If
                    End If
                Else    '   if not fully checked delimiters
                    intStartPos = intDelimPos + intDelimLen
                    If boolFullyDelimited Then
                        intStartPos = InStr(intStartPos, strTarget, strDelimiter)
                        If intStartPos > 0 Then intStartPos = intStartPos + intDelimLen
                    End If
                End If
                If Not boolFullyDelimited Then
                    If boolTrim Then
                        strChunk = Trim(strChunk)
                    End If
                End If
                ' Fully delimited chunks are untrimmed and kept only when non-empty; otherwise
                ' every chunk, empty ones too, is kept.
                If strChunk <> "" Or Not boolFullyDelimited Then
                    ReDim Preserve strParseMe(intElements)
                    strParseMe(intElements) = strChunk
                    intElements += 1
                End If
            End While
        End If
JumpCalc:
        On Error Resume Next

        ParseMe = strParseMe
        Exit Function
JumpFail:
        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                      "Occurred in function " & "ParseMe" & "." & vbCrLf & _
                      My.Resources.PsMessages.lbl_010, vbYesNo, "Continue on Error?") = vbYes Then Resume Next
        End If
        Resume JumpCalc
    End Function
    '
    '   SORT ARRAY Function:  F O R   E N T I R E   M O D U L E
    '
    Function SortArray(varArray() As String, Optional ByVal intDimension As Integer = 1, Optional ByVal boolDescending As Boolean = False) As String()
        '
        '   Function:           SortArray
        '   Parameters:         varArray = Required variant array to be sorted
        '                       intDimension = Optional multidimensional array index dimension
        '                                       specifying which dimension to sort on; defaults to 1
        '                       boolDescending = Optional True for a descending sort; default is False
        '                                       for ascending
        '   Returns:            Specified dimension of varArray sorted
        '
        '   Purpose:            Sort the specified dimension of a variant array
        Dim boolAdded As Boolean
        Dim intCurrentIndex As Integer
        Dim intArrayIndex As Integer
        Dim intSortIndex As Integer
        Dim intLowerIndex As Integer
        Dim intUpperIndex As Integer
        Dim varSortedArray() As String
        Dim intSortedArray() As Integer

        On Error GoTo JumpFail
        '
        '   Sort array
        '
        If IsArray(varArray) Then

            '
            '   Find lowest index dimension
            '
            While IsError(UBound(varArray, intDimension)) And intDimension > 1
                intDimension = intDimension - 1
            End While

            intLowerIndex = LBound(varArray, intDimension)
            intUpperIndex = UBound(varArray, intDimension)
            ' Sized from the upper bound, which fits zero-based arrays; an empty array gives an
            ' empty result.
            ReDim varSortedArray(intUpperIndex)
            ReDim intSortedArray(intUpperIndex)
            '
            '   Sort array indexes
            '
            If intUpperIndex = intLowerIndex Then
                varSortedArray(intLowerIndex) = varArray(intLowerIndex)
            Else
                For intCurrentIndex = intLowerIndex To intUpperIndex
                    boolAdded = False
                    For intSortIndex = intLowerIndex To intCurrentIndex
                        ' Insertion sort over indexes. The strict < keeps equal strings in input
                        ' order, and under Option Compare Text the comparison ignores case. Input
                        ' b, a, c gives indexes 1, 0, 2.
                        If (varArray(intCurrentIndex) < varArray(intSortedArray(intSortIndex))) Then
                            For intArrayIndex = intCurrentIndex To intSortIndex + 1 Step -1
                                intSortedArray(intArrayIndex) = intSortedArray(intArrayIndex - 1)
                            Next
                            intSortedArray(intSortIndex) = intCurrentIndex
                            boolAdded = True
                            Exit For
                        End If
                    Next
                    If Not boolAdded Then
                        intSortedArray(intCurrentIndex) = intCurrentIndex
                    End If
                Next
                '
                '   Assign into sorted array with sort direction option
                '
                If boolDescending Then
                    ' Descending reads the ascending order backwards, so equal strings also come
                    ' out reversed.
                    For intArrayIndex = intUpperIndex To intLowerIndex Step -1
                        varSortedArray(intUpperIndex - intArrayIndex) = varArray(intSortedArray(intArrayIndex))
                    Next
                Else
                    For intArrayIndex = intLowerIndex To intUpperIndex
                        varSortedArray(intArrayIndex) = varArray(intSortedArray(intArrayIndex))
                    Next
                End If
            End If
        Else
            ReDim varSortedArray(0)
            ' Reached only for Nothing. Indexing it fails, and the function returns Nothing.
            varSortedArray(0) = varArray(0)
        End If
JumpCalc:
        On Error Resume Next
        SortArray = varSortedArray
        Exit Function
JumpFail:
        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                      "Occurred in function " & "SortArray" & "." & vbCrLf & _
                      My.Resources.PsMessages.lbl_010, vbYesNo, "Continue on Error?") = vbYes Then Resume Next
        End If
        Resume JumpCalc
    End Function
    '
    '   NAME GETTER  Function:  F O R   E N T I R E   M O D U L E
    '
    Function GetNameRange(curWbk As Microsoft.Office.Interop.Excel.Workbook, strName As String) As Microsoft.Office.Interop.Excel.Range

        Dim oName As Microsoft.Office.Interop.Excel.Name
        Dim rng As Microsoft.Office.Interop.Excel.Range = Nothing
        For Each oName In curWbk.Names
            ' Option Compare Text makes this match ignore case. Only the first match is used; if
            ' it is a named formula the result is Nothing, as it is when no name matches.
            If oName.Name = strName Then
                If Not IsNamedFormula(oName) Then
                    rng = oName.RefersToRange
                    Exit For
                Else
                    '   A non-range named formula will fail the routine, this is a showstopper
                    Exit For
                End If
            End If
        Next

JumpCalc:
        On Error Resume Next
        oName = Nothing

        Return rng
        Exit Function
JumpFail:
        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                      "Occurred in function " & "GetNameRange" & "." & vbCrLf & _
                      My.Resources.PsMessages.lbl_010, vbYesNo, "Continue on Error?") = vbYes Then Resume Next
        End If
        Resume JumpCalc

    End Function
    '
    '   FILENAME STYLE TEST Function - single file vs web eventually
    '
    Function LikeFileName(strTarget As String, Optional boolCheckFileSys As Boolean = True, _
                                               Optional boolCheckinternet As Boolean = True) As Boolean
        ' Matches a drive root such as D:\ or two backslashes followed by a character.
        Dim myRegPat As New System.Text.RegularExpressions.Regex("^[a-zA-Z]:\\|\\\\.")
        '
        '   File system provides easier clues to file name vs. string name
        '
        LikeFileName = False
        '
        '   'D:\Path\FileName' or '\\Server\Share'
        '
        If boolCheckFileSys Then LikeFileName = myRegPat.IsMatch(strTarget)
        '
        '   'www.microsoft.com'
        '
        If Not LikeFileName Then
            If boolCheckinternet Then
                Dim intPosBefore As Integer
                '   Do not key on anything but a prefix to a valid Internet points.
                If strTarget.StartsWith(My.Resources.PsMessages.URL_002, _
                                      StringComparison.CurrentCultureIgnoreCase) Then
                    intPosBefore = 1
                ElseIf strTarget.StartsWith(My.Resources.PsMessages.URL_001, _
                                            StringComparison.CurrentCultureIgnoreCase) Then
                    intPosBefore = 1
                Else
                    intPosBefore = 0
                End If
                '
                '   Final judgement on whether strTarget is a link:
                '
                LikeFileName = intPosBefore <> 0
            End If
        End If

    End Function
    '
    '   OPEN WORKBOOK BY FULL OR PARTIAL NAME:  F O R   E N T I R E   M O D U L E
    '
    Function GetWorkbookRef(ByRef meltemexXLApp As Microsoft.Office.Interop.Excel.Application, _
                               Optional ByVal strFullName As String = "", _
                               Optional ByVal strName As String = "", _
                               Optional ByVal boolOpenThis As Boolean = True, _
                               Optional ByVal boolSuppressEventsOnOpen As Boolean = True, _
                               Optional ByVal boolSecurityRestore As Boolean = True, _
                               Optional ByVal boolForceMacrosOff As Boolean = False) As Microsoft.Office.Interop.Excel.Workbook

        ' LastIndexOfAny gives -1 when there is no slash of either kind, so strOpenName below is
        ' then the whole of strFullName.
        Dim intOpenNamePos As Integer = strFullName.LastIndexOfAny({"\"c, "/"c})
        Dim oWBFound As Microsoft.Office.Interop.Excel.Workbook
        Dim boolAlreadyOpen As Boolean
        Dim oRefOpen As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim eFormerMacroState As Microsoft.Office.Core.MsoAutomationSecurity
        Dim boolWasEventsEnabled As Boolean = True
        Dim strOpenName As String = ""

        On Error GoTo JumpFail
        boolWasEventsEnabled = meltemexXLApp.EnableEvents
        If Len(strFullName) > 0 Then
            strOpenName = strFullName.Substring(intOpenNamePos + 1)
            '
            '   See if specified file is already open:
            '
            If meltemexXLApp.Workbooks.Count > 0 Then
                For Each oWBFound In meltemexXLApp.Workbooks
                    ' Compared under Option Compare Text, so case is ignored.
                    If oWBFound.FullName = strFullName Then
                        boolAlreadyOpen = True
                        oRefOpen = oWBFound
                        Exit For
                    ElseIf oWBFound.Name = strOpenName Then
                        ' A workbook with the same file name from another path blocks the open, as
                        ' Excel cannot hold two workbooks of one name.
                        MsgBox(My.Resources.PsMessages.lbl_052 & vbCrLf &
                               My.Resources.PsMessages.lbl_058, vbInformation + vbOKOnly, My.Resources.PsMessages.lbl_030)
                        Return Nothing
                    End If
                Next
            End If
            '
            '   Open this workbook if there is not an open workbook with the same or different full path
            '
            If Not boolAlreadyOpen Then
                If boolOpenThis Then
                    If Not meltemexXLApp.Workbooks Is Nothing Then
                        ' Security and event settings are saved before the open and put back after
                        ' it.
                        eFormerMacroState = meltemexXLApp.AutomationSecurity
                        boolWasEventsEnabled = meltemexXLApp.EnableEvents
                        meltemexXLApp.EnableEvents = Not boolSuppressEventsOnOpen
                        ' When macros are forced off, the restore below is skipped, and
                        ' AutomationSecurity keeps the forced value after return.
                        If boolForceMacrosOff Then meltemexXLApp.AutomationSecurity = Microsoft.Office.Core.MsoAutomationSecurity.msoAutomationSecurityForceDisable
                        oRefOpen = meltemexXLApp.Workbooks.Open(strFullName)
                        meltemexXLApp.ActiveCell.Activate()                        '   prevent reopening error if events were not disabled on open
                        meltemexXLApp.EnableEvents = boolWasEventsEnabled
                        If Not boolForceMacrosOff Then
                            If boolSecurityRestore Then meltemexXLApp.AutomationSecurity = eFormerMacroState
                        End If
                    End If
                End If
            End If
        Else        '   if name instead of full path
            If meltemexXLApp.Workbooks.Count > 0 Then
                For Each oWBFound In meltemexXLApp.Workbooks
                    ' Matches by name only and never opens; returns Nothing when no open workbook
                    ' has that name.
                    If oWBFound.Name = strName Then
                        oRefOpen = oWBFound
                        Exit For
                    End If
                Next
            End If
        End If

JumpCalc:
        On Error Resume Next
        oWBFound = Nothing
        ' Every exit writes back the EnableEvents read on entry, so events PrepRunLong switched
        ' off stay off.
        meltemexXLApp.EnableEvents = boolWasEventsEnabled


        Return oRefOpen
        Exit Function
JumpFail:
        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                      "Occurred in function " & "GetWorkbookRef" & "." & vbCrLf & _
                      My.Resources.PsMessages.lbl_010, vbYesNo, "Continue on Error?") = vbYes Then Resume Next
        End If
        ' Outside Debug, any error ends at JumpCalc and returns whatever oRefOpen held, Nothing if
        ' the open failed.
        Resume JumpCalc

    End Function

    Function EndOfSheetNameInAddr(strAddressInfo As String, Optional boolToAddressStart As Boolean = False) As Integer

        ' Returns the zero-based index where the sheet name ends. "'My Sheet'!A1" gives 9, or 11
        ' with boolToAddressStart, the index of A1; "Sheet1!A1" gives 6 or 7. No "!" gives 0, the
        ' same as a "!" in first position.
        EndOfSheetNameInAddr = strAddressInfo.LastIndexOf("'!")
        If EndOfSheetNameInAddr < 0 Then
            EndOfSheetNameInAddr = strAddressInfo.LastIndexOf("!")
            If EndOfSheetNameInAddr < 0 Then
                EndOfSheetNameInAddr = 0
            Else
                If boolToAddressStart Then EndOfSheetNameInAddr += 1
            End If
        Else
            If boolToAddressStart Then EndOfSheetNameInAddr += 2
        End If

    End Function

    Function GetTheSheetName(strAddressInfo As String) As String
        GetTheSheetName = strAddressInfo
        ' The opening quote is dropped, so the index from EndOfSheetNameInAddr becomes the name
        ' length.
        If GetTheSheetName.StartsWith("'") Then GetTheSheetName = GetTheSheetName.Substring(1)
        Dim intBangPoint As Integer = EndOfSheetNameInAddr(GetTheSheetName)

        If intBangPoint > 0 Then
            GetTheSheetName = GetTheSheetName.Substring(0, intBangPoint)
            intBangPoint = GetTheSheetName.IndexOf("''")
            ' Doubled quotes are undone: "'Q1''s data'!B2" gives "Q1's data". A bracketed workbook
            ' part stays in front of the name, and an address with no "!" gives an empty string.
            If intBangPoint >= 0 Then GetTheSheetName = GetTheSheetName.Replace("''", "'")
        Else
            GetTheSheetName = ""
        End If
    End Function

End Module
