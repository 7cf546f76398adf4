' Shared WinForms helpers that read the machine name and find controls of one exact type. They
' flatten menu items into a list that drives hiding, showing and disabling menus by name. Menu
' name lists come from MySQL.ConnInfo. ShowMenus only ever sets Visible to True, so unlisted items
' stay hidden only if HideAllMenus ran first. The clearing methods link inputs to labels: a
' TextBox, ComboBox or CheckedListBox whose Tag equals a label's Name, ignoring case and outer
' spaces, is reset.
Imports System.ComponentModel

Namespace Info

  Public Class WinApp
    Public Shared Function ComputerName()
      ' An empty string is returned when the machine name cannot be read.
      ComputerName = ""
      Try
        ComputerName = System.Environment.MachineName
      Catch ex As Exception
        Core.Exception.ExceptionMessage(ex.Message, "WinApp.ComputerName")
      End Try
    End Function

    ''' <summary>
    ''' Matches on exact type equality, so subclasses of ctrlType are not collected. The list is
    ''' filled in place, parent before children, and returned. A Nothing parent returns the list
    ''' unchanged.
    ''' </summary>
    Public Shared Function FindControlsRecursive(ByVal list As List(Of Control), ByVal parent As Control, ByVal ctrlType As System.Type) As List(Of Control)
      If parent Is Nothing Then
        Return list
      End If
      If parent.[GetType]() Is ctrlType Then
        list.Add(parent)
      End If
      For Each child As Control In parent.Controls
        FindControlsRecursive(list, child, ctrlType)
      Next
      Return list
    End Function

    ''' <summary>
    ''' Pre-order walk: each item is added before its drop-down items. Only ToolStripMenuItem
    ''' entries are descended into; other items are added as leaves.
    ''' </summary>
    Public Shared Sub GetMenues(Current As ToolStripItem, ByRef menues As List(Of ToolStripItem))
      Try
        menues.Add(Current)
        If TypeOf Current Is ToolStripMenuItem Then
          For Each item As ToolStripItem In CType(Current, ToolStripMenuItem).DropDownItems
            GetMenues(item, menues)
          Next
        End If
      Catch ex As Exception
        Core.Exception.ExceptionMessage(ex.Message, "WinApp.GetMenues")
      End Try
    End Sub

    Public Shared Sub ShowMenus(aForm As Form)
      Try
        Dim vConfiguredMenues As String = MySQL.ConnInfo.GetVisibleMainMenus
        ' An empty list means the module is not registered: an error box is shown and the
        ' application exits.
        If vConfiguredMenues = "" Then
          MessageBox.Show("Šis modulis nėra įrašytas. Programa išsijungs.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
          Application.Exit()
          Exit Sub
        End If
        ' Names are matched trimmed and case-insensitively, so " FileMenu " matches an item named
        ' "filemenu".
        Dim vArray() As String = vConfiguredMenues.Split(",")
        Dim vAllMenues As New List(Of ToolStripItem)
        ' Only MenuStrips directly in aForm.Controls are scanned; strips inside panels or other
        ' containers are not.
        For Each ctrl As Control In aForm.Controls
          If TypeOf ctrl Is MenuStrip Then
            For Each item As ToolStripMenuItem In CType(ctrl, MenuStrip).Items
              GetMenues(item, vAllMenues)
            Next
          End If
        Next

        For Each item As ToolStripItem In vAllMenues
          For Each item2find As String In vArray
            If LCase(Trim(item2find)) = LCase(Trim(item.Name)) Then
              If Not item Is Nothing Then
                item.Visible = True
              End If
            End If
          Next
        Next
      Catch ex As Exception
        ' At design time errors are swallowed silently; at run time they are reported.
        If ComponentModel.LicenseManager.UsageMode <> LicenseUsageMode.Designtime Then
          Core.Exception.ExceptionMessage(ex.Message, "WinApp.ShowMenus")
        End If
      End Try
    End Sub

    ''' <summary>
    ''' Disables listed items that are shown (their own visible state, as ShowMenus sets it, not
    ''' whether their drop-down is open). Hidden items keep their enabled state, so this call
    ''' follows ShowMenus.
    ''' </summary>
    Public Shared Sub DisableMenus(aForm As Form)
      Try
        ' Disable selected menues.
        ' Iterate through all controls on the form.
        Dim vDisabledMenues As String = MySQL.ConnInfo.GetDisabledMainMenus
        ' The comma-separated names use the same matching rule as ShowMenus.
        Dim vArray() As String = vDisabledMenues.Split(",")
        Dim vAllMenues As New List(Of ToolStripItem)
        For Each ctrl As Control In aForm.Controls
          If TypeOf ctrl Is MenuStrip Then
            For Each item As ToolStripMenuItem In CType(ctrl, MenuStrip).Items
              GetMenues(item, vAllMenues)
            Next
          End If
        Next

        For Each item As ToolStripItem In vAllMenues
          For Each item2find As String In vArray
            If LCase(Trim(item2find)) = LCase(Trim(item.Name)) Then
              If Not item Is Nothing And item.Available = True Then
                item.Enabled = False
              End If
            End If
          Next
        Next
      Catch ex As Exception
        If ComponentModel.LicenseManager.UsageMode <> LicenseUsageMode.Designtime Then
          Core.Exception.ExceptionMessage(ex.Message, "WinApp.DisableMenus")
        End If
      End Try
    End Sub

    Public Shared Sub HideAllMenus(aForm As Form)
      Try
        Dim vAllMenues As New List(Of ToolStripItem)
        For Each ctrl As Control In aForm.Controls
          If TypeOf ctrl Is MenuStrip Then
            For Each item As ToolStripMenuItem In CType(ctrl, MenuStrip).Items
              GetMenues(item, vAllMenues)
            Next
          End If
        Next

        For Each item As ToolStripItem In vAllMenues
          ' Items whose Tag is "allwaysvisible" (any case, trimmed) keep their current visibility.
          If Not item Is Nothing And LCase(Trim(item.Tag)) <> "allwaysvisible" Then
            item.Visible = False
          End If
        Next
      Catch ex As Exception
        If ComponentModel.LicenseManager.UsageMode <> LicenseUsageMode.Designtime Then
          Core.Exception.ExceptionMessage(ex.Message, "WinApp.HideAllMenus")
        End If
      End Try
    End Sub

    ''' <summary>
    ''' Disables every shown menu item (its own visible state); hidden items keep their enabled state.
    ''' </summary>
    Public Shared Sub DisableAllMenus(aForm As Form)
      ' Collects items the same way as the other menu routines, then disables across all
      ' MenuStrips on the form.
      Try
        Dim vAllMenues As New List(Of ToolStripItem)
        For Each ctrl As Control In aForm.Controls
          If TypeOf ctrl Is MenuStrip Then
            For Each item As ToolStripMenuItem In CType(ctrl, MenuStrip).Items
              GetMenues(item, vAllMenues)
            Next
          End If
        Next

        For Each item As ToolStripItem In vAllMenues
          If Not item Is Nothing And item.Available = True Then
            item.Enabled = False
          End If
        Next
      Catch ex As Exception
        If ComponentModel.LicenseManager.UsageMode <> LicenseUsageMode.Designtime Then
          Core.Exception.ExceptionMessage(ex.Message, "WinApp.DisableAllMenus")
        End If
      End Try
    End Sub

    ''' <summary>
    ''' For every Label under the owner, resets the controls tagged with that label's Name. A
    ''' TextBox is emptied, a DropDownList combo goes to its first item, a DropDown combo's text is
    ''' emptied and a CheckedListBox is fully unchecked. Simple-style combos are left as they are.
    ''' </summary>
    Public Shared Sub ClearFilter(aOwnerOfControls As Control)
      Try
        If aOwnerOfControls Is Nothing Then Exit Sub
        Dim vAllLabels As New List(Of Control)
        Dim vAllTextBoxes As New List(Of Control)
        Dim vAllComboBoxes As New List(Of Control)
        Dim vAllCheckedListBoxes As New List(Of Control)
        ' Each search uses exact type equality, so subclasses of these control types are not
        ' reset.
        FindControlsRecursive(vAllLabels, aOwnerOfControls, GetType(Label))
        FindControlsRecursive(vAllTextBoxes, aOwnerOfControls, GetType(TextBox))
        FindControlsRecursive(vAllComboBoxes, aOwnerOfControls, GetType(ComboBox))
        FindControlsRecursive(vAllCheckedListBoxes, aOwnerOfControls, GetType(CheckedListBox))

        For Each item As Label In vAllLabels
          For Each text_box As TextBox In vAllTextBoxes
            If LCase(Trim(item.Name)) = LCase(Trim(text_box.Tag)) Then
              text_box.Text = ""
            End If
          Next
          For Each combo_box As ComboBox In vAllComboBoxes
            If LCase(Trim(item.Name)) = LCase(Trim(combo_box.Tag)) Then
              If combo_box.DropDownStyle = ComboBoxStyle.DropDownList Then
                ' On a DropDownList combo with no items this raises an error, which is caught and
                ' reported, and any remaining resets are skipped.
                combo_box.SelectedIndex = 0
              ElseIf combo_box.DropDownStyle = ComboBoxStyle.DropDown Then
                combo_box.Text = ""
              End If
            End If
          Next
          For Each checked_list_box As CheckedListBox In vAllCheckedListBoxes
            If LCase(Trim(item.Name)) = LCase(Trim(checked_list_box.Tag)) Then
              ' Does nothing when the list has no items.
              For i As Integer = 0 To checked_list_box.Items.Count - 1
                checked_list_box.SetItemChecked(i, False)
              Next
            End If
          Next
        Next
      Catch ex As Exception
        Core.Exception.ExceptionMessage(ex.Message, "WinApp.ClearFilter")
      End Try
    End Sub
    ''' <summary>
    ''' Performs the same resets as ClearFilter but only for controls tagged with aLabel's Name. For
    ''' example, clicking a label named lblCity clears a TextBox tagged "lblcity". Labels themselves
    ''' are not searched, and a Nothing aLabel ends in a reported error.
    ''' </summary>
    Public Shared Sub ClearOnLabelClick(aOwnerOfControls As Control, aLabel As Label)
      Try
        If aOwnerOfControls Is Nothing Then Exit Sub
        Dim vAllTextBoxes As New List(Of Control)
        Dim vAllComboBoxes As New List(Of Control)
        Dim vAllCheckedListBoxes As New List(Of Control)
        FindControlsRecursive(vAllTextBoxes, aOwnerOfControls, GetType(TextBox))
        FindControlsRecursive(vAllComboBoxes, aOwnerOfControls, GetType(ComboBox))
        FindControlsRecursive(vAllCheckedListBoxes, aOwnerOfControls, GetType(CheckedListBox))

        For Each text_box As TextBox In vAllTextBoxes
          If LCase(Trim(aLabel.Name)) = LCase(Trim(text_box.Tag)) Then
            text_box.Text = ""
          End If
        Next
        For Each combo_box As ComboBox In vAllComboBoxes
          If LCase(Trim(aLabel.Name)) = LCase(Trim(combo_box.Tag)) Then
            If combo_box.DropDownStyle = ComboBoxStyle.DropDownList Then
              combo_box.SelectedIndex = 0
            ElseIf combo_box.DropDownStyle = ComboBoxStyle.DropDown Then
              combo_box.Text = ""
            End If
          End If
        Next
        For Each checked_list_box As CheckedListBox In vAllCheckedListBoxes
          If LCase(Trim(aLabel.Name)) = LCase(Trim(checked_list_box.Tag)) Then
            For i As Integer = 0 To checked_list_box.Items.Count - 1
              checked_list_box.SetItemChecked(i, False)
            Next
          End If
        Next
      Catch ex As Exception
        Core.Exception.ExceptionMessage(ex.Message, "WinApp.ClearOnLabelClick")
      End Try
    End Sub

  End Class
End Namespace
