' Stand-in for the host program Microsoft Excel (Microsoft.Office.Interop.Excel): the enums and
' constants the project's callers use, with Excel's own values.
Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Only seven of Excel's Constants are here, each with Excel's value; Excel's own enum has many
    ''' more.
    ''' </summary>
    Public Enum Constants
        xlCenter = -4108
        xlLeft = -4131
        xlRight = -4152
        xlTop = -4160
        xlBottom = -4107
        xlJustify = -4130
        xlGeneral = 1
    End Enum

    Public Enum XlHAlign
        xlHAlignCenter = -4108
        xlHAlignCenterAcrossSelection = 7
        xlHAlignDistributed = -4117
        xlHAlignFill = 5
        xlHAlignGeneral = 1
        xlHAlignJustify = -4130
        xlHAlignLeft = -4131
        xlHAlignRight = -4152
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
        xlDash = -4115
        xlDashDot = 4
        xlDashDotDot = 5
        xlDot = -4118
        xlDouble = -4119
        xlSlantDashDot = 13
        xlLineStyleNone = -4142
    End Enum

    Public Enum XlBorderWeight
        xlHairline = 1
        xlThin = 2
        xlMedium = -4138
        xlThick = 4
    End Enum

    Public Enum XlBordersIndex
        xlDiagonalDown = 5
        xlDiagonalUp = 6
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
        xlInsideVertical = 11
        xlInsideHorizontal = 12
    End Enum

    Public Enum XlInsertShiftDirection
        xlShiftDown = -4121
        xlShiftToRight = -4161
    End Enum

    Public Enum XlWindowState
        xlMaximized = -4137
        xlMinimized = -4140
        xlNormal = -4143
    End Enum

    Public Enum XlBuiltInDialog
        xlDialogPrint = 8
    End Enum

End Namespace
