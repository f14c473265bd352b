Option Compare Text

Imports System
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms


Namespace albeRia
''' <summary>
''' Shared helpers for drawing outlines, merging and de-duplicating arrays, loading controls from
''' any thread and stripping markup pieces from text.
''' </summary>
Public Class meltemexUtility
Private dteEntryDateRef As Date = Today()
Private Const strCurrencyPfx As String = "$" & " "
Private Const strCurrencySfx As String = ""

''' <summary>
''' Only "Debug" turns on the error prompts; under Option Compare Text "debug" also matches.
''' </summary>
Private Const meltemexMode As String = "Normal"

''' <summary>
''' Values for StringEndsLike's iWithinLastChars. ssEndsWith = 6 lets ".xl" pass in names ending
''' .xls, .xlsx and .xlsm.
''' </summary>
Public Enum ComparisonModes
ssEndsWith = 6
End Enum

''' <summary>
''' Each corner uses radRadiusMain unless its own override is above 0; the top-left corner has no
''' override. A main radius below 1 forces 1 on every corner before overrides apply.
''' </summary>
Public Function RoundRectPath(ByVal rectIn As Rectangle, ByVal radRadiusMain As Integer, Optional ByVal radRadiusTopRt As Integer = -1, Optional ByVal radRadiusLowRt As Integer = -1, Optional ByVal radRadiusLowLft As Integer = -1) As GraphicsPath
Dim GP As New GraphicsPath()
Dim iTopRt As Integer, iTopLft As Integer, iLowRt As Integer, iLowLft As Integer
iTopRt = radRadiusMain
iTopLft = radRadiusMain
iLowRt = radRadiusMain
iLowLft = radRadiusMain
If radRadiusMain < 1 Then
 iTopRt = 1
 iTopLft = 1
 iLowRt = 1
 iLowLft = 1
End If
If radRadiusTopRt > 0 Then
 iTopRt = radRadiusTopRt
End If
If radRadiusLowRt > 0 Then
 iLowRt = radRadiusLowRt
End If
If radRadiusLowLft > 0 Then
 iLowLft = radRadiusLowLft
End If
 'Add lines And arcs to the GraphicsPath object
 GP.AddLine(rectIn.Left + iTopLft, rectIn.Top, rectIn.Right - iTopRt, rectIn.Top)
 GP.AddArc(rectIn.Right - (2 * iTopRt), rectIn.Top, 2 * iTopRt, 2 * iTopRt, 270, 90)
 GP.AddLine(rectIn.Right, rectIn.Top + iTopRt, rectIn.Right, rectIn.Bottom - iLowRt)
 GP.AddArc(rectIn.Right - (2 * iLowRt), rectIn.Bottom - (2 * iLowRt), 2 * iLowRt, 2 * iLowRt, 0, 90)
 GP.AddLine(rectIn.Right - iLowRt, rectIn.Bottom, rectIn.Left + iLowLft, rectIn.Bottom)
 GP.AddArc(rectIn.Left, rectIn.Bottom - (2 * iLowLft), 2 * iLowLft, 2 * iLowLft, 90, 90)
 GP.AddLine(rectIn.Left, rectIn.Bottom - iLowLft, rectIn.Left, rectIn.Top + iTopLft)
 GP.AddArc(rectIn.Left, rectIn.Top, (2 * iTopLft), (2 * iTopLft), 180, 90)
 'Close the figures and return the GraphicsPath
 GP.CloseAllFigures()
Return GP
End Function

'Note: Intended only for use on one dimensional small arrays of intCleanThese()
 'Returns the values of intFrom that do not occur in intCleanThese
 Public Function CleanArr(ByVal intFrom() As Integer, ByVal intCleanThese() As Integer) As Integer()
Dim intCounta As Integer
If intCleanThese IsNot Nothing AndAlso intFrom IsNot Nothing Then
If intCleanThese.GetUpperBound(0) >= intCleanThese.GetLowerBound(0) Then
 Dim intResult(0) As Integer, intCounter As Integer = 0
 intResult(0) = -1
 For intCounta = intFrom.GetLowerBound(0) To intFrom.GetUpperBound(0)
  ' With zero-based arrays a miss returns -1, which is below the lower bound, so the value is
  ' kept.
  If System.Array.IndexOf(intCleanThese,intFrom(intCounta)) < intFrom.GetLowerBound(0) Then
   ReDim Preserve intResult(intCounter)
   intResult(intCounter) = intFrom(intCounta)
   intCounter += 1 'advance only when successful
  End If
 Next intCounta
 Return intResult
Else
 Return intFrom
End If
Else 'condition includes exceptions such as empty arrays: the function is pointless then: return faster!
Return intFrom
End If
 End Function
 
 Public Function MakeArrUnique(ByVal arrTarget(,) As String, Optional ByVal iVariableDimension As Integer = 0, Optional ByVal intPrincipalKey As Integer = 0) As String(,)
Dim intCounta As Integer, boolPresent As Boolean, boolAllFound As Boolean, boolDiffFound As Boolean
Dim intCounterb As Integer, intCounterc As Integer, intCounter As Integer, intComboCt As Integer, intOtherDimension As Integer
Dim strLookFor As String
Dim strResult(,) As String = Nothing
Dim strCompare() As String = Nothing
'Make a Single Dimension by "Searching"; if unique, add to array until return array is expanded
intOtherDimension = 1
If iVariableDimension > 0 Then intOtherDimension = 0
' The key index is clamped to 0 or 1 whatever value is passed.
If intPrincipalKey > 1 Then intPrincipalKey = 1
If intPrincipalKey < 0 Then intPrincipalKey = 0
Select Case iVariableDimension
 Case Is = 0 'search[0] but expand[1]
 intCounter = 0
 ' Rows are records and columns are fields here. The result is sized to the full input and trimmed
 ' after the loop, because ReDim Preserve can only change the last dimension and the record count
 ' is the first one.
 ReDim strResult(arrTarget.GetUpperBound(iVariableDimension),arrTarget.GetUpperBound(intOtherDimension))
 System.Array.Resize(strCompare, arrTarget.GetLength(iVariableDimension))
 For intCounta = 0 To arrTarget.GetUpperBound(iVariableDimension)
intCounterb = 0
intComboCt = 0
strLookFor = If(arrTarget(intCounta,intPrincipalKey), "")
' strCompare holds the key of each kept record at the same index as its row in strResult, so a hit
' here points at the earlier record to compare against.
intCounterb = System.Array.IndexOf(strCompare,strLookFor,intCounterb)
' A record with an empty key is never kept.
boolPresent = strLookFor.Length > 0 'only care if term sought has contents
'set up for discovery of a similar contents array
'treat uniqueness as discovery of a difference that is required when comparing
'one array's structure vs. another
 While intCounterb >= 0 AndAlso boolPresent AndAlso strLookFor.Length > 0 AndAlso intComboCt < 100 'test for full match with all other columns
 boolAllFound = True
 boolDiffFound = False
 For intCounterc = 0 To arrTarget.GetUpperBound(intOtherDimension)
 'trigger the uniqueness condition if purportedly unique term is matching another
If String.Compare(arrTarget(intCounta,intCounterc),strResult(intCounterb,intCounterc)) <> 0 Then
boolAllFound = False
Exit For
End If
Next intCounterc
If Not boolAllFound Then 'then it suggests difference in other columns/fields
boolDiffFound = True
End If
 
'If mismatch on all others, add it to the pool of stuff used in compare by return
intCounterb = System.Array.IndexOf(strCompare,strLookFor,intCounterb + 1)
intComboCt += 1
boolPresent = boolPresent And boolDiffFound
End While
'on discovery of unique term
If boolPresent Then
 strCompare(intCounter) = arrTarget(intCounta,intPrincipalKey)
 For intCounterc = 0 To arrTarget.GetUpperBound(intOtherDimension)
'make corresponding return array entry
  strResult(intCounter,intCounterc) = arrTarget(intCounta,intCounterc)
Next intCounterc
'Now add
intCounter += 1
  
 End If
  Next intCounta
'remove the last crapola
 intCounter -= 1
  'resize the function output before exiting if
  If intCounter >= 0 Then
 ' intCounter is now the index of the last kept record. If no record was kept, the untrimmed array
 ' of input size is returned.
 Dim strTrimmed(intCounter,strResult.GetUpperBound(intOtherDimension)) As String
 For intCounta = 0 To intCounter
  For intCounterc = 0 To strResult.GetUpperBound(intOtherDimension)
   strTrimmed(intCounta,intCounterc) = strResult(intCounta,intCounterc)
  Next intCounterc
 Next intCounta
 strResult = strTrimmed
End If
Case Else 'search[1] but expand[0]
'Makes a single column Array like the other case, but searches columns rather than rows to expand
intCounter = 0 'resize the function output before exiting on completion
 ReDim strResult(arrTarget.GetUpperBound(intOtherDimension),arrTarget.GetUpperBound(iVariableDimension))
 System.Array.Resize(strCompare, arrTarget.GetLength(iVariableDimension))
'Generates the output array
 For intCounta = 0 To arrTarget.GetUpperBound(iVariableDimension)
intCounterb = 0
intComboCt = 0
strLookFor = If(arrTarget(intPrincipalKey,intCounta), "")
intCounterb = System.Array.IndexOf(strCompare,strLookFor,intCounterb)
boolPresent = strLookFor.Length > 0 'only care if term sought has contents
'set up for discovery of a similar contents array
'treat uniqueness as discovery of a difference that is required when comparing
'one array's structure vs. another
 While intCounterb >= 0 AndAlso boolPresent AndAlso strLookFor.Length > 0 AndAlso intComboCt < 100 'test for full match with all other columns
 boolAllFound = True
 boolDiffFound = False
 For intCounterc = 0 To arrTarget.GetUpperBound(intOtherDimension)
 'trigger the uniqueness condition if purportedly unique term is matching another
If String.Compare(arrTarget(intCounterc,intCounta),strResult(intCounterc,intCounterb)) <> 0 Then
boolAllFound = False
Exit For
End If
Next intCounterc
If Not boolAllFound Then 'then it suggests difference in other columns/fields
boolDiffFound = True
End If
 
'If mismatch on all others, add it to the pool of stuff used in compare by return
intCounterb = System.Array.IndexOf(strCompare,strLookFor,intCounterb + 1)
intComboCt += 1
boolPresent = boolPresent And boolDiffFound
End While
'on discovery of unique term
If boolPresent Then
 strCompare(intCounter) = arrTarget(intPrincipalKey,intCounta)
 For intCounterc = 0 To arrTarget.GetUpperBound(intOtherDimension)
'make corresponding return array entry
  strResult(intCounterc,intCounter) = arrTarget(intCounterc,intCounta)
Next intCounterc
'Now add
intCounter += 1
  
 End If
  Next intCounta
'remove the last crapola
 intCounter -= 1
  'resize the function output before exiting
If intCounter >= 0 Then
 ' In this orientation records run along the last dimension, so ReDim Preserve can trim them in
 ' place, unlike the row case above.
 ReDim Preserve strResult(strResult.GetUpperBound(intOtherDimension),intCounter)
End If
End Select
Return strResult
End Function

Public Function MergeArr(ByVal strMergeTo(,) As String, ByVal strMergeFrom(,) As String, Optional ByVal boolUnique As Boolean = False,  Optional ByVal iVariableDimension As Integer = 0, Optional ByVal intPrincipalKey As Integer = 0) As String(,)
Dim intCounta As Integer, intCounterb As Integer, intOtherDimension As Integer, intRowAfter As Integer, intColAfter As Integer
Dim strWorking(,) As String = Nothing, strFrom(,) As String = Nothing
Dim strTo(,) As String = Nothing
'Merges arrays: both are two demensional: so how many manifests may change
intOtherDimension = 1
'If no values in To, the merger is simply the From array
If strMergeTo Is Nothing OrElse strMergeTo.Length = 0 Then
 strMergeTo = strMergeFrom
 strWorking = strMergeFrom
Else
'Set the upper bounds of result manifest
 If iVariableDimension > 0 Then intOtherDimension = 0
 ' The array longer along iVariableDimension becomes the base; on a tie strMergeFrom is the base.
 If strMergeTo.GetLength(iVariableDimension) > strMergeFrom.GetLength(iVariableDimension) Then
 strTo = strMergeTo
 strFrom = strMergeFrom
 Else
 strTo = strMergeFrom
 strFrom = strMergeTo
 End If
 strWorking = strTo
'how many manifests
 intCounterb = strTo.GetLength(iVariableDimension) + strFrom.GetLength(iVariableDimension) - 1
 If intCounterb >= 0 Then
  Select Case iVariableDimension
  Case Is = 0 'add a manifest
  ' ReDim Preserve can only change the last dimension, so the base records are copied into a new array.
  ReDim strWorking(intCounterb,strTo.GetUpperBound(intOtherDimension))
  System.Array.Copy(strTo,strWorking,strTo.Length)
  intRowAfter = strTo.GetLength(0)
  Case Else
  ReDim Preserve strWorking(strWorking.GetUpperBound(intOtherDimension),intCounterb) 'add a set of fields
  intColAfter = strTo.GetLength(1)
  End Select
 ' The other array's records go after the base records.
 For intCounta = 0 To strFrom.GetUpperBound(0)
  For intCounterb = 0 To strFrom.GetUpperBound(1)
  strWorking(intRowAfter + intCounta,intColAfter + intCounterb) = strFrom(intCounta,intCounterb)
  Next intCounterb
 Next intCounta
'copy the array:  for multi-dimensions, assign the value
End If
End If
If boolUnique Then
Return MakeArrUnique(strWorking,iVariableDimension,intPrincipalKey)
Else
Return strWorking
End If
End Function

''' <summary>
''' Appends intMergeFrom to intMergeTo. When intMergeTo is Nothing or empty, intMergeFrom is
''' returned as is, without de-duplication.
''' </summary>
Public Function MergeArr(ByVal intMergeTo() As Integer, ByVal intMergeFrom() As Integer, Optional ByVal boolUnique As Boolean = False) As Integer()
Dim intIndexTo As Integer 'for keeping track of position of next slot
Dim intDiffVal As Integer = UBound(intMergeFrom) - LBound(intMergeFrom) + 1
Dim intResultCtR As Integer 'to retain the number of inserts
If intMergeTo Is Nothing OrElse intMergeTo.Length = 0 Then
 intMergeTo = intMergeFrom
Else
 intIndexTo = UBound(intMergeTo)
 ' Grow by the whole source length up front, then trim to the last filled slot once the loop ends.
 ' The array is passed ByVal, so the caller's array keeps its size.
 ReDim Preserve intMergeTo(UBound(intMergeTo) + intDiffVal)
 For intResultCtR = LBound(intMergeFrom) To UBound(intMergeFrom)
 ' The search covers only the original values and those already appended, so with boolUnique
 ' repeats inside intMergeFrom are dropped too, while repeats already in intMergeTo stay. Example:
 ' {1,2} and {2,3,3} give {1,2,3}; without boolUnique they give {1,2,2,3,3}.
 If (Not boolUnique) OrElse System.Array.IndexOf(intMergeTo,intMergeFrom(intResultCtR),0,intIndexTo + 1) < 0 Then
  intIndexTo += 1
  intMergeTo(intIndexTo) = intMergeFrom(intResultCtR)
 End If
 Next intResultCtR
 ReDim Preserve intMergeTo(intIndexTo)
End If

Return intMergeTo
End Function

''' <summary>
''' Same rules and example as the Integer overload above.
''' </summary>
Public Function MergeArr(ByVal strMergeTo() As String, ByVal strMergeFrom() As String, Optional ByVal boolUnique As Boolean = False) As String()
Dim intResultCtR As Integer
Dim intIndexTo As Integer  'for keeping track of position of next slot
Dim intDiffVal As Integer = UBound(strMergeFrom) - LBound(strMergeFrom) + 1
If strMergeTo Is Nothing OrElse strMergeTo.Length = 0 Then
 strMergeTo = strMergeFrom
