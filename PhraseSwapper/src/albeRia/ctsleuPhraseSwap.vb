' Walks an Excel workbook either to acquire phrases into a two-dimensional library array or, when
' DoSwap is set, to replace each phrase found by the value in the library's result column.
' Settings load from My.Settings at construction. GetUserRunPrefs (form path) or SetSource then
' fixes the application, the target workbook, the sheet choice and the library. ExecuteSwap runs
' AccumPhrases, which visits worksheets, chart sheets and defined names and hands each sheet to
' ListPhrases and its Check routines. Acquired phrases pass through AddToListIfNeeded, which keeps
' strSyncList parallel to the source column, while swaps go through GetFromList and
' BuildPhraseFromParts; Option Compare Text makes plain =, <>, Like and InStr ignore case
' throughout.
Option Compare Text
Imports Microsoft.Office.Interop

Namespace albeRia
Public Class ctsleuPhraseSwap
    ''' <summary>
    ''' Only the value "Debug" changes behaviour: the error handlers then show a message (some ask
    ''' whether to continue) and resume at the next statement, while any other value resumes
    ''' silently at the handler's exit label, so a failing step is abandoned and the routine returns
    ''' what it has built so far.
    ''' </summary>
    Private Const meltemexMode As String = "Normal" ' "Normal" or "Debug"
    ''' <summary>
    ''' Exposed read-only through NoMacros; nothing in this class changes it, so it stays False for
    ''' every instance.
    ''' </summary>
    Private Const boolForceMacrosOff As Boolean = False
    ''' <summary>
    ''' Trial run limit. CheckForTrial copies it into intRunLimit, and AddToListIfNeeded and the
    ''' Check routines compare intRunItems against that copy, not against this constant.
    ''' </summary>
    Private Const intRunLimitTrial As Integer = 24

    ' -- take care of "ask limitations to make trial version" code
    Private boolIsTrial As Boolean = True
    ''' <summary>
    ''' Upper bound for intRunItems. Acquire work stops adding phrases once intRunItems is greater
    ''' than this value; the unlock path sets it to -1 together with a negative increment, so the
    ''' bound is never reached.
    ''' </summary>
    Private intRunLimit As Integer = intRunLimitTrial
    ''' <summary>
    ''' Count of candidate phrases seen in the current run. ExecuteSwap resets it to -1 before and
    ''' after each run, and AddToListIfNeeded adds intRunIncrement for each phrase that passes
    ''' IsPhrase and the row cap, duplicates included. With the trial values (start -1, step 1,
    ''' limit 24) the nth such phrase leaves the count at n-1, so the 26th sees 25 &gt; 24 and is
    ''' refused: 25 get through.
    ''' </summary>
    Private intRunItems As Integer = -1
    ''' <summary>
    ''' Step added to intRunItems per candidate phrase. It is 1 on the trial path and -1 on the
    ''' unlock path, where the count only falls (-1, -2, -3, ...) and so never exceeds the limit of
    ''' -1.
    ''' </summary>
    Private intRunIncrement As Integer = 1

    ''' <summary>
    ''' Wall-clock bounds of the last ExecuteSwap call, read through StartedTime and EndedTime;
    ''' dteEnd is set on the error path too, because L0 runs either way.
    ''' </summary>
    Private dteStart, dteEnd As Date

    ''' <summary>
    ''' Major version of the Excel host, taken as the text before the first dot of
    ''' Application.Version, so "16.0" gives 16. CheckConditions uses the AppliesTo lookup only when
    ''' this is 12 or higher; the initial 10 stays until GetUserRunPrefs or SetSource reads a real
    ''' version.
    ''' </summary>
    Private intExcelVersion As Integer = 10
    ''' <summary>
    ''' Zero-based first-dimension indexes into the library array: the key phrase is read from
    ''' intSrcPosition and its replacement from intResultPosition. SourceColumn and ResultColumn
    ''' expose them one-based, so the factory pair 0 and 1 shows as columns 1 and 2.
    ''' </summary>
    Private intSrcPosition, intResultPosition As Integer
    ''' <summary>
    ''' First gate for sheets in AccumPhrases: when True, hidden sheets pass on to the varSheets
    ''' filter; when False only visible sheets pass. GetUserRunPrefs sets it True only when the
    ''' Sel_003 entry is among the selected list items.
    ''' </summary>
    Private boolIgnoreHiddenSheets As Boolean = True
    ''' <summary>
    ''' When True the Check routines also process cells in hidden rows or columns. It is saved to
    ''' and loaded from the plc_IgnoreHiddenCells setting and shown in cbxIgnoreHiddenCells.
    ''' </summary>
    Private boolDoHiddenCells, boolAskBySheet As Boolean
    ''' <summary>
    ''' Library object that supplies the library range, loads it as a (column, row) string array for
    ''' a run and, in acquire mode, receives the grown array back through PublishPhraseListArray.
    ''' </summary>
    Private oLibrary As New _PhraseLibrary
    ''' <summary>
    ''' Running count of places examined in a run, reset by AccumPhrases. Cells handed to each
    ''' check, comments, embedded charts, chart sheets, names, and a fixed 6 per tab for the header
    ''' and footer parts are all added here.
    ''' </summary>
    Private intLocSearched As Integer = 0
    ''' <summary>
    ''' Row cap for acquire: AddToListIfNeeded adds nothing once the upper bound of the row
    ''' dimension has reached 25000, that is at 25001 rows counting from 0.
    ''' </summary>
    Private intMaxPhrases As Integer = 25000
    ''' <summary>
    ''' Number of new key phrases from the last acquire, worked out in AccumPhrases as non-blank
    ''' keys after the run minus non-blank keys before it.
    ''' </summary>
    Private intPhrasesFound As Integer = 0
    ''' <summary>
    ''' Count of writes made in swap mode, reset by AccumPhrases. Each Check routine adds to it on
    ''' its own rules, so it counts write operations rather than distinct phrases.
    ''' </summary>
    Private intSwapsMade As Integer = 0
    ''' <summary>
    ''' Target workbook for a run. Declared WithEvents so wbkSource_BeforeClose can drop the
    ''' reference when the workbook closes; after that ExecuteSwap returns False until a new target
    ''' is set.
    ''' </summary>
    Private WithEvents wbkSource As Excel.Workbook
    ''' <summary>
    ''' Names of the selected sheets list entries, or Nothing for every sheet. WorkToDo and
    ''' AccumPhrases also treat the entries Sel_001 (any sheet) and Sel_003 (visible sheets) as
    ''' wildcards when they appear in it.
    ''' </summary>
    Private varSheets() As String
    ''' <summary>
    ''' Working copy of the library for a run, indexed (column, row): the first dimension picks the
    ''' library column and the second the library row, so rows can be added with ReDim Preserve.
    ''' </summary>
    Private varPhrases(,) As String
    ''' <summary>
    ''' One-dimensional copy of the library's source column, kept the same length as the row
    ''' dimension of the library array so index i always names row i. Duplicate tests use
    ''' Array.IndexOf on it, which compares case-sensitively even under Option Compare Text.
    ''' </summary>
    Private strSyncList() As String
    Private intEstimatedWork As Integer
    ''' <summary>
    ''' WorkToDo asks the user to confirm a run whose estimated cell count is above this value,
    ''' unless the user is already being asked sheet by sheet.
    ''' </summary>
    Private intWarningCount As Integer = 3000

    ' new in 53
    Private meltemexApp As Excel.Application
    ''' <summary>
    ''' Place switches, one per kind of location. Each is loaded from its plc_ setting, from the
    ''' form in GetUserRunPrefs, or from GetFactoryPlaces, and ListPhrases or AccumPhrases skip a
    ''' kind of location whose switch is False.
    ''' </summary>
    Private boolFormulas, boolLabels, boolComments As Boolean
    Private boolValidation, boolOLEObjects, boolActiveX As Boolean
    Private boolNameFormulas, boolConditionals As Boolean
    Private boolTabNames, boolPivotSourceHeaders, boolDataRanges As Boolean
    Private boolEmbedCharts As Boolean
    ''' <summary>
    ''' Passed to LikeFileName by IsPhrase and GetFromList, so text taken for a file path or URL is
    ''' neither acquired nor replaced while these are True.
    ''' </summary>
    Private boolIgnoreFiles As Boolean = True
    Private boolIgnoreURL As Boolean = True
    ''' <summary>
    ''' Formula-swap confirmation. With boolCheckFormula_W_User set, CheckFormulas asks before each
    ''' change in a cell whose comment contains strFormulaCommentFlag, or in every cell when that
    ''' flag is empty, and boolNeverOKFormula turns each of those asks into a refusal without a
    ''' dialog.
    ''' </summary>
    Private boolCheckFormula_W_User, boolNeverOKFormula As Boolean
    Private strFormulaCommentFlag As String
    ''' <summary>
    ''' Label-swap confirmation for CheckLabels. Unlike the formula flags, asking here needs a cell
    ''' with a non-empty comment that contains strValCommentFlag; boolNeverOKVal then refuses
    ''' instead of asking.
    ''' </summary>
    Private boolCheckVal_W_User, boolNeverOKVal As Boolean
    Private strValCommentFlag As String
    Private eMethodDecision As meltemexCopyright.meltemexContigiousDecisionMethod = meltemexCopyright.meltemexContigiousDecisionMethod.meltemexMaxCells
    Private intMaxDRCols As Integer = 10
    Private intMaxDRRows As Integer = 10
    ''' <summary>
    ''' Mode switch for the whole run, set through DoSwap: False acquires phrases into the library,
    ''' True replaces phrases in the workbook and never publishes the library.
    ''' </summary>
    Private boolReplaceMe As Boolean = False
    ''' <summary>
    ''' Set through NoGo; while True, ExecuteSwap returns False at once without touching Excel.
    ''' </summary>
    Private boolNoGo As Boolean = False
    ''' <summary>
    ''' Optional progress bar. When it is Nothing, ExecuteSwap skips the WorkToDo estimate and its
    ''' large-workload prompt.
    ''' </summary>
    Private pbUpdateBar As System.Windows.Forms.ProgressBar
    Private lblUpdateStatus As System.Windows.Forms.Label
    ''' <summary>
    ''' Text the status label had when it was assigned through UpdatesToLabel; ExecuteSwap and
    ''' AccumPhrases put it back at the end of a run.
    ''' </summary>
    Private strOriginalStatusText As String
    ''' <summary>
    ''' Accumulates one line per distinct OLE-object failure in CheckThisShape; cleared by
    ''' ExecuteSwap and RunDetailsClear and read through RunDetails.
    ''' </summary>
    Private strResultComments As String = ""
    Private oUtility As New meltemexUtility

    ''' <summary>
    ''' Function names whose formulas are not broken into phrases during acquire.
    ''' HasExcludedFormulas matches a listed name followed by "(", ignoring case.
    ''' </summary>
    Private strAcquireExclusionList() As String

    ''' <summary>
    ''' Factory acquire list. GetFactoryAcquireExcludes assigns this array itself, so the working
    ''' list and the default are the same array until a setter or GetUserAcquireExcludes replaces it
    ''' with a new one.
    ''' </summary>
    Private strAcquireExclusionDefault() As String = {My.Resources.PsMessages.Fn_001, _
                       My.Resources.PsMessages.Fn_002, My.Resources.PsMessages.Fn_003, _
                       My.Resources.PsMessages.Fn_004}
    ''' <summary>
    ''' Function names whose formulas, conditional formats and names are not rewritten in swap mode;
    ''' matched the same way as the acquire list.
    ''' </summary>
    Private strSwapExclusionList() As String

    ''' <summary>
    ''' Factory swap list, shared with the working list by GetFactorySwapExcludes in the same way as
    ''' the acquire default.
    ''' </summary>
    Private strSwapExclusionDefault() As String = {My.Resources.PsMessages.Fn_001, _
                       My.Resources.PsMessages.Fn_002, My.Resources.PsMessages.Fn_003, _
                       My.Resources.PsMessages.Fn_004}
    ''' <summary>
    ''' Inclusive length limits on trimmed text for IsPhrase; the properties keep the minimum below
    ''' the maximum. Several shape and OLE routines also compare raw lengths against
    ''' intMinPhraseLength directly.
    ''' </summary>
    Private intMinPhraseLength As Integer = 2
    Private intMaxPhraseLength As Integer = 255
    ''' <summary>
    ''' Lengths of the recent-items lists handed to the form; the list properties accept only 0 to
    ''' 24.
    ''' </summary>
    Private intExcelMRU As Integer = 4
    Private intTargetMRU As Integer = 4
    Private intLibraryMRU As Integer = 4
    Private boolPlainWindows As Boolean = False
    ''' <summary>
    ''' Shape.Type codes that CheckThisShape skips entirely.
    ''' </summary>
    Private intShapesExclusionDefault() As Integer = {-2, 3, 4, 15, 22, 23}
    ''' <summary>
    ''' Shape.Type codes whose text CheckThisShape reads and writes through TextFrame.Characters.
    ''' </summary>
    Private intShapesTextFrameDefault() As Integer = {1, 2, 8, 17}
    ''' <summary>
    ''' Shape.Type codes read through the late-bound TextFrame2; CheckShapeGroup also sends
    ''' auto-shape group members down this path.
    ''' </summary>
    Private intShapesTextFrame2Default() As Integer = {5} ' picture
    ''' <summary>
    ''' Shape.Type codes whose members CheckThisShape hands to CheckShapeGroup through GroupItems.
    ''' </summary>
    Private intShapesGroupedDefault() As Integer = {6}
    ''' <summary>
    ''' Further Shape.Type codes also walked through GroupItems.
    ''' </summary>
    Private intShapesDiagramsDefault() As Integer = {21, 24}
    ''' <summary>
    ''' Shape.Type codes whose only handled text is AlternativeText. Any code in none of these lists
    ''' falls through to the OLE and form-control branch of CheckThisShape.
    ''' </summary>
    Private intShapesAltsOnlyDefault() As Integer = {7, 9, 10, 11, 13, 14, 16, 18, 19, 20}

    ''' <summary>
    ''' Loads every saved setting first and then applies CheckForTrial, so the run limits come only
    ''' from strFlag; any flag other than the unlock string leaves the trial limits in place.
    ''' </summary>
    Friend Sub New(Optional ByVal strFlag As String = "Trial")
        GetAllUserOptions()
        CheckForTrial(strFlag)
    End Sub

    ''' <summary>
    ''' Resets the run limit and increment to the trial values, then lifts them when strFlag equals
    ''' the unlock string, compared case-insensitively under Option Compare Text. On that path
    ''' limit, increment and count all become -1, so intRunItems only falls and the test intRunItems
    ''' &gt; intRunLimit never passes. Returns False only on that path.
    ''' </summary>
    Friend Function CheckForTrial(Optional ByVal strFlag As String = "Trial") As Boolean
        Dim boolIsTrial As Boolean = True

        intRunIncrement = 1
        intRunLimit = intRunLimitTrial

        If strFlag = "YOUR_UNLOCK_CODE" Then
            intRunLimit = -1
            intRunIncrement = -1
            intRunItems = -1
            boolIsTrial = False
        End If

        Return boolIsTrial
    End Function

    Friend Sub ResetAllToFactory()
        ' -- resets the group of settings to the factory settings
        '    Note this does resets application-scope settings only
        '    and working-scope are not affected
        '
        GetFactoryPlaces()
        GetFactorySwaps()
        GetFactoryOptions()
    End Sub

    Friend Sub SaveUserSettings()
        ' -- sets application-scope settings to current setting tsself
        '    Note this does NOT save working-scope settings
        '
        My.Settings.plc_IgnoreHiddenCells = boolDoHiddenCells
        My.Settings.plc_AskBySheet = boolAskBySheet
        My.Settings.plc_Labels = boolLabels
        My.Settings.plc_Formulas = boolFormulas
        My.Settings.plc_Comments = boolComments
        My.Settings.plc_EmbedCharts = boolEmbedCharts
        My.Settings.plc_TabNames = boolTabNames
        My.Settings.plc_OLEObjects = boolOLEObjects
        My.Settings.plc_ActiveX = boolActiveX
        My.Settings.plc_Validation = boolValidation
        My.Settings.plc_NameFormulas = boolNameFormulas
        My.Settings.plc_Conditionals = boolConditionals
        My.Settings.plc_PivotSrcCols = boolPivotSourceHeaders
        My.Settings.plc_DataRange = boolDataRanges
    End Sub

    ''' <summary>
    ''' Stores the zero-based column positions exactly as GetUserSwapSettings reads them back. The
    ''' confirmation switches and comment flags are not saved.
    ''' </summary>
    Friend Sub SaveUserSwapSettings()
        My.Settings.swp_SourceColIndex = intSrcPosition
        My.Settings.swp_ResultIndex = intResultPosition
    End Sub

    ''' <summary>
    ''' Replaces both saved exclusion collections wholesale, Clear then AddRange from the working
    ''' arrays. After construction those arrays always exist, possibly with zero length, because
    ''' GetUserOptions sizes them from the stored collections.
    ''' </summary>
    Friend Sub SaveUserOptions()
        My.Settings.opt_IgnoreFileNames = boolIgnoreFiles
        My.Settings.opt_IgnoreURLs = boolIgnoreURL
        My.Settings.opt_MaxPhraseLength = intMaxPhraseLength
        My.Settings.opt_MinPhraseLength = intMinPhraseLength
        My.Settings.opt_ExcelMRU = intExcelMRU
        My.Settings.opt_TargetMRU = intTargetMRU
        My.Settings.opt_LibraryMRU = intLibraryMRU
        My.Settings.opt_PlainWindows = boolPlainWindows
        My.Settings.opt_AcquireFormulaExclusion.Clear()
        My.Settings.opt_AcquireFormulaExclusion.AddRange(strAcquireExclusionList)
        My.Settings.opt_SwapFormulaExclusion.Clear()
        My.Settings.opt_SwapFormulaExclusion.AddRange(strSwapExclusionList)
    End Sub

    ''' <summary>
    ''' Mirror of SaveUserSettings: each place switch is read from the same plc_ setting it is saved
    ''' to, so a save and a load give back the same switches.
    ''' </summary>
    Friend Sub GetUserPlaceSettings()
        boolDoHiddenCells = My.Settings.plc_IgnoreHiddenCells
        boolAskBySheet = My.Settings.plc_AskBySheet
        boolLabels = My.Settings.plc_Labels
        boolFormulas = My.Settings.plc_Formulas
        boolComments = My.Settings.plc_Comments
        boolEmbedCharts = My.Settings.plc_EmbedCharts
        boolTabNames = My.Settings.plc_TabNames
        boolOLEObjects = My.Settings.plc_OLEObjects
        boolActiveX = My.Settings.plc_ActiveX
        boolValidation = My.Settings.plc_Validation
        boolNameFormulas = My.Settings.plc_NameFormulas
        boolConditionals = My.Settings.plc_Conditionals
        boolPivotSourceHeaders = My.Settings.plc_PivotSrcCols
        boolDataRanges = My.Settings.plc_DataRange
    End Sub

    ''' <summary>
    ''' Column positions come from settings, but the confirmation switches and both comment flags
    ''' are always reset to off and empty, so they last only until the next load unless set again
    ''' from the form.
    ''' </summary>
    Friend Sub GetUserSwapSettings()
        intSrcPosition = My.Settings.swp_SourceColIndex
        intResultPosition = My.Settings.swp_ResultIndex
        boolCheckFormula_W_User = False
        strFormulaCommentFlag = ""
        boolNeverOKFormula = False
        boolCheckVal_W_User = False
        strValCommentFlag = ""
        boolNeverOKVal = False
    End Sub

    ''' <summary>
    ''' Limits first, then list lengths and window style, then both exclusion lists.
    ''' </summary>
    Friend Sub GetUserOptions()
        GetUserLimits()

        intExcelMRU = My.Settings.opt_ExcelMRU
        intTargetMRU = My.Settings.opt_TargetMRU
        intLibraryMRU = My.Settings.opt_LibraryMRU
        boolPlainWindows = My.Settings.opt_PlainWindows

        GetUserAcquireExcludes()
        GetUserSwapExcludes()
    End Sub

    Friend Sub GetUserLimits()
        intMinPhraseLength = My.Settings.opt_MinPhraseLength
        intMaxPhraseLength = My.Settings.opt_MaxPhraseLength
        boolIgnoreFiles = My.Settings.opt_IgnoreFileNames
        boolIgnoreURL = My.Settings.opt_IgnoreURLs
    End Sub

    ''' <summary>
    ''' Sizes the working array to the stored collection's count and copies into it. An empty
    ''' collection gives a zero-length array, which HasExcludedFormulas treats as no exclusions.
    ''' </summary>
    Friend Sub GetUserAcquireExcludes()
        Array.Resize(strAcquireExclusionList, My.Settings.opt_AcquireFormulaExclusion.Count)
        My.Settings.opt_AcquireFormulaExclusion.CopyTo(strAcquireExclusionList, 0)
    End Sub

    Friend Sub GetUserSwapExcludes()
        Array.Resize(strSwapExclusionList, My.Settings.opt_SwapFormulaExclusion.Count)
        My.Settings.opt_SwapFormulaExclusion.CopyTo(strSwapExclusionList, 0)
    End Sub

    ''' <summary>
    ''' Place switches, then swap positions, then options; the constructor calls this before
    ''' CheckForTrial.
    ''' </summary>
    Friend Sub GetAllUserOptions()
        GetUserPlaceSettings()
        GetUserSwapSettings()
        GetUserOptions()
    End Sub

    ''' <summary>
    ''' The default array is assigned, not copied; the setters build a fresh array with
    ''' Array.Resize, so they never alter the default.
    ''' </summary>
    Friend Sub GetFactoryAcquireExcludes()
        strAcquireExclusionList = strAcquireExclusionDefault
    End Sub

    Friend Sub GetFactorySwapExcludes()
        strSwapExclusionList = strSwapExclusionDefault
    End Sub

    ''' <summary>
    ''' Same values as the field initialisers, so a factory reset matches a fresh instance for these
    ''' options.
    ''' </summary>
    Friend Sub GetFactoryOptions()
        intExcelMRU = 4
        intTargetMRU = 4
        intLibraryMRU = 4
        boolPlainWindows = False
        GetFactoryLimits()
        GetFactoryAcquireExcludes()
        GetFactorySwapExcludes()
    End Sub

    Friend Sub GetFactoryLimits()
        intMinPhraseLength = 2
        intMaxPhraseLength = 255
        boolIgnoreFiles = True
        boolIgnoreURL = True
    End Sub

    Friend Sub GetFactoryPlaces()
        boolDoHiddenCells = False
        boolAskBySheet = False
        boolLabels = True
        boolFormulas = True
        boolComments = True
        boolEmbedCharts = True
        boolTabNames = True
        boolOLEObjects = True
        boolActiveX = False
        boolValidation = True
        boolNameFormulas = True
        boolConditionals = True
        boolPivotSourceHeaders = False
        boolDataRanges = False
    End Sub

    ''' <summary>
    ''' Key phrases in the first library column and replacements in the second (one-based 1 and 2),
    ''' with every confirmation switch off and both flags empty.
    ''' </summary>
    Friend Sub GetFactorySwaps()
        intSrcPosition = 0
        intResultPosition = 1
        boolCheckFormula_W_User = False
        strFormulaCommentFlag = ""
        boolNeverOKFormula = False
        boolCheckVal_W_User = False
        strValCommentFlag = ""
        boolNeverOKVal = False
    End Sub

    Friend Sub RunDetailsClear()
        strResultComments = ""
    End Sub

    ''' <summary>
    ''' Copies the current settings into the form's controls. An exception from any control stops
    ''' the copy at that point and is swallowed, so the form can end up only partly filled without
    ''' any message.
    ''' </summary>
    Friend Sub ShowUserOptions(ByRef oForm As frmMain)
        Try
            oForm.cbxTabNames.Checked = boolTabNames
            oForm.cbxLabels.Checked = boolLabels
            oForm.cbxFormulas.Checked = boolFormulas
            oForm.cbxComments.Checked = boolComments
            oForm.cbxOLEObjects.Checked = boolOLEObjects
            oForm.cbxActiveX.Checked = boolActiveX
            oForm.cbxValidation.Checked = boolValidation
            oForm.cbxCondFormats.Checked = boolConditionals
            oForm.cbxNamedFormulas.Checked = boolNameFormulas
            oForm.cbxDataRange.Checked = boolDataRanges
            oForm.cbxEmbedCharts.Checked = boolEmbedCharts
            oForm.cbxCheckFormulaWUser.Checked = boolCheckFormula_W_User
            oForm.txtFormulaFlag.Text = strFormulaCommentFlag
            oForm.cbxNeverReplaceFormula.Checked = boolNeverOKFormula
            oForm.cbxCheckValWUser.Checked = boolCheckVal_W_User
            oForm.cbxNeverReplaceVal.Checked = boolNeverOKVal
            oForm.txtValFlag.Text = strValCommentFlag

            oForm.cbxIgnoreHiddenCells.Checked = boolDoHiddenCells
            oForm.cbxAskBySheet.Checked = boolAskBySheet
            oForm.cbxPivotSrcCols.Checked = boolPivotSourceHeaders
            ' The boxes show one-based columns; SourceColumn and ResultColumn add one to the
            ' stored zero-based positions.
            oForm.tbxKeyPhraseCol.Text = SourceColumn.ToString
            oForm.tbxReplaceCol.Text = ResultColumn.ToString

            oForm.ListExcelItems = intExcelMRU
            oForm.ListTargetItems = intTargetMRU
            oForm.ListLibraryItems = intLibraryMRU
        Catch ex As Exception
        End Try
        ' -- not told to show the form and hand over the 
        '    results because PhraseSwapper executions are often 
        '    run by name from a macro
    End Sub

    ''' <summary>
    ''' Lines gathered by CheckThisShape for OLE objects it could not read during the last run, each
    ''' line at most once.
    ''' </summary>
    Public ReadOnly Property RunDetails() As String
        Get
            Return strResultComments
        End Get
    End Property

    ''' <summary>
    ''' Values outside 0 to 24 are ignored without a message, so setting 25 leaves the previous
    ''' count in place. ListTargetItems and ListLibraryItems follow the same rule.
    ''' </summary>
    Public Property ListExcelItems() As Integer
        Get
            Return intExcelMRU
        End Get
        Set(ByVal value As Integer)
            If value >= 0 And value < 25 Then
                intExcelMRU = value
            End If
        End Set
    End Property

    Public Property ListTargetItems() As Integer
        Get
            Return intTargetMRU
        End Get
        Set(ByVal value As Integer)
            If value >= 0 And value < 25 Then
                intTargetMRU = value
            End If
        End Set
    End Property

    Public Property ListLibraryItems() As Integer
        Get
            Return intLibraryMRU
        End Get
        Set(ByVal value As Integer)
            If value >= 0 And value < 25 Then
                intLibraryMRU = value
            End If
        End Set
    End Property

    Public Property UsePlainWindows() As Boolean
        Get
            Return boolPlainWindows
        End Get
        Set(ByVal value As Boolean)
            boolPlainWindows = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the run settings from the form into the fields, picks the target workbook and the
    ''' sheets, and loads the library. Returns True only when the library then has a range. Any
    ''' error jumps to L1, which outside Debug mode resumes at L0 and returns the result reached so
    ''' far.
    ''' </summary>
    Friend Function GetUserRunPrefs(ByRef frmPrefs As frmMain, ByRef appTarget As Excel.Application) As Boolean
        On Error GoTo L1
        Dim boolResult As Boolean = False

        ' -- note that settings are viritually checked by the frmPrefs validate events
        '    So there is no need to check them here
        '    When the form is NOT shown (like when a macro is used to execute
        '    the swap) settings should be checked
        '
        If Not appTarget Is Nothing Then
            ' Both branches store appTarget, so any application passed in replaces the one held
            ' before.
            If meltemexApp Is Nothing Then
                meltemexApp = appTarget
            ElseIf Not meltemexApp Is appTarget Then
                ' -- workbook level
                meltemexApp = appTarget
            End If
            If Not meltemexApp Is Nothing Then
                ' The major version is the text before the first dot, so "16.0" gives 16; it
                ' decides whether CheckConditions can use AppliesTo.
                intExcelVersion = meltemexApp.Version.Substring(0, meltemexApp.Version.IndexOf("."))
            End If
        End If
        ' Without an application nothing can be read or run, so the user gets a message and the
        ' function returns False.
        If meltemexApp Is Nothing Then
            MsgBox(My.Resources.PsMessages.lbl_009, MsgBoxStyle.Critical)
        Else

            Dim sTag As String = ""
            Dim j As Integer

            If Not frmPrefs.Tag.ToString Is Nothing Then sTag = frmPrefs.Tag.ToString
            ' Only a form whose Tag matches this Like pattern, with any text after the final v,
            ' has its controls read; for any other Tag nothing is read and the result stays False.
            If sTag Like "OptExcelPhraseSwapv*" Then
                On Error Resume Next ' -- if user closes form with "X"
                '                     '    on upper right and form is then disposed
                boolIgnoreHiddenSheets = False
                Dim strTargetName As String
                If frmPrefs.lstSheets.SelectedItems.Count > 0 Then
                    For Each oItem As ListViewItem In frmPrefs.lstSheets.SelectedItems
                        If oItem.Text = My.Resources.PsMessages.Sel_003 Then
                            boolIgnoreHiddenSheets = True
                            Exit For
                        End If
                    Next
                End If

                On Error GoTo L1
                boolDoHiddenCells = frmPrefs.cbxIgnoreHiddenCells.Checked
                boolTabNames = frmPrefs.cbxTabNames.Checked
                boolLabels = frmPrefs.cbxLabels.Checked
                boolFormulas = frmPrefs.cbxFormulas.Checked
                boolComments = frmPrefs.cbxComments.Checked
                boolOLEObjects = frmPrefs.cbxOLEObjects.Checked
                boolActiveX = frmPrefs.cbxActiveX.Checked
                boolValidation = frmPrefs.cbxValidation.Checked
                boolConditionals = frmPrefs.cbxCondFormats.Checked
                boolNameFormulas = frmPrefs.cbxNamedFormulas.Checked
                boolDataRanges = frmPrefs.cbxDataRange.Checked
                boolEmbedCharts = frmPrefs.cbxEmbedCharts.Checked
                boolCheckFormula_W_User = frmPrefs.cbxCheckFormulaWUser.Checked
                strFormulaCommentFlag = frmPrefs.txtFormulaFlag.Text
                boolCheckVal_W_User = frmPrefs.cbxCheckValWUser.Checked
                boolNeverOKVal = frmPrefs.cbxNeverReplaceVal.Checked
                boolNeverOKFormula = frmPrefs.cbxNeverReplaceFormula.Checked
                strValCommentFlag = frmPrefs.txtValFlag.Text
                boolPivotSourceHeaders = frmPrefs.cbxPivotSrcCols.Checked

                ' With Resume Next, a workbook name not open in meltemexApp leaves wbkSource as it
                ' was instead of failing the whole call.
                On Error Resume Next
                strTargetName = ""
                strTargetName = frmPrefs.txtTarget.Text
                ' An empty target box keeps whatever wbkSource already holds, for example a
                ' workbook given earlier through SetSource.
                If Len(strTargetName) > 0 Then
                    wbkSource = meltemexApp.Workbooks(strTargetName)
                End If
                boolAskBySheet = False
                ' -- sheets accounted for by specific sheets in list, all sheets, or all visible sheets
                If frmPrefs.lstSheets.SelectedItems.Count < 1 Then
                    varSheets = Nothing
                    boolAskBySheet = frmPrefs.cbxAskBySheet.Checked
                Else
                    ' The array grows only when its last slot is already filled, so slot 0 is used
                    ' for the first item and each later item gets one new slot.
                    Dim varTempAr(0) As String
                    For j = 0 To frmPrefs.lstSheets.SelectedItems.Count - 1
                        If Len(varTempAr(UBound(varTempAr))) > 0 Then ReDim Preserve varTempAr(UBound(varTempAr) + 1)
                        varTempAr(UBound(varTempAr)) = frmPrefs.lstSheets.SelectedItems.Item(j).ToString()
                    Next
                    varSheets = varTempAr

                    ' An empty last slot means nothing usable was stored, so the run falls back to
                    ' every sheet with the user asked sheet by sheet.
                    If varTempAr(UBound(varTempAr)) = "" Then ' equals null or nothing
                        ' -- if someone makes temp ar larger and messes 
                        '    with it, last item will be null instead of nothing
                        ' -- zero index base might have null entries
                        boolAskBySheet = True
                        varSheets = Nothing
                    End If
                End If

                ' load the phraselibrary with form settings
                SetLibrary(frmPrefs, meltemexApp, True)

                ' The library object decides whether its range could be found; only then is the
                ' run ready to go.
                If Not oLibrary.LibraryRange Is Nothing Then
                    boolResult = True
                End If
            End If
        End If

