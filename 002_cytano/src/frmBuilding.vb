' Loads a list of projects from a MySQL stored procedure and shows them in a list box, where each
' entry's value is the project id and its display text is the name. When the form loads, it
' restores three checkbox states from saved parameters. A saved flag can make it fill the grid
' through GetDgvText as soon as the form opens. Otherwise, clicking the button fills the grid for
' the selected project.
Option Strict On
Imports System.ComponentModel
Imports JalbeRa.Core
Imports JalbeRaExcel
Imports GarveDex
Imports Microsoft.Reporting.WinForms
Imports MySql.Data.MySqlClient
Partial Public Class frmBuilding
    Inherits ValsaTix.frmAny

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents btnClearDate As Button
    Friend WithEvents btnClearFilter As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents CheckBox3 As CheckBox

    ''' <summary>
    ''' Holds the id and name pairs read in Form_Load, which also fill the list box; it is cleared
    ''' before each read.
    ''' </summary>
    Dim projektai As New List(Of Projektas)
    Dim arguments() As String = Environment.GetCommandLineArgs
    ''' <summary>
    ''' Set True only at the very end of Form_Load, after the checkbox states have been restored.
    ''' </summary>
    Dim trigger As Boolean
    Dim fileLoc As String

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If LicenseManager.UsageMode = LicenseUsageMode.Designtime Then InitializeComponent()
            Me.ShowIcon = True
            ' DoubleBuffered is not public on DataGridView, so it is set through reflection to
            ' reduce flicker when the grid redraws.
            DataGridView1.GetType.InvokeMember("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.SetProperty, Nothing, DataGridView1, New Object() {True})
            ListBox1.Items.Clear()
            ' These map to the Key and Value properties of the DictionaryEntry items added later,
            ' so the list shows names while each value is the project id.
            ListBox1.ValueMember = "Key"
            ListBox1.DisplayMember = "Value"

            Dim cn As MySqlConnection = cnMain.Connection

            ' The shared connection is opened only if needed and is closed again after the read.
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If

            Dim sql As String = "call prc_get_projects('-1','1','')"

            Using cmd As New MySqlCommand(sql, cn)
                Using reader As MySqlDataReader = cmd.ExecuteReader
                    projektai.Clear()
                    Do While reader.Read
                        Dim p As New Projektas With {.id = CInt(reader("proj_id")),
                                                    .pavadinimas = Charc_swli(CStr(reader("proj_pavad")))}
                        projektai.Add(p)
                    Loop
                    reader.Close()
                End Using
            End Using

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If

            ' Each saved key joins command-line element 6, the form name and a suffix; the default
            ' "0" leaves the box unchecked.
            If VelroroRegistry.GetVelroroParameter($"{arguments(6)}_{Me.Name}_cbPriskaitymai", "0") = "1" Then
                CheckBox1.Checked = True
            End If

            If VelroroRegistry.GetVelroroParameter($"{arguments(6)}_{Me.Name}_cbPVM", "0") = "1" Then
                CheckBox2.Checked = True
            End If

            If VelroroRegistry.GetVelroroParameter($"{arguments(6)}_{Me.Name}_cbDarbai", "0") = "1" Then
                CheckBox3.Checked = True
            End If

            For Each p In projektai
                ListBox1.Items.Add(New DictionaryEntry(p.id, p.pavadinimas))
            Next

            ' Preselecting the first project lets the button's check pass without the user
            ' choosing one.
            If ListBox1.Items.Count <> 0 Then
                ListBox1.SelectedIndex = 0
            End If

            Try
                fileLoc = $"{NavigateBackwards(Application.StartupPath, 2)}\Ataskaitos\Projektai"
            Catch ex As System.Exception

            End Try
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "FormProjectReport_Load")
        End Try

        ' This sits after the outer Try, so it runs even if loading the projects failed.
        If VelroroRegistry.GetVelroroParameter($"{arguments(6)}_{Me.Name}_FillFormAfterOpeningIt", "0") = "1" Then
            GetDgvText()
        End If
        trigger = True
    End Sub
    Private Sub Listbox1_selectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
    End Sub
    Private Sub Perziureti_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' An empty or unselected list gives SelectedIndex -1, so GetDgvText is skipped.
            If ListBox1.Items.Count <> 0 And ListBox1.SelectedIndex <> -1 Then
                GetDgvText()
            End If
        Catch ex As System.Exception
            ExceptionMessage(ex.Message, "Perziureti_Click")
            Me.Enabled = True
            Exit Sub
        End Try
    End Sub

End Class