Else
 intIndexTo = UBound(strMergeTo)
 ReDim Preserve strMergeTo(UBound(strMergeTo) + intDiffVal)
 For intResultCtR = LBound(strMergeFrom) To UBound(strMergeFrom)
 If (Not boolUnique) OrElse System.Array.IndexOf(strMergeTo,strMergeFrom(intResultCtR),0,intIndexTo + 1) < 0 Then
  intIndexTo += 1
  strMergeTo(intIndexTo) = strMergeFrom(intResultCtR)
 End If
 Next intResultCtR
 ReDim Preserve strMergeTo(intIndexTo)
End If
Return strMergeTo
End Function

''' <summary>
''' Same rules and example as the Integer overload above.
''' </summary>
Public Function MergeArr(ByVal dblMergeTo() As Double, ByVal dblMergeFrom() As Double, Optional ByVal boolUnique As Boolean = False) As Double()
Dim intResultCtR As Integer
Dim intIndexTo As Integer  'for keeping track of position of next slot
Dim intDiffVal As Integer = UBound(dblMergeFrom) - LBound(dblMergeFrom) + 1
If dblMergeTo Is Nothing OrElse dblMergeTo.Length = 0 Then
 dblMergeTo = dblMergeFrom
Else
 intIndexTo = UBound(dblMergeTo)
 ReDim Preserve dblMergeTo(UBound(dblMergeTo) + intDiffVal)
 For intResultCtR = LBound(dblMergeFrom) To UBound(dblMergeFrom)
 If (Not boolUnique) OrElse System.Array.IndexOf(dblMergeTo,dblMergeFrom(intResultCtR),0,intIndexTo + 1) < 0 Then
  intIndexTo += 1
  dblMergeTo(intIndexTo) = dblMergeFrom(intResultCtR)
 End If
 Next intResultCtR
 ReDim Preserve dblMergeTo(intIndexTo)
End If
 
Return dblMergeTo
End Function

''' <summary>
''' The delegate parameters must match DoLabelLoad in order and type for AddressOf to bind.
''' </summary>
Public Delegate Sub DelLabelLoad(ByRef lbControl As Label, ByVal strSetItem As String, ByVal boolRefresh As Boolean)
Private Sub DoLabelLoad(ByRef lblBox As Label, Optional ByVal strEntry As String = "", Optional ByVal boolDoRefresh As Boolean = False)
On Error GoTo Err_Handler
lblBox.Text = strEntry
lblBox.Refresh
if boolDoRefresh Then lblBox.Parent.Refresh
Exit_Handler:
On Error Resume Next
Exit Sub
Err_Handler:
' Error 5 is resumed at the next statement in every mode; other errors end the call silently
' unless meltemexMode is Debug.
If meltemexMode="Debug" And Err.Number <> 5 Then
If MsgBox("Error: " & Err.Number & ": " & Err.Description  & vbCrLf & "Occurred in function DoLabelLoad." & vbCrLf & "Attempt to Continue?", vbYesNo, "Continue on Error?") = vbYes Then
Resume Next
End If
Else
If Err.Number = 5 Then Resume Next
End If
Resume Exit_Handler
End Sub