' Normal and error paths both end here and return boolResult.
L0:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative

        Return boolResult

L1:
        ' Debug mode shows the error and resumes at the next statement; otherwise control goes
        ' straight to L0 and returns.
        If meltemexMode = "Debug" Then
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                      Err.Description & vbCrLf & _
                    "Occurred in sub GetUserPrefs.  Attempting to resume.")
            Resume Next
        End If
        Resume L0

    End Function

    ''' <summary>
    ''' Reads location, range name, cell and sheet from oForm's controls. Unselected controls give
    ''' empty strings.
    ''' </summary>
    Friend Sub SetLibrary(ByVal oForm As frmMain, ByVal xlThisApp As Excel.Application, Optional ByVal boolForceRangeNames As Boolean = False)
        ' -- existance is checked by PhraseLibrary
        Dim strRange, strSheet, strCell As String

        Dim strLocation As String = ""

        strCell = ""
        strSheet = ""
        strRange = ""

        strLocation = oForm.txtPhraseRepos.Text

        ' -- likely the true address is the only way to get it here
        If oForm.cbRange.SelectedIndex >= 0 Then strRange = oForm.cbRange.Items.Item(oForm.cbRange.SelectedIndex).ToString
        If Not oForm.txtCellRef.Text Is Nothing Then strCell = oForm.txtCellRef.Text
        If oForm.cbPhraseSht.SelectedIndex >= 0 Then strSheet = oForm.cbPhraseSht.Items.Item(oForm.cbPhraseSht.SelectedIndex).ToString

        ' Filled only when still unset, so an application stored earlier by GetUserRunPrefs or
        ' SetSource is kept.
        If meltemexApp Is Nothing Then
            meltemexApp = xlThisApp
        End If
        ' wbkSource is passed as it stands; when called from GetUserRunPrefs it has just been
        ' taken from the form's target box.
        With oLibrary
            .xlApp = meltemexApp
            .LibraryRangeName = strRange
            .SetLibrary(boolForceRangeNames, wbkSource, False, strCell, strSheet, strLocation)
        End With
    End Sub

    ''' <summary>
    ''' While True, ExecuteSwap returns False at once and touches nothing.
    ''' </summary>
    Friend WriteOnly Property NoGo() As Boolean
        Set(ByVal value As Boolean)
            boolNoGo = value
        End Set
    End Property

    ''' <summary>
    ''' Visual Basic's MsgBox, shown on the form's thread: a run works on the BackgroundWorker's
    ''' thread, and the answer goes back to it.
    ''' </summary>
    Private Function MsgBox(ByVal Prompt As Object, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal Title As Object = Nothing) As MsgBoxResult
        ' InvokeRequired on the status label tells whether the caller is on another thread than
        ' the form. Invoke then runs the dialog on the label's thread and blocks until the user
        ' answers, so the caller receives the same MsgBoxResult either way. Because this member
        ' shares the name, every unqualified MsgBox call in the class comes here; without a label
        ' the dialog runs on the current thread.
        If lblUpdateStatus IsNot Nothing AndAlso lblUpdateStatus.InvokeRequired Then
            Return CType(lblUpdateStatus.Invoke(New Func(Of MsgBoxResult)(Function() Interaction.MsgBox(Prompt, Buttons, Title))), MsgBoxResult)
        End If
        Return Interaction.MsgBox(Prompt, Buttons, Title)
    End Function

    ''' <summary>
    ''' Runs one acquire or swap over wbkSource. It needs a library with a range, a target workbook
    ''' and NoGo off; otherwise it returns False without touching Excel. It returns True once
    ''' AccumPhrases has run, even when that run was cancelled part-way.
    ''' </summary>
    Friend Function ExecuteSwap(Optional ByRef bworker As System.ComponentModel.BackgroundWorker = Nothing, _
            Optional ByRef e As System.ComponentModel.DoWorkEventArgs = Nothing) As Boolean
        Dim boolResult As Boolean
        Dim intWorkToDo As Integer = 0

        dteStart = Now
        On Error GoTo L1

        boolResult = False
        ' The run counter starts over for each run, so the trial limit applies per run and not per
        ' session.
        intRunItems = -1
        strResultComments = ""
        If Not (oLibrary Is Nothing OrElse oLibrary.LibraryRange Is Nothing OrElse (wbkSource Is Nothing)) AndAlso Not boolNoGo Then

            ' A swap needs a result column next to the source, so with a one-column library the
            ' user is offered to widen it before going on.
            If boolReplaceMe AndAlso (oLibrary.LibraryRange.Columns.Count < 2) Then
                ' results column will be the first column to the right of the source
                If MsgBox("The Library Range does not include enough columns for the swap.  Expand the library to include enough columns (even if they are empty)?", MsgBoxStyle.YesNo, My.Resources.PsMessages.lbl_027) = MsgBoxResult.Yes Then
                    oLibrary.SetColumnCountTo(intResultPosition)
                End If
            End If

            ' Goes ahead when acquiring, or when swapping with at least two library columns,
            ' including a library just widened above; a refused widening ends the run with False.
            If (boolReplaceMe AndAlso oLibrary.LibraryRange.Columns.Count > 1) OrElse Not boolReplaceMe Then

                ' Without a progress bar both the size estimate and its large-workload prompt are
                ' skipped, and intWorkToDo stays 0.
                If Not pbUpdateBar Is Nothing Then
                    intWorkToDo = WorkToDo()
                End If
                ' WorkToDo returns -99 when the user cancels the large-workload prompt; with a
                ' BackgroundWorker that choice is reported through e.Cancel.
                If intWorkToDo >= 0 Then
                    AccumPhrases(bworker, e)
                    boolResult = True
                Else
                    ' User cancelled or error or something
                    If Not bworker Is Nothing Then
                        e.Cancel = True
                    End If
                End If
            Else
                ' -- enough columns to contain the results are not present in the library
            End If
        Else
            ' -- Library is empty or mangled or no target was identified
        End If
L0:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative


        intRunItems = -1

        ' Puts back the label text captured by UpdatesToLabel and empties the progress bar, on the
        ' error path as well.
        If Not lblUpdateStatus Is Nothing Then
            oUtility.LoadLabel(lblUpdateStatus, strOriginalStatusText, True)
        End If
        If Not pbUpdateBar Is Nothing Then
            oUtility.LoadProgressBar(pbUpdateBar, "Reset", 0)
        End If


        dteEnd = Now

        Return boolResult

