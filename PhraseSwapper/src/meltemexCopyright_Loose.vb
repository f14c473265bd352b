' Reads and replaces the visible text of ActiveX controls embedded in an Excel sheet. The property
' used depends on the control type, taken from the middle segment of the control's ProgID.
' GetThisObject returns the text as a string array: one element for caption or text controls, and
' the distinct non-empty items for unbound list controls. SwapThisObject writes one replacement
' string back to caption and text controls only. Text comparison mode makes the type match, the
' list de-duplication and the mode test case-insensitive.
Option Compare Text

Imports Microsoft.Office.Interop.Excel

Module meltemexCopyright_Loose
    ''' <summary>
    ''' Under text comparison, the "Debug" tests in the error handlers would also match "debug".
    ''' </summary>
    Const meltemexMode As String = "Normal"        'debug or normal
    ' this module is designed to grab the text of an ActiveX control,
    ' this version for use in Excel workbooks only.

    Friend Function GetThisObject(ByRef oTarget As OLEObject) As String()
        ' Errors from late-bound property reads are skipped, and whatever has been gathered so far
        ' is returned.
        On Error Resume Next
        Dim result As String
        Dim arrResults() As String
        Dim strOutput As String
        Dim strProgID As String
        Dim bRepeat As Boolean
        Dim x As Integer        ' generic
        Dim y As Integer        ' generic
        Dim z As Integer
        Err.Clear()

        ' Takes the text between the last two dots of the ProgID; for "Forms.CommandButton.1" the
        ' last dot is at 20 and the one before it at 6, so Mid starts at 7 for 20 - 6 - 1 = 13
        ' characters, giving "CommandButton".
        strProgID = Mid(oTarget.progID, InStrRev(oTarget.progID, ".", InStrRev(oTarget.progID, ".") - 1) + 1, InStrRev(oTarget.progID, ".") - InStrRev(oTarget.progID, ".", InStrRev(oTarget.progID, ".") - 1) - 1)
        ' The result starts as one empty element, so a caller gets at least one entry even for
        ' unhandled types or a bound list.
        ReDim arrResults(0 To 0)
        arrResults(0) = ""

        Select Case strProgID
            Case "CommandButton", "Label", "CheckBox", "ToggleButton", "OptionButton", "Button"
                result = oTarget.Object.caption
                arrResults(0) = result
            Case "Frame"
                result = oTarget.Object.caption
                arrResults(0) = result
            Case "TextBox", "GroupBox"
                result = oTarget.Object.Text
                arrResults(0) = result
            Case "ComboBox", "ListBox"
                strOutput = ""

                strOutput = oTarget.Object.listfillrange
                ' A list bound to a fill range, or an empty list, keeps the single empty element;
                ' only unbound lists are read item by item.
                If strOutput = "" And oTarget.Object.listcount > 0 Then
                    ' if there's no list fill range, then populate entries from list
                    z = 0
                    For y = 0 To oTarget.Object.listcount - 1
                        If Len(oTarget.Object.list(y)) > 0 Then
                            bRepeat = False
                            ' Comparison is case-insensitive, so items "A", "", "a", "B" give
                            ' {"A", "B"}; empty items are skipped before this check, so the
                            ' starting empty element never counts as a repeat.
                            For x = LBound(arrResults) To UBound(arrResults)
                                If arrResults(x) = oTarget.Object.list(y) Then
                                    bRepeat = True
                                    Exit For
                                End If
                            Next
                            If bRepeat = False Then
                                ' z counts the kept entries, so the first kept item overwrites the
                                ' starting empty element instead of following it.
                                ReDim Preserve arrResults(0 To z)
                                arrResults(z) = oTarget.Object.list(y)
                                z = z + 1
                            End If
                        End If
                    Next
                End If
            Case Else
                arrResults(0) = "" ' return nothing
        End Select

TidyUpAndExit:
        On Error Resume Next
        GetThisObject = arrResults
        Exit Function

ErrorHandler:
        If meltemexMode = "Debug" Then
            Call MsgBox("Error " & Err.Number & ": " & Err.Description & vbCrLf & _
                        "Occurred in GetThisOLEObject.  Attempting to resume.")
            Resume Next
        Else
            Resume TidyUpAndExit
        End If
    End Function

    ''' <summary>
    ''' Returns True only for caption and text controls that took the new text; list controls and
    ''' other types are left unchanged and give False.
    ''' </summary>
    Friend Function SwapThisObject(ByRef oTarget As OLEObject, ByVal strReplace As String) As Boolean
        On Error Resume Next
        Dim strProgID As String
        Dim bResult As Boolean
        Err.Clear()

        ' Uses the same ProgID parsing as GetThisObject, so both recognise identical type names.
        strProgID = Mid(oTarget.progID, InStrRev(oTarget.progID, ".", InStrRev(oTarget.progID, ".") - 1) + 1, InStrRev(oTarget.progID, ".") - InStrRev(oTarget.progID, ".", InStrRev(oTarget.progID, ".") - 1) - 1)
        bResult = False

        ' ComboBox, ListBox and unknown types match no case, so bResult stays False and nothing is
        ' written.
        Select Case strProgID
            Case "CommandButton", "Label", "CheckBox", "ToggleButton", "OptionButton", "Button"
                oTarget.Object.caption = strReplace
                bResult = True
            Case "Frame"
                oTarget.Object.caption = strReplace
                bResult = True
            Case "TextBox", "GroupBox"
                oTarget.Object.Text = strReplace
                bResult = True
        End Select
        ' Under Resume Next a rejected assignment only sets Err; the swap did not happen.
        If Err.Number <> 0 Then bResult = False

TidyUpAndExit:
        On Error Resume Next
        SwapThisObject = bResult
        Exit Function

ErrorHandler:
        If meltemexMode = "Debug" Then
            Call MsgBox("Error " & Err.Number & ": " & Err.Description & vbCrLf & _
                        "Occurred in SwapThisOLEObject.  Attempting to resume.")
            Resume Next
        Else
            Resume TidyUpAndExit
        End If
    End Function
End Module