Public Delegate Sub DelTxtBoxLoad(ByRef lbControl As TextBox, ByVal strSetItem As String)
Private Sub DoTextBoxLoad(ByRef txtBox As TextBox, Optional ByVal strEntry As String = "")
On Error GoTo Err_Handler
txtBox.Clear()
' Text of 2 characters or fewer, such as "ab", leaves the box empty.
If Len(strEntry) > 2 Then txtBox.Text = strEntry
Exit_Handler:
On Error Resume Next
Exit Sub
Err_Handler:
If meltemexMode="Debug" And Err.Number <> 5 Then
If MsgBox("Error: " & Err.Number & ": " & Err.Description  & vbCrLf & "Occurred in function DoTextBoxLoad." & vbCrLf & "Attempt to Continue?", vbYesNo, "Continue on Error?") = vbYes Then
Resume Next
End If
Else
If Err.Number = 5 Then Resume Next
End If
Resume Exit_Handler
End Sub

Public Delegate Sub DelListBoxLoad(ByRef lbControl As ListBox, ByVal strItems As String(), ByVal strSetItem As String)
Private Sub DoListBoxLoad(ByRef lstTarget As ListBox, ByVal varItems As String(), Optional ByVal strFirstPick As String = "")
Dim NoList As Boolean = False, FirstPickPresent As Boolean = False
On Error GoTo Err_Handler
lstTarget.Sorted = true
lstTarget.Items.Clear()
' Nothing, or a single element that is Nothing or empty, counts as no items; the list is still
' cleared.
NoList = ((varItems Is Nothing) OrElse (varItems.Length = 1 AndAlso (varItems(0) Is Nothing OrElse (varItems(0).Length < 1))))
If Not NoList Then
For iCounter As Integer = LBound(varItems) To UBound(varItems)
  If Len(varItems(iCounter)) > 0 Then
     ' A first pick counts only when longer than 2 characters. Its matching item, compared without
     ' regard to case under Option Compare Text, is skipped here so it is not listed twice.
     If (Not Len(strFirstPick) <= 2) AndAlso varItems(iCounter) = strFirstPick Then
    FirstPickPresent = True
   Else
    lstTarget.Items.Add(varItems(iCounter))
   End If
  End If
