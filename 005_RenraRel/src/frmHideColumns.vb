' A dialog lists a DataGridView's columns in a checked list, and checking or unchecking an item
' shows or hides that column straight away. Confirm saves the names of the hidden columns as one
' semicolon-joined registry value, and FromReg reads that value back. Closing always reapplies the
' saved value, so changes made without Confirm are undone. The check-all button swaps between
' checking and unchecking, and ChangeButtonName and CheckIfAllChecked keep its text and the action
' flag in step.
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.Linq
Imports System.Threading
Imports System.Globalization

Imports JalbeRa
Public Class frmHideColumns

    ''' <summary>
    ''' True only while the constructor fills the list, so the ItemCheck handler ignores those
    ''' additions.
    ''' </summary>
    Private loading As Boolean = False
    Private checkButtonName As String = ""
    Private uncheckButtonName As String = ""
    ''' <summary>
    ''' True means the button checks every item; False means it unchecks every item.
    ''' </summary>
    Private action As Boolean = True
    Private loc As Point = New Point()
    ''' <summary>
    ''' Maps a list position to a column Name, because ignored columns leave gaps between list
    ''' positions and column indexes.
    ''' </summary>
    Private IndexToName As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)

    Private Sub frmHideColumns_Load(sender As frmHideColumns, e As EventArgs) Handles Me.Load
        Thread.CurrentThread.CurrentCulture = New CultureInfo(ResMan.Culture, False)
        Me.Text = ResMan.GetResourceString(Me.Name, "")
        For Each c As Control In Me.Controls
            If ResMan.GetResourceString(c.Name, "") <> "" Then c.Text = ResMan.GetResourceString(c.Name, "")
        Next

        checkButtonName = btnCheckAll.Text
        uncheckButtonName = ResMan.GetResourceString("btnUncheckAll", "")
        loc = loc
        ' No location was passed, so the owner's centre is used; this requires Owner to be set.
        If loc = New Point() Then
            loc = New Point(sender.Owner.Location.X + sender.Owner.Width / 2, sender.Owner.Location.Y + sender.Owner.Height / 2)
        End If

        ' If centring on loc would push the dialog past the left or top edge, it is placed at the
        ' owner's corner. For example, with loc.X = 200 and Width = 500, 200 < 250, so the owner's
        ' location is used.
        If (loc.X < Me.Width / 2 Or loc.Y < Me.Height / 2) Then
            Me.Location = Me.Owner.Location
        Else
            Me.Location = New Point(loc.X - Me.Width / 2, loc.Y - Me.Height / 2)
        End If
        ' Sets the button for the initial checks; with every item checked, or with an empty list,
        ' it starts in uncheck mode.
        CheckIfAllChecked()
    End Sub

    Sub New(columns As DataGridViewColumnCollection, Optional ignoreColumns() As Integer = Nothing, Optional loc As Point = Nothing)

        ' This call is required by the designer.
        InitializeComponent()
        Me.loc = loc

        ' Add any initialization after the InitializeComponent() call.
        If Not IsNothing(columns) Then
            Me.Columns = columns

            loading = True
            For Each c As DataGridViewColumn In columns
                If IsNothing(ignoreColumns) OrElse Not ignoreColumns.Contains(c.Index) Then
                    CheckedListBox1.Items.Add(c.HeaderText, c.Visible)
                    ' Subtracts the ignored indexes below this column. For example, with
                    ' ignoreColumns {1,3}, column 4 maps to list position 2.
                    Dim countIgnoredColumns As Integer = 0
                    If Not IsNothing(ignoreColumns) Then
                        For Each i As Integer In ignoreColumns
                            If i < c.Index Then
                                countIgnoredColumns += 1
                            End If
                        Next
                    End If
                    IndexToName.Add(c.Index - countIgnoredColumns, c.Name)
                End If
            Next
            loading = False
        End If


    End Sub

    Private Sub ToReg()

        If IsNothing(Me.Columns) Then
            Exit Sub
        End If
        Dim cols As String = ""
        ' Builds a value such as "Name;Date" from the columns that are hidden now.
        For Each c As DataGridViewColumn In Me.Columns
            If Not c.Visible Then
                If cols = "" Then
                    cols += c.Name
                Else
                    cols += String.Format(";{0}", c.Name)
                End If

            End If
        Next
        ' The key must match the one read in FromReg; it needs a seventh command-line argument. It is
        ' kept under the name of the form whose grid this is, which the Form* windows read back.
        Core.VelroroRegistry.SetVelroroParameter(String.Format("{0}_{1}_VisibleColumns", Environment.GetCommandLineArgs(6), Me.Columns(0).DataGridView.FindForm().Name), cols)
    End Sub

    ''' <summary>
    ''' Shared, so a grid's form can read its hidden columns without opening the dialog.
    ''' </summary>
    Public Shared Function FromReg(formName As String) As String()
        Dim colName As String = Core.VelroroRegistry.GetVelroroParameter(String.Format("{0}_{1}_VisibleColumns", Environment.GetCommandLineArgs(6), formName), "")
        Return colName.Split(";"c)
    End Function

    Private Sub ChangeButtonName()
        If btnCheckAll.Text = checkButtonName Then
            btnCheckAll.Text = uncheckButtonName
            action = False
        Else
            btnCheckAll.Text = checkButtonName
            action = True
        End If
    End Sub

    ''' <summary>
    ''' Puts the button in uncheck mode when every item is checked, and in check mode otherwise.
    ''' </summary>
    Private Sub CheckIfAllChecked()
        If CheckedListBox1.Items.Count = CheckedListBox1.CheckedItems.Count Then
            For i As Integer = 0 To CheckedListBox1.Items.Count - 1

                ' With the counts equal, this checks that each position holds the same item before
                ' treating all as checked.
                If CheckedListBox1.Items(i) <> CheckedListBox1.CheckedItems(i) Then
                    If btnCheckAll.Text = uncheckButtonName Then
                        ChangeButtonName()
                    End If
                    Exit Sub
                End If
            Next
            If btnCheckAll.Text = checkButtonName Then
                ChangeButtonName()
            End If
        Else
            If btnCheckAll.Text = uncheckButtonName Then
                ChangeButtonName()
            End If
        End If
    End Sub

    Private Sub CheckedListBox1_ItemCheck(sender As CheckedListBox, e As ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        If loading Then Exit Sub

        ' Unchecking any item while the button offers uncheck-all turns it back into check-all.
        If btnCheckAll.Text = uncheckButtonName And e.NewValue = CheckState.Unchecked Then 'If not all unseleced but one is uncheck change button text
            ChangeButtonName()
        End If
        ' Converts CheckState to Boolean, so Unchecked hides the column and any other state shows
        ' it, with no wait for Confirm.
        Columns(IndexToName(e.Index)).Visible = e.NewValue
    End Sub

    Private Sub Me_FormClosing(sender As frmHideColumns, e As FormClosingEventArgs) Handles Me.FormClosing
        If IsNothing(Me.Columns) Then
            Exit Sub
        End If
        ' Hidden columns come from the stored value, so only confirmed choices outlast the dialog.
        Dim colThere As String() = FromReg(Me.Columns(0).DataGridView.FindForm().Name)
        For Each c As DataGridViewColumn In Me.Columns
            If colThere.Contains(c.Name) Then
                c.Visible = False
            Else
                c.Visible = True
            End If
        Next
    End Sub

    Public Property Columns As DataGridViewColumnCollection

    ''' <summary>
    ''' With no columns, nothing is saved.
    ''' </summary>
    Private Sub BtnConfirm_Click(sender As Object, e As EventArgs) Handles btnConfirm.Click
        If IsNothing(Me.Columns) Then
            Me.Close()
            Exit Sub
        End If
        ' Saves before closing, because the closing handler reapplies whatever is stored.
        ToReg()
        Me.Close()
    End Sub

    Private Sub BtnCheckAll_Click(sender As Object, e As EventArgs) Handles btnCheckAll.Click
        ' Each SetItemChecked raises ItemCheck, which updates the column. When unchecking, the
        ' first ItemCheck already flips the button, which is why the later flip is guarded.
        If action Then
            For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                If Not CheckedListBox1.GetItemChecked(i) Then
                    CheckedListBox1.SetItemChecked(i, True)
                End If
            Next
            ChangeButtonName()
        Else
            For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                If CheckedListBox1.GetItemChecked(i) Then
                    CheckedListBox1.SetItemChecked(i, False)
                End If
            Next
            If btnCheckAll.Text = uncheckButtonName Then
                ChangeButtonName()
            End If
        End If
    End Sub
End Class
