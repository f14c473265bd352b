' Opens Excel workbooks for a Windows Forms app, either by path or from files dropped on a form,
' and writes formatted header rows into worksheets. One Excel.Application is held in a field and
' shared by every method. The constructors and OpenExcelFile first try to attach to a running
' Excel instance, and OpenExcelFile starts a new one only if that fails. GetFileDrop sends each
' dropped workbook through OpenExcelFile. Closing the attached form clears both the form and
' application fields, so the next open has to attach or create again.
Option Compare Text
Option Explicit On
Option Strict On

#Region "imports"
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
#End Region

Namespace albeRia

''' <summary>
''' Option Compare Text makes the meltemexMode = "Debug" check in OpenExcelFile case-insensitive.
''' </summary>
Public Class ctsleuExcel

#Region "variables"

#Region "constants"
    Private Const meltemexMode As String = "Normal"
#End Region

#Region "enumerations"
    ''' <summary>
    ''' These values are written straight into the ColorIndex properties of header cells, borders
    ''' and fonts in SetupHeaders.
    ''' </summary>
    Friend Enum meltemexXL_Colors

        Black = 0
        LtGreen = 35
        LtYellow = 36
        LtBlue = 37

    End Enum
#End Region

#Region "Object Declarations"
    Private WithEvents meltemexApp As Excel.Application
    Private WithEvents frmMain As Windows.Forms.Form
    Private oUtility As New meltemexUtility
#End Region

#Region "private variables"
    Private clrBackground As meltemexXL_Colors = meltemexXL_Colors.LtYellow
    Private clrBorder As meltemexXL_Colors = meltemexXL_Colors.Black
    Private clrFont As meltemexXL_Colors = meltemexXL_Colors.Black

    Private boolBoldHeaders As Boolean = True
    Private boolULHeaders As Boolean = True
    Private boolHeaderHasBorders As Boolean = False
    ''' <summary>
    ''' SetupHeaders sets this width on the whole column of each header cell.
    ''' </summary>
    Private intColWidth As Integer = 40

#End Region

#End Region

#Region " Methods "