Next iCounter
End If
lstTarget.SelectedIndex = -1
If Len(strFirstPick) > 2 Then
' Sorting is turned off before the insert so the first pick stays at index 0 and is selected.
lstTarget.Sorted = false
lstTarget.Items.Insert(0, strFirstPick)
lstTarget.SelectedIndex = 0
End If
Exit_Handler:
On Error Resume Next
Exit Sub
Err_Handler:
If meltemexMode="Debug" And Err.Number <> 5 Then
If MsgBox("Error: " & Err.Number & ": " & Err.Description  & vbCrLf & "Occurred in function DoListBoxLoad." & vbCrLf & "Attempt to Continue?", vbYesNo, "Continue on Error?") = vbYes Then
Resume Next
End If
Else
If Err.Number = 5 Then Resume Next
End If
Resume Exit_Handler
End Sub

Public Delegate Sub DelComboBoxLoad(ByRef lbControl As ComboBox, ByVal strItems As String(), ByVal strSetItem As String)
Private Sub DoComboBoxLoad(ByRef cboTarget As ComboBox, ByVal varItems As String(), Optional ByVal strFirstPick As String = "")
Dim NoList As Boolean = False, FirstPickPresent As Boolean = False
On Error GoTo Err_Handler
cboTarget.Sorted = true
cboTarget.SelectedIndex = -1
cboTarget.Items.Clear()
NoList = ((varItems Is Nothing) OrElse (varItems.Length = 1 AndAlso (varItems(0) Is Nothing OrElse (varItems(0).Length < 1))))
If Not NoList Then
For iCounter As Integer = LBound(varItems) To UBound(varItems)
  If Len(varItems(iCounter)) > 0 Then
     If (Not Len(strFirstPick) <= 2) AndAlso varItems(iCounter) = strFirstPick Then
    FirstPickPresent = True
   Else
    cboTarget.Items.Add(varItems(iCounter))
   End If
  End If
