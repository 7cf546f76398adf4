Imports System.Drawing.Printing

Namespace Core

Public Class Printer

    Public Shared Function GetPrinterList() As String()
        Dim printers = New List(Of String)()

        For Each printer As String In PrinterSettings.InstalledPrinters
            printers.Add(printer)
        Next

        Return printers.ToArray()
    End Function

    Public Shared Function GetDefaultPrinterName() As String
        ' A new PrinterSettings starts on the system default printer, so its PrinterName is the
        ' default printer's name.
        Dim settings = New PrinterSettings()

        Return settings.PrinterName
    End Function

    Public Shared Sub SetDefaultPrinterName(ByVal Name As String)
        ' Only an exact match among the installed printer names is passed to the Win32 call.
        If GetPrinterList().Contains(Name) Then
            SetDefaultPrinter(Name)
        End If
    End Sub

    ''' <summary>
    ''' CharSet Auto makes the runtime bind to the Unicode entry point of winspool's
    ''' SetDefaultPrinter on current Windows.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("winspool.drv", EntryPoint:="SetDefaultPrinter", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)>
    Private Shared Function SetDefaultPrinter(ByVal Name As String) As Boolean
    End Function

End Class
End Namespace
