Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

Namespace albeRia
Friend Class _PhraseLibrary
    Private Const meltemexMode As String = "Normal"

    Private boolPostInTargetWbk As Boolean = False
    Private strDefaultLibraryAddress As String = "$B$3"
    Private strDefaultLibraryDestName As String = My.Resources.PsMessages.lbl_006
    Private strDefaultLibrarySheet As String = My.Resources.PsMessages.lbl_044
    Private strDefaultLibraryHeader1 As String = My.Resources.PsMessages.lbl_039
    Private strDefaultLibraryHeader2 As String = My.Resources.PsMessages.lbl_008
    Private strDefaultNoNameRange As String = My.Resources.PsMessages.Sel_002
    ''' <summary>
    ''' This copies the default only at construction. Setting DefaultLibrName later does not rename
    ''' the current library.
    ''' </summary>
    Private strLibraryName As String = strDefaultLibraryDestName
    Private rngLibrary As Excel.Range
    Private WithEvents wbkLibrary As Excel.Workbook
    Private meltemexApp As Excel.Application
    Private oExcelConv As New ctsleuExcel
    Friend Property LibraryWorkbook() As Excel.Workbook
        Get
            Return wbkLibrary
        End Get
        Set(ByVal Value As Excel.Workbook)
            If Not Value Is wbkLibrary Then
                'remove the library if the workbook is changed
                rngLibrary = Nothing
                wbkLibrary = Value
            End If
            wbkLibrary = Value
        End Set
    End Property 'Set Library workbook

    Friend WriteOnly Property xlApp() As Excel.Application
        Set(ByVal Value As Excel.Application)
            Try
                If Not meltemexApp Is Value Then
                    meltemexApp = Value
                End If
            Catch eX As Exception
                If meltemexMode = "Debug" Then
                    MsgBox(My.Resources.PsMessages.lbl_026 & vbCrLf & eX.Message & vbCrLf & "Occurred in xlApp Property Set.  Attempting to resume.")
                End If
            End Try
        End Set
    End Property 'Set Application

    Public Property DefaultLibrCell() As String
        Get
            Return strDefaultLibraryAddress
        End Get
        Set(ByVal Value As String)
            strDefaultLibraryAddress = Value
        End Set
    End Property 'Set Default Library Cell Address

    Public Property DefaultLibrName() As String
        Get
            Return strDefaultLibraryDestName
        End Get
        Set(ByVal Value As String)
            strDefaultLibraryDestName = Value
        End Set
    End Property 'Set Default Library Name

    Public Property DefaultLibrTab() As String
        Get
            Return strDefaultLibrarySheet
        End Get
        Set(ByVal Value As String)
            strDefaultLibrarySheet = Value
        End Set
    End Property 'Set Default Library sheet name

    Public Property DefaultLibrHeader1() As String
        Get
            Return strDefaultLibraryHeader1
        End Get
        Set(ByVal Value As String)
            strDefaultLibraryHeader1 = Value
        End Set
    End Property 'Set library header for 1st column

    Public Property DefaultLibrHeader2() As String
        Get
            Return strDefaultLibraryHeader2
        End Get
        Set(ByVal Value As String)
            strDefaultLibraryHeader2 = Value
        End Set
    End Property 'Set library header for 2nd column

    Friend ReadOnly Property LibraryRange() As Excel.Range
        Get
            Return rngLibrary
        End Get
    End Property 'Get Library Range reference

    Public Property LibraryRangeName() As String 'Read/write Library name as string
        Get
            Return strLibraryName
        End Get
        Set(ByVal Value As String)
            strLibraryName = Value
            If Not wbkLibrary Is Nothing Then
                ' The range is re-resolved against the current workbook at once. With no workbook
                ' set, the previous range reference is left unchanged.
                rngLibrary = GetNameRange(wbkLibrary, strLibraryName)
            End If
        End Set
    End Property 'Get and Set Library name

    Friend ReadOnly Property LibraryInTarget() As Boolean
        Get
            Return boolPostInTargetWbk
        End Get
    End Property 'Get Library In Target status

    Friend Property DefaultNoNameRange() As String
        Get
            Return strDefaultNoNameRange
        End Get
        Set(ByVal Value As String)
            ' Empty values and values of 200 or more characters are ignored, keeping the previous
            ' marker.
            If Value.Length > 0 AndAlso Value.Length < 200 Then
                strDefaultNoNameRange = Value
            End If
        End Set
    End Property 'Set value negating a library name

    Friend Sub LibraryIsThis(ByVal wbkIsSource As Excel.Workbook) 'verifies if the source is a library 
        'reset so the library is not treated as the source
        boolPostInTargetWbk = False
        If Not wbkIsSource Is Nothing Then
            If Not wbkLibrary Is Nothing Then
                ' FullName includes the path, so same-named workbooks in different folders do not
                ' match. Option Compare Text makes the comparison case-insensitive.
                boolPostInTargetWbk = (wbkLibrary.FullName = wbkIsSource.FullName)
            End If 'Library wbk not nothing
        End If ' Source Wbk not nothing        
    End Sub 'Library is This Workbook

    Friend Sub SetColumnCountTo(ByVal intColumnCount As Integer)
        ' Needs rngLibrary already set. The range is rebuilt from its top-left cell with the same
        ' rows, up to the 0-based column intColumnCount (the caller's result position), the name
        ' is redefined to it, and the name is read back so rngLibrary matches the workbook's
        ' definition.
        rngLibrary = rngLibrary.Worksheet.Range(rngLibrary.Cells(1, 1), rngLibrary.Cells(1, 1).Offset(rngLibrary.Rows.Count - 1, intColumnCount))
        wbkLibrary.Names.Add(strLibraryName, "='" & rngLibrary.Worksheet.Name & "'!" & rngLibrary.Address(ReferenceStyle:=Excel.XlReferenceStyle.xlA1))
        rngLibrary = GetNameRange(wbkLibrary, strLibraryName)

    End Sub 'Adjust Library Column Count

    Private Sub SetupHeaders()
        Dim varColumnHeaders() As String = {strDefaultLibraryHeader1, strDefaultLibraryHeader2}
        If Not rngLibrary Is Nothing Then
            ' Headers sit in the row above the library, so a library starting on row 1 gets none.
            ' At least two header cells are always written.
            If (rngLibrary.Cells(1, 1).row > 1) Then
                oExcelConv.SetupHeaders(rngLibrary.Cells(1, 1).Offset(-1, 0), Math.Max(rngLibrary.Columns.Count, 2), varColumnHeaders)
            End If
        End If 'Library Range not empty 
    End Sub 'Set up Library Headers

    ''' <summary>
    ''' Finds or creates the library workbook, sheet and named range. Returns True only when a
    ''' library range resolves. When boolRequireRangeName is False and no named range is found, it
    ''' returns False, though a new blank workbook may already have been added.
    ''' </summary>
    Friend Function SetLibrary(ByVal boolRequireRangeName As Boolean, ByRef wbkThisSource As Excel.Workbook, ByVal boolForceMacrosOff As Boolean, Optional ByVal strCellAddress As String = "", Optional ByVal strLibrarySheet As String = "", Optional ByVal strLibrary As String = "") As Boolean 'determines which library to use validating the existence of a range containing phrases 
        Dim intLibraryCount As Integer
        Dim wksSheet As Excel.Worksheet
        Dim wksLibrarySheet As Excel.Worksheet
        Dim boolSetTestCell As Boolean
        Dim strTestCell As String
        Dim listSheet As String
        wksLibrarySheet = Nothing
        boolSetTestCell = False
        SetLibrary = False
        rngLibrary = Nothing
        'does this workbook contain an existing library
        If Not wbkLibrary Is Nothing Then
            ' The held workbook is kept when strLibrary is empty or matches the workbook name. Any
            ' other name releases it so that workbook is looked up instead.
            If strLibrary.Length > 0 AndAlso String.Compare(strLibrary, wbkLibrary.Name, StringComparison.CurrentCultureIgnoreCase) <> 0 Then
                wbkLibrary = Nothing
            End If
        End If
        If wbkLibrary Is Nothing Then
            'Does the string contain a library that isn't already open?
            If Len(strLibrary) > 0 Then 'Use a library name in the string, otherwise check the open wbks
                wbkLibrary = GetWorkbookRef(meltemexApp, "", strLibrary, False, True, True, boolForceMacrosOff)
            End If
            If wbkLibrary Is Nothing Then
                ' Nothing was found or named, so a blank workbook is added. This needs meltemexApp
                ' set through the constructor or xlApp.
                wbkLibrary = meltemexApp.Workbooks.Add
            End If
        End If 'No Library Wbk 

        If Not wbkThisSource Is Nothing Then
            LibraryIsThis(wbkThisSource)
        End If '  Source workbook not nothing        

        'try to use existing library
        If Not wbkLibrary Is Nothing Then
            ' A stored name that contains the no-name marker text counts as no name, so no lookup
            ' is made.
            If Not strLibraryName Is Nothing AndAlso strLibraryName.Length > 0 _
            AndAlso (strLibraryName.IndexOf(strDefaultNoNameRange, 0, StringComparison.CurrentCultureIgnoreCase) < 0) Then
                rngLibrary = meltemexCopyright.GetNameRange(wbkLibrary, strLibraryName)
            End If 'Library Name Exists

            If rngLibrary Is Nothing Then
                If boolRequireRangeName Then
                    'Create named range using default name, otherwise add a suffix
                    intLibraryCount = 0
                    strLibraryName = strDefaultLibraryDestName
                    rngLibrary = meltemexCopyright.GetNameRange(wbkLibrary, strLibraryName)
                    ' Tries the default name, then default_0 up to default_9, stopping at the
                    ' first name that does not resolve to a range.
                    Do While Not rngLibrary Is Nothing AndAlso intLibraryCount <= 9
                        strLibraryName = strDefaultLibraryDestName & "_" & CStr(intLibraryCount)
                        rngLibrary = meltemexCopyright.GetNameRange(wbkLibrary, strLibraryName)
                        intLibraryCount += 1
                    Loop

                    If Not rngLibrary Is Nothing Then
                        strLibraryName = strDefaultLibraryDestName
                        rngLibrary = meltemexCopyright.GetNameRange(wbkLibrary, strLibraryName)

                    End If 'every suffix taken

                    Try
                        If strLibrarySheet.Length < 1 Then
                            strLibrarySheet = strDefaultLibrarySheet
                        End If 'Assign Library Sheet

                        For Each wksSheet In wbkLibrary.Worksheets
                            ' Sheet names are matched case-insensitively, and a sheet is added
                            ' only when none matches.
                            If String.Compare(wksSheet.Name, strLibrarySheet, StringComparison.CurrentCultureIgnoreCase) = 0 Then
                                wksLibrarySheet = wksSheet
                                Exit For
                            End If
                        Next wksSheet

                        If wksLibrarySheet Is Nothing Then
                            wksLibrarySheet = wbkLibrary.Worksheets.Add
                            wksLibrarySheet.Name = strLibrarySheet
                        End If
                    Catch eX As Exception
                        'if there is any error, just move on.
                    End Try

                    Try
                        ' An address under two characters, one that errors, or one on row 1 is
                        ' replaced by the default. Row 1 is excluded because the headers go in the
                        ' row above.
                        If strCellAddress.Length >= 2 Then
                            'Check address for validity 
                            If IsError(wksLibrarySheet.Range(strCellAddress)) Then
                                GoTo SetupLibrary
                            ElseIf wksLibrarySheet.Range(strCellAddress).row = 1 Then
                                GoTo SetupLibrary
                            End If
                        Else
                            GoTo SetupLibrary
                        End If 'Valid Search Address exists
                        Exit Try
SetupLibrary:
                        strCellAddress = strDefaultLibraryAddress 'Cell Address Error
                        boolSetTestCell = True
                    Catch eX As Exception
                        boolSetTestCell = True
                        strCellAddress = strDefaultLibraryAddress 'Cell Address Error
                    End Try
                    'ensure that the library range is more than one column wide
                    If wksLibrarySheet.Range(strCellAddress).Columns.Count < 2 Then
                        strTestCell = wksLibrarySheet.Range(strCellAddress).Address _
                        & ":" & wksLibrarySheet.Range(strCellAddress).Offset(0, 1).Address
                        'apply the updated test cell
                        strCellAddress = wksLibrarySheet.Range(strTestCell).Address
                    End If 'expand the address

                    'Create the name range
                    wbkLibrary.Names.Add(strLibraryName, "='" & wksLibrarySheet.Name & "'!" & strCellAddress)

                    rngLibrary = meltemexCopyright.GetNameRange(wbkLibrary, strLibraryName)
                    ' Headers are written only when the default address was substituted. With
                    ' "$B$3" they land in row 2.
                    If boolSetTestCell Then
                        SetupHeaders() 'Add Default Library Headers
                    End If

                End If 'Require Range Name (creates library)
            End If 'Library was not found
        End If 'existing library wbk

        SetLibrary = Not (rngLibrary Is Nothing)

        listSheet = wbkLibrary.Name
        If Not rngLibrary Is Nothing Then
            listSheet = rngLibrary.Address(ReferenceStyle:=Excel.XlReferenceStyle.xlA1)
            listSheet = rngLibrary.Worksheet.Name
        End If

        ' Final Cleanup
        wksLibrarySheet = Nothing
        wksSheet = Nothing
    End Function 'Select Library workbook, worksheet & range

    Friend Function LoadPhraseListArray(ByVal intRunIncrement As Integer, ByVal intRunLimit As Integer) As String(,)
        Dim varPhraseList(,) As String
        On Error GoTo err_trap
        Dim boolOnPhrase As Boolean
        Dim iColumn, intDataYpos, intColumnLimit As Integer
        Dim rngCell As Excel.Range = rngLibrary.Cells(1, 1)
        intDataYpos = 0
        intColumnLimit = rngLibrary.Columns.Count - 1
        ' The array is (column, row) because ReDim Preserve can only resize the last dimension. It
        ' starts with one blank row, so an empty library still returns one row of "" values.
        ReDim Preserve varPhraseList(intColumnLimit, intDataYpos)

        For iColumn = 0 To intColumnLimit
            varPhraseList(iColumn, intDataYpos) = ""
        Next
        boolOnPhrase = False
        ' Walks up from the library's top cell to the first boundary: an empty cell, a bold
        ' underlined header, or row 1. The following Offset(1, 0) steps back down off that
        ' boundary so reading starts at the first phrase.
        Do Until rngCell.Value Is Nothing _
        OrElse ((rngCell.Font.Bold).Equals(True) AndAlso Not ((rngCell.Font.Underline).Equals(Excel.XlUnderlineStyle.xlUnderlineStyleNone))) _
        OrElse rngCell.Row < 2

            rngCell = rngCell.Offset(-1, 0)
            boolOnPhrase = True
        Loop 'not at the top
        If boolOnPhrase Then
            rngCell = rngCell.Offset(1, 0) 'correct for the go too far condtion
        End If

        ' Reading stops at an empty first-column cell or a header. A negative intRunIncrement
        ' turns off the row limit. Otherwise rows 0 to intRunLimit are read, so intRunLimit = 5
        ' gives at most 6 rows.
        Do Until rngCell.Value Is Nothing _
        OrElse (intDataYpos > intRunLimit AndAlso intRunIncrement >= 0) _
        OrElse ((rngCell.Font.Bold).Equals(True) AndAlso Not ((rngCell.Font.Underline).Equals(Excel.XlUnderlineStyle.xlUnderlineStyleNone))) _
        OrElse rngCell.Row < 2

            ReDim Preserve varPhraseList(intColumnLimit, intDataYpos)

            For iColumn = 0 To intColumnLimit
                If rngCell.Cells(1, 1).Offset(0, iColumn).value Is Nothing Then
                    varPhraseList(iColumn, intDataYpos) = ""
                Else
                    varPhraseList(iColumn, intDataYpos) = Trim(rngCell.Cells(1, 1).Offset(0, iColumn).Value.ToString)
                End If
            Next

            rngCell = rngCell.Cells(1, 1).Offset(1, 0)
            intDataYpos += 1

        Loop '* Fill Existing Values*

exit_function:
        On Error Resume Next
        ' On error this returns whatever rows were filled so far. If rngLibrary is Nothing, the
        ' error comes before any ReDim and Nothing is returned.
        LoadPhraseListArray = varPhraseList
        Exit Function

err_trap:
        If meltemexMode = "Debug" Then
            StopRunLong(meltemexApp)
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & Err.Description & vbCrLf & "Occurred in LoadPhraseListArray.  Attempting to resume.")
            Resume Next
        End If 'Handle errors in debug mode
        Resume exit_function

    End Function

    Friend Function PublishPhraseListArray(ByVal varList(,) As String) As Excel.Range
        On Error GoTo err_trap
        Dim boolOnPhrase As Boolean
        Dim iRow, iColumn, intColumnLimit As Integer
        ' This is assigned before any work so the error path still returns the library's first
        ' row.
        PublishPhraseListArray = rngLibrary.Rows(1)
        Dim rngCell As Excel.Range = rngLibrary.Cells(1, 1)

        iRow = 0

        boolOnPhrase = False
        Do Until rngCell.Value Is Nothing _
        OrElse ((rngCell.Font.Bold).Equals(True) AndAlso Not ((rngCell.Font.Underline).Equals(Excel.XlUnderlineStyle.xlUnderlineStyleNone))) _
        OrElse rngCell.Row < 2

            rngCell = rngCell.Offset(-1, 0)
            boolOnPhrase = True
        Loop 'not at the top
        If boolOnPhrase Then
            rngCell = rngCell.Offset(1, 0) 'correct for the go too far condtion
        End If

        For iRow = LBound(varList, 2) To UBound(varList, 2)

            ' Columns beyond the library width are not written. A three-column array sent to a
            ' two-column library writes only columns 0 and 1.
            intColumnLimit = UBound(varList, 1)
            If intColumnLimit > PublishPhraseListArray.Columns.Count - 1 Then
                intColumnLimit = PublishPhraseListArray.Columns.Count - 1
            End If

            For iColumn = 0 To intColumnLimit
                ' The leading apostrophe makes Excel store the phrase as text, so entries that
                ' look like numbers, dates or formulas are kept as typed.
                rngCell.Offset(iRow, iColumn).value = "'" & varList(iColumn, iRow)
            Next

        Next

        PublishPhraseListArray = rngCell.Worksheet.Range(rngCell.Address & ":" & _
        rngCell.Offset(UBound(varList, 2), intColumnLimit).Address)

exit_function:
        On Error Resume Next
        Exit Function

err_trap:
        If meltemexMode = "Debug" Then
            StopRunLong(meltemexApp)
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & Err.Description & vbCrLf & "Occurred in PublishPhraseListArray.  Attempting to resume.")
            Resume Next
        End If 'Handle errors in debug mode
        Resume exit_function

    End Function

    ''' <summary>
    ''' Cancel is left as it is, so the close goes ahead. Both references are dropped so later
    ''' calls do not reach a closed workbook.
    ''' </summary>
    Private Sub wbkLibrary_BeforeClose(ByRef Cancel As Boolean) Handles wbkLibrary.BeforeClose
        rngLibrary = Nothing
        wbkLibrary = Nothing

    End Sub

    Public Sub New(ByVal xlApp As Excel.Application)
        meltemexApp = xlApp
    End Sub

    ''' <summary>
    ''' This leaves the application unset. xlApp must be assigned before SetLibrary needs to add a
    ''' workbook.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