Next iCounter
End If
cboTarget.SelectedIndex = -1
If Len(strFirstPick) > 2 Then
cboTarget.Sorted = false
cboTarget.Items.Insert(0, strFirstPick)
cboTarget.SelectedIndex = 0
End If
Exit_Handler:
On Error Resume Next
Exit Sub
Err_Handler:
If meltemexMode="Debug" And Err.Number <> 5 Then
If MsgBox("Error: " & Err.Number & ": " & Err.Description  & vbCrLf & "Occurred in function DoComboBoxLoad." & vbCrLf & "Attempt to Continue?", vbYesNo, "Continue on Error?") = vbYes Then
Resume Next
End If
Else
If Err.Number = 5 Then Resume Next
End If
Resume Exit_Handler
End Sub

Public Delegate Sub DelProgressBarLoad(ByRef lbControl As ProgressBar, ByVal strAction As String, ByVal intToAssign As Integer)
Private Sub DoProgressBar(ByRef pbBar As ProgressBar, ByVal strAction As String, ByVal intAssign As Integer)
On Error GoTo Err_Handler
' Action names match without regard to case under Option Compare Text. Any other name performs
' intAssign steps, and zero or less does nothing. Example: Step 5 and intAssign 3 raise Value by
' 15, held at Maximum.
Select Case strAction
Case Is = "Maximum" : pbBar.Maximum = intAssign
Case Is = "StepSize" : pbBar.Step = intAssign
Case Is = "Reset" : pbBar.Value = 0
Case Is = "Finish" : pbBar.Value = pbBar.Maximum
Case Else
While intAssign > 0
pbBar.PerformStep()
intAssign -= 1
End While
end Select
pbBar.Refresh()
Exit_Handler:
On Error Resume Next
Exit Sub
Err_Handler:
If meltemexMode="Debug" And Err.Number <> 5 Then
If MsgBox("Error: " & Err.Number & ": " & Err.Description  & vbCrLf & "Occurred in function DoProgressBar." & vbCrLf & "Attempt to Continue?", vbYesNo, "Continue on Error?") = vbYes Then
Resume Next
End If
Else
If Err.Number = 5 Then Resume Next
End If
Resume Exit_Handler
End Sub

