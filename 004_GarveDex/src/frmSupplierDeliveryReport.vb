' A report window that lists supplier deliveries, filtered by order date, posting (income) date
' and supplier. On load it sets resource texts and sets default date ranges from stored
' parameters. On show it fills the supplier combo, restores the two date-filter checkboxes from
' the registry, enables the matching pickers and, by default, runs the report at once. The preview
' button builds a parameterized stored-procedure call and passes the command and connection to the
' grid control ucdgvList. The checkbox states are written back to the registry on closing. The
' supplier combo adds type-ahead completion through a flag shared by its KeyDown and TextChanged
' handlers, and shows a tooltip for text wider than the control.
Imports System.Windows.Forms
Imports ValsaTix
Imports JalbeRa

Public Class frmSupplierDeliveryReport
    Inherits frmPanelDGVBase
    ''' <summary>
    ''' Type-ahead switch shared by cmbSupplier_KeyDown and cmbSupplier_TextChanged. It starts as
    ''' False, so programmatic text changes before any key press are never completed. Delete and
    ''' Backspace set it to False, so text the user is erasing is not completed again at once.
    ''' </summary>
    Dim match As Boolean

#Region " Loading form functions "

    ''' <summary>
    ''' Load runs before Shown, so the captions and default date ranges are already set when Shown
    ''' restores the checkboxes and may run the report. A failure here is only reported, and the
    ''' form still opens.
    ''' </summary>
    Private Sub frmSupplierDeliveryReport_Load(ByVal sender As System.Object,
                                           ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' Calling the method to do the initial settings.
            Call SetUI()
            Call SetIntervalsOfDates()

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport.Load")
        End Try
    End Sub

    Private Sub frmSupplierDeliveryReport_Shown(ByVal sender As System.Object,
                                            ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Dim choice As String = ""

            Cursor = Cursors.WaitCursor

            ucdgvList.DGVSelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Lets the wait cursor and the pending layout paint before the blocking database calls
            ' that follow.
            Application.DoEvents()

            ' Pripildom cmbSupplier
            Call FillcmbSupplier()

            ' Registry parameters search and use
            Call FromRegistry()

            ' dtpPostDateFrom, dtpOrderDateFrom etc.
            Call cbGetDateFrom_CheckedChanged(Nothing, Nothing)

            ' Reading the "Fill form with data on load" parameter and see what we do.
            choice = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "cbFillSupplierDeliveryReportOnFormLoad", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg, "")
            ' A missing parameter comes back as the empty default and counts the same as "1", so
            ' the report runs on show unless some other value is stored. Shown's own sender is
            ' passed, so any error message from the preview names the form.
            If Trim(choice) = "1" OrElse Trim(choice) = "" Then
                btnPreview_Click(sender, e)
            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport.Shown")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Saving the checkbox states here is what lets FromRegistry restore them the next time the
    ''' form opens.
    ''' </summary>
    Private Sub frmSupplierDeliveryReport_FormClosing(ByVal sender As System.Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Params to the registry saving
            Call ToRegistry()

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport.FormClosing")
        End Try
    End Sub

#End Region

#Region "Checkboxes"

    ''' <summary>
    ''' One handler serves both checkboxes and re-applies both groups every time. Shown also calls
    ''' it directly after FromRegistry, because restoring a checkbox to its current value raises no
    ''' CheckedChanged event, and the pickers would otherwise keep their designer state.
    ''' </summary>
    Private Sub cbGetDateFrom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPostDate.CheckedChanged, cbOrderDate.CheckedChanged
        Try

            dtpPostDateFrom.Enabled = cbPostDate.Checked
            dtpPostDateTo.Enabled = cbPostDate.Checked

            laPostDateFrom.Enabled = cbPostDate.Checked
            laPostDateTo.Enabled = cbPostDate.Checked

            dtpOrderDateFrom.Enabled = cbOrderDate.Checked
            dtpOrderDateTo.Enabled = cbOrderDate.Checked

            laOrderDateFrom.Enabled = cbOrderDate.Checked
            laOrderDateTo.Enabled = cbOrderDate.Checked

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport." + sender.name + "_CheckedChanged")
        End Try
    End Sub

#End Region

#Region "Registry"

    ''' <summary>
    ''' Each From picker is set to a stored day count before today. An empty or "NULL" value falls
    ''' back to 30 days. For example, "14" becomes CInt(14 * -1) = -14 and is passed to
    ''' DateByDaysFromNow. A non-numeric value throws inside the conversion, and the steps after it,
    ''' including the To dates, are then skipped.
    ''' </summary>
    Private Sub SetIntervalsOfDates()
        Try
            Dim param As String = ""

            ' The date intervals are read from the parameters
            param = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "nudPostingDatesIntervalSupplierDeliveryReport", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg, "")
            If Trim(param) = "" Or Trim(param) = "NULL" Then
                dtpPostDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(-30)
            Else
                dtpPostDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(CInt(param * (-1)))
            End If

            param = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "nudOrdersDatesIntervalSupplierDeliveryReport", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg, "")
            If Trim(param) = "" Or Trim(param) = "NULL" Then
                dtpOrderDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(-30)
            Else
                dtpOrderDateFrom.Value = Core.DateFunctions.DateByDaysFromNow(CInt(param * (-1)))
            End If

            ' Both To pickers always start at the current moment, whatever intervals were stored.
            dtpPostDateTo.Value = Date.Now
            dtpOrderDateTo.Value = Date.Now

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport.SetIntervalsOfDates")
        End Try
    End Sub

    ''' <summary>
    ''' Only an exact "1" checks a box. A missing key returns the empty default and leaves the box
    ''' unchecked. Keys combine the form name and the control name, matching those written by
    ''' ToRegistry.
    ''' </summary>
    Private Sub FromRegistry()
        Try

            ' Parameters read from registry
            cbPostDate.Checked = If(Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbPostDate.Name, "") = "1", True, False)
            cbOrderDate.Checked = If(Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbOrderDate.Name, "") = "1", True, False)

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport.FromRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' Writes "1" or "0" under the same form-and-control keys that FromRegistry reads.
    ''' </summary>
    Private Sub ToRegistry()
        Try

            ' Parameters saved to the registry
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbPostDate.Name, If(cbPostDate.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbOrderDate.Name, If(cbOrderDate.Checked, "1", "0"))

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport.ToRegistry")
        End Try
    End Sub

#End Region

#Region "Fill"

    ''' <summary>
    ''' Index 0 always holds a blank ValueText with value 0. FillSupplierDeliveryReportList treats
    ''' that index as "no supplier filter". A null adrid becomes 0 and a null username becomes an
    ''' empty text before Charc_swli is applied. The Finally block closes the connection even when
    ''' the query fails.
    ''' </summary>
    Private Sub FillcmbSupplier()
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim Sql As String = "call prc_get_suppliers()"

            cmbSupplier.Items.Clear()
            cmbSupplier.Items.Add(New Core.ValueText(0, ""))

            Using MySqlCommand As New MySql.Data.MySqlClient.MySqlCommand(Sql, cn.Connection)
                MySqlCommand.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()

                Using DataReader = MySqlCommand.ExecuteReader()
                    While DataReader.Read()
                        cmbSupplier.Items.Add(New Core.ValueText(CInt(If(IsDBNull(DataReader.Item("adrid")), "0", DataReader.Item("adrid"))),
                                                             Core.CharsConversions.Charc_swli(CStr(If(IsDBNull(DataReader.Item("username")), "", DataReader.Item("username"))))))
                    End While
                    DataReader.Close()
                End Using
            End Using

            ' Selecting the blank entry raises TextChanged with empty text, which returns without
            ' completing.
            cmbSupplier.SelectedIndex = 0

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport.FillcmbSupplier")
        Finally
            cn.Connection.Close()
        End Try

    End Sub

#End Region

#Region "User interface"

    ''' <summary>
    ''' The base settings are applied first, then the resource texts, each with its fallback given
    ''' in the call. Both "to" labels share the laDateTo key.
    ''' </summary>
    Protected Overrides Sub SetUI()
        Try

            ' Let's set the overall initial settings of the interface
            MyBase.SetUI()

            ' And those that depend on the resources
            With ResMan
                Me.Text = .GetResourceString("tsmiSupplierDeliveryReport", "Tiekėjo pristatymo ataskaita")

                gbPeriods.Text                  = .GetResourceString("gbPeriods", "Laikotarpiai")
                laOrderDateFrom.Text            = .GetResourceString("laOrderDateFrom", "Užsakymo data nuo")
                laOrderDateTo.Text              = .GetResourceString("laDateTo", "iki")
                laPostDateFrom.Text             = .GetResourceString("laPostDateFrom", "Pajamavimo data nuo")
                laPostDateTo.Text               = .GetResourceString("laDateTo", "iki")
                laSupplier.Text                 = .GetResourceString("laSupplier", "Tiekėjas")
                laClearFilterCriteria.Text      = .GetResourceString("laClearFilterCriteria", "Išvalyti filtro kriterijus")

                btnPreview.Text                 = .GetResourceString("Preview", "Peržiūra")

            End With

            ' ucDGV setting
            With ucdgvList
                .btnPrintText                   = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText              = ResMan.GetResourceString("Export", "Eksportas")
            End With

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport.SetUI")
        End Try
    End Sub


    ''' <summary>
    ''' Used both by the button and by Shown when the auto-fill parameter allows it. After the list
    ''' is rebuilt, focus moves to the grid and its filter information is refreshed.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try

            Cursor = Cursors.WaitCursor

            ' The list is filled
            Call FillSupplierDeliveryReportList()
            ucdgvList.SetFocusDGV()
            ucdgvList.SetFilterConditionInfo()

            Application.DoEvents()

        Catch ex As Exception
            Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport." + sender.name + "_Click")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Loading data to bind source"

    ''' <summary>
    ''' Returns silently, with no message and the grid untouched, when the stored procedure is
    ''' missing from the database.
    ''' </summary>
    Private Sub FillSupplierDeliveryReportList()
        Dim cn As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")

        Try

            If Not JalbeRa.MySQL.DB.ExistStoredProcedure("prc_supplier_delivery_report", cn.Connection) Then
                Exit Sub
            End If

            Dim Sql As String = "call prc_supplier_delivery_report(@p_order_date_from, @p_order_date_to, @p_filter_by_order_dates, @p_income_date_from, @p_income_date_to, @p_filter_by_income_dates, @p_supplier_id)"

            Using cn.Connection
                Using mySqlCommand As New MySql.Data.MySqlClient.MySqlCommand()
                    With mySqlCommand
                        .Connection = cn.Connection
                        .CommandText = Sql
                        .CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout()

                        ' All four dates are always sent as yyyy/MM/dd text, even when their
                        ' checkbox is off. The "1"/"0" flags tell the procedure which range to
                        ' apply.
                        .Parameters.AddWithValue("@p_order_date_from", dtpOrderDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_order_date_to", dtpOrderDateTo.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_filter_by_order_dates", If(cbOrderDate.Checked, "1", "0"))
                        .Parameters.AddWithValue("@p_income_date_from", dtpPostDateFrom.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_income_date_to", dtpPostDateTo.Value.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("@p_filter_by_income_dates", If(cbPostDate.Checked, "1", "0"))
                        ' Any entry past the blank first item sends its trimmed ValueText.Value.
                        ' For example, a supplier loaded with adrid 17 sends "17". Index 0, or no
                        ' selection (-1), sends "-1".
                        .Parameters.AddWithValue("@p_supplier_id", If(cmbSupplier.SelectedIndex > 0, Trim(CType(cmbSupplier.Items.Item(cmbSupplier.SelectedIndex), Core.ValueText).Value.ToString()), "-1"))
                    End With

                    Dim Sql1 As String = JalbeRa.MySQL.DB.CommandAsString(mySqlCommand)
                    Sql1 = JalbeRa.MySQL.DB.CommandAsStringApho(mySqlCommand)

                    ' Call the initialization procedure
                    '   ucDGV setting
                    With ucdgvList
                        ' Hands the prepared command and its connection to the grid control,
                        ' together with the procedure name, the culture, the resources path, the
                        ' form title as caption and the filter panel.
                        .Initialize(cn,
                                    mySqlCommand,
                                    "prc_supplier_delivery_report",
                                    "0",
                                    9,
                                    ResMan.Culture,
                                    strResourcesPath,
                                    Me.Text,
                                    SplitContainerHorizontalOuter.Panel1,
                                    "resource",
                                    DataGridViewSelectionMode.FullRowSelect)
                        ' The subtitle joins the main company name, code and address read from the
                        ' Windows registry, separated by "; ".
                        .ReportSubtitle = JalbeRa.MySQL.ConnInfo.GetMainCompNameFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompCodeFromWinReg & "; " & JalbeRa.MySQL.ConnInfo.GetMainCompAddrFromWinReg
                    End With

                End Using
            End Using
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport.FillOrdersDelaysReportList")
        Finally
            cn.Connection.Close()
        End Try
    End Sub

#End Region

#Region "Click, Leave and MouseEnter events"

    ''' <summary>
    ''' Delegates to Info.WinApp.ClearFilter for every filter control in the upper panel.
    ''' </summary>
    Private Sub laClearFilterCriteria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles laClearFilterCriteria.Click
        Try
            ' ClearFilter
            Info.WinApp.ClearFilter(SplitContainerHorizontalOuter.Panel1)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport." + sender.name + "_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Wipes the whole group box with the system control colour and redraws only its caption at the
    ''' top-left corner in black. The box therefore shows its text without the standard frame line.
    ''' </summary>
    Private Sub gbPeriods_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles gbPeriods.Paint
        Try
            Dim gbPeriods As GroupBox = CType(sender, GroupBox)

            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(gbPeriods.Text, gbPeriods.Font, Brushes.Black, 0, 0)

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport." + sender.name + "_Paint")
        End Try
    End Sub

    ''' <summary>
    ''' Passes the clicked label and the filter panel to Info.WinApp.ClearOnLabelClick. The type
    ''' check keeps any other sender from reaching that call.
    ''' </summary>
    Private Sub laSupplier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles laSupplier.Click
        Try
            If TypeOf sender Is Label Then
                Info.WinApp.ClearOnLabelClick(SplitContainerHorizontalOuter.Panel1, CType(sender, Label))
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport." + sender.name + "_Click")
        End Try
    End Sub

#End Region

#Region "cmb"

    ''' <summary>
    ''' Runs before the text changes, so the flag it sets governs the TextChanged event caused by
    ''' this same key.
    ''' </summary>
    Private Sub cmbSupplier_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbSupplier.KeyDown
        Try
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Delete
                    match = False
                Case Windows.Forms.Keys.Back
                    match = False
                Case Else
                    match = True
            End Select
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport." + sender.name + "_KeyDown")
        End Try
    End Sub

    ''' <summary>
    ''' Completes the typed prefix with the first item, in list order, whose ToString starts with
    ''' it, ignoring case. The full item text replaces the typed text. SendKeys then moves the caret
    ''' back over the added characters and shift+End selects them, so the next keystroke overwrites
    ''' the suggestion. For example, typing "AB" against "ABC Ltd" sends {left 5}+{End}.
    ''' </summary>
    Private Sub cmbSupplier_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSupplier.TextChanged
        Try

            If match = True Then

                If TypeOf sender Is ComboBox Then
                    Dim cmb As ComboBox = CType(sender, ComboBox)

                    ' Every string starts with the empty string, so without this check blank text
                    ' would always complete to the first item.
                    If Trim(cmb.Text) = "" Then
                        Exit Sub
                    End If

                    Dim iText As Short = Len(cmb.Text)

                    For Each iCmbVt As Core.ValueText In cmb.Items
                        If iCmbVt.ToString.ToUpper.StartsWith(cmb.Text.ToUpper) Then
                            cmb.Text = iCmbVt.Text
                            cmb.Focus()
                            Windows.Forms.SendKeys.Send("{left " & Len(cmb.Text) - iText & "}+{End}")
                            Exit For
                        End If
                    Next

                    cmb = Nothing
                End If
            End If


        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport." + sender.name + "_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' One tooltip is shared by the hover handlers. The graphics object used for measuring text is
    ''' replaced on every mouse entry.
    ''' </summary>
    Dim tt As New ToolTip
    Dim g As Graphics

    ''' <summary>
    ''' Shows the full text as a tooltip only when it does not fit the control. For a ComboBox, the
    ''' text is measured with the form's graphics, so text measuring 240 pixels in a 200-pixel combo
    ''' gets a tooltip. The TextBoxBase branch instead checks whether the first or last character
    ''' position falls past the control's width.
    ''' </summary>
    Private Sub cmbSupplier_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSupplier.MouseEnter
        Try

            If TypeOf sender Is TextBoxBase Then
                tt.Hide(CType(sender, TextBoxBase))
                tt.SetToolTip(CType(sender, TextBoxBase), String.Empty)
                With CType(sender, TextBoxBase)
                    If .Text <> tt.GetToolTip(CType(sender, TextBoxBase)) Then
                        ' Here we check two points of the control (first and last). If at least one is not visible, we show the tooltip
                        Dim iFirstChar As Point = .GetPositionFromCharIndex(0)
                        Dim iLastChar As Point = .GetPositionFromCharIndex(.Text.Replace(vbCrLf, "").Replace(vbCr, "").Length - 1)
                        If iFirstChar.X > .Width OrElse iLastChar.X > .Width Then
                            tt.SetToolTip(CType(sender, TextBoxBase), .Text)
                            tt.Show(.Text, CType(sender, TextBoxBase))
                        End If
                    End If
                End With
            ElseIf TypeOf sender Is ComboBox Then
                ' The previous graphics object is disposed before a new one is created, so
                ' repeated hovering keeps at most one alive.
                If g IsNot Nothing Then g.Dispose()
                g = Graphics.FromHwnd(Me.Handle)
                tt.SetToolTip(CType(sender, ComboBox), String.Empty)
                tt.Hide(CType(sender, ComboBox))
                With CType(sender, ComboBox)
                    If .Text <> tt.GetToolTip(CType(sender, ComboBox)) Then
                        ' We check whether the combo box text is wider than the control
                        If g.MeasureString(.Text.Replace(vbCrLf, "").Replace(vbCr, ""), .Font).Width > .Size.Width Then
                            tt.SetToolTip(CType(sender, ComboBox), .Text)
                            tt.Show(.Text, CType(sender, ComboBox))
                        End If
                    End If
                End With
            End If

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport." + sender.name + "_MouseEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Hides and clears the tooltip so that old text cannot reappear the next time the pointer
    ''' enters.
    ''' </summary>
    Private Sub cmbSupplier_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSupplier.MouseLeave
        Try
            With tt
                If TypeOf sender Is TextBoxBase Then
                    .Hide(CType(sender, TextBoxBase))
                    .SetToolTip(CType(sender, TextBoxBase), String.Empty)
                ElseIf TypeOf sender Is ComboBox Then
                    .Hide(CType(sender, ComboBox))
                    .SetToolTip(CType(sender, ComboBox), String.Empty)
                End If
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmSupplierDeliveryReport." + sender.name + "_MouseLeave")
        End Try
    End Sub

#End Region


End Class