L1:
        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                    "Occurred in function ExecuteSwap." & vbCrLf & My.Resources.PsMessages.lbl_010, MsgBoxStyle.YesNo, "Continue on Error?") = MsgBoxResult.Yes Then
                Resume Next
            End If
        End If
        Resume L0

    End Function

    ''' <summary>
    ''' Fills a new options form from the current settings and shows it modally with this instance
    ''' as its PhraseMaster. With boolGetPrefs False nothing is shown. L0 disposes the form on both
    ''' the normal and the error path.
    ''' </summary>
    Public Sub ShowOptions(Optional ByVal boolGetPrefs As Boolean = True)
        ' -- boolGetPrefs for backward compatibility
        On Error GoTo L1
        Dim oForm As frmMain = Nothing
        ' -- this routine does not add library buttons
        '    This highlights difference between comm and non comm versions
        ' -- always get commercial before checking for trial resrictions

        If boolGetPrefs Then      ' if running from cmd button on duplicate dialog form
            oForm = New frmMain
            oForm.PhraseMaster = Me
            ShowUserOptions(oForm)
            oForm.ShowDialog()
        End If
L0:
        On Error Resume Next

        If Not oForm Is Nothing Then oForm.Dispose()
        oForm = Nothing

        Exit Sub
L1:
        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                    "Occurred in function ShowOptions." & vbCrLf & My.Resources.PsMessages.lbl_010, MsgBoxStyle.YesNo, "Continue on Error?") = MsgBoxResult.Yes Then
                Resume Next
            End If
        End If
        Resume L0

    End Sub

    ''' <summary>
    ''' Estimates the work as the used-range cell count of each worksheet to be processed plus one
    ''' per sheet, and sizes the progress bar to that, one step per unit. For example, two chosen
    ''' sheets with 100 and 50 used cells give 152. Chart sheets are not counted. Returns -99 when
    ''' the user cancels the warning shown above intWarningCount cells.
    ''' </summary>
    Private Function WorkToDo() As Integer
        Dim boolAbort As Boolean = False
        On Error GoTo L1

        Dim sht As Excel.Worksheet

        Dim intWorkload As Integer = 0

        ' Same selection rule as AccumPhrases: a sheet whose name is in the list, any sheet when
        ' Sel_001 is in it, or a visible sheet when Sel_003 is in it. With no list, every
        ' worksheet counts.
        If IsArray(varSheets) Then
            For Each sht In wbkSource.Worksheets
                If Array.IndexOf(varSheets, sht.Name) >= 0 OrElse _
                        Array.IndexOf(varSheets, My.Resources.PsMessages.Sel_001) >= 0 OrElse _
                        (Array.IndexOf(varSheets, My.Resources.PsMessages.Sel_003) >= 0 AndAlso sht.Visible = True) Then
                    intWorkload = intWorkload + sht.UsedRange.Cells.Count + 1
                End If
            Next
        Else
            For Each sht In wbkSource.Worksheets
                intWorkload = intWorkload + sht.UsedRange.Cells.Count + 1
            Next
        End If
        ' With ask-by-sheet on, the warning is skipped and the user confirms each sheet during the
        ' run instead.
        If intWorkload > intWarningCount AndAlso Not boolAskBySheet Then
            If MsgBox(My.Resources.PsMessages.lbl_075 & intWorkload & vbCrLf & _
                    My.Resources.PsMessages.lbl_018, MsgBoxStyle.OkCancel, My.Resources.PsMessages.lbl_076) = MsgBoxResult.Cancel Then
                intWorkload = -99
                boolAbort = True
            End If
        End If
        If Not boolAbort AndAlso Not pbUpdateBar Is Nothing Then
            oUtility.LoadProgressBar(pbUpdateBar, "Reset", 0)
            oUtility.LoadProgressBar(pbUpdateBar, "Maximum", intWorkload)
            oUtility.LoadProgressBar(pbUpdateBar, "StepSize", 1)
        Else
            oUtility.LoadProgressBar(pbUpdateBar, "Reset", 0)
        End If

L0:
        On Error Resume Next
        WorkToDo = intWorkload

        Exit Function
L1:
        If meltemexMode = "Debug" Then
            If MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                    "Occurred in function WorkToDo." & vbCrLf & My.Resources.PsMessages.lbl_010, MsgBoxStyle.YesNo, "Continue on Error?") = MsgBoxResult.Yes Then
                Resume Next
            End If
        End If
        Resume L0

    End Function

    ''' <summary>
    ''' Does the whole run over wbkSource. It loads the library array, visits every worksheet, then
    ''' every chart sheet, then (if enabled) the workbook's names, and in acquire mode publishes the
    ''' grown array back to the library. Calculation is set back to automatic at L1, and L2 calls
    ''' StopRunLong, restores the label and turns screen updating on for every exit, errors
    ''' included. Returns the library range.
    ''' </summary>
    Private Function AccumPhrases(Optional ByRef wrkThread As System.ComponentModel.BackgroundWorker = Nothing, _
            Optional ByRef e As System.ComponentModel.DoWorkEventArgs = Nothing) As Excel.Range
        On Error GoTo L3
        Dim oSht As Excel.Worksheet
        Dim chrtTarget As Excel.Chart
        Dim boolGo As Boolean
        Dim intSheetRow As Integer
        Dim intLibrarySize As Integer = 0


        On Error GoTo L3

        meltemexCopyright.PrepRunLong(meltemexApp, Excel.XlCalculation.xlCalculationManual, boolReplaceMe)

        boolGo = True
        ' A worker and its event args are used only as a pair: if either is missing, both are
        ' dropped, so later cancel checks never read a Nothing e.
        If wrkThread Is Nothing Then
            e = Nothing
        End If
        If e Is Nothing Then
            wrkThread = Nothing
        End If
        If Not lblUpdateStatus Is Nothing Then
            oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_072, True)
        End If
        ' The loaded array is indexed (column, row), as the source-column copy below shows.
        varPhrases = oLibrary.LoadPhraseListArray(intRunIncrement, intRunLimit)

        ' uses a 1-dim array... do not recompute each loop
        ReDim Preserve strSyncList(UBound(varPhrases, 2))
        For intSheetRow = 0 To UBound(strSyncList, 1)
            strSyncList(intSheetRow) = varPhrases(intSrcPosition, intSheetRow)
        Next

        intLocSearched = 0
        intPhrasesFound = 0
        intSwapsMade = 0
        ' Taken before acquiring, so PhrasesFound is the number of key phrases added. For example,
        ' 40 before and 52 after give 12. Blank rows (an empty library loads as one) are reused.
        intLibrarySize = Array.FindAll(strSyncList, Function(strKey) strKey <> "").Length

        ' Worksheets come first; chart sheets follow in their own loop, and names after both.
        For Each oSht In wbkSource.Worksheets


            ' A cancel makes Continue For skip everything else for the sheet, progress step
            ' included, so the remaining sheets are passed over quickly.
            If Not wrkThread Is Nothing Then
                If wrkThread.CancellationPending OrElse e.Cancel Then
                    e.Cancel = True
                    Continue For
                End If
            End If

            If Not lblUpdateStatus Is Nothing Then
                oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_013 & """" & oSht.Name & """.", True)
            End If

            ' Three gates decide whether a sheet is processed: the hidden-sheet gate, then the
            ' varSheets list, then the per-sheet question. For example, with varSheets holding
            ' only Sel_003, boolIgnoreHiddenSheets is True, so a hidden sheet passes the first
            ' gate but fails the list test because it is not visible.
            boolGo = False
            If boolIgnoreHiddenSheets OrElse oSht.Visible = True Then
                boolGo = True

                If IsArray(varSheets) Then
                    boolGo = False
                    ' The loop index is not used in the test, because Array.IndexOf scans the
                    ' whole list, so the first pass decides and exits when it matches.
                    For intSheetRow = LBound(varSheets) To UBound(varSheets)
                        If Array.IndexOf(varSheets, oSht.Name) >= 0 OrElse _
                                Array.IndexOf(varSheets, My.Resources.PsMessages.Sel_001) >= 0 OrElse _
                                (Array.IndexOf(varSheets, My.Resources.PsMessages.Sel_003) >= 0 AndAlso oSht.Visible = True) Then
                            ' -- if it contains the name
                            ' -- or All Sheets was chosen
                            ' -- or Visible Sheets was selected and true
                            boolGo = True
                            Exit For
                        End If
                    Next
                End If

                If boolAskBySheet Then
                    If boolGo Then
                        If MsgBox(My.Resources.PsMessages.lbl_060 & """" & oSht.Name & """", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            boolGo = False
                        End If
                    End If
                End If
            End If

            ' In swap mode the sheet is changed in place and the returned Nothing is discarded. In
            ' acquire mode the grown array replaces varPhrases, and sheets are no longer scanned
            ' once the run limit has been passed.
            If boolGo Then
                If boolReplaceMe Then
                    ListPhrases(oSht, varPhrases, wrkThread, e)
                Else
                    If intRunItems <= intRunLimit Then
                        varPhrases = ListPhrases(oSht, varPhrases, wrkThread, e)
                    End If
                End If
            End If
            If Not pbUpdateBar Is Nothing Then
                oUtility.LoadProgressBar(pbUpdateBar, "Step", 1)
            End If

            If Not lblUpdateStatus Is Nothing Then
                oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_033 & """" & oSht.Name & """.", True)
            End If

        Next

        ' Chart sheets, as opposed to charts embedded on worksheets, are handled by the chart
        ' overload of ListPhrases.
        For Each chrtTarget In wbkSource.Charts

            If Not wrkThread Is Nothing Then
                If wrkThread.CancellationPending OrElse e.Cancel Then
                    e.Cancel = True
                    Continue For
                End If
            End If

            If Not lblUpdateStatus Is Nothing Then
                oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_012 & """" & chrtTarget.Name & """.", True)
            End If

            boolGo = False
            If boolIgnoreHiddenSheets OrElse chrtTarget.Visible = True Then
                boolGo = True

                If IsArray(varSheets) Then
                    boolGo = False
                    For intSheetRow = LBound(varSheets) To UBound(varSheets)
                        ' Chart sheets are matched by exact name (case-insensitive under Option
                        ' Compare Text) or by an entry containing the Sel_001 or Sel_003 text.
                        ' Here Sel_003 does not test visibility; that is left to the first gate.
                        If chrtTarget.Name = varSheets(intSheetRow) OrElse _
                                0 <= varSheets(intSheetRow).IndexOf(My.Resources.PsMessages.Sel_001) OrElse _
                                0 <= varSheets(intSheetRow).IndexOf(My.Resources.PsMessages.Sel_003) Then
                            boolGo = True
                            Exit For
                        End If
                    Next
                End If
                If boolAskBySheet Then
                    If boolGo Then
                        If MsgBox(My.Resources.PsMessages.lbl_059 & """" & chrtTarget.Name & """", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            boolGo = False
                        End If
                    End If
                End If
            End If

            If boolGo Then
                If boolReplaceMe Then
                    ListPhrases(chrtTarget, varPhrases, wrkThread, e)
                Else
                    varPhrases = ListPhrases(chrtTarget, varPhrases, wrkThread, e)
                End If
            End If

            If Not lblUpdateStatus Is Nothing Then
                oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_032 & """" & chrtTarget.Name & """.", True)
            End If
            If Not pbUpdateBar Is Nothing Then
                oUtility.LoadProgressBar(pbUpdateBar, "Step", 1)
            End If
        Next

        ' A cancel here skips the names and goes straight to counting and publishing.
        If Not wrkThread Is Nothing Then
            If wrkThread.CancellationPending OrElse e.Cancel Then
                e.Cancel = True
                GoTo L0
            End If
        End If


        ' Every name in the workbook counts as one location searched, whether or not it ends up
        ' changed.
        If boolNameFormulas Then
            If Not wbkSource Is Nothing Then
                intLocSearched = intLocSearched + wbkSource.Names.Count

                varPhrases = CheckNamedFormulas(wbkSource, varPhrases, wrkThread, e)
            End If
        End If

L0:
        ' Counts the non-blank keys again and subtracts the count taken before the run, so blank
        ' rows that were reused and new rows both count: 40 before and 52 after give 12. This also
        ' runs after a cancel.
        intPhrasesFound = Array.FindAll(strSyncList, Function(strKey) strKey <> "").Length - intLibrarySize

        If Not lblUpdateStatus Is Nothing Then
            oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_045, True)
        End If

        If Not wrkThread Is Nothing Then
            ' After a cancelled acquire, the user chooses whether the partial array is published;
            ' a swap has nothing to publish.
            If wrkThread.CancellationPending OrElse e.Cancel Then
                e.Cancel = True
                If Not boolReplaceMe Then
                    ' -- if library was changed but swap was canceled before completion
                    '    ask user if they want changed library to be saved
                    If MsgBox(intPhrasesFound & My.Resources.PsMessages.lbl_078 & My.Resources.PsMessages.lbl_079, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        oLibrary.PublishPhraseListArray(varPhrases)
                    End If
                End If
                GoTo L1
            End If
        End If
        ' Acquire mode always writes the grown array back to the library, even when no phrase was
        ' added.
        If Not boolReplaceMe Then
            oLibrary.PublishPhraseListArray(varPhrases)
        End If


L1:
        If Not lblUpdateStatus Is Nothing Then
            oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_046, True)
        End If

        ' Reached on normal completion and on cancel; the error path goes to L2 instead.
        meltemexApp.Calculation = Excel.XlCalculation.xlCalculationAutomatic

L2:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative

        AccumPhrases = oLibrary.LibraryRange

        ' this is a short sub, call it a close-enough place to
        ' check all those things that we screw with
        meltemexCopyright.StopRunLong(meltemexApp)
        If Not lblUpdateStatus Is Nothing Then
            oUtility.LoadLabel(lblUpdateStatus, strOriginalStatusText, True)
        End If
        meltemexApp.ScreenUpdating = True

        Exit Function
L3:
        If meltemexMode = "Debug" Then
            meltemexCopyright.StopRunLong(meltemexApp)
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                      Err.Description & vbCrLf & _
                    "Occurred in AccumPhrases.  Attempting to resume.")
            Resume Next
        End If
        Resume L2

    End Function

    ''' <summary>
    ''' Collects, for every pivot table in the workbook whose source lies on wksSheet, the address
    ''' of the first row of that source, which holds its headers, merged into one array. Returns
    ''' Nothing when no pivot draws from this sheet. ListPhrases uses the result to keep pivot
    ''' header cells out of a swap.
    ''' </summary>
    Private Function ListPivotDependancies(ByVal wksSheet As Excel.Worksheet, ByVal oXLConverter As ctsleuExcel) As String()
        Dim ctNewTab As Excel.Worksheet
        Dim intTableIndex As Integer
        Dim pvtTable As Excel.PivotTable
        Dim rngHeaderRow As Excel.Range
        Dim strSrc() As String = Nothing
        Dim strThisName, strThisAddress As String
        strThisName = ""
        strThisAddress = ""
        intTableIndex = 0
        ' -- stores the sheet and address of each datasource used by a pivottable
        Dim strPivotExcludes() As String = Nothing

        For Each ctNewTab In wbkSource.Worksheets
            If ctNewTab.PivotTables.count > 0 Then
                For Each pvtTable In ctNewTab.PivotTables
                    ' -- use first element to look for column names.  
                    '    Don't try to check them all
                    If IsArray(pvtTable.SourceData) Then
                        Dim xFirst, yFirst As Integer
                        Dim y, z As Integer
                        Dim varSourceData(,) As Object = pvtTable.SourceData
                        xFirst = varSourceData.GetLowerBound(0)
                        yFirst = varSourceData.GetLowerBound(1)
                        ' Resizing to the upper bound gives one slot per row of a 1-based array:
                        ' bounds 1 to 3 give 3 slots, and rows 1, 2, 3 fill slots 0, 1, 2.
                        Array.Resize(strPivotExcludes, varSourceData.GetUpperBound(0))
                        z = strPivotExcludes.GetLowerBound(0)
                        For y = xFirst To varSourceData.GetUpperBound(0)
                            strPivotExcludes(z) = varSourceData(y, yFirst).ToString
                            z = z + 1
                        Next

                    Else
                        ReDim strPivotExcludes(0)
                        strPivotExcludes(0) = pvtTable.SourceData.ToString
                    End If
                    For intTableIndex = 0 To strPivotExcludes.GetUpperBound(0)
                        rngHeaderRow = Nothing
                        ' Only sources whose sheet name equals wksSheet.Name are kept; sources on
                        ' other sheets are ignored for this sheet.
                        strThisName = meltemexCopyright.GetTheSheetName(strPivotExcludes(intTableIndex))
                        If strThisName = wksSheet.Name Then
                            strThisAddress = strPivotExcludes(intTableIndex).Substring(meltemexCopyright.EndOfSheetNameInAddr(strPivotExcludes(intTableIndex), True))
                            '  -- get the columns as part of the row
                            Try
                                ' SourceData is in R1C1 style, so it is converted to absolute A1
                                ' references before Range can read it, and then only its first row
                                ' is kept. A reference that cannot be converted or read is skipped
                                ' by the empty Catch.
                                strThisAddress = meltemexApp.ConvertFormula(strThisAddress, Excel.XlReferenceStyle.xlR1C1, Excel.XlReferenceStyle.xlA1, True)
                                rngHeaderRow = wksSheet.Range(strThisAddress).Rows(1)
                                If Not rngHeaderRow Is Nothing Then
                                    strSrc = oUtility.MergeArr(strSrc, oXLConverter.RangeToAddress(rngHeaderRow), True)
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                Next
            End If
        Next
        Return strSrc
    End Function


    ''' <summary>
    ''' Runs each enabled check on one worksheet in a fixed order: labels, comments, formulas,
    ''' conditional formats, validation, shapes, embedded charts, header and footer, tab name. The L
    ''' labels only chain the cancel checks: a cancel found before a step jumps past it, and each
    ''' later check jumps again, down to L7. Acquire mode returns the grown array; swap mode returns
    ''' Nothing and changes the sheet in place.
    ''' </summary>
    Private Function ListPhrases(ByRef wksSheet As Excel.Worksheet, ByRef strLibrary As String(,) _
                                 , Optional ByRef wrkThread As System.ComponentModel.BackgroundWorker = Nothing _
                                 , Optional ByRef e As System.ComponentModel.DoWorkEventArgs = Nothing) As String(,)
        On Error GoTo L8
        Dim SubjectRange As Excel.Range
        Dim TargetRange As Excel.Range
        Dim objObject As Excel.ChartObject
        Dim strLastCell As String
        ListPhrases = Nothing
        ' The block from A1 to the last used cell is only a starting range: the first
        ' GetSpecialRange call, made with boolForSheet True, replaces SubjectRange through its
        ' ByRef parameter with the sheet's UsedRange.
        strLastCell = wksSheet.Cells.SpecialCells(Excel.XlCellType.xlCellTypeLastCell).Address
        SubjectRange = wksSheet.Range("$A$1:" & strLastCell)
        Dim pvtTable As Excel.PivotTable
        Dim varPivotExcludes() As String = Nothing
        Dim xlCnvt As ctsleuExcel
        ' Pivot exclusions are built only when swapping with pivot header swapping off: the header
        ' rows of pivot sources on this sheet plus each pivot's table and page ranges on it.
        ' CheckLabels, CheckFormulas and CheckValidations skip any cell whose Address is in the
        ' list; in every other case the list holds only the "NoExclusions" marker.
        xlCnvt = New ctsleuExcel

        ' when datasource contains a table, the address will 
        ' be the table address.

        If boolReplaceMe AndAlso Not boolPivotSourceHeaders Then
            ' -- if it is replacement of phrase in pivottable labels, we 
            '    want to exclude those labels even tho included in the library
            ' -- if it is an acquisition, we don't swap these..
            '    do not include them in the library
            ' -- get list of all DataSource addresses for PivotTables on this sheet
            varPivotExcludes = ListPivotDependancies(wksSheet, xlCnvt)
            ' -- get list of DatSrc elements that must be excluded from this sheet
            ' but no excludes list needed if no PivotTbles defined on this sheet
            If wksSheet.PivotTables.count > 0 Then
                ' With Resume Next, a pivot whose range cannot be read adds nothing for that range
                ' and the loop moves on to the next one.
                On Error Resume Next
                ' -- convert the various locations of each pivot in an array
                For Each pvtTable In wksSheet.PivotTables
                    ' -- when datasource contains a table, the address will be the table address.
                    varPivotExcludes = oUtility.MergeArr(varPivotExcludes, xlCnvt.RangeToAddress(pvtTable.TableRange1), True)
                    varPivotExcludes = oUtility.MergeArr(varPivotExcludes, xlCnvt.RangeToAddress(pvtTable.PageRange), True)
                Next
                On Error GoTo L8
            ElseIf varPivotExcludes Is Nothing Then
                ' No pivot sits on this sheet and no source headers were found, so the marker
                ' gives Array.IndexOf an array that no cell address matches.
                Array.Resize(varPivotExcludes, 1)
                varPivotExcludes(0) = "NoExclusions"
            End If
        Else
            ' -- cannot assign do not go to a null array
            '    needs at least one element
            Array.Resize(varPivotExcludes, 1)
            varPivotExcludes(0) = "NoExclusions"
        End If

        ' A cancel before the first check jumps to L0, whose own check sends it onward, so none of
        ' the later checks run.
        If Not wrkThread Is Nothing Then
            If wrkThread.CancellationPending OrElse e.Cancel Then
                e.Cancel = True
                GoTo L0
            End If
        End If


        ' Only constant cells are taken here; formula cells are left for CheckFormulas.
        If boolLabels Then
            TargetRange = GetSpecialRange(SubjectRange, True, Excel.XlCellType.xlCellTypeConstants)
            ' -- this subroutine will screen out all hidden cells based on passed value
            If Not TargetRange Is Nothing Then
                ' Every cell handed to CheckLabels counts, including hidden cells that it then
                ' skips.
                intLocSearched = intLocSearched + TargetRange.Cells.Count
                strLibrary = CheckLabels(TargetRange, strLibrary, varPivotExcludes, wrkThread, e)
            End If
        End If

L0:
        If Not wrkThread Is Nothing Then
            If wrkThread.CancellationPending OrElse e.Cancel Then
                e.Cancel = True
                GoTo L1
            End If
        End If

        If boolComments Then
            If wksSheet.Comments.Count > 0 Then
                strLibrary = CheckComments(wksSheet, strLibrary, varPivotExcludes)
            End If
        End If

L1:
        If Not wrkThread Is Nothing Then
            If wrkThread.CancellationPending OrElse e.Cancel Then
                e.Cancel = True
                GoTo L2
            End If
        End If

        If boolFormulas Then
            TargetRange = GetSpecialRange(SubjectRange, True, Excel.XlCellType.xlCellTypeFormulas)
            If Not TargetRange Is Nothing Then
                intLocSearched = intLocSearched + TargetRange.Cells.Count
                strLibrary = CheckFormulas(TargetRange, strLibrary, varPivotExcludes, wrkThread, e)
            End If
        End If
L2:
        If Not wrkThread Is Nothing Then
            If wrkThread.CancellationPending OrElse e.Cancel Then
                e.Cancel = True
                GoTo L3
            End If
        End If

        If boolConditionals Then
            ' does not screen out hidden cells
            TargetRange = GetSpecialRange(SubjectRange, True, Excel.XlCellType.xlCellTypeAllFormatConditions)
            If Not TargetRange Is Nothing Then
                intLocSearched = intLocSearched + TargetRange.Cells.Count
                strLibrary = CheckConditions(TargetRange, strLibrary)
            End If
        End If
L3:
        If Not wrkThread Is Nothing Then
            If wrkThread.CancellationPending OrElse e.Cancel Then
                e.Cancel = True
                GoTo L4
            End If
        End If


        If boolValidation Then
            TargetRange = GetSpecialRange(SubjectRange, True, Excel.XlCellType.xlCellTypeAllValidation)
            If Not TargetRange Is Nothing Then
                intLocSearched = intLocSearched + TargetRange.Cells.Count
                strLibrary = CheckValidations(TargetRange, strLibrary, varPivotExcludes)
            End If
        End If
L4:
        If Not wrkThread Is Nothing Then
            If wrkThread.CancellationPending OrElse e.Cancel Then
                e.Cancel = True
                GoTo L5
            End If
        End If

        ' Shapes are visited when either switch is on; inside CheckThisShape, embedded OLE objects
        ' are admitted by boolActiveX alone.
        If wksSheet.Shapes.Count > 0 Then
            If boolOLEObjects OrElse boolActiveX Then
                strLibrary = CheckShapes(wksSheet.Shapes, strLibrary, wksSheet.OLEObjects)
            End If
        End If
L5:
        ' Each embedded chart counts as one location. In acquire mode they are skipped once the
        ' run limit has been passed.
        If CType(wksSheet.ChartObjects, Excel.ChartObjects).Count > 0 AndAlso boolEmbedCharts Then
            intLocSearched = intLocSearched + wksSheet.ChartObjects.Count
            If intRunItems <= intRunLimit OrElse boolReplaceMe Then
                For Each objObject In CType(wksSheet.ChartObjects, Excel.ChartObjects)
                    If Not wrkThread Is Nothing Then
                        If wrkThread.CancellationPending OrElse e.Cancel Then
                            e.Cancel = True
                            Continue For
                        End If
                    End If
                    ' -- libary should be written again (and replaced if possible)
                    If boolReplaceMe Then
                        ' Swap mode changes the chart's titles in place and ignores the array
                        ' handed back.
                        CheckThisXLChart(objObject.Chart, strLibrary)
                    Else
                        strLibrary = CheckThisXLChart(objObject.Chart, strLibrary)
                    End If
                Next
            End If
        End If
        If Not wrkThread Is Nothing Then
            If wrkThread.CancellationPending OrElse e.Cancel Then
                e.Cancel = True
                GoTo L7
            End If
        End If

        ' Six locations for the left, centre and right parts of both header and footer.
        If boolTabNames Then
            intLocSearched = intLocSearched + 6
            strLibrary = PrintSetList(wksSheet, strLibrary)
        End If

        If Not pbUpdateBar Is Nothing Then
            oUtility.LoadProgressBar(pbUpdateBar, "Step", 1)
        End If


        ' In swap mode GetFromList is called as a tab-name lookup, which keeps the old name when
        ' the replacement holds a character Excel does not allow in sheet names.
        If boolReplaceMe Then
            ' -- don't set back to same thing (anything else is run time)
            '    but if it is set on second run and no change is made
            '    it will create an event
            If boolTabNames Then wksSheet.Name = GetFromList(wksSheet.Name, strLibrary, True)
        Else
            ' -- collecting tab names is not part of screened locations
            '    which has a count limit
            If boolTabNames Then strLibrary = AddToListIfNeeded(Trim(wksSheet.Name), strLibrary)
        End If
L7:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative

        If Not boolReplaceMe Then
            ' Only acquire mode hands an array back; the swap path leaves the Nothing set at the
            ' top.
            ListPhrases = strLibrary
        End If
        objObject = Nothing

        Exit Function
L8:
        If meltemexMode = "Debug" Then
            meltemexCopyright.StopRunLong(meltemexApp)
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                      Err.Description & vbCrLf & _
                    "Occurred in ListPhrases, sheet """ & wksSheet.Name & """.  Attempting to resume.")
            Resume Next
        End If
        ' Any error ends the sheet at L7, so the checks after the failing one are skipped for this
        ' sheet only.
        Resume L7
    End Function

    ''' <summary>
    ''' Chart-sheet version of ListPhrases: shapes on the chart, the chart's own titles, header and
    ''' footer, and tab name, with the same chain of cancel checks and the same rule for the return
    ''' value.
    ''' </summary>
    Private Function ListPhrases(ByRef wksChart As Excel.Chart, ByRef strLibrary As String(,) _
                                , Optional ByRef wrkThread As System.ComponentModel.BackgroundWorker = Nothing _
                                 , Optional ByRef e As System.ComponentModel.DoWorkEventArgs = Nothing) As String(,)
        On Error GoTo L4

        ListPhrases = Nothing


        If Not wrkThread Is Nothing Then
            If wrkThread.CancellationPending OrElse e.Cancel Then
                e.Cancel = True
                GoTo L0
            End If
        End If
        If wksChart.Shapes.Count > 0 Then
            If boolOLEObjects OrElse boolActiveX Then
                strLibrary = CheckShapes(wksChart.Shapes, strLibrary, wksChart.OLEObjects,
                                     wrkThread, e)
            End If
        End If
