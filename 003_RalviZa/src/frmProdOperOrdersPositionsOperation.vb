' Shows a grid of positions for one production operation of an order, filtered by product code and
' name through a MySQL stored procedure. Load sets the captions. Shown restores the filter options
' saved for this form and then runs the same preview as the button, so the grid is filled once on
' opening, and closing writes the options back. The public fields uzid, chid and OrderNum must be
' set before the form is shown, because the title and the procedure call read them. Cell painting
' and formatting handlers then color rows from a WareStateColor column returned by the query,
' using the column index held in WareNameColumnId.
Imports System.Windows.Forms
Imports JalbeRa.Info
Imports JalbeRa.MySQL
Imports JalbeRa.Core
Imports JalbeRa.Region
Imports MySql.Data.MySqlClient

Public Class frmProdOperOrdersPositionsOperation
	''' <summary>
	''' One tooltip is shared by the hover handlers; each enter and leave clears it before deciding
	''' whether to show the full text.
	''' </summary>
	Private tt As New ToolTip
	''' <summary>
	''' Kept between hovers so the previous Graphics can be disposed before a new one is made for
	''' measuring combo box text.
	''' </summary>
	Private g As Graphics
	Public uzid As String = "0"
	Public OrderNum As String = ""
	Public chid As String = "0"
	''' <summary>
	''' Column index of the ware name, compared with e.ColumnIndex in cell formatting; the default
	''' "5" holds until the grid supplies a ware_name_column_id value.
	''' </summary>
	Private WareNameColumnId As String = "5"

	Private Sub frmProdOperOrdersPositionsOperation_Load(sender As Object, e As EventArgs) Handles Me.Load
		Try
			Cursor.Current = Cursors.WaitCursor

			SetUI()
		Catch ex As Exception
			Cursor.Current = Cursors.Default
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation." + CType(sender, Object).name + "_Click")
		Finally
			Cursor.Current = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Preview starts here rather than in Load, so the form is already visible when the query runs.
	''' </summary>
	Private Sub frmProdOperOrdersPositionsOperation_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		Try
			Me.Cursor = Cursors.WaitCursor

			FromRegistry()

			' Lets pending paint messages run so the restored options and the empty form appear
			' before the query blocks the UI thread.
			Application.DoEvents()

			btnPreview_Click(sender, e)

		Catch ex As Exception
			Me.Cursor = Cursors.Default
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation.Shown")
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Errors while saving are only reported; closing is not cancelled.
	''' </summary>
	Private Sub frmProdOperOrdersPositionsOperation_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Try
			ToRegistry()
		Catch ex As Exception
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation.FormClosing")
		End Try
	End Sub
	Private Sub FromRegistry()
		Try
			' Settings are stored as "1" or "0" under keys made of the form name and the control
			' name, such as "frmProdOperOrdersPositionsOperation.cbFullExact". The first radio
			' button is checked when its stored value is "1", "0" or empty.
			rbFilterFromBegin.Checked = (VelroroRegistry.GetVelroroParameter(Me.Name + "." + rbFilterFromBegin.Name, "") = "1" OrElse
										 VelroroRegistry.GetVelroroParameter(Me.Name + "." + rbFilterFromBegin.Name, "") = "") OrElse
										VelroroRegistry.GetVelroroParameter(Me.Name + "." + rbFilterFromBegin.Name, "") = "0"

			rbFilterByFragment.Checked = (VelroroRegistry.GetVelroroParameter(Me.Name + "." + rbFilterByFragment.Name, "") = "1")
			cbFullExact.Checked = (VelroroRegistry.GetVelroroParameter(Me.Name + "." + cbFullExact.Name, "") = "1")
		Catch ex As Exception
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation.FromRegistry")
		End Try
	End Sub
	''' <summary>
	''' Writes the same keys that FromRegistry reads, so the two must keep matching names and
	''' "1"/"0" values.
	''' </summary>
	Private Sub ToRegistry()
		Try
			VelroroRegistry.SetVelroroParameter(Me.Name + "." + rbFilterFromBegin.Name, If(rbFilterFromBegin.Checked, "1", "0"))
			VelroroRegistry.SetVelroroParameter(Me.Name + "." + rbFilterByFragment.Name, If(rbFilterByFragment.Checked, "1", "0"))
			VelroroRegistry.SetVelroroParameter(Me.Name + "." + cbFullExact.Name, If(cbFullExact.Checked, "1", "0"))
		Catch ex As Exception
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation.ToRegistry")
		End Try
	End Sub
	Protected Overrides Sub SetUI()
		Try
			' Base captions are set first; the fallback string after each resource key is used
			' when that resource is not found.
			MyBase.SetUI()

			With ResMan
				Me.Text = .GetResourceString("OperationsWorkflowAccountsOrderPositionsOperation", "Operacijų eiga (viena operacija) - Projektas") + " '" + OrderNum + "'"

				gbProducts.Text = .GetResourceString("gbProductionProducts", "Gaminiai")
				laProductName.Text = .GetResourceString("laProductionProductName", "Gaminio pavadinimas")
				laProductCode.Text = .GetResourceString("laProductionProductCode", "Gaminio kodas")

				rbFilterFromBegin.Text = .GetResourceString("rbFilterFromBegin", "Pagal žodžio pradžią")
				rbFilterByFragment.Text = .GetResourceString("rbFilterByFragment", "Pagal žodžio fragmentą")
				cbFullExact.Text = .GetResourceString("cbFullExact", "Tik pilnas sutapimas")

				btnPreview.Text = .GetResourceString("Preview", "Peržiūra")
			End With
			With ucdgvOrderPositionsOperation
				.DataGridViewHint = ""
				.btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
				.btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
			End With

		Catch ex As Exception
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation.SetUI")
		End Try
	End Sub
	Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
		Try
			Me.Cursor = Cursors.WaitCursor

			' The grid is refilled first; focus, filter info and the sorting and column-menu
			' switches below are then applied to the newly initialized grid on every click.
			Call FillucdgvOrderPositionsOperation()
			ucdgvOrderPositionsOperation.SetFocusDGV()
			ucdgvOrderPositionsOperation.SetFilterConditionInfo()

			' uždraudžiamas lentelėje rikiavimas
			ucdgvOrderPositionsOperation.DataGridViewIsSortable = False
			ucdgvOrderPositionsOperation.AllowPopupShowHideColumns = False

			Application.DoEvents()

		Catch ex As Exception
			Me.Cursor = Cursors.Default
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation." + CType(sender, Object).name + "_Click")
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	Private Sub FillucdgvOrderPositionsOperation()
		Dim conn As New Connection
		Dim sqlCommullstr As String

		Try

			' su tokiu vardu saugoma procedūra neegzistuoja; todėl toliau instrukcijos nevykdomos
			If DB.ExistStoredProcedure("prc_order_positions_operation", conn.Connection) = False Then Exit Sub
			'
			' prisijungimas prie DB 
			'
			Using conn.Connection
				' If the procedure is missing, the method exits before this point; the Finally
				' block still closes the connection and the grid keeps its previous contents.
				Using cm As New MySqlCommand
					'
					' duomenų bazėje iškviečiamos procedūros vykdymo kodas
					'
					With cm
						.Connection = conn.Connection
						' The six parameters are passed in this order. The filter flags go as the
						' strings "1" or "0", and the code and name are trimmed, so surrounding
						' spaces never affect matching.
						.CommandText = "call prc_order_positions_operation(@p_uzid, @p_chid, @p_from_begin, @p_exact, @p_code, @p_name)"
						.CommandTimeout = ConnInfo.GetMySQLDataTimeout()
						.Parameters.AddWithValue("@p_uzid", uzid)
						.Parameters.AddWithValue("@p_chid", chid)
						.Parameters.AddWithValue("@p_from_begin", If(rbFilterFromBegin.Checked, "1", "0"))
						.Parameters.AddWithValue("@p_exact", If(cbFullExact.Checked, "1", "0"))
						.Parameters.AddWithValue("@p_code", Trim(tbProductCode.Text))
						.Parameters.AddWithValue("@p_name", Trim(tbProductName.Text))

					End With
					sqlCommullstr = DB.CommandAsString(cm)
					'
					' Apostrofas
					'
					sqlCommullstr = DB.CommandAsStringApho(cm)
					'
					' prijungiama lentelė prie ucdgvOrderPositionsOperation
					'
					With ucdgvOrderPositionsOperation
						' Initialize receives the open connection and the prepared command while
						' both Using blocks are still active, together with the filter panel and
						' the form title.
						.Initialize(conn,
									cm,
									"prc_order_positions_operation",
									"0",
									9,
									ResMan.Culture,
									strResourcesPath,
									Me.Text,
									SplitContainerHorizontalOuter.Panel1,
									"resource",
									DataGridViewSelectionMode.FullRowSelect)
						.ReportSubtitle = ConnInfo.GetMainCompNameFromWinReg() + "; " +
										  ConnInfo.GetMainCompCodeFromWinReg() + "; " +
										  ConnInfo.GetMainCompAddrFromWinReg()
						.DataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
						.DataGridView.MultiSelect = False
						' Takes ware_name_column_id from the grid's parameters when it is not
						' blank; otherwise the previous value stays. For example, a blank result
						' keeps "5" and a result of " 7 " becomes "7".
						WareNameColumnId = If(Trim(.ParamByColumnName("ware_name_column_id")) = "",
											  WareNameColumnId,
											  Trim(.ParamByColumnName("ware_name_column_id")))
					End With
					' Freezing this column also freezes every column to its left in display order,
					' so they stay visible during horizontal scrolling. If the result has no
					' ProductQuantity column this throws, and the error is reported by the handler
					' below.
					ucdgvOrderPositionsOperation.DataGridView.Columns("ProductQuantity").Frozen = True

				End Using
			End Using

		Catch ex As Exception
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation.FillucdgvOrdersMaster")
		Finally
			' Runs even after the early exit, closing the connection that ExistStoredProcedure
			' used.
			conn.Connection.Close()
		End Try

	End Sub
	''' <summary>
	''' Handles both radio buttons. Fragment search is not combined with full match, so that option
	''' is cleared and locked, and it is unlocked again when the from-beginning mode is chosen.
	''' </summary>
	Private Sub rbFilterFromBegin_CheckedChanged(sender As Object, e As EventArgs) Handles rbFilterByFragment.CheckedChanged, rbFilterFromBegin.CheckedChanged
		Try
			If rbFilterByFragment.Checked = True Then
				cbFullExact.Checked = False
				cbFullExact.Enabled = False
			Else
				cbFullExact.Enabled = True
			End If

		Catch ex As Exception
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation." + CType(sender, Object).name + "_CheckedChanged")
		End Try
	End Sub
	Private Sub laProductName_Click(sender As Object, e As EventArgs) Handles laProductName.Click, laProductCode.Click
		Try
			If TypeOf sender Is Label Then
				WinApp.ClearOnLabelClick(SplitContainerHorizontalOuter.Panel1, CType(sender, Label))
			End If
		Catch ex As Exception
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation." + CType(sender, Object).name + "_Click")
		End Try
	End Sub
	''' <summary>
	''' Shows the whole text as a tooltip only when it does not fit. For a text box, the positions
	''' of the first and last characters are compared with the box width: in a 100-pixel box with
	''' the last character at X=130, the tooltip appears. Line breaks are removed before the last
	''' index is found.
	''' </summary>
	Private Sub txtProjectNo_MouseEnter(sender As Object, e As EventArgs) Handles tbProductName.MouseEnter, tbProductCode.MouseEnter
		Try
			If TypeOf sender Is TextBoxBase Then
				tt.Hide(sender)
				tt.SetToolTip(sender, String.Empty)
				With CType(sender, TextBoxBase)
					If .Text <> tt.GetToolTip(sender) Then
						Dim p1 As Point = .GetPositionFromCharIndex(0)
						Dim p2 As Point = .GetPositionFromCharIndex(.Text.Replace(vbCrLf, "").Replace(vbCr, "").Length - 1)
						If p1.X > .Width OrElse p2.X > .Width Then
							tt.SetToolTip(sender, .Text)
							tt.Show(.Text, sender)
						End If
					End If
				End With
			ElseIf TypeOf sender Is ComboBox Then
				' The old Graphics is disposed before a new one is taken, so repeated hovers do
				' not pile up undisposed objects; the string width is then measured with the combo
				' box font.
				If g IsNot Nothing Then g.Dispose()
				g = Graphics.FromHwnd(Me.Handle)
				tt.SetToolTip(sender, String.Empty)
				tt.Hide(sender)
				With CType(sender, ComboBox)
					If .Text <> tt.GetToolTip(sender) Then
						If g.MeasureString(.Text.Replace(vbCrLf, "").Replace(vbCr, ""), .Font).Width > .Size.Width Then
							tt.SetToolTip(sender, .Text)
							tt.Show(.Text, sender)
						End If
					End If
				End With
			End If
		Catch ex As Exception
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation." + CType(sender, Object).name + "_MouseEnter")
		End Try
	End Sub
	''' <summary>
	''' Both control kinds get the same hide-and-clear, so no stale tooltip remains after the
	''' pointer leaves.
	''' </summary>
	Private Sub txtProjectNo_MouseLeave(sender As Object, e As EventArgs) Handles tbProductName.MouseLeave, tbProductCode.MouseLeave
		Try
			With tt
				If TypeOf sender Is TextBoxBase Then
					.Hide(sender)
					.SetToolTip(sender, String.Empty)
				ElseIf TypeOf sender Is ComboBox Then
					.Hide(sender)
					.SetToolTip(sender, String.Empty)
				End If
			End With
		Catch ex As Exception
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation." + CType(sender, Object).name + "_MouseLeave")
		End Try
	End Sub
	''' <summary>
	''' Clears the whole box and draws only its caption at the top-left corner, so the standard
	''' group box frame is not painted.
	''' </summary>
	Private Sub gbPeriods_Paint(sender As Object, e As PaintEventArgs) Handles gbProducts.Paint
		Try
			Dim box As GroupBox = sender
			e.Graphics.Clear(System.Drawing.SystemColors.Control)
			e.Graphics.DrawString(box.Text, box.Font, System.Drawing.Brushes.Black, 0, 0)
		Catch ex As Exception
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation." + CType(sender, Object).name + "_Paint")
		End Try
	End Sub
	Private Sub ucdgvOrderPositionsOperation_DGVRowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles ucdgvOrderPositionsOperation.DGVRowPostPaint
		Try
			If TypeOf sender Is DataGridView Then
				' With one row or none nothing is colored, and the last row is always skipped:
				' with five rows, only rows 0 to 3 get the state color.
				If CType(sender, DataGridView).RowCount <= 1 Then Exit Sub
				If e.RowIndex < (CType(sender, DataGridView).RowCount - 1) Then
					With CType(sender, DataGridView).Rows(e.RowIndex)
						' A blank WareStateColor leaves the default background; otherwise the HTML
						' color string, such as "#FF0000", colors the WareName cell.
						If Trim(.Cells("WareStateColor").Value.ToString()) <> "" Then
							.Cells("WareName").Style.BackColor = ColorTranslator.FromHtml(Trim(.Cells("WareStateColor").Value.ToString()))
						End If
					End With
				End If
			End If
		Catch ex As Exception
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation." + CType(sender, Object).name + "_DGVRowPostPaint")
		End Try
	End Sub
	Private Sub ucdgvOrderPositionsOperation_DGVCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles ucdgvOrderPositionsOperation.DGVCellFormatting
		Try
			If TypeOf sender Is DataGridView Then
				If CType(sender, DataGridView).RowCount <= 1 Then Exit Sub
				If e.RowIndex < (CType(sender, DataGridView).RowCount - 1) Then
					' The string id is converted to a number for the comparison, so a value of "5"
					' matches column index 5; a non-numeric value raises an error that the handler
					' reports.
					If e.ColumnIndex = CType(WareNameColumnId, Double) Then
						' gaminio kodo lauke 'mėlynos' spalvos kolona išlaikoma kaip ir nebuvus žymėjime
						e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
						e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor

					ElseIf e.ColumnIndex = CType(sender, DataGridView).ColumnCount - 1 Then
						' kiekio stulpelio foninis apipavidalinimas pagal produkto būseną
						CType(sender, DataGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = ColorTranslator.FromHtml(Trim(CType(sender, DataGridView).Rows(e.RowIndex).Cells("WareStateColor").Value.ToString()))

						e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
						e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
					End If
				End If
			End If
		Catch ex As Exception
			Exception.ExceptionMessage(ex.Message, "frmProdOperOrdersPositionsOperation." + CType(sender, Object).name + "_DGVCellFormatting")
		End Try
	End Sub
End Class