Friend Sub LoadLabel(ByRef lblBox As Label, Optional ByVal strEntry As String = "", Optional ByVal boolDoRefresh As Boolean = False)
On Error GoTo Err_Handler
  ' A control may only be touched on the thread that created it; Invoke runs the load there and
  ' waits until it finishes. The Do methods handle their own errors.
  If lblBox.InvokeRequired Then
   Dim d As New DelLabelLoad(AddressOf DoLabelLoad)
   lblBox.Invoke(d, New Object() {lblBox, strEntry, boolDoRefresh})
  Else
   DoLabelLoad( lblBox,strEntry,boolDoRefresh)
  End If
Exit_Handler:
On Error Resume Next
Exit Sub
Err_Handler:
If meltemexMode="Debug" Then
If MsgBox("Error: " & Err.Number & ": " & Err.Description  & vbCrLf & "Occurred in function LoadLabel." & vbCrLf & "Attempt to Continue?", vbYesNo, "Continue on Error?") = vbYes Then
Resume Next
End If
End If
Resume Exit_Handler
End Sub

Friend Sub LoadTextBox(ByRef txtBox As TextBox, Optional ByVal strEntry As String = "")
On Error GoTo Err_Handler
  If txtBox.InvokeRequired Then
   Dim d As New DelTxtBoxLoad(AddressOf DoTextBoxLoad)
   txtBox.Invoke(d, New Object() {txtBox, strEntry})
  Else
   DoTextBoxLoad( txtBox,strEntry)
  End If
