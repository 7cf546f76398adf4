' Stand-in for the host program Microsoft Word (Microsoft.Office.Interop.Word): the enums the
' project's callers use, with Word's own values.
Namespace Microsoft.Office.Interop.Word

    Public Enum WdReplace
        wdReplaceNone = 0
        wdReplaceOne = 1
        wdReplaceAll = 2
    End Enum

    Public Enum WdSaveFormat
        wdFormatDocument = 0
        wdFormatTemplate = 1
        wdFormatText = 2
        wdFormatXMLDocument = 12
        wdFormatXMLDocumentMacroEnabled = 13
        wdFormatXMLTemplate = 14
        wdFormatDocumentDefault = 16
        wdFormatPDF = 17
        wdFormatOpenDocumentText = 23
    End Enum

    Public Enum WdAlertLevel
        wdAlertsAll = -1
        wdAlertsMessageBox = -2
        wdAlertsNone = 0
    End Enum

    Public Enum WdCellVerticalAlignment
        wdCellAlignVerticalTop = 0
        wdCellAlignVerticalCenter = 1
        wdCellAlignVerticalBottom = 3
    End Enum

    ''' <summary>
    ''' Word's WdColor defines many more named colours; this stub has only automatic, black, white
    ''' and five grays.
    ''' </summary>
    Public Enum WdColor
        wdColorAutomatic = -16777216
        wdColorBlack = 0
        wdColorWhite = 16777215
        wdColorGray05 = 15987699
        wdColorGray10 = 15132390
        wdColorGray15 = 14277081
        wdColorGray20 = 13421772
        wdColorGray25 = 12632256
    End Enum

    Public Enum WdLineWidth
        wdLineWidth025pt = 2
        wdLineWidth050pt = 4
        wdLineWidth075pt = 6
        wdLineWidth100pt = 8
        wdLineWidth150pt = 12
        wdLineWidth225pt = 18
        wdLineWidth300pt = 24
        wdLineWidth450pt = 36
        wdLineWidth600pt = 48
    End Enum

    Public Enum WdParagraphAlignment
        wdAlignParagraphLeft = 0
        wdAlignParagraphCenter = 1
        wdAlignParagraphRight = 2
        wdAlignParagraphJustify = 3
    End Enum

    Public Enum WdPrintOutPages
        wdPrintAllPages = 0
        wdPrintOddPagesOnly = 1
        wdPrintEvenPagesOnly = 2
    End Enum

    Public Enum WdRulerStyle
        wdAdjustNone = 0
        wdAdjustProportional = 1
        wdAdjustFirstColumn = 2
        wdAdjustSameWidth = 3
    End Enum

    Public Enum WdWindowState
        wdWindowStateNormal = 0
        wdWindowStateMaximize = 1
        wdWindowStateMinimize = 2
    End Enum

    ''' <summary>
    ''' Word's WdWordDialog lists many built-in dialogs; this stub keeps only the print dialog, so
    ''' code naming any other member of it will not compile here.
    ''' </summary>
    Public Enum WdWordDialog
        wdDialogFilePrint = 88
    End Enum

End Namespace
