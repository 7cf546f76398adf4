' Stand-in for the outside report renderer Microsoft.Reporting.WinForms (ReportViewer), with
' only the members the project calls. It renders no .rdlc: ReportViewer is a plain control
' that, on RefreshReport, shows the report's display name, the parameters set (name = value)
' and the first data source's Value in a read-only grid.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel

Namespace Microsoft.Reporting.WinForms
    Public Enum ProcessingMode
        Local = 0
        Remote = 1
    End Enum

    Public Class ReportParameter
        Public Sub New(name As String, value As String)
            Me.Name = name
            Values.Add(value)
        End Sub

        Public Property Name As String
        Public ReadOnly Property Values As New StringCollection()
    End Class

    Public Class ReportDataSource
        Public Sub New()
        End Sub

        Public Sub New(name As String, dataSourceValue As Object)
            Me.Name = name
            Value = dataSourceValue
        End Sub

        Public Property Name As String
        Public Property Value As Object
    End Class

    Public NotInheritable Class ReportDataSourceCollection
        Inherits Collection(Of ReportDataSource)
    End Class

    Public MustInherit Class Report
        Public Property DisplayName As String = ""

        ' Parameters keep the order they were first set in; setting one again replaces its value.
        Private ReadOnly parameterList As New List(Of ReportParameter)

        Public Sub SetParameters(parameters As IEnumerable(Of ReportParameter))
            For Each p In parameters
                Dim i = parameterList.FindIndex(Function(x) String.Equals(x.Name, p.Name, StringComparison.OrdinalIgnoreCase))
                If i >= 0 Then parameterList(i) = p Else parameterList.Add(p)
            Next
        End Sub

        Friend ReadOnly Property ParametersSet As List(Of ReportParameter)
            Get
                Return parameterList
            End Get
        End Property
    End Class

    Public NotInheritable Class LocalReport
        Inherits Report

        Public ReadOnly Property DataSources As New ReportDataSourceCollection()
        Public Property ReportEmbeddedResource As String
    End Class

    Public Class DrillthroughEventArgs
        Inherits CancelEventArgs

        Public Sub New(reportPath As String, report As Report)
            Me.ReportPath = reportPath
            Me.Report = report
        End Sub

        Public ReadOnly Property ReportPath As String
        Public ReadOnly Property Report As Report
    End Class

    Public Delegate Sub DrillthroughEventHandler(sender As Object, e As DrillthroughEventArgs)

    Public Class ReportViewer
        Inherits UserControl

        ' Raised by the real renderer when a drillthrough link is clicked; this stand-in shows
        ' no links, so it is never raised here.
        Public Event Drillthrough As DrillthroughEventHandler

        Private ReadOnly titleLabel As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 24, .TextAlign = ContentAlignment.MiddleLeft, .Font = New Font("Microsoft Sans Serif", 9.75!, FontStyle.Bold)}
        Private ReadOnly parametersList As New ListBox With {.Dock = DockStyle.Top, .Height = 80, .IntegralHeight = False, .Name = "Parameters"}
        Private ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .Name = "Data"}

        Public Sub New()
            Controls.Add(grid)
            Controls.Add(parametersList)
            Controls.Add(titleLabel)
        End Sub

        Public ReadOnly Property LocalReport As New LocalReport()
        Public Property ProcessingMode As ProcessingMode = ProcessingMode.Local

        Public Sub RefreshReport()
            titleLabel.Text = LocalReport.DisplayName
            parametersList.BeginUpdate()
            parametersList.Items.Clear()
            For Each p In LocalReport.ParametersSet
                parametersList.Items.Add(p.Name & " = " & String.Join(", ", p.Values.Cast(Of String)()))
            Next
            parametersList.EndUpdate()
            Dim value As Object = If(LocalReport.DataSources.Count > 0, LocalReport.DataSources(0).Value, Nothing)
            If TypeOf value Is DataSet Then
                Dim ds = DirectCast(value, DataSet)
                value = If(ds.Tables.Count > 0, ds.Tables(0), Nothing)
            End If
            grid.DataSource = Nothing
            grid.DataSource = value
        End Sub
    End Class
End Namespace