Exit_Handler:
On Error Resume Next
Exit Sub
Err_Handler:
If meltemexMode="Debug" Then
If MsgBox("Error: " & Err.Number & ": " & Err.Description  & vbCrLf & "Occurred in function LoadTextBox." & vbCrLf & "Attempt to Continue?", vbYesNo, "Continue on Error?") = vbYes Then
Resume Next
End If
End If
Resume Exit_Handler
End Sub

Friend Sub LoadListBox(ByRef lstTarget As Listbox, ByVal varItems As String(), Optional ByVal strFirstPick As String = "")
Try
  If lstTarget.InvokeRequired Then
   Dim d As New DelListBoxLoad(AddressOf DoListBoxLoad)
   lstTarget.Invoke(d, New Object() {lstTarget, varItems, strFirstPick})
  Else
   DoListBoxLoad( lstTarget,varItems,strFirstPick)
  End If
 Catch ex As Exception
   If meltemexMode="Debug" Then MsgBox("Error: Occurred in function LoadListBox." & vbCrLf & ex.Message)
End Try
End Sub

Friend Sub LoadComboBox(ByRef cboTarget As Combobox, ByVal varItems As String(), Optional ByVal strFirstPick As String = "")
Try
  If cboTarget.InvokeRequired Then
   Dim d As New DelComboBoxLoad(AddressOf DoComboBoxLoad)
   cboTarget.Invoke(d, New Object() {cboTarget, varItems, strFirstPick})
  Else
   DoComboBoxLoad( cboTarget,varItems,strFirstPick)
  End If
 Catch ex As Exception
   If meltemexMode="Debug" Then MsgBox("Error: Occurred in function LoadComboBox." & vbCrLf & ex.Message)
End Try
End Sub

Friend Sub LoadProgressBar(ByRef pbTarget As ProgressBar, ByVal strAction As String, ByVal intToAssign As Integer)
On Error GoTo Err_Handler
  If pbTarget.InvokeRequired Then
   Dim d As New DelProgressBarLoad(AddressOf DoProgressBar)
   pbTarget.Invoke(d, New Object() {pbTarget, strAction, intToAssign})
  Else
   DoProgressBar( pbTarget,strAction,intToAssign)
  End If
Exit_Handler:
On Error Resume Next
Exit Sub
Err_Handler:
If meltemexMode="Debug" Then
If MsgBox("Error: " & Err.Number & ": " & Err.Description  & vbCrLf & "Occurred in function LoadProgressBar." & vbCrLf & "Attempt to Continue?", vbYesNo, "Continue on Error?") = vbYes Then
Resume Next
End If
End If
Resume Exit_Handler
End Sub