L0:
        ' Each chart sheet counts as one location for its titles.
        intLocSearched = intLocSearched + 1
        If Not wrkThread Is Nothing Then
            If wrkThread.CancellationPending OrElse e.Cancel Then
                e.Cancel = True
                GoTo L1
            End If
        End If
        ' The chart's titles are skipped in acquire mode once the run limit has been passed.
        If intRunItems <= intRunLimit OrElse boolReplaceMe Then

            ' -- libary should be written again (and replaced if possible)
            If boolReplaceMe Then
                CheckThisXLChart(wksChart, strLibrary)
            Else
                strLibrary = CheckThisXLChart(wksChart, strLibrary)
            End If

        End If

L1:
        If Not wrkThread Is Nothing Then
            If wrkThread.CancellationPending OrElse e.Cancel Then
                e.Cancel = True
                GoTo L3
            End If
        End If


        If boolTabNames Then
            intLocSearched = intLocSearched + 6
            strLibrary = PrintSetList(wksChart, strLibrary)
        End If

        If Not pbUpdateBar Is Nothing Then
            oUtility.LoadProgressBar(pbUpdateBar, "Step", 1)
        End If

        If boolReplaceMe Then
            ' -- don't set back to same thing (anything else is run time)
            '    but if it is set on second run and no change is made
            '    it will create an event
            If boolTabNames Then wksChart.Name = GetFromList(wksChart.Name, strLibrary, True)
        Else
            ' -- collecting tab names is not part of screened locations
            '    which has a count limit
            If boolTabNames Then strLibrary = AddToListIfNeeded(Trim(wksChart.Name), strLibrary)
        End If
L3:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative
        If Not boolReplaceMe Then
            ListPhrases = strLibrary
        End If
        Exit Function
