' Stand-in for Microsoft Excel: the enumerations PhraseSwapper uses, with Excel's own values, and
' the three Microsoft.Office.Core enumerations it needs.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlReferenceStyle
        xlA1 = 1
        xlR1C1 = -4150
    End Enum

    Public Enum XlCellType
        xlCellTypeConstants = 2
        xlCellTypeBlanks = 4
        xlCellTypeLastCell = 11
        xlCellTypeVisible = 12
        xlCellTypeFormulas = -4123
        xlCellTypeComments = -4144
        xlCellTypeAllFormatConditions = -4172
        xlCellTypeSameFormatConditions = -4173
        xlCellTypeAllValidation = -4174
        xlCellTypeSameValidation = -4175
    End Enum

    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
        xlCalculationManual = -4135
        xlCalculationSemiautomatic = 2
    End Enum

    Public Enum XlWindowState
        xlMaximized = -4137
        xlMinimized = -4140
        xlNormal = -4143
    End Enum

    Public Enum XlUnderlineStyle
        xlUnderlineStyleNone = -4142
        xlUnderlineStyleSingle = 2
        xlUnderlineStyleDouble = -4119
        xlUnderlineStyleSingleAccounting = 4
        xlUnderlineStyleDoubleAccounting = 5
    End Enum

    Public Enum XlAxisType
        xlCategory = 1
        xlValue = 2
        xlSeriesAxis = 3
    End Enum

    Public Enum XlAxisGroup
        xlPrimary = 1
        xlSecondary = 2
    End Enum

    ''' <summary>
    ''' Only the first two of Excel's XlFormatConditionType members are declared, with Excel's
    ''' values, so a color scale, data bar or other type has no name here.
    ''' </summary>
    Public Enum XlFormatConditionType
        xlCellValue = 1
        xlExpression = 2
    End Enum

    ''' <summary>
    ''' Only three of Excel's many XlApplicationInternational indexes are declared, each with
    ''' Excel's value.
    ''' </summary>
    Public Enum XlApplicationInternational
        xlDecimalSeparator = 3
        xlThousandsSeparator = 4
        xlListSeparator = 5
    End Enum

    Public Enum Constants
        xlCenter = -4108
    End Enum

    Public Enum XlMousePointer
        xlDefault = -4143
        xlNorthwestArrow = 1
        xlWait = 2
        xlIBeam = 3
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
        xlLineStyleNone = -4142
    End Enum

    Public Enum XlDirection
        xlDown = -4121
        xlToLeft = -4159
        xlToRight = -4161
        xlUp = -4162
    End Enum

    Public Enum XlSheetVisibility
        xlSheetVisible = -1
        xlSheetHidden = 0
        xlSheetVeryHidden = 2
    End Enum

    Public Enum XlDVType
        xlValidateInputOnly = 0
        xlValidateWholeNumber = 1
        xlValidateDecimal = 2
        xlValidateList = 3
        xlValidateDate = 4
        xlValidateTime = 5
        xlValidateTextLength = 6
        xlValidateCustom = 7
    End Enum

End Namespace

Namespace Microsoft.Office.Core

    Public Enum MsoAutomationSecurity
        msoAutomationSecurityLow = 1
        msoAutomationSecurityByUI = 2
        msoAutomationSecurityForceDisable = 3
    End Enum

    Public Enum MsoShapeType
        msoShapeTypeMixed = -2
        msoAutoShape = 1
        msoCallout = 2
        msoChart = 3
        msoComment = 4
        msoFreeform = 5
        msoGroup = 6
        msoEmbeddedOLEObject = 7
        msoFormControl = 8
        msoLine = 9
        msoLinkedOLEObject = 10
        msoLinkedPicture = 11
        msoOLEControlObject = 12
        msoPicture = 13
        msoPlaceholder = 14
        msoTextEffect = 15
        msoMedia = 16
        msoTextBox = 17
        msoScriptAnchor = 18
        msoTable = 19
        msoCanvas = 20
        msoDiagram = 21
        msoInk = 22
        msoInkComment = 23
        msoSmartArt = 24
        msoSlicer = 25
        msoWebVideo = 26
    End Enum

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
        msoTriStateMixed = -2
        msoTriStateToggle = -3
    End Enum

End Namespace