''' <summary>
''' Returns True only if every item is at least iWithinLastChars long and strToFind first occurs
''' within its last iWithinLastChars characters. Example with the default 6: in "report_final"
''' (length 12) "final" starts at 7, past 12 - 6 = 6, so it passes. An empty list gives True; any
''' error gives False.
''' </summary>
Friend Function StringEndsLike(ByVal strToFind As String, ByVal strItems As String(), Optional ByVal iWithinLastChars As Integer = ComparisonModes.ssEndsWith) As Boolean
Dim intCounter As Integer
'string must be warnted within arguments but not within the functions below
Dim boolYes As Boolean = True
Try
For intCounter = 0 To strItems.GetUpperBound(0)
' IndexOf finds the first occurrence, so an item holding an earlier copy of strToFind fails even
' if it also ends with it.
If strItems(intCounter).Length < iWithinLastChars OrElse strItems(intCounter).IndexOf(strToFind) <= (strItems(intCounter).Length - iWithinLastChars) Then boolYes = False : Exit For
Next intCounter
 Catch ex As Exception
   boolYes = False
End Try
Return boolYes
End Function

Public Function HasBadChars(ByVal strTarget As String, Optional ByVal strAdditionalOutlaws() As String = Nothing, Optional ByVal boolRestrictToAlphNum_ As Boolean = False) As Boolean
'NOTE: intended for strings with PoS info such as email addresses, but not enabled in notifier module's
'Check for text string badness: want non-blank strings
'"Bad Strings in addition to what we want out of those things (compare them to target) to see if any need to be removed
Dim strOutlaws() As String = {"<", "!--", "-->", ">"}
Dim intCounter As Integer, boolQ As Boolean = False
If boolRestrictToAlphNum_ = True Then
 ' \W matches any character other than a letter, digit or underscore, so spaces and punctuation
 ' count as bad while underscores do not. The outlaw list is ignored in this mode.
 Dim objRegEx As New System.Text.RegularExpressions.Regex("\W")
 boolQ = objRegEx.IsMatch(strTarget)
Else
If strAdditionalOutlaws IsNot Nothing Then
 strOutlaws = MergeArr(strOutlaws,strAdditionalOutlaws,True)
End If
 For intCounter = strOutlaws.GetLowerBound(0) To strOutlaws.GetUpperBound(0)
  ' Contains is an ordinal, case-sensitive match.
  If strTarget.Contains(strOutlaws(intCounter)) Then boolQ = True : Exit For
 Next intCounter
End If
Return boolQ
End Function

Public Function StringPrep(ByVal strTarget As String, ByVal sDelimit As String, Optional ByVal boolWithDelim As Boolean = False, Optional ByVal strAdditionalOutlaws() As String = Nothing) As String
'for table device address matching and evaluation: extract all possible combinations so that majority of aliases may be compared
'Example: strPrep(company) would return "company" or 'company_'
Dim varCopyFrom() As String = {"<", "!--", "-->", ">"}
If strAdditionalOutlaws IsNot Nothing Then
 varCopyFrom = MergeArr(varCopyFrom,strAdditionalOutlaws,True)
End If
If strTarget Is Nothing Then strTarget = ""
' Example: "<co_x>" with delimiter "_" gives "cox", or "_cox_" when boolWithDelim is set.
strTarget = _strCleanup(strTarget, varCopyFrom)
If strTarget.Contains(sDelimit) Then
  strTarget = strTarget.Replace(sDelimit,Nothing)
End If
If boolWithDelim Then
 strTarget = sDelimit & strTarget & sDelimit
End if
Return strTarget
End Function

Private Function _strCleanup(ByVal strTarget As String, ByVal strToClear() As String) As String
Dim intCounter As Integer
'Goal of this function is to turn complexly formatted phrases that refer to the same thing to the same
'unformated, "clean" string for comparison purposes
Dim strResult As String = strTarget
If strTarget.Length > 0 AndAlso strResult.Length > 0 Then 
 For intCounter = strToClear.GetLowerBound(0) To strToClear.GetUpperBound(0)
 ' Entries are removed in list order, each from the output of the earlier ones. Example:
 ' "<!--x-->" loses "<", then "!--", then "-->", giving "x".
 If strTarget.Contains(strToClear(intCounter)) Then
 strTarget = strTarget.Replace(strToClear(intCounter),nothing)
 End If
 Next intCounter
End If
strResult = strTarget
Return strResult
End Function


End Class
End Namespace