L4:
        If meltemexMode = "Debug" Then
            meltemexCopyright.StopRunLong(meltemexApp)
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                      Err.Description & vbCrLf & _
                    "Occurred in ListPhrases, Chart """ & wksChart.Name & """.  Attempting to resume.")
            Resume Next
        End If
        Resume L3
    End Function

    ''' <summary>
    ''' Returns the cells of the sheet's used range that are of the given SpecialCells type, or
    ''' Nothing when there are none or anything fails.
    ''' </summary>
    Private Function GetSpecialRange(ByRef rngSubject As Excel.Range, _
                Optional ByVal boolForSheet As Boolean = True, _
                Optional ByVal ForCellType As Excel.XlCellType = Nothing) As Excel.Range
        ' -- rngSubject can be passed as a range or fullsheet (one cell)
        '    signals UsedRanges of worksheet if cell

        GetSpecialRange = Nothing
        Try
            If boolForSheet Then
                ' Because rngSubject is ByRef, the caller's variable is replaced here by the
                ' sheet's UsedRange.
                rngSubject = rngSubject.Worksheet.UsedRange
            End If
            ' Nothing for an enum is 0, so a zero cell type means no filter and the whole used
            ' range is returned.
            If ForCellType <> Nothing Then
                ' cell type specified
                GetSpecialRange = rngSubject.SpecialCells(ForCellType)
                ' -- an empty selection raises an error, so no work
                '    will be done with it
            Else
                GetSpecialRange = rngSubject.Worksheet.UsedRange
            End If
        Catch ex As Exception
            ' -- Helper warning=  Do nothing
        End Try
    End Function


    ''' <summary>
    ''' Visits the six header and footer parts of the sheet's page setup, numbered 1 to 6 for
    ''' Choose. In swap mode each part is rebuilt with HeaderFooterBuild and written back only when
    ''' it differs, one swap counted per part written. In acquire mode the text pieces of each part
    ''' are broken into phrases. Returns the array unchanged when the run limit is already passed.
    ''' </summary>
    Private Function PrintSetList(ByRef wksSheet As Excel.Worksheet, ByRef varPhraseList As String(,)) As String(,)
        ' -- six for print header/footer parts
        If intRunItems > intRunLimit AndAlso Not boolReplaceMe Then Return varPhraseList
        Dim intHF As Integer = 1
        Dim strWork, strNEWHeadFoot As String
        Dim i As Integer
        Dim strHFList() As String
        Dim pgsTemp As Excel.PageSetup

        Do
            strWork = ""
            ' Choose evaluates all six arguments on every pass, so if any one part cannot be read
            ' the statement is skipped, strWork stays empty and this part is passed over.
            pgsTemp = wksSheet.PageSetup
            ' -- handy-dandy onErrResume statement
            On Error Resume Next
            ' -- end of error alternative
            ' in words, all six parts of the header/footers are accounted for

            strWork = Choose(intHF, pgsTemp.LeftHeader, pgsTemp.CenterHeader, _
                                 pgsTemp.RightHeader, pgsTemp.LeftFooter, pgsTemp.CenterFooter, pgsTemp.RightFooter)
            Err.Clear()
            On Error GoTo L1
            ' Empty parts are skipped in both modes.
            If Len(strWork) > 0 Then
                If boolReplaceMe Then
                    strNEWHeadFoot = ""

                    ' The comparison that follows is binary so that a change in case alone still
                    ' counts as a change; a plain <> under Option Compare Text would see the two
                    ' as equal.
                    strNEWHeadFoot = HeaderFooterBuild(strWork, varPhraseList)
                    ' get the correct usable form of the string

                    If StrComp(strNEWHeadFoot, strWork, CompareMethod.Binary) <> 0 Then

                        intSwapsMade = intSwapsMade + 1

                        Select Case intHF
                            Case 1 : pgsTemp.LeftHeader = strNEWHeadFoot
                            Case 2 : pgsTemp.CenterHeader = strNEWHeadFoot
                            Case 3 : pgsTemp.RightHeader = strNEWHeadFoot
                            Case 4 : pgsTemp.LeftFooter = strNEWHeadFoot
                            Case 5 : pgsTemp.CenterFooter = strNEWHeadFoot
                            Case 6 : pgsTemp.RightFooter = strNEWHeadFoot
                        End Select
                    End If
                Else
                    ' Each piece of code-free text is split again on the application's list
                    ' separator by BreakPhraseToParts.
                    strHFList = HeaderFooterCapture(strWork)

                    For i = 0 To strHFList.GetUpperBound(0)
                        varPhraseList = BreakPhraseToParts(strHFList(i), False, varPhraseList)
                    Next
                End If
            End If
            pgsTemp = Nothing
            intHF = intHF + 1
        Loop Until 6 < intHF

L0:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative
        PrintSetList = varPhraseList
        Exit Function
L1:
        If meltemexMode = "Debug" Then
            meltemexCopyright.StopRunLong(meltemexApp)
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                      Err.Description & vbCrLf & _
                    "Occurred in PrintSetList.  Attempting to resume.")
            Resume Next
        End If
        Resume L0
    End Function

    ''' <summary>
    ''' Same six-part walk for a chart sheet, using Try blocks instead of On Error, so a failure in
    ''' one part is reported in Debug mode and the loop goes on with the next part. Writes here do
    ''' not add to intSwapsMade.
    ''' </summary>
    Private Function PrintSetList(ByRef wksChart As Excel.Chart, ByRef varPhraseList As String(,)) As String(,)
        ' -- six for print header/footer parts
        If intRunItems > intRunLimit AndAlso Not boolReplaceMe Then Return varPhraseList


        Dim intHF As Integer = 1
        Dim strWork As String
        Dim i As Integer
        Dim strHFList() As String
        Dim pgsTemp As Excel.PageSetup

        ' print chart
        ' choose index of array of individual foot/head center/left/right settings
        ' move data into in string for just that setting/part

        Do
            strWork = ""
            pgsTemp = wksChart.PageSetup
            Try
                ' As in the worksheet version, one unreadable part empties strWork for this pass.
                strWork = Choose(intHF, pgsTemp.LeftHeader, pgsTemp.CenterHeader, _
                        pgsTemp.RightHeader, pgsTemp.LeftFooter, pgsTemp.CenterFooter, pgsTemp.RightFooter)
            Catch ex As Exception
                If meltemexMode = "Debug" Then
                    meltemexCopyright.StopRunLong(meltemexApp)
                    MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                              Err.Description & vbCrLf & _
                            "Occurred in PrintSetList.  Attempting to resume.")
                End If
            End Try
            ' in words, all six parts of the header/footers are accounted for

            Try
                If Len(strWork) > 0 Then
                    If boolReplaceMe Then
                        strWork = HeaderFooterBuild(strWork, varPhraseList)
                        ' get the correct usable form of the string
                        Select Case intHF
                            ' Exit Select leaves the case when the stored text already equals the
                            ' rebuilt one, so only changed parts are written; case 6 does the same
                            ' through an If.
                            Case 1 : If StrComp(pgsTemp.LeftHeader, strWork, CompareMethod.Binary) = 0 Then Exit Select
                                pgsTemp.LeftHeader = strWork
                            Case 2 : If StrComp(pgsTemp.CenterHeader, strWork, CompareMethod.Binary) = 0 Then Exit Select
                                pgsTemp.CenterHeader = strWork
                            Case 3 : If StrComp(pgsTemp.RightHeader, strWork, CompareMethod.Binary) = 0 Then Exit Select
                                pgsTemp.RightHeader = strWork
                            Case 4 : If StrComp(pgsTemp.LeftFooter, strWork, CompareMethod.Binary) = 0 Then Exit Select
                                pgsTemp.LeftFooter = strWork
                            Case 5 : If StrComp(pgsTemp.CenterFooter, strWork, CompareMethod.Binary) = 0 Then Exit Select
                                pgsTemp.CenterFooter = strWork
                            Case 6 : If StrComp(pgsTemp.RightFooter, strWork, CompareMethod.Binary) <> 0 Then
                                    pgsTemp.RightFooter = strWork
                                End If
                            Case Else
                        End Select
                    Else
                        strHFList = HeaderFooterCapture(strWork)

                        For i = 0 To strHFList.GetUpperBound(0)
                            varPhraseList = BreakPhraseToParts(strHFList(i), False, varPhraseList)
                        Next
                    End If
                End If

            Catch ex As Exception
                If meltemexMode = "Debug" Then
                    meltemexCopyright.StopRunLong(meltemexApp)
                    MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                         Err.Description & vbCrLf & _
                         "Occurred in PrintSetList.  Attempting to resume.")
                End If
            End Try

            pgsTemp = Nothing
            intHF = intHF + 1
        Loop Until 6 < intHF

        PrintSetList = varPhraseList

    End Function

    ''' <summary>
    ''' Handles every cell comment on the sheet whose cell is visible, or every one when hidden
    ''' cells are included. Acquire offers the whole trimmed comment text as one phrase. Swap looks
    ''' the whole text up in GetFromList and rewrites the comment when the result differs.
    ''' </summary>
    Private Function CheckComments(ByRef wksSheet As Excel.Worksheet, ByRef varPhraseList As String(,), _
                   ByRef strExcludes() As String, Optional ByRef wrkThread As System.ComponentModel.BackgroundWorker = Nothing _
                                 , Optional ByRef e As System.ComponentModel.DoWorkEventArgs = Nothing) As String(,)
        ' as each item is processed and expanded, the phrase list will be appended
        Dim intCdnBoldPos As Integer
        ' In acquire mode a sheet's comments are skipped entirely once the run limit has been
        ' passed.
        If intRunItems > intRunLimit AndAlso Not boolReplaceMe Then Return varPhraseList

        Dim strWorkComment As String
        Dim rngTarget As Excel.Range
        Dim CurrentComment As Excel.Comment
        intLocSearched = intLocSearched + wksSheet.Comments.Count
        For Each CurrentComment In wksSheet.Comments
            If Not wrkThread Is Nothing Then
                If wrkThread.CancellationPending OrElse e.Cancel Then
                    e.Cancel = True
                    Continue For
                End If
            End If

            ' Comment.Parent is the cell that holds the comment, used for the hidden row and
            ' column test.
            rngTarget = CurrentComment.Parent
            ' -- do not combine with object check as comment could be on a excluded range cell
            If boolDoHiddenCells OrElse (rngTarget.EntireColumn.Hidden.Equals(False) AndAlso rngTarget.EntireRow.Hidden.Equals(False)) Then
                If boolReplaceMe Then
                    strWorkComment = ""
                    ' must be the text to avoid bolding
                    strWorkComment = GetFromList(CurrentComment.Text, varPhraseList, False)
                    If StrComp(CurrentComment.Text, strWorkComment, CompareMethod.Binary) <> 0 Then
                        intSwapsMade = intSwapsMade + 1
                        ' When the first character is bold, the text is replaced, all of it is
                        ' unbolded, and characters 1 up to the first colon are bolded again. For
                        ' "Author: check total" the colon is at 7, so "Author:" ends up bold; with
                        ' no colon the text stays unbolded.
                        If CurrentComment.Shape.TextFrame.Characters(1, 1).Font.Bold.Equals(True) Then
                            ' correct comment text
                            CurrentComment.Text(strWorkComment)
                            ' re-bold the author part in front of the colon
                            intCdnBoldPos = InStr(CurrentComment.Text, ":")
                            If 0 < intCdnBoldPos Then
                                CurrentComment.Shape.TextFrame.Characters().Font.Bold = False
                                CurrentComment.Shape.TextFrame.Characters(1, intCdnBoldPos).Font.Bold = True
                            End If
                        Else
                            CurrentComment.Text(strWorkComment)
                        End If
                    End If
                Else
                    ' The whole comment text, trimmed, is one candidate; AddToListIfNeeded still
                    ' applies IsPhrase, so a comment longer than the maximum length is not
                    ' acquired.
                    varPhraseList = AddToListIfNeeded(Trim(CurrentComment.Text), varPhraseList)
                End If
            End If
        Next

        CheckComments = varPhraseList

    End Function

    ''' <summary>
    ''' Passes each shape of a sheet or chart through CheckThisShape, threading the array through.
    ''' Progress steps when the running count Mod half the shape count is 1, and "/" gives a Double
    ''' there: with 10 shapes it fires at the 1st and 6th, with 3 shapes only at the 1st, and with a
    ''' single shape 1 Mod 0.5 is 0, so it never fires.
    ''' </summary>
    Friend Function CheckShapes(ByRef wksShapes As Excel.Shapes _
                , ByRef varPhraseList As String(,) _
                , ByRef oleShapes As Excel.OLEObjects _
                , Optional ByRef wrkThread As System.ComponentModel.BackgroundWorker = Nothing _
                 , Optional ByRef e As System.ComponentModel.DoWorkEventArgs = Nothing) As String(,)
        Dim intSwitch As Integer = 0
        If intRunItems > intRunLimit AndAlso Not boolReplaceMe Then Return varPhraseList
        Dim thisShape As Excel.Shape
        For Each thisShape In wksShapes
            If Not wrkThread Is Nothing Then
                If wrkThread.CancellationPending OrElse e.Cancel Then
                    e.Cancel = True
                    Continue For
                End If
            End If
            varPhraseList = CheckThisShape(thisShape, varPhraseList, oleShapes, False)
            intSwitch = intSwitch + 1
            If intSwitch Mod (wksShapes.Count / 2) = 1 Then
                If Not pbUpdateBar Is Nothing Then
                    oUtility.LoadProgressBar(pbUpdateBar, "Step", 1)
                End If

                If Not lblUpdateStatus Is Nothing AndAlso Not lblUpdateStatus Is Nothing Then
                    oUtility.LoadLabel(lblUpdateStatus, thisShape.Name & " Text Elements done.", True)
                End If
            End If
        Next
        CheckShapes = varPhraseList
    End Function

    Friend Function CheckShapeGroup(ByRef wksShapes As Excel.GroupShapes _
            , ByRef varPhraseList As String(,) _
            , ByRef oleShapes As Excel.OLEObjects) As String(,)
        For i As Integer = 1 To wksShapes.Count
            Try
                ' Members are reached by 1-based index; an auto-shape member is forced down the
                ' TextFrame2 path, and a member that throws is skipped.
                varPhraseList = CheckThisShape(wksShapes.Item(i), varPhraseList, oleShapes, wksShapes.Item(i).Type = Microsoft.Office.Core.MsoShapeType.msoAutoShape)
            Catch ex As System.Exception

            End Try
        Next
        CheckShapeGroup = varPhraseList
    End Function

    ''' <summary>
    ''' Sorts a shape by its Type code into one handling family using the code lists: skipped,
    ''' alternative text only, TextFrame2 text, TextFrame text, grouped, diagram, and otherwise an
    ''' OLE object or form control. Where a shape has both alternative text and body text and they
    ''' differ, each is handled as its own phrase; where they are equal, only the body text is used,
    ''' and in swap mode it is written to both.
    ''' </summary>
    Private Function CheckThisShape(ByRef theShape As Excel.Shape _
                    , ByRef varPhraseList As String(,) _
                    , ByRef oOleShapes As Excel.OLEObjects _
                    , Optional ByVal boolDoTextFrame2 As Boolean = False) As String(,)
        ' -- as each item is processed and expanded, the phrase list will be appended
        Dim strText As String
        Dim strAlt As String
        Dim intType As Integer = theShape.Type
        strText = ""
        strAlt = ""
        ' The code lists are checked in a fixed order, so a code placed in two lists is handled by
        ' the first one that matches.
        If Array.IndexOf(intShapesExclusionDefault, intType) >= 0 Then
            ' -- not implimented, especially picture or colorgrade as it is usually meaningless characters
        Else
            If Array.IndexOf(intShapesAltsOnlyDefault, intType) >= 0 Then
                ' the alternative text is the only text of these shapes
                Dim boolAlt As Boolean = True
                Try
                    ' these things can come as target and you get their names
                    '    and changing the name will open up HUGE corruption risk
                    If theShape.AlternativeText.Length > 0 Then
                        strAlt = theShape.AlternativeText
                    End If
                Catch ex As System.Exception
                    boolAlt = False
                End Try
                ' Swap writes the new alternative text and counts a swap only when the lookup
                ' changed it; acquire adds it when it is at least intMinPhraseLength long.
                If boolAlt AndAlso strAlt.Length > 0 Then
                    If boolReplaceMe Then
                        Dim strBAT As String = ""
                        strBAT = GetFromList(strAlt, varPhraseList, False)
                        If StrComp(strBAT, strAlt, CompareMethod.Binary) <> 0 AndAlso strAlt.Length > 0 Then
                            theShape.AlternativeText = strBAT
                            intSwapsMade = intSwapsMade + 1
                        End If
                    Else
                        If strAlt.Length >= intMinPhraseLength Then
                            varPhraseList = AddToListIfNeeded(strAlt.Trim, varPhraseList)
                        End If
                    End If
                End If
            Else
                ' boolDoTextFrame2 lets CheckShapeGroup send a member here whatever its own code
                ' is.
                If Array.IndexOf(intShapesTextFrame2Default, intType) >= 0 OrElse boolDoTextFrame2 Then
                    Dim boolAlt, boolText As Boolean
                    boolAlt = True
                    boolText = True
                    Try
                        ' TextFrame2 is reached late-bound through CObj; any failure marks the
                        ' text as unreadable instead of abandoning the shape.
                        If CObj(theShape).TextFrame2.TextRange.Characters.Text.Length() > 0 Then
                            strText = CObj(theShape).TextFrame2.TextRange.Characters.Text()
                        End If
                    Catch ex As System.Exception
                        boolText = False
                    End Try
                    Try
                        If theShape.AlternativeText.Length > 0 Then
                            strAlt = theShape.AlternativeText
                        End If
                    Catch ex As System.Exception
                        boolAlt = False
                    End Try
                    ' Texts shorter than intMinPhraseLength are left alone. In swap mode each
                    ' write adds one to intSwapsMade without comparing the old and new text.
                    If strText <> strAlt Then
                        ' should really ask for the entire shape object item by item
                        ' and asking for one of two questions in that item, text or title
                        If boolReplaceMe Then
                            If boolAlt AndAlso strAlt.Length >= intMinPhraseLength Then
                                strAlt = GetFromList(strAlt, varPhraseList, False)
                                theShape.AlternativeText = strAlt
                                intSwapsMade = intSwapsMade + 1
                            End If
                            If boolText AndAlso strText.Length >= intMinPhraseLength Then
                                Dim strBAT As String = ""
                                strBAT = GetFromList(strText, varPhraseList, False)
                                Try
                                    ' Replace is used on the frame's characters rather than
                                    ' assigning Text; a failure leaves the frame as it was and
                                    ' adds nothing to the count.
                                    CObj(theShape).TextFrame2.TextRange.Characters.Replace(strText, strBAT, 0, Microsoft.Office.Core.MsoTriState.msoFalse)
                                    intSwapsMade = intSwapsMade + 1
                                Catch ex As System.Exception
                                End Try
                            End If
                        Else
                            If strText.Length >= intMinPhraseLength Then
                                varPhraseList = AddToListIfNeeded(strText.Trim, varPhraseList)
                            End If
                            If boolAlt AndAlso strAlt.Length >= intMinPhraseLength Then

                                varPhraseList = AddToListIfNeeded(strAlt.Trim, varPhraseList)
                            End If
                        End If
                    ElseIf boolReplaceMe Then
                        ' same string - appears that AlternativeTexts and text Frames are filled differently by users
                        If boolText AndAlso strText.Length > 0 Then
                            ' Equal texts: one lookup, then the result goes to the alternative
                            ' text (when it was readable) and to the frame text.
                            Try
                                strText = GetFromList(strText, varPhraseList, False)

                                If boolAlt Then theShape.AlternativeText = strText
                                CObj(theShape).TextFrame2.TextRange.Characters.Text = strText
                                intSwapsMade = intSwapsMade + 1
                            Catch ex As Exception

                            End Try
                        End If
                    Else
                        If strText.Length >= intMinPhraseLength Then
                            varPhraseList = AddToListIfNeeded(strText.Trim, varPhraseList)
                        End If
                    End If
                Else
                    ' Same handling as the TextFrame2 branch, through the older
                    ' TextFrame.Characters interface.
                    If Array.IndexOf(intShapesTextFrameDefault, intType) >= 0 Then
                        Dim boolAlt, boolText As Boolean
                        boolAlt = True
                        boolText = True
                        Try
                            If theShape.TextFrame.Characters.Text.Length > 0 Then
                                strText = theShape.TextFrame.Characters.Text
                            End If
                        Catch ex As System.Exception
                            boolText = False
                        End Try
                        Try
                            If theShape.AlternativeText.Length > 0 Then
                                strAlt = theShape.AlternativeText
                            End If
                        Catch ex As System.Exception
                            boolAlt = False
                        End Try
                        ' When the two texts are equal, acquire adds the body text once and swap
                        ' writes one result to both places.
                        If strText <> strAlt Then
                            ' should really ask for the entire shape object
                            '    item by item and asking for one of two questions
                            '    in that item, text or title
                            If boolReplaceMe Then
                                If boolAlt AndAlso strAlt.Length >= intMinPhraseLength Then
                                    strAlt = GetFromList(strAlt, varPhraseList, False)
                                    theShape.AlternativeText = strAlt
                                    intSwapsMade = intSwapsMade + 1
                                End If
                                If boolText AndAlso strText.Length >= intMinPhraseLength Then
                                    Try
                                        strText = GetFromList(strText, varPhraseList, False)
                                        theShape.TextFrame.Characters.Text = strText
                                        intSwapsMade = intSwapsMade + 1
                                    Catch ex As System.Exception
                                    End Try
                                End If
                            Else
                                If strText.Length >= intMinPhraseLength Then
                                    varPhraseList = AddToListIfNeeded(strText.Trim, varPhraseList)
                                End If
                                If boolAlt AndAlso strAlt.Length >= intMinPhraseLength Then

                                    varPhraseList = AddToListIfNeeded(strAlt.Trim, varPhraseList)
                                End If
                            End If
                        ElseIf boolReplaceMe Then
                            ' same string - appears that AlternativeTexts and text Frames are filled differently by users
                            If boolText Then
                                Try
                                    strText = GetFromList(strText, varPhraseList, False)

                                    If boolText Then theShape.AlternativeText = strText
                                    theShape.TextFrame.Characters.Text = strText
                                    intSwapsMade = intSwapsMade + 1
                                Catch ex As Exception

                                End Try
                            End If
                        Else
                            If strText.Length >= intMinPhraseLength Then
                                varPhraseList = AddToListIfNeeded(strText.Trim, varPhraseList)
                            End If
                        End If
                    Else
                        ' Group and diagram members are walked through GroupItems, each member
                        ' going through CheckThisShape again.
                        If Array.IndexOf(intShapesGroupedDefault, intType) >= 0 Then
                            ' msoGroup   6
                            CheckShapeGroup(theShape.GroupItems, varPhraseList, oOleShapes)
                        Else ' diagrams
                            If Array.IndexOf(intShapesDiagramsDefault, intType) >= 0 Then
                                CheckShapeGroup(theShape.GroupItems, varPhraseList, oOleShapes)
                            Else
                                ' -- OLE Objects, buttons, frames textboxes, listbox combobox (no acquire)
                                Dim oleThing As Excel.OLEObject = Nothing
                                Dim strThisName, strProgID, strErr, strWork As String
                                strThisName = ""
                                strProgID = ""
                                strErr = ""
                                strWork = ""
                                ' The kind label only goes into the error line built below:
                                ' lbl_007 for embedded OLE objects and lbl_074 for every other
                                ' type reaching this branch.
                                If intType = Microsoft.Office.Core.MsoShapeType.msoEmbeddedOLEObject Then
                                    strWork = My.Resources.PsMessages.lbl_007
                                Else
                                    strWork = My.Resources.PsMessages.lbl_074
                                End If

                                ' Embedded OLE objects are processed only with ActiveX on; every
                                ' other type reaching this branch is always processed.
                                If Not intType = Microsoft.Office.Core.MsoShapeType.msoEmbeddedOLEObject OrElse
                                  intType = Microsoft.Office.Core.MsoShapeType.msoEmbeddedOLEObject AndAlso boolActiveX Then
                                    Try
                                        oleThing = GetTheOLEFormat(theShape, oOleShapes)

                                        ' Takes the text between the last two dots of the ProgID.
                                        ' For "Forms.CommandButton.1" the dots are at 6 and 20, so
                                        ' Mid starts at 7 for 13 characters and gives
                                        ' "CommandButton", the name that SwapThisObject and
                                        ' GetThisOLEobj switch on.
                                        strProgID = Mid(oleThing.progID, InStrRev(oleThing.progid _
                                                , ".", InStrRev(oleThing.progid, ".") - 1) + 1 _
                                                , InStrRev(oleThing.progid, ".") _
                                                - InStrRev(oleThing.progid, ".", InStrRev(oleThing.progid, ".") - 1) - 1)
                                        ' -- name needs to be checked by acquire function to determine
                                        '    if it is needed
                                        strThisName = oleThing.Name
                                    Catch ex As Exception
                                        ' A failed object adds a line built from whatever of name,
                                        ' kind and ProgID was known, and only when the same line
                                        ' is not already in strResultComments.
                                        strErr = My.Resources.PsMessages.lbl_019
                                        If strThisName.Length > 0 Then strErr = strErr & "  | " & My.Resources.PsMessages.lbl_073 & strThisName
                                        If strWork.Length > 0 Then strErr = strErr & "  | " & My.Resources.PsMessages.lbl_003 & strWork
                                        If strProgID.Length > 0 Then strErr = strErr & "  | " & My.Resources.PsMessages.lbl_005 & strProgID
                                        strErr = strErr & vbCrLf
                                        If strResultComments.IndexOf(strErr) < 0 Then strResultComments = strResultComments & strErr
                                    End Try
                                    ' Nothing means no OLEObject with the shape's name was found
                                    ' or reading it failed; such a shape is left alone.
                                    If Not oleThing Is Nothing Then
                                        If boolReplaceMe Then
                                            SwapThisObject(oleThing, strProgID, varPhraseList)
                                            intSwapsMade = intSwapsMade + 1
                                        Else
                                            varPhraseList = GetThisOLEobj(oleThing, strProgID, varPhraseList)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        CheckThisShape = varPhraseList

    End Function


    ''' <summary>
    ''' Finds the OLEObject whose Name equals the shape's name, compared case-insensitively under
    ''' Option Compare Text. Returns Nothing when none matches, the collection is empty, or it
    ''' cannot be walked.
    ''' </summary>
    Private Function GetTheOLEFormat(ByVal oShape As Excel.Shape, ByVal colOLEs As Excel.OLEObjects) As Excel.OLEObject
        Dim oOLEs As Excel.OLEObject
        GetTheOLEFormat = Nothing
        If colOLEs.Count > 0 Then
            Try
                For Each oOLEs In colOLEs
                    If oOLEs.Name = oShape.Name Then
                        GetTheOLEFormat = oOLEs
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try
        End If
    End Function

    ''' <summary>
    ''' Acquire side of an OLE control. It gathers the control's Caption and Text when each is at
    ''' least intMinPhraseLength long, and for a ComboBox or ListBox with no ListFillRange its
    ''' static list entries not already gathered, then hands them all to AddArrayToList.
    ''' </summary>
    Friend Function GetThisOLEobj(ByRef oTarget As Excel.OLEObject, ByVal strProgID As String, _
                   ByRef varPhraseList As String(,)) As String(,)
        Dim i As Integer
        Dim strText, strSource As String
        ' -- cull out all possible text elements then rebuild array of things possibly exposed
        Dim strWork() As String = Nothing
        Dim intWork As Integer = 0

        ' -- get standard name and text property, the Worksheet object class names tend to cross applications
        Try
            ' Slot 0 is made before the Caption read, so a control without a Caption leaves one
            ' unused slot, which the Text read fills next. If both reads fail the slot stays
            ' Nothing and AddArrayToList skips it as empty.
            Array.Resize(strWork, intWork + 1)
            If oTarget.Object.Caption.length >= intMinPhraseLength Then
                strSource = oTarget.Object.Caption
                strWork(intWork) = strSource
                intWork = intWork + 1
            End If
        Catch ex As Exception

        End Try
        Try
            If oTarget.Object.text.ToString.Length >= intMinPhraseLength Then
                Array.Resize(strWork, intWork + 1)
                strSource = oTarget.Object.text
                strWork(intWork) = strSource
                intWork = intWork + 1
            End If
        Catch ex As Exception

        End Try
        Select Case strProgID
            Case "ComboBox", "ListBox"
                Try
                    strText = ""
                    ' Only a list with no ListFillRange is read entry by entry.
                    If Not oTarget.Object.listfillrange Is Nothing Then strText = oTarget.Object.listfillrange
                    If strText = "" Then
                        If oTarget.Object.listcount > 0 Then
                            For i = 0 To oTarget.Object.listcount - 1
                                If Len(oTarget.Object.list(i)) > 0 Then
                                    Dim boolContinue As Boolean = False
                                    ' Entries already gathered from the caption, the text or
                                    ' earlier entries are skipped, comparing case-sensitively.
                                    boolContinue = Array.IndexOf(strWork, oTarget.Object.list(i)) >= 0
                                    If Not boolContinue Then
                                        Array.Resize(strWork, intWork + 1)
                                        strWork(intWork) = oTarget.Object.list(i)
                                        intWork = intWork + 1
                                    End If
                                End If
                            Next
                        End If
                    End If
                Catch ex As Exception

                End Try
        End Select
        ' -- add only selected non-duplicate items
        If Not strWork Is Nothing Then
            ' An empty ignore string means no first-character filter; AddArrayToList still drops
            ' elements of one character.
            varPhraseList = AddArrayToList(strWork, "", varPhraseList)
        End If
        GetThisOLEobj = varPhraseList

    End Function


    ''' <summary>
    ''' Swap side of an OLE control, chosen by the short ProgID. It rewrites the caption for
    ''' buttons, labels, check, toggle and option buttons and frames, the Text for text boxes and
    ''' group boxes, and for combo and list boxes the caption (combo only), the text and the static
    ''' list entries. Returns True when anything was written; a failure ends the Select and is
    ''' reported only in Debug mode.
    ''' </summary>
    Friend Function SwapThisObject(ByRef oTarget As Excel.OLEObject, ByVal strProgID As String, _
                   ByRef varPhraseList As String(,)) As Boolean
        Dim i As Integer
        Dim oItem As Object
        Dim strWork, strText, strSource As String
        strWork = ""
        strText = ""
        Err.Clear()
        Dim boolChanged As Boolean = False
        ' getting... different for active x caption - and sometimes for listboxes
        Try
            ' A ProgID not named in any case leaves the control unchanged and returns False.
            Select Case strProgID
                Case "CommandButton", "Label", "CheckBox", "ToggleButton", "OptionButton", "Button"
                    strText = oTarget.Object.caption
                    If Not strText Is Nothing AndAlso strText.Length >= intMinPhraseLength Then
                        strSource = GetFromList(strText, varPhraseList, False)
                        oTarget.Object.caption = strSource
                        boolChanged = True
                    End If
                Case "Frame"
                    strText = oTarget.Object.Caption
                    If Not strText Is Nothing AndAlso strText.Length >= intMinPhraseLength Then
                        strSource = GetFromList(strText, varPhraseList, False)
                        oTarget.Object.caption = strSource
                        boolChanged = True
                    End If
                Case "TextBox", "GroupBox"
                    strText = oTarget.Object.Text
                    If Not strText Is Nothing AndAlso strText.Length >= intMinPhraseLength Then
                        strSource = GetFromList(strText, varPhraseList, False)
                        oTarget.Object.Text = strSource
                        boolChanged = True
                    End If
                Case "ComboBox", "ListBox"
                    Try
                        ' -- these objects can have both a static display and fill array or range
                        If Not strProgID = "ListBox" Then
                            ' The inner Try lets a control that has no caption still go on to its
                            ' text and list below.
                            If Not oTarget.Object.caption Is Nothing AndAlso oTarget.Object.caption.ToString().Length >= intMinPhraseLength Then strText = oTarget.Object.caption
                            If strText.Length >= intMinPhraseLength Then
                                strSource = GetFromList(strText, varPhraseList, False)
                                oTarget.Object.caption = strSource
                                boolChanged = True
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    strText = ""
                    Try
                        ' -- these objects can have both a static display and fill array or range
                        If Not oTarget.Object.text Is Nothing AndAlso oTarget.Object.text.ToString().Length >= intMinPhraseLength Then strText = oTarget.Object.text
                        If strText.Length >= intMinPhraseLength Then
                            strSource = GetFromList(strText, varPhraseList, False)
                            oTarget.Object.text = strSource
                            boolChanged = True
                        End If
                    Catch ex As Exception

                    End Try
                    strWork = ""
                    ' A list bound to a ListFillRange keeps its entries; only a static list is
                    ' rewritten entry by entry.
                    If Not oTarget.Object.listfillrange Is Nothing Then strWork = oTarget.Object.listfillrange
                    If strWork = "" Then
                        If 0 < oTarget.Object.listcount Then
                            ' -- static array list
                            For i = 0 To oTarget.Object.listcount - 1
                                oItem = oTarget.Object.list(i)
                                If oItem.ToString.Length > 0 Then
                                    strText = ""
                                    strText = oTarget.Object.list(i).ToString
                                    ' Entries shorter than intMinPhraseLength are left as they
                                    ' are.
                                    If strText Is Nothing OrElse strText.Length < intMinPhraseLength Then
                                    Else
                                        strSource = GetFromList(strText, varPhraseList, False)
                                        oTarget.Object.list(i) = strSource
                                        boolChanged = True
                                    End If
                                End If
                            Next
                            Exit Select
                        End If
                    End If

            End Select
        Catch ex As Exception
            If meltemexMode = "Debug" Then
                MsgBox(My.Resources.PsMessages.lbl_026 & ex.Message & vbCrLf & _
                                "Occurred in SwapThisOLEObject.")
            End If
        End Try
        Return boolChanged
    End Function

    ''' <summary>
    ''' For each visible cell not in strExcludes that has list-type data validation, handles six
    ''' texts: input title, error title, input message, error message, Formula1 and Formula2.
    ''' Acquire breaks each text into list-separator pieces; swap rebuilds it with a comma as the
    ''' delimiter and writes back only the texts that changed, one swap counted per text.
    ''' </summary>
    Private Function CheckValidations(ByRef rngTarget As Excel.Range _
                  , ByRef varPhraseList As String(,) _
                  , ByRef strExcludes() As String _
                  , Optional ByRef wrkThread As System.ComponentModel.BackgroundWorker = Nothing _
                  , Optional ByRef e As System.ComponentModel.DoWorkEventArgs = Nothing) As String(,)
        ' as each item is processed and expanded, the phrase list will be appended

        If intRunItems > intRunLimit AndAlso Not boolReplaceMe Then Return varPhraseList

        Dim boolWork As Boolean
        Dim strNewWork As String
        Dim meltemex As Excel.Range
        Dim intCount, intValueType As Integer
        Dim strWork, formula1, formula2, inputtitle As String
        Dim errorTitle, inputMessage, errorMessage As String
        For Each meltemex In rngTarget.Cells
            If Not wrkThread Is Nothing Then
                If wrkThread.CancellationPending OrElse e.Cancel Then
                    e.Cancel = True
                    Continue For
                End If
            End If
            ' Hidden cells are skipped unless boolDoHiddenCells is on; strExcludes then removes
            ' pivot cells as well.
            If boolDoHiddenCells OrElse (meltemex.EntireColumn.Hidden.Equals(False) AndAlso meltemex.EntireRow.Hidden.Equals(False)) Then
                boolWork = True
            Else
                boolWork = False
            End If

            If boolWork AndAlso Array.IndexOf(strExcludes, meltemex.Address) < 0 Then
                Dim valid As Excel.Validation = meltemex.Validation
                ' -- reading the type generates an error when the cell has no validation.
                '    This is the only way to distinguish the difference

                ' -- handy-dandy onErrResume statement
                On Error Resume Next
                ' -- end of error alternative

                Err.Clear()
                intValueType = valid.Type
                If 0 = Err.Number Then
                    On Error GoTo L1
                    If valid.Type = Excel.XlDVType.xlValidateList Then
                        inputtitle = valid.inputtitle
                        errorTitle = valid.errortitle
                        inputMessage = valid.inputmessage
                        errorMessage = valid.errormessage
                        formula1 = valid.formula1

                        formula2 = valid.formula2
                        For intCount = 1 To 6
                            strWork = ""
                            ' The formula test is repeated on each of the six passes, so for a
                            ' list whose source is a formula none of the six texts is touched,
                            ' titles and messages included.
                            If Not Left(valid.formula1, 1) = "=" Then
                                ' -- if formula is real formula that resolves to a list,
                                '    changing it may rerender it unworkable.
                                On Error Resume Next
                                ' Choose evaluates all six values, which were read before the
                                ' loop, so the pick itself does not go back to Excel.
                                strWork = Choose(intCount, inputtitle, errorTitle, inputMessage, errorMessage, formula1, formula2)
                                Err.Clear()
                                On Error GoTo L1
                                If strWork <> "" Then
                                    If boolReplaceMe Then
                                        strNewWork = ""
                                        strNewWork = BuildPhraseFromParts(strWork, False, ",", varPhraseList)
                                        ' get the correct usable form of the string
                                        If StrComp(strNewWork, strWork, CompareMethod.Binary) <> 0 Then
                                            Select Case intCount
                                                Case 1 : valid.inputtitle = strNewWork
                                                Case 2 : valid.errortitle = strNewWork
                                                Case 3 : valid.inputmessage = strNewWork
                                                Case 4 : valid.errormessage = strNewWork
                                                ' Formula1 and Formula2 are changed through Modify,
                                                ' passing the cell's current validation type,
                                                ' because Validation does not let them be assigned
                                                ' directly.
                                                Case 5 : valid.Modify(meltemex.Validation.Type, , , strNewWork)
                                                Case 6 : valid.Modify(meltemex.Validation.Type, , , , strNewWork)
                                            End Select
                                            intSwapsMade = intSwapsMade + 1
                                        End If
                                    Else
                                        varPhraseList = BreakPhraseToParts(strWork, False, varPhraseList)
                                    End If
                                End If
                            End If
                        Next
                    End If
                    On Error GoTo L1
                    ' -- end of error alternative
                End If
                valid = Nothing
            Else
                ' -- hidden or excluded cell
            End If
            If Not pbUpdateBar Is Nothing Then
                oUtility.LoadProgressBar(pbUpdateBar, "Step", 1)
            End If
            ' -- only show every tenth active cell
            If meltemex.Row Mod 10 = 0 OrElse meltemex.Column Mod 10 = 0 Then
                ' Status text updates only for cells in every tenth row or column, such as row 20
                ' or column J, which is column 10.
                If Not lblUpdateStatus Is Nothing Then
                    If Not lblUpdateStatus Is Nothing Then
                        oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_024 & meltemex.Worksheet.Name() & ": " & meltemex.Address(), True)
                    End If
                End If
            End If
        Next
L0:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative

        If Not lblUpdateStatus Is Nothing Then
            oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_061 & rngTarget.Cells.Item(1, 1).Worksheet.Name().ToString, True)
        End If

        CheckValidations = varPhraseList

        Exit Function
L1:
        If meltemexMode = "Debug" Then
            meltemexCopyright.StopRunLong(meltemexApp)
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                      Err.Description & vbCrLf & _
                    "Occurred in ValidationStringList.  Attempting to resume.")
            Resume Next
        End If
        Resume L0
    End Function

    ''' <summary>
    ''' Handles the conditional formats of each visible cell. Acquire breaks Formula1 and any
    ''' Formula2 of every condition on the cell into phrases. Swap rewrites each condition at most
    ''' once per AppliesTo area: a record of (AppliesTo, Formula1, Formula2) is kept for each
    ''' condition handled, and a later cell whose condition matches a record is skipped. Before
    ''' version 12 no lookup is made, so every cell's conditions are processed.
    ''' </summary>
    Private Function CheckConditions(ByRef rngOfInterest As Excel.Range _
                , ByRef varPhraseList As String(,) _
                , Optional ByRef wrkThread As System.ComponentModel.BackgroundWorker = Nothing _
                , Optional ByRef e As System.ComponentModel.DoWorkEventArgs = Nothing) As String(,)
        ' as each item is processed and expanded, the phrase list will be appended
        Dim intCounter, intVariation As Integer
        Dim strFormat, strNewFormat, strNewFormat2, strFormat2 As String
        Dim index As Integer = 0  ' comes back negative if not found
        Dim intFCIndex As Integer = 0
        Dim strListOfIndexed(0), strListOFF1(0), strListOfF2(0) As String
        ' -- handy-dandy onErrResume statement
        On Error GoTo L1
        ' -- end of error alternative
        If intRunItems > intRunLimit AndAlso Not boolReplaceMe Then Return varPhraseList

        Dim formatcondition As Excel.FormatCondition
        Dim boolFound As Boolean
        Dim strAppliesTo As String
        Dim boolMatch As Boolean
        Dim objTemp As Excel.FormatCondition
        Dim oArea As Excel.Range
        Dim meltemex As Excel.Range
        For Each meltemex In rngOfInterest.Cells
            If Not wrkThread Is Nothing Then
                If wrkThread.CancellationPending OrElse e.Cancel Then
                    e.Cancel = True
                    Continue For
                End If
            End If
            ' Hidden cells are skipped unless boolDoHiddenCells is on.
            If boolDoHiddenCells OrElse (meltemex.EntireColumn.Hidden.Equals(False) AndAlso meltemex.EntireRow.Hidden.Equals(False)) Then
                If meltemex.FormatConditions.Count > 0 Then
                    intCounter = meltemex.FormatConditions.Count
                    If boolReplaceMe Then
                        For intCount As Integer = 1 To intCounter
                            formatcondition = meltemex.FormatConditions.Item(intCount)
                            boolFound = False
                            strAppliesTo = intFCIndex.ToString()
                            If intExcelVersion >= 12 Then
                                ' AppliesTo is reached late-bound because it exists only from
                                ' version 12 on; before that strAppliesTo stays the running record
                                ' number.
                                strAppliesTo = CObj(formatcondition).AppliesTo.Address.ToString
                                oArea = CObj(formatcondition).AppliesTo
                                On Error Resume Next
                                ' Switches formatcondition to the area's own condition with the
                                ' same Formula1 and Formula2, so the rewrite below applies to the
                                ' rule of the whole area.
                                For Each objTemp In oArea.FormatConditions
                                    Err.Clear()
                                    If objTemp.Formula1 = formatcondition.Formula1 Then
                                        boolMatch = True
                                        boolMatch = objTemp.Formula2 = formatcondition.Formula2
                                        If boolMatch Then
                                            formatcondition = objTemp
                                            Exit For
                                        End If
                                    End If
                                Next
                                If 0 < intFCIndex Then
                                    ' Every record kept for the same AppliesTo is compared, each
                                    ' with its own Formula1 and Formula2.
                                    index = Array.IndexOf(strListOfIndexed, strAppliesTo, 0)
                                    ' Example: with A1:A10 sharing one rule, A1 stores the record
                                    ' ("$A$1:$A$10", rewritten Formula1, Formula2) and A2 to A10
                                    ' find it and are skipped.
                                    Do While 0 <= index AndAlso Not boolFound
                                        boolMatch = True
                                        boolMatch = strListOfF2(index) = formatcondition.Formula2
                                        boolFound = (strListOFF1(index) = formatcondition.Formula1) AndAlso boolMatch
                                        index = Array.IndexOf(strListOfIndexed, strAppliesTo, index + 1)
                                    Loop
                                End If
                                On Error GoTo L1
                            End If
                            If Not boolFound Then
                                strFormat2 = ""
                                strNewFormat2 = ""
                                ' Formula1 is looked up as it reads, and Modify receives it in the
                                ' same reference style.
                                strFormat = formatcondition.Formula1.ToString()
                                ' With an excluded function present the text is left unchanged,
                                ' and the comparisons below then see no change.
                                strNewFormat = strFormat
                                If Not HasExcludedFormulas(strFormat, strSwapExclusionList) Then
                                    strNewFormat = BuildPhraseFromParts(strFormat, True, Chr(34), varPhraseList)
                                End If
                                Err.Clear()
                                On Error Resume Next
                                ' Formula2 often does not exist. Reading it then raises, Resume
                                ' Next leaves strFormat2 empty, and only Formula1 is
                                ' rewritten below.
                                strFormat2 = formatcondition.Formula2.ToString()
                                ' do not add record unless there is a valid format
                                If strFormat2.Length > 0 Then
                                    strNewFormat2 = strFormat2
                                    If Not HasExcludedFormulas(strFormat2, strSwapExclusionList) Then
                                        strNewFormat2 = BuildPhraseFromParts(strFormat2, True, Chr(34), varPhraseList)
                                    End If
                                End If
                                ' Modify gets the condition's own type, and a cell-value condition its own
                                ' comparison, so the rule tests what it tested before.
                                If Err.Number = 0 AndAlso strFormat2.Length > 0 Then
                                    If StrComp(strNewFormat, strFormat, CompareMethod.Binary) <> 0 OrElse _
                                            StrComp(strNewFormat2, strFormat2, CompareMethod.Binary) <> 0 Then
                                        formatcondition.Modify(formatcondition.Type, If(formatcondition.Type = Excel.XlFormatConditionType.xlCellValue, formatcondition.Operator, System.Type.Missing), strNewFormat, strNewFormat2)
                                        intSwapsMade = intSwapsMade + 1
                                    End If
                                ElseIf StrComp(strNewFormat, strFormat, CompareMethod.Binary) <> 0 Then
                                    formatcondition.Modify(formatcondition.Type, If(formatcondition.Type = Excel.XlFormatConditionType.xlCellValue, formatcondition.Operator, System.Type.Missing), strNewFormat)
                                    intSwapsMade = intSwapsMade + 1
                                End If
                                ' The three arrays grow together, so index n in each describes the
                                ' same handled condition.
                                ReDim Preserve strListOfIndexed(intFCIndex), strListOFF1(intFCIndex), strListOfF2(intFCIndex)
                                strListOfIndexed(intFCIndex) = strAppliesTo
                                strListOFF1(intFCIndex) = formatcondition.Formula1
                                strListOfF2(intFCIndex) = formatcondition.Formula2
                                intFCIndex = intFCIndex + 1
                            End If
                        Next
                    Else
                        ' Acquire reads the conditions through the cell's own collection and uses
                        ' the formulas as they are.
                        For intVariation = 1 To intCounter
                            strFormat2 = ""
                            strNewFormat = meltemex.FormatConditions.Item(intVariation).Formula1.ToString
                            Err.Clear()
                            On Error Resume Next
                            strFormat2 = meltemex.FormatConditions.Item(intVariation).Formula2.ToString
                            varPhraseList = BreakPhraseToParts(strNewFormat, True, varPhraseList)
                            If strFormat2 <> "" Then varPhraseList = BreakPhraseToParts(strFormat2, True, varPhraseList)
                        Next
                    End If
                End If
            Else
                ' -- hidden cell
            End If
            If Not pbUpdateBar Is Nothing Then
                oUtility.LoadProgressBar(pbUpdateBar, "Step", 1)
            End If
            ' -- only show every tenth active cell
            If meltemex.Row Mod 10 = 0 OrElse meltemex.Column Mod 10 = 0 Then
                If Not lblUpdateStatus Is Nothing Then
                    If Not lblUpdateStatus Is Nothing Then
                        oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_015 & meltemex.Worksheet.Name() & ": " & meltemex.Address(), True)
                    End If
                End If
            End If
        Next

L0:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative

        If Not lblUpdateStatus Is Nothing Then
            oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_016 & rngOfInterest.Cells.Item(1, 1).Worksheet.Name().ToString, True)
        End If
        CheckConditions = varPhraseList

        Exit Function
L1:
        ' -- there may be more than one format condition on a cell, but 
        '    only the top left cell of a range is considered

        If meltemexMode = "Debug" Then
            MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                   "Occurred in function ConditionStringList.", MsgBoxStyle.OkOnly)
            Resume Next
        End If
        Resume L0
    End Function


    ''' <summary>
    ''' For each visible, error-free formula cell not in strExcludes: acquire breaks the formula
    ''' into its quoted-string pieces unless it calls an acquire-excluded function; swap rebuilds
    ''' the quoted strings through the library unless it calls a swap-excluded function, optionally
    ''' confirms with the user, and writes the result back.
    ''' </summary>
    Private Function CheckFormulas(ByRef rngOfInterest As Excel.Range _
    , ByRef varPhraseList As String(,) _
    , ByRef strExcludes() As String _
    , Optional ByRef wrkThread As System.ComponentModel.BackgroundWorker = Nothing _
    , Optional ByRef e As System.ComponentModel.DoWorkEventArgs = Nothing) As String(,)
        ' as each item is processed and expanded, the phrase list will be appended
        If intRunItems > intRunLimit AndAlso Not boolReplaceMe Then Return varPhraseList

        Dim boolGO As Boolean
        Dim strNewFormula As String
        Dim meltemex As Excel.Range

        For Each meltemex In rngOfInterest
            If Not wrkThread Is Nothing Then
                If wrkThread.CancellationPending OrElse e.Cancel Then
                    e.Cancel = True
                    Continue For
                End If
            End If
            If boolDoHiddenCells OrElse (meltemex.EntireColumn.Hidden.Equals(False) AndAlso meltemex.EntireRow.Hidden.Equals(False)) Then
                ' Cells whose value is an Excel error are skipped in both modes.
                If Not IsError(meltemex.Value()) Then
                    If Not meltemex.Formula Is Nothing Then
                        If Array.IndexOf(strExcludes, meltemex.Address) < 0 Then
                            ' can either be accumulate or replace
                            If boolReplaceMe AndAlso Not HasExcludedFormulas(meltemex.Formula.ToString, strSwapExclusionList) Then
                                ' Formulas are handled as formulas: quoted strings are split on
                                ' the double quote and pieces starting with "&" or "=" are passed
                                ' over.
                                strNewFormula = ""
                                strNewFormula = BuildPhraseFromParts(meltemex.Formula.ToString, True, Chr(34), varPhraseList)
                                ' Binary comparison, so a change only in case still counts as a
                                ' change under Option Compare Text.
                                If StrComp(strNewFormula, meltemex.Formula.ToString, CompareMethod.Binary) <> 0 Then
                                    boolGO = True
                                    If boolCheckFormula_W_User Then
                                        Dim strComment As String
                                        strComment = ""
                                        Try
                                            ' Reading the text of a missing comment raises; the
                                            ' Catch leaves strComment empty, and such a cell is
                                            ' then asked about only when no flag is set.
                                            strComment = meltemex.Comment.Text()
                                        Catch ex As System.Exception
                                            If meltemexMode = "Debug" Then
                                                MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                                                       "Occurred in function CheckFormulas.", MsgBoxStyle.OkOnly)
                                            End If
                                        End Try
                                        Try
                                            ' Asks only when no flag is set or the cell's comment
                                            ' contains the flag; boolNeverOKFormula turns every
                                            ' such ask into a refusal without a dialog.
                                            If strFormulaCommentFlag = "" OrElse (strComment <> "" AndAlso InStr(strComment, strFormulaCommentFlag) > 0) Then
                                                ' if a flag is required, the flag is there and the flag mean never asked, there will be no ask
                                                If boolNeverOKFormula Then
                                                    boolGO = False
                                                Else
                                                    ' The dialog defaults to No, so pressing Enter keeps
                                                    ' the old formula.
                                                    If MsgBox("Sheet: " & meltemex.Worksheet.Name & My.Resources.PsMessages.lbl_065 & " " & meltemex.Address & " Formula is:" & vbCrLf & meltemex.Formula.ToString & vbCrLf & My.Resources.PsMessages.lbl_067 & vbCrLf & strNewFormula & "?", (vbYesNo Or vbDefaultButton2), My.Resources.PsMessages.lbl_066) = vbNo Then
                                                        boolGO = False
                                                    End If
                                                End If
                                            End If
                                        Catch ex As System.Exception
                                            If meltemexMode = "Debug" Then
                                                MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                                                        "Occurred in function CheckFormulas.", MsgBoxStyle.OkOnly)
                                            End If
                                        End Try
                                    End If
                                    Try

                                        If boolGO Then
                                            intSwapsMade = intSwapsMade + 1
                                            ' An array formula is written to its whole array from
                                            ' the top-left cell, through FormulaArray. The other
                                            ' cells of the same array are passed over.
                                            If meltemex.HasArray.Equals(True) Then
                                                If meltemex.Column = CType(meltemex.CurrentArray.Cells(1, 1), Excel.Range).Column AndAlso meltemex.Row = CType(meltemex.CurrentArray.Cells(1, 1), Excel.Range).Row Then
                                                    meltemex.CurrentArray.FormulaArray = strNewFormula
                                                End If
                                            Else
                                                meltemex.Formula = strNewFormula
                                            End If
                                        End If
                                    Catch ex As Exception
                                        If meltemexMode = "Debug" Then
                                            MsgBox("Error: " & Err.Number & ": " & Err.Description & vbCrLf & _
                                                    "Occurred in function CheckFormulas.", MsgBoxStyle.OkOnly)
                                        End If
                                    End Try
                                End If
                            ElseIf Not HasExcludedFormulas(meltemex.Formula.ToString, strAcquireExclusionList) Then
                                ' -- don't include formula processing functions in library
                                varPhraseList = BreakPhraseToParts(meltemex.Formula.ToString, True, varPhraseList)
                            End If
                        End If
                    End If
                End If
            Else
                ' -- hidden cell
            End If
            If Not pbUpdateBar Is Nothing Then
                oUtility.LoadProgressBar(pbUpdateBar, "Step", 1)
            End If
            ' -- only show every tenth active cell
            If meltemex.Row Mod 10 = 0 OrElse meltemex.Column Mod 10 = 0 Then
                If Not lblUpdateStatus Is Nothing AndAlso Not lblUpdateStatus Is Nothing Then
                    oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_014 & meltemex.Worksheet.Name() & ": " & meltemex.Address(), True)
                End If
            End If
        Next
        If Not lblUpdateStatus Is Nothing Then
            oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_034 & rngOfInterest.Cells.Item(1, 1).Worksheet.Name().ToString, True)
        End If
        CheckFormulas = varPhraseList
    End Function

    ''' <summary>
    ''' Walks every defined name of the workbook. Swap rebuilds the quoted strings in RefersTo and
    ''' writes it back when it changed; acquire breaks RefersTo into phrases. A name calling a
    ''' swap-excluded function is not rewritten, and one calling an acquire-excluded function is not
    ''' acquired.
    ''' </summary>
    Private Function CheckNamedFormulas(ByRef curWbk As Excel.Workbook _
                , ByVal varPhraseList(,) As String _
                , Optional ByRef wrkThread As System.ComponentModel.BackgroundWorker = Nothing _
                , Optional ByRef e As System.ComponentModel.DoWorkEventArgs = Nothing) As String(,)
        Dim boolGO As Boolean
        Dim strThisFormula, strNewFormula, strAddress As String
        Dim theName As Excel.Name
        For Each theName In curWbk.Names
            If Not wrkThread Is Nothing Then
                If wrkThread.CancellationPending OrElse e.Cancel Then
                    e.Cancel = True
                    Continue For
                End If
            End If
            boolGO = True
            Try
                strAddress = theName.RefersToRange.Address()
            Catch ex As Exception
            End Try
            If boolGO Then
                strThisFormula = theName.RefersTo
                ' RefersTo is handled like a cell formula: its quoted strings are looked up piece
                ' by piece.
                If boolReplaceMe AndAlso Not HasExcludedFormulas(strThisFormula, strSwapExclusionList) Then
                    strNewFormula = ""
                    strNewFormula = BuildPhraseFromParts(strThisFormula, True, Chr(34), varPhraseList)
                    Try
                        If StrComp(strNewFormula, strThisFormula, CompareMethod.Binary) <> 0 Then
                            theName.RefersTo = strNewFormula
                            intSwapsMade = intSwapsMade + 1
                        End If
                    Catch ex As Exception
                    End Try
                ElseIf Not HasExcludedFormulas(strThisFormula, strAcquireExclusionList) Then
                    varPhraseList = BreakPhraseToParts(strThisFormula, True, varPhraseList)
                End If
            End If
        Next
        CheckNamedFormulas = varPhraseList
    End Function


    ''' <summary>
    ''' For each visible constant cell not in strExcludes whose value passes IsPhrase: acquire adds
    ''' the trimmed text; swap looks up the whole value and writes the result back when it differs,
    ''' after an optional confirmation.
    ''' </summary>
    Private Function CheckLabels(ByRef rngOfInterest As Excel.Range _
    , ByRef varPhraseList As String(,) _
    , ByRef strExcludes() As String _
    , Optional ByRef wrkThread As System.ComponentModel.BackgroundWorker = Nothing _
    , Optional ByRef e As System.ComponentModel.DoWorkEventArgs = Nothing) As String(,)
        Dim boolWork As Boolean
        boolWork = False

        On Error GoTo L1
        ' -- handy-dandy onErrResume statement
        Dim strComment, strWork As String
        Dim meltemex As Excel.Range
        For Each meltemex In rngOfInterest
            If Not wrkThread Is Nothing Then
                If wrkThread.CancellationPending OrElse e.Cancel Then
                    e.Cancel = True
                    Continue For
                End If
            End If
            If boolDoHiddenCells OrElse (meltemex.EntireColumn.Hidden.Equals(False) AndAlso meltemex.EntireRow.Hidden.Equals(False)) Then

                ' Empty cells are skipped; numbers and dates are turned away by IsPhrase.
                If Not meltemex.Value Is Nothing Then
                    If Array.IndexOf(strExcludes, meltemex.Address) < 0 Then

                        boolWork = False
                        If Not boolWork AndAlso IsPhrase(meltemex.Value.ToString) Then
                            If boolReplaceMe Then
                                strWork = ""
                                strWork = GetFromList(meltemex.Value.ToString, varPhraseList, False)
                                If StrComp(meltemex.Value.ToString, strWork, CompareMethod.Binary) <> 0 Then
                                    boolWork = True
                                    If boolCheckVal_W_User Then
                                        strComment = ""
                                        ' -- reading the text of a missing comment raises an error
                                        On Error Resume Next
                                        strComment = meltemex.Comment.Text
                                        On Error GoTo L1
                                        ' Asking here needs a commented cell whose comment
                                        ' contains strValCommentFlag; cells without such a comment
                                        ' are swapped without asking.
                                        If strComment <> "" AndAlso InStr(strComment, strValCommentFlag) > 0 Then
                                            ' if a flag is required, the flag is there and the flag mean never asked, there will be no ask
                                            If boolNeverOKVal Then
                                                boolWork = False
                                            Else
                                                ' The dialog defaults to No, so pressing Enter keeps
                                                ' the old label.
                                                If MsgBox("Sheet " & meltemex.Worksheet.Name & " Cell " & meltemex.Address & " Label is:" & vbCrLf & meltemex.Value.ToString & vbCrLf & My.Resources.PsMessages.lbl_067 & vbCrLf & strWork & "?", vbYesNo Or vbDefaultButton2, My.Resources.PsMessages.lbl_011) = vbNo Then
                                                    boolWork = False
                                                End If
                                            End If
                                        End If
                                    End If
                                    If boolWork Then
                                        intSwapsMade = intSwapsMade + 1
                                        ' The count moves before the write, so one swap is counted
                                        ' for each accepted change.
                                        meltemex.Value = strWork.ToString
                                    End If
                                End If
                            Else
                                varPhraseList = AddToListIfNeeded(Trim(meltemex.Value.ToString), varPhraseList)
                            End If
                        End If
                    End If
                End If
            Else
                ' -- hidden cell
            End If
            If Not pbUpdateBar Is Nothing Then
                oUtility.LoadProgressBar(pbUpdateBar, "Step", 1)
            End If
            ' -- only show every tenth active cell
            If meltemex.Row Mod 10 = 0 OrElse meltemex.Column Mod 10 = 0 Then
                If Not lblUpdateStatus Is Nothing Then
                    If Not lblUpdateStatus Is Nothing Then
                        oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_014 & meltemex.Worksheet.Name() & ": " & meltemex.Address(), True)
                    End If
                End If
            End If
        Next
L0:
        On Error Resume Next
        If Not lblUpdateStatus Is Nothing Then
            oUtility.LoadLabel(lblUpdateStatus, My.Resources.PsMessages.lbl_017 & rngOfInterest.Cells.Item(1, 1).Worksheet.Name().ToString, True)
        End If
        CheckLabels = varPhraseList

        Exit Function
' In Debug mode an error resumes at the next statement without a message; otherwise the loop stops
' and L0 returns the array built so far.
L1:
        If meltemexMode = "Debug" Then
            Resume Next
        End If
        Resume L0
    End Function

    ''' <summary>
    ''' True when strToCheck contains any listed name followed directly by "(", ignoring case. With
    ''' SUM listed, "=sum(A1:A3)" and "=DSUM(...)" both match while "=SUMIF(...)" does not. A
    ''' zero-length list always gives False.
    ''' </summary>
    Private Function HasExcludedFormulas(ByVal strToCheck As String, ByRef strExclusionList() As String) As Boolean
        Dim boolResponse As Boolean = False
        If strExclusionList.Length > 0 Then
            Dim p As Integer
            For p = strExclusionList.GetLowerBound(0) To strExclusionList.GetUpperBound(0)
                ' The search ignores case whatever Option Compare says, because the comparison
                ' type is given explicitly.
                If 0 <= strToCheck.IndexOf(strExclusionList(p) & "(", 0, StringComparison.CurrentCultureIgnoreCase) Then
                    boolResponse = True
                    Exit For
                End If
            Next
        End If
        Return boolResponse
    End Function

    ''' <summary>
    ''' Splits a text into pieces and offers each to the library through AddArrayToList. Plain text
    ''' splits on the application's list separator and drops pieces starting with "&amp;"; a formula
    ''' splits on the double quote and drops pieces starting with "&amp;" or "=". Text without the
    ''' delimiter becomes one trimmed piece, and pieces of one character are always dropped.
    ''' </summary>
    Private Function BreakPhraseToParts(ByVal strPhrase As String _
                                        , ByVal boolIsFormula As Boolean _
                                        , ByVal varPhraseList As String(,)) As String(,)
        ' -- handy-dandy onErrResume statement
        On Error GoTo L1
        ' -- end of error alternative
        Dim strConcatenate, strDelim As String

        strConcatenate = "&"
        strDelim = ","
        ' The list separator read from Excel replaces the comma default, so plain text splits on
        ' whatever separator the system uses.
        strDelim = meltemexApp.International(Excel.XlApplicationInternational.xlListSeparator).ToString
        If boolIsFormula Then
            strDelim = Chr(34)
            strConcatenate = "&="
        End If
        Dim varStringsPresent() As String = Nothing
        ' -- a string appears to have multiple elements...
        If InStr(strPhrase, strDelim) > 0 Then
            varStringsPresent = meltemexCopyright.ParseMe2(strPhrase, strDelim, boolIsFormula, boolIsFormula, True)
        Else
            ReDim varStringsPresent(0)
            varStringsPresent(0) = Trim(strPhrase)
        End If
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        Err.Clear()
        ' -- end of error alternative
        If LBound(varStringsPresent, 1) >= 0 Then
            ' LBound raises on an array that was never created, so a failed parse leaves Err set
            ' and nothing is added.
            If Err.Number = 0 Then
                Err.Clear()
                On Error GoTo L1
                varPhraseList = AddArrayToList(varStringsPresent, strConcatenate, varPhraseList)
            End If

            Err.Clear()
            On Error GoTo L1
        End If
        ' -- end of error alternative

L0:
        On Error Resume Next
        BreakPhraseToParts = varPhraseList
        Exit Function
L1:
        If meltemexMode = "Debug" Then
            meltemexCopyright.StopRunLong(meltemexApp)
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                      Err.Description & vbCrLf & _
                    "Occurred in BreakPhraseToParts.  Attempting to resume.")
            Resume Next
        End If
        Resume L0
    End Function

    ''' <summary>
    ''' Rewrites each piece of a text that the library maps to something else and returns the
    ''' rebuilt text. The text is split on strDelimToUse; with no such delimiter the whole text is
    ''' looked up as one phrase. Pieces of one character, and pieces starting with "&amp;" (or "="
    ''' in a formula), are left as they are.
    ''' </summary>
    Private Function BuildPhraseFromParts(ByVal strPhrase As String, ByVal boolIsFormula As Boolean, _
                     ByVal strDelimToUse As String, ByVal varPhraseList As String(,)) As String
        ' -- handy-dandy onErrResume statement
        On Error GoTo L1
        ' -- end of error alternative
        Dim i, intThis, x, y, z As Integer
        Dim strConcatenate, strDelim As String
        strDelim = ","
        strDelim = meltemexApp.International(Excel.XlApplicationInternational.xlListSeparator).ToString
        Dim strPhraseWork As String = strPhrase
        strConcatenate = "&"
        If boolIsFormula Then
            strConcatenate = "&="
            strDelim = Chr(34)
        End If
        ' Without the delimiter the whole text goes through one GetFromList lookup instead.
        If InStr(strPhrase, strDelimToUse) > 0 Then
            Dim varStringsPresent As String() = Nothing
            varStringsPresent = meltemexCopyright.ParseMe2(strPhrase, strDelimToUse, boolIsFormula, boolIsFormula, False)
            ' -- handy-dandy onErrResume statement
            On Error Resume Next
            Err.Clear()
            ' -- end of error alternative
            Dim strOldWord, strNewWord As String
            If LBound(varStringsPresent, 1) >= 0 Then
                If Err.Number = 0 Then
                    Err.Clear()
                    On Error GoTo L1
                    For i = LBound(varStringsPresent, 1) To UBound(varStringsPresent, 1)
                        If Len(varStringsPresent(i)) > 0 Then
                            ' The first-character test uses the concatenation characters, "&" for
                            ' plain text and "&=" for formulas.
                            If InStr(strConcatenate, Left(varStringsPresent(i), 1)) < 1 AndAlso 1 < Len(varStringsPresent(i)) Then
                                strOldWord = varStringsPresent(i)

                                ' -- keep the count of the characters flanking the word
                                x = Len(strOldWord) - Len(LTrim(strOldWord))
                                ' The counts of leading and trailing spaces are kept so that the
                                ' new word sits in the same padding: " Total " has one of each,
                                ' and mapped to "Sum" it becomes " Sum ".
                                y = Len(strOldWord) - Len(RTrim(strOldWord))

                                strNewWord = GetFromList(Trim(varStringsPresent(i)), varPhraseList, False)
                                If Len(strNewWord) > 0 Then
                                    ' GetFromList returns the trimmed piece when nothing matches,
                                    ' so after re-padding an unmatched piece comes out equal to
                                    ' the original.
                                    strOldWord = varStringsPresent(i).Replace(strOldWord, strNewWord)
                                    strOldWord = Space(x) & strOldWord.Trim() & Space(y)
                                End If

                                If boolIsFormula Then
                                    ' Inside a formula a quote within a string is written doubled,
                                    ' so the new word's quotes are doubled and the search looks
                                    ' for the old piece, also doubled, between its two quotes.
                                    ' With Total mapped to Sum, ="Total"&A1 becomes ="Sum"&A1.
                                    If StrComp(strOldWord, varStringsPresent(i), CompareMethod.Binary) <> 0 Then
                                        strOldWord = strOldWord.Replace(strDelimToUse, strDelimToUse & strDelimToUse)
                                        strPhraseWork = strPhraseWork.Replace(strDelim & varStringsPresent(i).Replace(strDelim, strDelim & strDelim) & strDelim, strDelimToUse & strOldWord & strDelimToUse)
                                    End If
                                Else
                                    ' Plain text is patched in three places: the first piece when
                                    ' it starts the text, every piece between two separators, and
                                    ' the last piece when it ends the text. With a "," separator
                                    ' and Red mapped to Rot, "Red,Blue" becomes "Rot,Blue".
                                    intThis = InStr(strPhraseWork, strDelim)
                                    If Left(strPhraseWork, intThis + Len(strDelim) - 1) = varStringsPresent(i) & strDelim Then
                                        strPhraseWork = strOldWord & strDelimToUse & Right(strPhraseWork, Len(strPhraseWork) - (intThis + Len(strDelim) - 1))
                                    End If

                                    ' Unlike the first-piece and formula patches, this middle
                                    ' replacement ignores case.
                                    strPhraseWork = Replace(strPhraseWork, strDelim & varStringsPresent(i) & strDelim, strDelimToUse & strOldWord & strDelimToUse, , , CompareMethod.Text)
                                    ' z is the number of characters after the last separator; with
                                    ' "Rot,Blue" that is 4, so Right(..., 5) is ",Blue" and is
                                    ' compared with the separator plus the piece.
                                    z = Len(strPhraseWork) - InStrRev(strPhraseWork, strDelim, , CompareMethod.Text)
                                    If Right(strPhraseWork, z + 1) = strDelim & varStringsPresent(i) Then
                                        strPhraseWork = Left(strPhraseWork, Len(strPhraseWork) - (z + 1)) & strDelimToUse & strOldWord
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
                Err.Clear()
                ' -- handy-dandy onErrResume statement
                On Error GoTo L1
                ' -- end of error alternative
            End If

        Else
            ' No delimiter: the whole text is one lookup, and the untrimmed original comes back
            ' when nothing matches.
            strPhraseWork = GetFromList(strPhraseWork, varPhraseList, False)
        End If

L0:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative

        BuildPhraseFromParts = strPhraseWork
        Exit Function
L1:
        If meltemexMode = "Debug" Then
            meltemexCopyright.StopRunLong(meltemexApp)
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                      Err.Description & vbCrLf & _
                    "Occurred in BuildPhraseFromParts.  Attempting to resume.")
            Resume Next
        End If
        Resume L0

    End Function

    ''' <summary>
    ''' Returns the result-column value of the first library row whose source-column value equals
    ''' the trimmed phrase, or the phrase as passed in, untrimmed, when there is no usable match.
    ''' The = comparison follows Option Compare Text, so matching ignores case.
    ''' </summary>
    Private Function GetFromList(ByVal strPhrase As String _
                   , ByVal varPhraseList(,) As String _
                   , ByVal boolIsTabName As Boolean) As String
        ' -- search the source column of the library for the phrase
        '    and pull the value from the result column
        Dim i As Integer
        Dim strResult As String

        Dim boolBadSearchX As Boolean
        ' -- handy-dandy onErrResume statement
        On Error GoTo L2

        Dim boolIsFileName As Boolean = False
        ' The default result is the caller's text as passed in, so a text without a match is
        ' written back unchanged.
        strResult = strPhrase
        strPhrase = strPhrase.Trim

        boolBadSearchX = Not IsArray(varPhraseList)
        ' Both column positions must lie inside the array's first dimension; otherwise no search
        ' is made, and only Debug mode reports it.
        If intSrcPosition > intResultPosition Then
            If intSrcPosition > UBound(varPhraseList, 1) Then
                boolBadSearchX = True
            ElseIf intResultPosition < LBound(varPhraseList, 1) Then
                boolBadSearchX = True
            End If
        ElseIf intSrcPosition < LBound(varPhraseList, 1) Then
            boolBadSearchX = True
        ElseIf intResultPosition > UBound(varPhraseList, 1) Then
            boolBadSearchX = True
        End If
        ' Text taken for a file name or URL is never replaced.
        boolIsFileName = meltemexCopyright.LikeFileName(strPhrase, boolIgnoreFiles, boolIgnoreURL)

        If Not boolBadSearchX AndAlso Not boolIsFileName Then
            ' These are the characters Excel does not allow in sheet names; they are tested only
            ' for tab-name lookups.
            Dim Expression As New System.Text.RegularExpressions.Regex("[\/\\\:\?\*\[\]]")
            For i = LBound(varPhraseList, 2) To UBound(varPhraseList, 2)
                If strPhrase = varPhraseList(intSrcPosition, i) Then
                    strResult = varPhraseList(intResultPosition, i)
                    ' An empty result cell means keep the phrase, and such a row does not end the
                    ' search, so a later row with the same key can still supply a result; a
                    ' rejected tab name does the same.
                    If 1 > strResult.Length Then
                        strResult = strPhrase
                    ElseIf boolIsTabName AndAlso Expression.IsMatch(strResult) Then
                        strResult = strPhrase
                    Else
                        Exit For
                    End If
                End If
            Next
        ElseIf boolBadSearchX Then
            If meltemexMode = "Debug" Then
                MsgBox(My.Resources.PsMessages.lbl_043)
            End If
        End If
L0:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative
        Return strResult
L2:
        If meltemexMode = "Debug" Then
            meltemexCopyright.StopRunLong(meltemexApp)
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                      Err.Description & vbCrLf & _
                    "Occurred in GetFromList, Phrase """ & strPhrase & """.  Attempting to resume.")
            Resume Next
        End If
        Resume L0
    End Function

    ''' <summary>
    ''' Offers each element of at least two characters to AddToListIfNeeded, skipping any whose
    ''' first character appears in strFirstCharIgnore. With "&amp;=", the elements "=SUM" and
    ''' "&amp;x" are skipped and "Total" is offered.
    ''' </summary>
    Private Function AddArrayToList(strElements() As String, ByVal strFirstCharIgnore As String _
    , ByRef strMaster As String(,)) As String(,)
        Dim i As Integer
        ' -- handy-dandy onErrResume statement
        On Error GoTo L1
        ' -- end of error alternative
        Dim boolGoAhead As Boolean
        For i = LBound(strElements, 1) To UBound(strElements, 1)
            If Len(strElements(i)) > 0 Then
                ' following if multiple checks, set default to true at start of each loop
                boolGoAhead = True
                ' The flag is reset to True for each element before the first-character test, so
                ' an element rejected earlier cannot affect the next one.
                If Len(strFirstCharIgnore) > 0 Then boolGoAhead = InStr(strFirstCharIgnore, Left(strElements(i), 1)) < 1
                If boolGoAhead AndAlso 1 < Len(strElements(i)) Then strMaster = AddToListIfNeeded(strElements(i), strMaster)
            End If
        Next
L0:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative
        AddArrayToList = strMaster
        Exit Function
L1:
        If meltemexMode = "Debug" Then
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                      Err.Description & vbCrLf & _
                    "Occurred in AddArrayToList.  Attempting to resume.")
            Resume Next
        End If
        Resume L0
    End Function

    ''' <summary>
    ''' Adds one trimmed phrase to the source column of the library array and to strSyncList, and
    ''' keeps the two in step: row p of varList and index p of strSyncList always hold the same
    ''' phrase. The array comes back unchanged for a non-phrase, at the row cap, past the run limit,
    ''' for a duplicate, or after an error.
    ''' </summary>
    Private Function AddToListIfNeeded(ByVal strPhrase As String, ByVal varList As String(,)) As String(,)
        Dim x, y, p, q, z, r As Integer
        ' -- handy-dandy onErrResume statement
        On Error GoTo L1
        ' -- end of error alternative
        ' An error below resumes at L0 and hands back the list as it came in, never Nothing.
        AddToListIfNeeded = varList
        Dim boolFound As Boolean = False
        strPhrase = Trim(strPhrase)
        If IsPhrase(strPhrase) Then
            ' The row cap is checked before the run counter moves, so phrases refused here do not
            ' use up the run limit.
            If varList.GetUpperBound(1) < intMaxPhrases Then
                x = LBound(varList, 1)
                y = UBound(varList, 1)
                If Len(strPhrase) > 0 Then boolFound = True

                ' The run counter moves before the duplicate test, so a repeated phrase still uses
                ' up one of the run's items.
                intRunItems = intRunItems + intRunIncrement
                If intRunItems > intRunLimit Then Return varList

                ' -- x is one side of phrase array (segment identifier array)
                '    y is other side (actual element array)
                ' -- if array does not exist then no phrases will be held
                If (LBound(varList, 2) <= UBound(varList, 2)) AndAlso (LBound(varList, 1) <= intSrcPosition) AndAlso (UBound(varList, 1) >= intSrcPosition) Then
                    ' -- if array exists and enabling section is in the range of an arrayed segment
                    boolFound = (Array.IndexOf(strSyncList, strPhrase) < 0)

                    ' The duplicate test uses Array.IndexOf on strSyncList, which is
                    ' case-sensitive, so "Total" and "TOTAL" are stored as two rows, while
                    ' GetFromList matches either of them ignoring case.
                    If boolFound Then
                        r = -1
                        ' A blank slot in strSyncList, such as the single blank row an empty
                        ' library loads as, is reused before the array grows.
                        r = Array.IndexOf(strSyncList, "")
                        q = LBound(varList, 2)
                        p = r
                        ' make the assumption that a new element will be made. Initialize it for either event
                        If r < 0 Then
                            ' ReDim Preserve may change only the last dimension, which is why rows
                            ' are the second index; strSyncList grows to the same new upper bound
                            ' so the two stay in step.
                            ReDim Preserve varList(0 To y, 0 To UBound(varList, 2) + 1)
                            p = UBound(varList, 2)
                            ReDim Preserve strSyncList(0 To p)
                        End If
                        varList(intSrcPosition, p) = strPhrase
                        strSyncList(p) = strPhrase
                    End If
                Else
                    ' -- if there are no elements
                    '    the dim is refigured for all segments as 0
                    p = 0
                    ' An array with no rows, or one whose source column is out of range, is
                    ' rebuilt with a single row holding this phrase.
                    ReDim Preserve varList(0 To y, 0 To p)
                    ReDim Preserve strSyncList(0 To p)
                    varList(intSrcPosition, UBound(varList, 2)) = strPhrase

                    strSyncList(p) = strPhrase
                End If
                If boolFound Then
                    Call meltemexCopyright.MsgInRunLong(meltemexApp, My.Resources.PsMessages.lbl_035 & p & ": " & strPhrase, False)
                End If
            End If
        End If
        AddToListIfNeeded = varList

L0:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative

        Exit Function
L1:
        If meltemexMode = "Debug" Then
            meltemexCopyright.StopRunLong(meltemexApp)
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                      Err.Description & vbCrLf & _
                    "Occurred in AddToListIfNeeded, Phrase """ & strPhrase & """.  Attempting to resume.")
            Resume Next
        End If
        Resume L0

    End Function


    ''' <summary>
    ''' Handles the chart title and the titles of the category, value and series axes in both the
    ''' primary and the secondary group, six axis slots in all. A missing title or axis raises, and
    ''' Resume Next with Err.Number tells which ones exist. Swap writes each present title back and
    ''' counts it; acquire adds its trimmed text.
    ''' </summary>
    Private Function CheckThisXLChart(ByRef oChart As Excel.Chart, ByVal varPhraseList As String(,)) As String(,)
        CheckThisXLChart = varPhraseList
        Dim oChartTitle As Excel.ChartTitle
        Dim intAxisIndex As Byte
        Dim intAxisGroup As Excel.XlAxisGroup
        Dim intGroupIndex As Byte
        Dim oAxis As Excel.Axis
        Dim oAxisTitle As Excel.AxisTitle
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative
        ' -- check the chart title if their is one
        oChartTitle = oChart.ChartTitle
        ' Err.Number is 0 only when the chart has a title; it is cleared after each title so one
        ' missing title does not hide the next.
        If Err.Number = 0 Then
            If boolReplaceMe Then
                oChartTitle.Text = GetFromList(oChartTitle.Text.ToString, varPhraseList, False)
                intSwapsMade = intSwapsMade + 1
            Else
                varPhraseList = AddToListIfNeeded(Trim(oChartTitle.Text.ToString), varPhraseList)
            End If
        End If
        Err.Clear()

        ' -- primary and secondary axis titles of each axis type
        For intAxisIndex = 1 To 3
            For intGroupIndex = 1 To 2
                intAxisGroup = Excel.XlAxisGroup.xlPrimary
                If intGroupIndex = 2 Then intAxisGroup = Excel.XlAxisGroup.xlSecondary
                ' Choose maps 1 to 3 onto category, value and series axis; a chart without that
                ' axis in that group raises, and the title is skipped.
                oAxis = oChart.Axes(Choose(intAxisIndex, Excel.XlAxisType.xlCategory, Excel.XlAxisType.xlValue, Excel.XlAxisType.xlSeriesAxis), intAxisGroup)
                oAxisTitle = oAxis.AxisTitle
                If Err.Number = 0 Then
                    If boolReplaceMe Then
                        oAxisTitle.Text = GetFromList(oAxisTitle.Text.ToString, varPhraseList, False)
                        intSwapsMade = intSwapsMade + 1
                    Else
                        varPhraseList = AddToListIfNeeded(Trim(oAxisTitle.Text.ToString), varPhraseList)
                    End If
                End If
                Err.Clear()
            Next
        Next
        ' In swap mode the array handed in is returned, as set on entry.
        If Not boolReplaceMe Then
            CheckThisXLChart = varPhraseList
        End If
    End Function

    ''' <summary>
    ''' Rebuilds a header or footer string. It splits the text at each "&amp;", keeps the formatting
    ''' code at the start of each piece, and passes only the text after that code through
    ''' BuildPhraseFromParts with a comma as the delimiter. For "&amp;LSales&amp;P" the pieces are
    ''' "", "LSales" and "P", giving "&amp;L" plus the rebuilt "Sales", then "&amp;P".
    ''' </summary>
    Private Function HeaderFooterBuild(ByVal strPhrase As String, ByVal varPhraseList As String(,)) As String
        ' Header Phrase is either a simple string or string and formatting code segment(s)
        ' Seperate the formatting codes
        '    &L start left
        '    &C start center
        '    &R start right
        '    &"font" font name, &8 font size
        '    &P current page number
        '    &N Total Page Count
        '    &F Document Name
        '
        Dim intSubList As Integer
        Dim intCount As Integer = 0
        Dim strPhraseElement, strHead, strSegmentFunction, strNewPhrase, strSegmentName As String
        Dim strFirstSegment, strSegmentKey As String
        ' Without any "&" the whole string is ordinary text and is rebuilt as one.
        If strPhrase.IndexOf("&") >= 0 Then
            strNewPhrase = ""

            intCount = 0
            Dim strWork() As String = strPhrase.Split(New [Char]() {"&"c})
            For intSubList = 0 To strWork.GetLength(0) - 1
                ' Pieces shorter than two characters or numeric, such as the "8" of a font-size
                ' code, are kept as codes only; the first piece, which has no "&" before it, is
                ' dropped when it is that short.
                If strWork(intSubList).Length < 2 OrElse IsNumeric(strWork(intSubList)) Then
                    ' -- codes without text are kept as they are
                    If intSubList > 0 Then strNewPhrase = strNewPhrase & "&" & strWork(intSubList)
                Else
                    strPhraseElement = strWork(intSubList)
                    strSegmentKey = strPhraseElement.Substring(0, 1)
                    strSegmentName = ""
                    strSegmentFunction = ""
                    strHead = ""
                    strFirstSegment = ""
                    intCount = 0
                    If intSubList > 0 Then
                        If strSegmentKey = """" Then
                            ' -- font name segment in quotes
                            strSegmentName = strPhraseElement.Substring(0, strPhraseElement.IndexOf(""""))
                            ' For &"Arial,Bold"Title the second quote is at index 11, so the
                            ' quoted font "Arial,Bold" with its quotes is kept and only "Title" is
                            ' rebuilt.
                            intCount = strPhraseElement.IndexOf(Chr(34), 1) ' get index of second quote
                            strFirstSegment = strPhraseElement.Substring(strPhraseElement.IndexOf(Chr(34)), intCount + 1)
                            ' trim the segment that occurs before the text
                            strSegmentFunction = strPhraseElement.Substring(intCount + 1)
                        Else
                            strSegmentName = strSegmentKey
                            strSegmentFunction = strPhraseElement.Substring(1)
                        End If
                        ' Only the text after the code is rebuilt, so codes such as &L, &C and &R
                        ' survive unchanged.
                        strHead = BuildPhraseFromParts(strSegmentFunction, False, ",", varPhraseList)
                        strNewPhrase = strNewPhrase & "&" & strSegmentName & strFirstSegment & strHead
                    Else
                        strNewPhrase = strNewPhrase & BuildPhraseFromParts(strPhraseElement, False, ",", varPhraseList)
                    End If

                End If
            Next
        Else
            strNewPhrase = BuildPhraseFromParts(strPhrase, False, ",", varPhraseList)
        End If

        HeaderFooterBuild = strNewPhrase

    End Function

    ''' <summary>
    ''' Acquire counterpart of HeaderFooterBuild: returns the text pieces of a header or footer with
    ''' the formatting codes and quoted font names removed, each further split on commas and merged
    ''' into the result. Without any "&amp;" the whole string is the only element.
    ''' </summary>
    Private Function HeaderFooterCapture(ByVal strPhrase As String) As String()
        ' takes a string that has header formatting codes and extracts the useful parts
        ' Header Phrase is either a simple string or string and formatting code segment(s)
        ' Seperate the formatting codes
        '    &L start left
        '    &C start center
        '    &R start right
        '    &"font" font name, &8 font size
        '    &P current page number
        '    &N Total Page Count
        '    &F Document Name
        '
        Dim intSubList, intCount As Integer
        Dim strHeaders() As String = {strPhrase} ' first element is always the argument itself
        Dim varWork() As String
        Dim strT, strPhraseElement As String

        ' With codes present the first element is emptied, so the raw string with its codes is not
        ' returned as a phrase.
        If strPhrase.IndexOf("&") >= 0 Then
            ' -- only produce the columns and not the group names
            '

            intCount = 0
            strHeaders(0) = ""
            Dim strWork() As String = strPhrase.Split(New [Char]() {"&"c})
            For intSubList = 0 To strWork.GetLength(0) - 1
                If strWork(intSubList).Length < 2 OrElse IsNumeric(strWork(intSubList)) Then
                    strWork(intSubList) = ""
                Else
                    strPhraseElement = strWork(intSubList)
                    strT = strPhraseElement.Substring(0, 1)
                    If intSubList > 0 Then
                        ' A quoted font name is cut off at its closing quote, and any other code
                        ' loses its single code letter.
                        If strT = """" Then
                            strPhraseElement = strPhraseElement.Substring(strPhraseElement.IndexOf(Chr(34), 1) + 1)
                        Else
                            strPhraseElement = strPhraseElement.Substring(1)
                        End If
                    End If
                    If strPhraseElement.Length > 0 Then
                        ' The split is always on a comma here; BreakPhraseToParts then splits each
                        ' piece again on the list separator.
                        varWork = strPhraseElement.Split({CType(",", Char)})
                        strHeaders = oUtility.MergeArr(strHeaders, varWork, False)
                        intCount = intCount + 1
                    End If
                End If
            Next
        End If
        HeaderFooterCapture = strHeaders

    End Function


    ''' <summary>
    ''' A phrase is trimmed text that is not numeric, has a length between the minimum and maximum
    ''' inclusive, is not a date, and is not taken for a file name or URL. With the defaults, "12"
    ''' fails as numeric and "A" fails as shorter than 2.
    ''' </summary>
    Private Function IsPhrase(ByVal strThePhrase As String) As Boolean
        ' -- handy-dandy onErrResume statement
        On Error GoTo L2
        ' -- end of error alternative
        Dim boolGo As Boolean = False
        strThePhrase = Trim(strThePhrase)

        ' The numeric test comes first, so digit strings are refused whatever their length.
        If IsNumeric(strThePhrase) Then
            ' -- numbers are not phrases
        ElseIf strThePhrase.Length >= intMinPhraseLength AndAlso strThePhrase.Length <= intMaxPhraseLength Then
            If IsDate(strThePhrase) Then
            ElseIf meltemexCopyright.LikeFileName(strThePhrase, boolIgnoreFiles, boolIgnoreURL) Then
            Else
                boolGo = True
            End If
        End If
L0:
        ' -- handy-dandy onErrResume statement
        On Error Resume Next
        ' -- end of error alternative
        Return boolGo
L2:
        If meltemexMode = "Debug" Then
            meltemexCopyright.StopRunLong(meltemexApp)
            MsgBox(My.Resources.PsMessages.lbl_026 & Err.Number & ": " & _
                      Err.Description & vbCrLf & _
                    "Occurred in IsPhrase.  Attempting to resume.")
            Resume Next
        End If
        Resume L0
    End Function


    ''' <summary>
    ''' Sets the target workbook directly, as an alternative to the form path in GetUserRunPrefs.
    ''' The application is stored only if none is held yet, the version is read from it, and the
    ''' library is told about the new workbook.
    ''' </summary>
    Friend Sub SetSource(ByVal wbkTarget As Excel.Workbook, ByVal xlThisApp As Excel.Application)
        If meltemexApp Is Nothing Then meltemexApp = xlThisApp
        If Not meltemexApp Is Nothing Then
            intExcelVersion = meltemexApp.Version.Substring(0, meltemexApp.Version.IndexOf("."))
        End If
        wbkSource = wbkTarget
        If Not oLibrary Is Nothing Then oLibrary.LibraryIsThis(wbkSource)  ' book name is put into cache
        ' -- workbook variable has applied settings (or no longer needs to check for valid library.

    End Sub

    Public ReadOnly Property StartedTime() As Date
        Get
            Return dteStart
        End Get
    End Property

    Public ReadOnly Property EndedTime() As Date
        Get
            Return dteEnd
        End Get
    End Property

    Public ReadOnly Property SwapsMade() As Integer
        Get
            Return intSwapsMade
        End Get
    End Property

    ''' <summary>
    ''' Valid after an acquire; it counts new key phrases added to the library, not swaps.
    ''' </summary>
    Public ReadOnly Property PhrasesFound() As Integer
        Get
            Return intPhrasesFound
        End Get
    End Property

    Public ReadOnly Property LocationsSearched() As Integer
        Get
            Return intLocSearched
        End Get
    End Property

    Public Property IgnoreFilePaths() As Boolean
        Get
            Return boolIgnoreFiles
        End Get
        Set(ByVal value As Boolean)
            boolIgnoreFiles = value
        End Set
    End Property

    Public Property IgnoreURLs() As Boolean
        Get
            Return boolIgnoreURL
        End Get
        Set(ByVal value As Boolean)
            boolIgnoreURL = value
        End Set
    End Property

    Public Property MinPhraseLength() As Integer
        Get
            Return intMinPhraseLength
        End Get
        Set(ByVal value As Integer)
            ' Accepted only when positive and below the current maximum: with a maximum of 255,
            ' setting 300 is ignored, so raise MaxPhraseLength first when widening both.
            If value > 0 AndAlso intMaxPhraseLength > value Then intMinPhraseLength = value
        End Set
    End Property

    Public Property MaxPhraseLength() As Integer
        Get
            Return intMaxPhraseLength
        End Get
        Set(ByVal value As Integer)
            ' Must be above the current minimum; any other value is ignored without a message.
            If value > intMinPhraseLength Then intMaxPhraseLength = value
        End Set
    End Property

    Public Property DoSwap() As Boolean
        Get
            Return boolReplaceMe
        End Get
        Set(ByVal value As Boolean)
            boolReplaceMe = value
        End Set
    End Property

    ''' <summary>
    ''' Dropping the reference makes ExecuteSwap refuse to run until a new target is set; Cancel is
    ''' left alone, so the close goes ahead.
    ''' </summary>
    Private Sub wbkSource_BeforeClose(ByRef Cancel As Boolean) Handles wbkSource.BeforeClose
        wbkSource = Nothing
    End Sub

    Friend ReadOnly Property LibraryRange() As Excel.Range
        Get
            Return oLibrary.LibraryRange
        End Get
    End Property


    Friend ReadOnly Property Library() As _PhraseLibrary
        Get
            Return oLibrary
        End Get
    End Property

    Friend WriteOnly Property UpdatesToBar() As System.Windows.Forms.ProgressBar
        Set(ByVal value As System.Windows.Forms.ProgressBar)
            pbUpdateBar = value
        End Set
    End Property

    Friend WriteOnly Property UpdatesToLabel() As System.Windows.Forms.Label
        Set(ByVal value As System.Windows.Forms.Label)
            ' -- handy-dandy onErrResume statement
            On Error Resume Next
            ' -- end of error alternative
            lblUpdateStatus = value
            ' Remembers the label's text so the end of a run can restore it; with Resume Next, a
            ' Nothing label leaves this empty.
            strOriginalStatusText = ""
            strOriginalStatusText = lblUpdateStatus.Text
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps only the entries that HasBadChars accepts, packs them to the front and
    ''' trims the tail: five entries with two rejected give a three-element array. A zero-length
    ''' input leaves an empty list.
    ''' </summary>
    Public Property AcquireFormulaExcludes() As String()
        Get
            Return strAcquireExclusionList
        End Get
        Set(ByVal strListOfExcludedFormulas As String())
            ' this routine checks for only the bad chars.  
            Dim intStored As Integer = -1
            ' Array.Resize builds a new array here, so the factory default this may have shared is
            ' left as it was.
            Array.Resize(strAcquireExclusionList, 0)
            If strListOfExcludedFormulas.Length > 0 Then
                Array.Resize(strAcquireExclusionList, strListOfExcludedFormulas.Length)
                Dim i As Integer
                For i = strListOfExcludedFormulas.GetLowerBound(0) To strListOfExcludedFormulas.GetUpperBound(0)
                    If Not oUtility.HasBadChars(strListOfExcludedFormulas(i), Nothing, True) Then
                        intStored = intStored + 1
                        strAcquireExclusionList(intStored) = strListOfExcludedFormulas(i)
                    End If
                Next
                ' intStored is the index of the last kept entry, so plus one is the count; with
                ' every entry rejected it is 0.
                Array.Resize(strAcquireExclusionList, intStored + 1)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Same filtering and packing as AcquireFormulaExcludes, applied to the swap list.
    ''' </summary>
    Public Property SwapFormulaExcludes() As String()
        Get
            Return strSwapExclusionList
        End Get
        Set(ByVal strListOfExcludedFormulas As String())
            ' -- this routine checks for only the bad chars.  
            Dim intStored As Integer = -1
            Array.Resize(strSwapExclusionList, 0)
            If strListOfExcludedFormulas.Length > 0 Then
                Array.Resize(strSwapExclusionList, strListOfExcludedFormulas.Length)
                Dim i As Integer
                For i = strListOfExcludedFormulas.GetLowerBound(0) To strListOfExcludedFormulas.GetUpperBound(0)
                    If Not oUtility.HasBadChars(strListOfExcludedFormulas(i), Nothing, True) Then
                        intStored = intStored + 1
                        strSwapExclusionList(intStored) = strListOfExcludedFormulas(i)
                    End If
                Next
                Array.Resize(strSwapExclusionList, intStored + 1)
            End If
        End Set
    End Property

    ''' <summary>
    ''' One-based view of intResultPosition: values 1 to 99 are stored minus one and any other value
    ''' is ignored, so 3 stores 2, the third library column.
    ''' </summary>
    Friend Property ResultColumn() As Integer
        Set(value As Integer)
            If value > 0 AndAlso value < 100 Then intResultPosition = value - 1
        End Set
        Get
            Return intResultPosition + 1
        End Get
    End Property


    ''' <summary>
    ''' Same one-based rule as ResultColumn for the column that holds the key phrases.
    ''' </summary>
    Friend Property SourceColumn() As Integer
        Set(value As Integer)
            If value > 0 AndAlso value < 100 Then intSrcPosition = value - 1
        End Set
        Get
            Return intSrcPosition + 1
        End Get
    End Property

    ''' <summary>
    ''' Always reports the constant boolForceMacrosOff.
    ''' </summary>
    Public ReadOnly Property NoMacros() As Boolean
        Get
            Return boolForceMacrosOff
        End Get
    End Property

End Class
End Namespace