#Region "Friend"
    ''' <summary>
    ''' Returns one absolute A1 address, such as "$B$3", for each cell in the order the Cells
    ''' collection enumerates them. Returns Nothing when rngSource is Nothing.
    ''' </summary>
    Friend Function RangeToAddress(ByVal rngSource As Excel.Range) As String()
        Dim intItem As Integer = 0

        Dim strReturnAddresses() As String = Nothing
        If Not rngSource Is Nothing Then
            If rngSource.Cells.Count > 0 Then
                ' Preserve has nothing to keep on the first allocation, so this just sizes the
                ' array to exactly one slot per cell.
                ReDim Preserve strReturnAddresses(rngSource.Cells.Count - 1)
                Dim rng As Excel.Range
                For Each rng In rngSource.Cells()
                    strReturnAddresses(intItem) = rng.Address(, , Excel.XlReferenceStyle.xlA1)
                    intItem += 1
                Next rng
            End If
        End If
        Return strReturnAddresses

    End Function
    ''' <summary>
    ''' Formats intColumnsInHeaders adjacent cells to the right of the top-left cell of HeaderCell1.
    ''' strHeaders must have at least one element, because extra columns reuse its last entry.
    ''' </summary>
    Friend Sub SetupHeaders(ByVal HeaderCell1 As Excel.Range, ByVal intColumnsInHeaders As Integer, ByVal strHeaders() As String)

        Dim intColumn As Integer
        Dim rngCell As Excel.Range
        ' Cells(1, 1) anchors on the first cell, so a multi-cell range can also be passed.
        Dim rngHeaderStart As Excel.Range = DirectCast(HeaderCell1.Cells(1, 1), Excel.Range)

        For intColumn = 0 To intColumnsInHeaders - 1

            rngCell = rngHeaderStart.Offset(0, intColumn)
            If intColumn <= strHeaders.GetUpperBound(0) Then
                rngCell.Value = strHeaders(intColumn)
            Else
                ' With strHeaders {"A","B"} and four columns, the headers are A, B, B1 and B2,
                ' because the suffix is intColumn - 1.
                rngCell.Value = strHeaders(strHeaders.GetUpperBound(0)) & (intColumn - 1).ToString()
            End If
            rngCell.EntireColumn.ColumnWidth = intColWidth
            rngCell.Interior.ColorIndex = clrBackground
            rngCell.Borders.ColorIndex = clrBorder
            rngCell.Borders.LineStyle = Excel.XlLineStyle.xlContinuous
            rngCell.HorizontalAlignment = Excel.Constants.xlCenter
            rngCell.VerticalAlignment = Excel.Constants.xlCenter
            Dim fnt As Excel.Font = rngCell.Font
            fnt.Bold = boolBoldHeaders
            fnt.Underline = boolULHeaders
            fnt.ColorIndex = clrFont
            ' Drops the local reference to the Font object before the next iteration.
            fnt = Nothing
        Next intColumn

    End Sub

    ''' <summary>
    ''' Opens a workbook in the shared Excel instance and returns it, or returns Nothing if anything
    ''' throws. The optional label and progress bar are updated as it goes.
    ''' </summary>
    Friend Function OpenExcelFile(ByVal strPathAndName As String, _
                                   ByVal boolForceMacrosOff As Boolean, _
                                   Optional ByVal xlUseWindowState As Excel.XlWindowState = Excel.XlWindowState.xlMinimized, _
                                   Optional ByRef lblStatusToUpdate As Windows.Forms.Label = Nothing, _
                                   Optional ByRef pbBar As Windows.Forms.ProgressBar = Nothing) As Excel.Workbook

        Dim wb As Excel.Workbook = Nothing

        Try
            If Not lblStatusToUpdate Is Nothing Then
                With oUtility
                    .LoadLabel(lblStatusToUpdate, My.Resources.PsMessages.lbl_031, False)
                End With
            End If
            ' Tries a running instance first, so a second instance is created only when none can
            ' be attached.
            If meltemexApp Is Nothing Then
                _GetExistingApp()
            End If

            If meltemexApp Is Nothing Then
                If Not lblStatusToUpdate Is Nothing Then
                    With oUtility
                        .LoadLabel(lblStatusToUpdate, My.Resources.PsMessages.lbl_040, False)
                    End With
                End If

                If Not pbBar Is Nothing Then
                    ' The bar gets one extra step when a new instance has to be started.
                    oUtility.LoadProgressBar(pbBar, "Step", 1)
                End If

                meltemexApp = New Excel.Application()
            End If
            If Not lblStatusToUpdate Is Nothing Then
                With oUtility
                    .LoadLabel(lblStatusToUpdate, My.Resources.PsMessages.lbl_041 & strPathAndName, False)
                End With
            End If

            If Not pbBar Is Nothing Then
                oUtility.LoadProgressBar(pbBar, "Step", 1)
            End If

            ' Paths of four characters or fewer are rejected. For example, "a.xl" shows the error
            ' box, while "b.xls" is opened.
            If Len(strPathAndName) > 4 AndAlso Not meltemexApp Is Nothing Then
                meltemexApp.Visible = True
                wb = meltemexCopyright.GetWorkbookRef(meltemexApp, strPathAndName, "", True, True, True, boolForceMacrosOff)
            Else
                MsgBox(My.Resources.PsMessages.lbl_021 & """" & strPathAndName & """", vbCritical)
            End If
            If Not pbBar Is Nothing Then
                oUtility.LoadProgressBar(pbBar, "Finish", 1)
            End If
        Catch ex As Exception
            ' meltemexMode is "Normal", so errors are swallowed silently and Nothing is returned
            ' to the caller.
            If meltemexMode = "Debug" Then
                MsgBox("Error: " & Err.Number & ": " & ex.Message & _
                       vbCrLf & "Occurred in Function OpenExcelFile." & _
                       vbCrLf & "Attempting to Continue")
            End If

        End Try

        ' Kept in its own Try so the progress bar is reset even after the first block has
        ' swallowed an error.
        Try
            If Not pbBar Is Nothing Then
                oUtility.LoadProgressBar(pbBar, "Reset", 1)
            End If
        Catch ex As Exception

        End Try

        Return wb

    End Function

    ''' <summary>
    ''' Opens every dropped file whose name passes the ".xl" check and returns the name only,
    ''' without folders, of the first one that opened. Dropped text is returned after the same path
    ''' stripping, but is not opened. Returns an empty string when nothing qualifies.
    ''' </summary>
    Friend Function GetFileDrop(ByVal e As System.Windows.Forms.DragEventArgs, _
                                 ByVal boolForceMacrosOff As Boolean, _
                                 Optional ByVal xlExistingWindowState As Excel.XlWindowState = Excel.XlWindowState.xlMinimized, _
                                 Optional ByRef lblStatusToUpdate As Windows.Forms.Label = Nothing, _
                                 Optional ByRef pbBar As Windows.Forms.ProgressBar = Nothing) As String
        Dim intItem As Integer
        Dim strDroppedFiles() As String = Nothing
        ' StringEndsLike takes an array, so each file name is placed into this one-element array
        ' in turn.
        Dim strThisFile(0) As String

        'Drop, check for valid files 
        Dim strSelectedFile As String = ""
        If e.Data.GetDataPresent(Windows.Forms.DataFormats.FileDrop) Then
            strDroppedFiles = CType(e.Data.GetData(Windows.Forms.DataFormats.FileDrop), String())

            If strDroppedFiles.GetLength(0) > 0 Then
                If Not pbBar Is Nothing Then
                    ' Sets the bar's maximum to one more than the number of dropped files.
                    oUtility.LoadProgressBar(pbBar, "Maximum", 1 + strDroppedFiles.Length)
                End If
                For intItem = 0 To strDroppedFiles.GetUpperBound(0)
                    strThisFile(0) = strDroppedFiles(intItem)
                    If oUtility.StringEndsLike(".xl", strThisFile, meltemexUtility.ComparisonModes.ssEndsWith) Then
                        If Not OpenExcelFile _
                        (strDroppedFiles(intItem), _
                          boolForceMacrosOff, _
                          xlExistingWindowState, _
                          lblStatusToUpdate, _
                          pbBar) Is Nothing Then
                            ' Only the first successful open is recorded. Later files are still
                            ' opened in the same Excel instance.
                            If strSelectedFile.Length < 1 Then
                                strSelectedFile = strDroppedFiles(intItem)
                            End If

                        End If
                    End If

                Next

            End If

        ElseIf e.Data.GetDataPresent(Windows.Forms.DataFormats.StringFormat) Then
            strSelectedFile = CType(e.Data.GetData(Windows.Forms.DataFormats.StringFormat), String)
        End If

        'substring filename only, decide what to do with it.
        'these are handled as Excel files.
        If strSelectedFile.Length > 0 Then
            ' When there is no slash of either kind, LastIndexOfAny gives -1 and Substring(0) keeps
            ' the whole string. "C:\Data\book.xlsx" and "/data/book.xlsx" become "book.xlsx".
            Dim intSlash As Integer = strSelectedFile.LastIndexOfAny({"\"c, "/"c})
            strSelectedFile = strSelectedFile.Substring(intSlash + 1)
        End If
        If Not pbBar Is Nothing Then
            ' Resets the bar once after all files, whether or not any of them opened.
            oUtility.LoadProgressBar(pbBar, "Reset", 0)
        End If

        Return strSelectedFile

    End Function
#End Region

#Region "private"
    ''' <summary>
    ''' Attaches the field to a running Excel instance if one exists. It is called by both
    ''' constructors and again by OpenExcelFile whenever the field has been cleared.
    ''' </summary>
    Private Sub _GetExistingApp()
        Dim obj As Object
        Try

            If meltemexApp Is Nothing Then
                ' This throws when no instance is running. The Catch leaves meltemexApp as
                ' Nothing, so OpenExcelFile creates a new instance.
                obj = Marshal.GetActiveObject("Excel.application")
                meltemexApp = DirectCast(obj, Excel.Application)
            End If
        Catch ex As Exception
            'no existing app - no problem
        End Try
        obj = Nothing
    End Sub

#End Region

#End Region

#Region "properties"

    ''' <summary>
    ''' Because frmMain is declared WithEvents, assigning a form here also hooks its FormClosing
    ''' event to frmMain_FormClosing.
    ''' </summary>
    Public WriteOnly Property SetForm() As Windows.Forms.Form
        Set(ByVal frm As Windows.Forms.Form)
            frmMain = frm
        End Set
    End Property

    ''' <summary>
    ''' Replacing the instance here changes the one that every later OpenExcelFile call will use.
    ''' </summary>
    Public Property theExcelApp() As Excel.Application
        Get
            Return meltemexApp
        End Get
        Set(ByVal theXLApp As Excel.Application)
            meltemexApp = theXLApp
        End Set
    End Property

#End Region

#Region " subs "

    ''' <summary>
    ''' Clears only the references and does not call Quit, so Excel itself keeps running after the
    ''' form closes.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles frmMain.FormClosing

        frmMain = Nothing
        meltemexApp = Nothing

    End Sub

#End Region

#Region " constructors "

    Public Sub New()
        MyBase.New()

        _GetExistingApp()
    End Sub

    ''' <summary>
    ''' Attaches to Excel first, then hooks the form so that its closing releases the application
    ''' field.
    ''' </summary>
    Public Sub New(ByVal oForm As Windows.Forms.Form)
        MyBase.New()

        _GetExistingApp()
        frmMain = oForm
    End Sub

#End Region
End Class
End Namespace
