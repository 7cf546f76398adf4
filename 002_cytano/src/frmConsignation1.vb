' Lets the user review consignment posts (master rows) and the sold goods under each post (detail
' rows), which are loaded from two MySQL stored procedures. The user can filter them by consignor,
' warehouse, e-mail sent time and an optional sent-date range, enter invoice numbers and dates,
' and delete posts or goods. Every filter change, posting or deletion ends in btnPreview_Click: it
' unbinds both grids, lets GetData rebuild a DataSet whose two tables are joined by a relation,
' then rebinds and restyles the grids. The detail grid follows the master grid because bsDetails
' is chained to bsMaster through the "PostSolds" relation. sMasterId, taken from the master
' selection, drives the totals shown under the details. Each database method opens its own
' jalbera.MySQL.Connection and closes it in Finally, and every method except ProcessCmdKey catches
' its exceptions and reports them through jalbera.Core.Exception.ExceptionMessage.
Imports MySql.Data.MySqlClient
Public Class frmConsignation1
    ''' <summary>
    ''' Bound to dgvMaster; GetData points it at the freshly filled table
    ''' "tbl_posts_sold_cons_goods" on every refresh.
    ''' </summary>
    Private bsMaster As New BindingSource
    ''' <summary>
    ''' Bound to dgvDetails and chained to bsMaster by relation name, so it lists only the children
    ''' of the master row that is current; ProcessCmdKey removes detail rows through it.
    ''' </summary>
    Private bsDetails As New BindingSource
    ''' <summary>
    ''' Last master table filled by GetData; DetailsTotalSums walks its rows to reach the detail
    ''' rows through mdRelation.
    ''' </summary>
    Private mdMasterTable As DataTable
    Private mdDetailsTable As DataTable
    ''' <summary>
    ''' Relation from the last successful GetData; DetailsTotalSums uses it to fetch each post's
    ''' child rows.
    ''' </summary>
    Private mdRelation As DataRelation
    ''' <summary>
    ''' Id of the master row under the selection, kept as text; it stays "" until
    ''' dgvMaster_SelectionChanged first sets it.
    ''' </summary>
    Private sMasterId As String = ""
    ''' <summary>
    ''' Captions and the default sent-date range are set here, before the form is shown; the data
    ''' itself is loaded in the Shown handler.
    ''' </summary>
    Private Sub frmConsignation1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.ShowIcon = True
            Me.Icon = New System.Drawing.Icon(Me.Icon, Me.Icon.Size)
            SetUI()
            ' Nustatoma laikotarpis, kuriame ieškomi el. laiškai po laiško išsiuntimo datos
            SetIntervalsOfDates()
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, Me.Name & ".Load")
        End Try
    End Sub

    ''' <summary>
    ''' Runs once the window is visible, so DoEvents can paint the form and the wait cursor before
    ''' the slow database loads start.
    ''' </summary>
    Private Sub frmConsignation1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Each Fill method ends by setting SelectedIndex = 0, which raises TextChanged;
            ' cmbConsignors_TextChanged refreshes only while Tag is not "n". The tags are
            ' therefore parked at "n" during the fill and restored afterwards. A tag of Nothing
            ' trims to "" and counts as enabled.
            Dim sTagcmbConsignors As String = cmbConsignors.Tag
            Dim sTagcmbWarehouse As String = cmbWarehouse.Tag
            Dim sTagcmbEmailSentDatetimes As String = cmbEmailSentDatetimes.Tag
            Application.DoEvents()
            cmbConsignors.Tag = "n"
            cmbWarehouse.Tag = "n"
            cmbEmailSentDatetimes.Tag = "n"
            FillcmbEmailSentDatetimes()
            FillcmbConsignorsList()
            FillcmbWarehousesList()
            cmbConsignors.Tag = sTagcmbConsignors
            cmbWarehouse.Tag = sTagcmbWarehouse
            cmbEmailSentDatetimes.Tag = sTagcmbEmailSentDatetimes
            ' Runs before the first data load, so whatever prc_check_deleted_items changes is
            ' already in the database when GetData reads.
            CheckDeletedItems()
            ' Restoring the checkbox changes cbEmailDate.Checked, which raises CheckedChanged and
            ' a refresh only if the stored value differs from the current one.
            FromRegistry()
            cmbConsignors.Focus()
            ' Called directly because CheckedChanged does not fire when the restored value equals
            ' the current one; this keeps the date pickers' Enabled state in line with the
            ' checkbox before the final refresh.
            cbEmailDate_CheckedChanged(Nothing, Nothing)
            btnPreview_Click(sender, e)
        Catch ex As Exception
            ' The cursor is also reset in Finally; resetting it here restores it before the error
            ' message box appears.
            Me.Cursor = Cursors.Default
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.Shown")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Saves the date-filter checkbox so the next opening of the form restores it through
    ''' FromRegistry.
    ''' </summary>
    Private Sub frmConsignation1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ToRegistry()
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.FormClosing")
        End Try
    End Sub
    ''' <summary>
    ''' Returns quietly when the stored procedure does not exist, so a database without it still
    ''' opens the form.
    ''' </summary>
    Private Sub CheckDeletedItems()
        Dim aConn As New jalbera.MySQL.Connection(True, "", "", "", "", "")
        Try
            If Not jalbera.MySQL.DB.ExistStoredProcedure("prc_check_deleted_items", aConn.Connection) Then Exit Sub
            Dim sSQL As String = "call prc_check_deleted_items()"
            Using command As New MySqlCommand(sSQL, aConn.Connection)
                command.CommandTimeout = jalbera.MySQL.ConnInfo.GetMySQLDataTimeout
                command.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.CheckDeletedItems")
        Finally
            aConn.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Only a stored "1" checks the box; any other value, including the "" default for a missing
    ''' key, leaves it unchecked.
    ''' </summary>
    Private Sub FromRegistry()
        Try
            cbEmailDate.Checked = jalbera.core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & cbEmailDate.Name, "") = "1"
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.FromRegistry")
        End Try
    End Sub
    ''' <summary>
    ''' Writes "1" or "0" under the key made of the form name, a dot and the checkbox name, which is
    ''' the same key FromRegistry reads.
    ''' </summary>
    Private Sub ToRegistry()
        Try
            jalbera.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & cbEmailDate.Name, If(cbEmailDate.Checked, "1", "0"))
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.ToRegistry")
        End Try
    End Sub
    ''' <summary>
    ''' Runs two stored procedures into one DataSet: master posts and their sold goods. Both calls
    ''' get the same filter arguments in the same order: date-filter flag, from date and to date as
    ''' yyyy-MM-dd, consignor id, warehouse id and e-mail sent date-time. Text columns are passed
    ''' through Charc_swli when the table collation is latin1_swedish_ci, then the tables are linked
    ''' and the binding sources are re-pointed.
    ''' </summary>
    Private Sub GetData()
        Dim aConn As New jalbera.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim dataSet As New DataSet
            dataSet.Locale = System.Globalization.CultureInfo.InvariantCulture
            ' Index 0 of each combo is the "all" item added by the Fill methods, so only an index
            ' above 0 passes the item's Value. Index 0 or no selection (-1) passes -1, or NULL for
            ' the sent time. Example: checkbox on, consignor at index 3 with Value 17, warehouse
            ' and sent time at index 0 gives call
            ' prc_posts_sold_cons_goods(1,'<from>','<to>',17,-1,NULL).
            Dim mySQLQuery As String = "call prc_posts_sold_cons_goods(" & If(cbEmailDate.Checked, "1", "0") & _
                            ",'" & dtpSentMailDateFrom.Value.ToString("yyyy-MM-dd") & "'" & _
                            ",'" & dtpSentMailDateTo.Value.ToString("yyyy-MM-dd") & "'" & _
                            "," & If(cmbConsignors.SelectedIndex > 0, _
                                      Trim(CType(cmbConsignors.Items(cmbConsignors.SelectedIndex), jalbera.Core.ValueText).Value.ToString), "-1") & _
                            "," & If(cmbWarehouse.SelectedIndex > 0, _
                                      Trim(CType(cmbWarehouse.Items(cmbWarehouse.SelectedIndex), jalbera.Core.ValueText).Value.ToString), "-1") & _
                            "," & If(cmbEmailSentDatetimes.SelectedIndex > 0, "'" & jalbera.Core.DateFunctions.DateTimeToDBFormat(ResMan.Culture, Trim(CType(cmbEmailSentDatetimes.Items(cmbEmailSentDatetimes.SelectedIndex), jalbera.Core.ValueText).Text.ToString)) & "'", "NULL") & ")"
            'Kreipinys į SP su prc_posts_sold_cons_goods parametras
            Dim da As New MySqlDataAdapter(mySQLQuery, aConn.Connection)
            ' Fill names the result table, so it can be fetched by name below and used in the
            ' relation.
            da.Fill(dataSet, "tbl_posts_sold_cons_goods")
            Dim dtPosts As DataTable = dataSet.Tables("tbl_posts_sold_cons_goods")
            'Paruoškime dt datą, tvarkingą, atvaizdavimui DGV ir naudojimui dataSet relation
            'Nors dtPosts ryšiams dataSet nenaudojamas, tačiau dt paruoškime datą dar prieš kuriant ryšį,
            'kad neiškiltų problemų nesuderinus transliavimo.
            mdMasterTable = dtPosts
            'Transliuojame, jei reikia
            Dim sTC As String = jalbera.MySQL.DB.TableCollation(jalbera.MySQL.ConnInfo.GetMySQLDatabaseFromWinReg(), "tbl_posts_sold_cons_goods", aConn.Connection)
            ' Column names are compared trimmed and in lower case. Only consignor, warehouse and
            ' invoice_number are converted, and each value goes through ToString first, so a
            ' DBNull reaches Charc_swli as "".
            If LCase(Trim(sTC)) = "latin1_swedish_ci" Then
                'Transliuojame visą lentelę
                For Each row As DataRow In dtPosts.Rows
                    For Each column As DataColumn In dtPosts.Columns
                        If LCase(Trim(column.ColumnName)) = "consignor" OrElse _
                            LCase(Trim(column.ColumnName)) = "warehouse" OrElse _
                            LCase(Trim(column.ColumnName)) = "invoice_number" Then _
                        row(column) = jalbera.Core.CharsConversions.Charc_swli(row(column).ToString)
                    Next
                Next
            End If

            ' The parameter is read with the value of GetConnEmplDaridFromWinReg. The first
            ' argument of prc_sold_cons_goods is '1' only when the trimmed setting is exactly "1";
            ' anything else, including the "" default, gives '0'. Unlike the first call, both
            ' flags here are passed as quoted strings.
            Dim sIsConsignGoodsSupplierCodeDisplay As String = jalbera.MySQL.VelroroParameter.GetParameter(aConn.Connection, "cbConsignShowSupplierCodeInEmail", jalbera.MySQL.ConnInfo.GetConnEmplDaridFromWinReg, "")
            mySQLQuery = "call prc_sold_cons_goods('" & If(Trim(sIsConsignGoodsSupplierCodeDisplay) = "1", "1", "0") & "','" & If(cbEmailDate.Checked, "1", "0") & _
                           "','" & dtpSentMailDateFrom.Value.ToString("yyyy-MM-dd") & "'" & _
                            ",'" & dtpSentMailDateTo.Value.ToString("yyyy-MM-dd") & "'" & _
                            "," & If(cmbConsignors.SelectedIndex > 0, _
                                      Trim(CType(cmbConsignors.Items(cmbConsignors.SelectedIndex), jalbera.Core.ValueText).Value.ToString), "-1") & _
                            "," & If(cmbWarehouse.SelectedIndex > 0, _
                                      Trim(CType(cmbWarehouse.Items(cmbWarehouse.SelectedIndex), jalbera.Core.ValueText).Value.ToString), "-1") & _
                            "," & If(cmbEmailSentDatetimes.SelectedIndex > 0, "'" & jalbera.Core.DateFunctions.DateTimeToDBFormat(ResMan.Culture, Trim(CType(cmbEmailSentDatetimes.Items(cmbEmailSentDatetimes.SelectedIndex), jalbera.Core.ValueText).Text.ToString)) & "'", "NULL") & ")"
            'Kreipinys į SP su prc_sold_cons_goods parametras
            Dim da2 As New MySqlDataAdapter(mySQLQuery, aConn.Connection)
            da2.Fill(dataSet, "tbl_sold_cons_goods")
            Dim dtDetails As DataTable = dataSet.Tables("tbl_sold_cons_goods")
            'Paruoškime dt datą, tvarkingą, atvaizdavimui DGV ir naudojimui dataSet relation
            'Nors dtDetails ryšiams dataSet nenaudojamas, tačiau dt paruoškime datą dar prieš kuriant ryšį,
            'kad neiškiltų problemų nesuderinus transliavimo.
            mdDetailsTable = dtDetails
            ' If either result set produced no table, the method returns before the relation is
            ' built and before the binding sources are re-pointed, so they keep the previous
            ' DataSet.
            If IsNothing(dtDetails) Or IsNothing(dtPosts) Then Exit Sub
            'Transliuojame, jei reikia
            sTC = jalbera.MySQL.DB.TableCollation(jalbera.MySQL.ConnInfo.GetMySQLDatabaseFromWinReg(), "tbl_sold_cons_goods", aConn.Connection)
            ' Same conversion as for the master table, applied to the product and document text
            ' columns of the details.
            If LCase(Trim(sTC)) = "latin1_swedish_ci" Then
                For Each row As DataRow In dtDetails.Rows
                    For Each column As DataColumn In dtDetails.Columns
                        If LCase(Trim(column.ColumnName)) = "product_code" OrElse _
                            LCase(Trim(column.ColumnName)) = "add_code" OrElse _
                            LCase(Trim(column.ColumnName)) = "product_title" OrElse _
                            LCase(Trim(column.ColumnName)) = "unit" OrElse _
                            LCase(Trim(column.ColumnName)) = "get_document_number" Then _
                        row(column) = jalbera.Core.CharsConversions.Charc_swli(row(column).ToString)
                    Next
                Next
            End If

            'Apibrėžkime duomenų ryšius.
            Dim cr As New System.Data.DataRelation("PostSolds", _
                                                   dataSet.Tables("tbl_posts_sold_cons_goods").Columns("id"), _
                                                   dataSet.Tables("tbl_sold_cons_goods").Columns("post_id"))
            ' A DataRelation built this way creates constraints by default, so every post_id in
            ' the details must match an id in the master table. Otherwise Relations.Add throws,
            ' the catch reports it and the binding sources keep the old data.
            mdRelation = cr
            dataSet.Relations.Add(cr)

            ' Unchained first: else the new master list makes the details read the old current
            ' row, past the end of a shorter list (Mono throws "list position").
            bsDetails.DataSource = Nothing
            ' bsMaster moves to the new DataSet only after the relation exists, because bsDetails
            ' below resolves "PostSolds" through it.
            bsMaster.DataSource = dataSet
            bsMaster.DataMember = "tbl_posts_sold_cons_goods"

            ' With a relation name as DataMember, bsDetails lists the child rows of bsMaster's
            ' current row and follows it as the master position changes.
            bsDetails.DataSource = bsMaster
            bsDetails.DataMember = "PostSolds"
            ' Totals are recomputed with the sMasterId left by the previous selection; the
            ' selection btnPreview_Click makes after rebinding updates them again.
            DetailsTotalSums()
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.GetData")
        Finally
            aConn.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Counts the detail rows belonging to the post whose id equals sMasterId and sums their
    ''' sold_quantity and cost_sum, reading from the DataTables rather than the grid. The results
    ''' are written to the three total labels, passing 4 and 2 to ObjToStrDec for the two sums.
    ''' </summary>
    Private Sub DetailsTotalSums()
        Try
            Dim iRowCount As Integer = 0
            Dim dAmountSum As Double = 0
            Dim dCostSum As Double = 0
            ' This is a string comparison, not a numeric one. An empty id (nothing selected yet)
            ' is not greater than "0", so the whole block is skipped and the labels keep whatever
            ' they showed before.
            If sMasterId > "0" Then
                For Each masterRow As DataRow In mdMasterTable.Rows
                    ' A deleted row's values can no longer be read, so such posts are passed over
                    ' before their children are requested.
                    If masterRow.RowState = DataRowState.Deleted Then
                        Continue For
                    End If
                    For Each detailsRow As DataRow In masterRow.GetChildRows(mdRelation)
                        ' GetChildRows returns only masterRow's children, so this test is true
                        ' exactly when masterRow is the selected post; children of other posts are
                        ' visited but not counted.
                        If detailsRow.GetParentRow(mdRelation).Item("id").ToString() = sMasterId Then
                            iRowCount += 1
                            dAmountSum += detailsRow.Item("sold_quantity")
                            dCostSum += detailsRow.Item("cost_sum")
                        End If
                    Next
                Next

                ' The labels are reset first, so a post without goods shows zeros rather than the
                ' previous post's totals.
                laTotalValue.Text = "0"
                laAmountSumValue.Text = jalbera.Core.ConvertFunctions.ObjToStrDec("0", 4)
                laCostSumValue.Text = jalbera.Core.ConvertFunctions.ObjToStrDec("0", 2)
                ' Example: post "5" with two goods sold 2 and 3.5, costing 10 and 4.25, gives
                ' count 2, ObjToStrDec("5.5", 4) and ObjToStrDec("14.25", 2).
                If iRowCount > 0 Then
                    laTotalValue.Text = iRowCount.ToString
                    laAmountSumValue.Text = jalbera.Core.ConvertFunctions.ObjToStrDec(dAmountSum.ToString, 4)
                    laCostSumValue.Text = jalbera.Core.ConvertFunctions.ObjToStrDec(dCostSum.ToString, 2)
                End If
            End If
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.DetailsTotalSums")
        End Try
    End Sub
    ''' <summary>
    ''' Styles the columns produced by binding, matching them by trimmed lower-case name;
    ''' btnPreview_Click calls it after every rebinding.
    ''' </summary>
    Private Sub CustomizeDgvColumns()
        Try
            With dgvMaster
                For i As Integer = 0 To .ColumnCount - 1
                    ' Key columns are hidden and also made read-only.
                    If LCase(Trim(.Columns(i).Name)) = "id" Or
                        LCase(Trim(.Columns(i).Name)) = "consignor_adrid" Or
                        LCase(Trim(.Columns(i).Name)) = "warehouse_paid" Then
                        .Columns(i).Visible = False
                        .Columns(i).ReadOnly = True
                    Else
                        'Nuresursinkime stulpelių antraštes
                        .Columns(i).HeaderText = ResMan.GetResourceString(.Columns(i).Name, .Columns(i).Name)
                        ' Headers are looked up by column name, using the name itself as the
                        ' second argument.
                        .Columns(i).HeaderCell.Style.Font = jalbera.core.Font.ToBold(.DefaultCellStyle.Font)
                        'Spalvinkime nekeičiamus stulpelius
                        If LCase(Trim(.Columns(i).Name)) = "consignor" Or LCase(Trim(.Columns(i).Name)) = "warehouse" Or
                            LCase(Trim(.Columns(i).Name)) = "sent_date_time" Or LCase(Trim(.Columns(i).Name)) = "finallyposted" Then
                            ' Grey background marks the columns that cannot be edited, paired with
                            ' ReadOnly.
                            .Columns(i).DefaultCellStyle.BackColor = SystemColors.Control
                            'Nekeičiame
                            .Columns(i).ReadOnly = True
                        End If
                        If LCase(Trim(.Columns(i).Name)) = "sent_date_time" Then
                            .Columns(i).ReadOnly = True
                            ' The format depends on ResMan.Culture being exactly "lt-LT" (year
                            ' first) or "en-US" (month first); any other culture gets day first.
                            .Columns(i).DefaultCellStyle.Format = If(ResMan.Culture = "lt-LT", "yyyy/MM/dd HH:mm:ss", If(ResMan.Culture = "en-US", "MM/dd/yyyy HH:mm:ss tt", "dd/MM/yyyy HH:mm:ss"))
                        End If
                        If LCase(Trim(.Columns(i).Name)) = "sent_sum" Then
                            .Columns(i).DefaultCellStyle.BackColor = SystemColors.Control
                            .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            .Columns(i).ReadOnly = True
                        End If
                        ' The invoice number and date are the only columns opened for editing
                        ' here; btnPosting_Click validates and sends them.
                        If LCase(Trim(.Columns(i).Name)) = "invoice_number" Then
                            .Columns(i).ReadOnly = False
                        End If
                        If LCase(Trim(.Columns(i).Name)) = "invoice_date" Then
                            .Columns(i).ReadOnly = False
                            ' Entered dates display as yyyy/MM/dd; an entry the column cannot take
                            ' raises dgvMaster_DataError.
                            .Columns(i).DefaultCellStyle.Format = "yyyy/MM/dd"
                        End If
                    End If
                Next
            End With
            ' sold_quantity is hidden here, but DetailsTotalSums reads it from the DataTable, so
            ' hiding it does not change the totals.
            With dgvDetails
                For i As Integer = 0 To .ColumnCount - 1
                    If LCase(Trim(.Columns(i).Name)) = "id" Or
                        LCase(Trim(.Columns(i).Name)) = "post_id" Or
                        LCase(Trim(.Columns(i).Name)) = "sold_quantity" Or
                        LCase(Trim(.Columns(i).Name)) = "sold_date" Then
                        .Columns(i).Visible = False
                    Else
                        'Nuresursinkime stulpelių antraštes
                        .Columns(i).HeaderText = ResMan.GetResourceString(.Columns(i).Name, .Columns(i).Name)
                        .Columns(i).HeaderCell.Style.Font = jalbera.core.Font.ToBold(.DefaultCellStyle.Font)
                        'Spalvinkime stulpelius, kurie nekeičiami
                        .Columns(i).DefaultCellStyle.BackColor = SystemColors.Control
                        If LCase(Trim(.Columns(i).Name)) = "cost" Or LCase(Trim(.Columns(i).Name)) = "cost_sum" Then
                            .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.CustomizeColumns")
        End Try
    End Sub
    Protected Overrides Sub SetUI()
        'Išverskime langą
        Try
            ' The base SetUI runs first; the captions below are then set, each from
            ' ResMan.GetResourceString with a key and the Lithuanian text as the second argument.
            MyBase.SetUI()
            Me.Text = ResMan.GetResourceString("tsmiPostingSoldConsignGoods", "Parduotų konsignacinių prekių galutinis užpajamavimas pagal iš konsignantų gautas sąskaitas-faktūras")
            laSentMailDateFrom.Text = ResMan.GetResourceString("laSentMailDateFrom", "El. laiško išsiuntimo data nuo")
            laSentMailDateTime.Text = ResMan.GetResourceString("laSentMailDateTime", "El. laiško išsiuntimo data ir laikas")
            laSentMailDateTo.Text = ResMan.GetResourceString("laSentMailDateTo", "iki")
            laConsignor.Text = ResMan.GetResourceString("consignor", "Konsignantas")
            laWarehouse.Text = ResMan.GetResourceString("warehouse", "Sandėlis")
            btnPreview.Text = ResMan.GetResourceString("Preview", "Peržiūra")
            btnPosting.Text = ResMan.GetResourceString("btnPosting", "Užpajamuoti")
            btnDelete.Text = ResMan.GetResourceString("btnDelete", "Pašalinti")

            laTotalLabel.Text = ResMan.GetResourceString("laTotalLabel", "Iš viso pozicijų:")
            laAmountSumLabel.Text = ResMan.GetResourceString("laAmountSumLabel", "Parduotų kiekių suma:")
            laCostSumLabel.Text = ResMan.GetResourceString("laCostSumLabel", "Bendra savikainų suma:")
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.SetUI")
        End Try
    End Sub
    ''' <summary>
    ''' The stored parameter gives how many days back the From date starts; To is always now.
    ''' Example: "14" gives now minus 14 days, and "7.5" gives CInt(-7.5) = -8 because CInt rounds
    ''' halves to even. An empty value or "NULL" gives 30 days. A non-numeric value throws at CType,
    ''' is reported, and leaves the To date unset.
    ''' </summary>
    Private Sub SetIntervalsOfDates()
        Dim aConn As New jalbera.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim dInterval As String = jalbera.MySQL.VelroroParameter.GetParameter(aConn.Connection, "nudEmailSentDatesIntervalConsignation", jalbera.MySQL.ConnInfo.GetConnEmplDaridFromWinReg, "")
            If Trim(dInterval) = "" Or Trim(dInterval) = "NULL" Then
                dtpSentMailDateFrom.Value = jalbera.Core.DateFunctions.DateByDaysFromNow(-30)
            Else
                dtpSentMailDateFrom.Value = jalbera.Core.DateFunctions.DateByDaysFromNow(CInt(CType(dInterval, Double) * (-1)))
            End If
            dtpSentMailDateTo.Value = Date.Now
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.SetIntervalsOfDates")
        Finally
            aConn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the sent-time list with the "all" item at index 0 and Value 0; a NULL id or sent
    ''' time is stored as "". GetData later sends the selected item's Text, not its Value.
    ''' </summary>
    Private Sub FillcmbEmailSentDatetimes()
        Dim aConn As New jalbera.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim sSQL As String = "call prc_get_consign_email_sent_datetimes()"
            cmbEmailSentDatetimes.Items.Clear()
            cmbEmailSentDatetimes.Items.Add(New jalbera.Core.ValueText(0, ResMan.GetResourceString("AllMasculine", "Visi")))
            Using command As New MySqlCommand(sSQL, aConn.Connection)
                command.CommandTimeout = jalbera.MySQL.ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = command.ExecuteReader
                    ' Always call Read before accessing data.
                    While reader.Read
                        cmbEmailSentDatetimes.Items.Add(New jalbera.Core.ValueText( _
                                                        If(IsDBNull(reader("id")), "", reader("id")), _
                                                    If(IsDBNull(reader("sent_date_time")), "", reader("sent_date_time"))))
                    End While
                    ' Always close the reader when it is no longer needed.
                    reader.Close()
                End Using
            End Using
            ' Selecting index 0 raises TextChanged; the Shown handler has set Tag to "n"
            ' beforehand so this does not start a refresh.
            cmbEmailSentDatetimes.SelectedIndex = 0
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.FillcmbEmailSentDatetimes")
        Finally
            aConn.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern for consignors: the "all" item comes first, adrid is the Value, and the user
    ''' name passes through Charc_swli to become the Text.
    ''' </summary>
    Private Sub FillcmbConsignorsList()
        Dim aConn As New jalbera.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim sSQL As String = "call prc_get_consignors(-1)"
            cmbConsignors.Items.Clear()
            cmbConsignors.Items.Add(New jalbera.Core.ValueText(0, ResMan.GetResourceString("AllMasculine", "Visi")))
            Using command As New MySqlCommand(sSQL, aConn.Connection)
                command.CommandTimeout = jalbera.MySQL.ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = command.ExecuteReader
                    ' Always call Read before accessing data.
                    While reader.Read
                        ' A NULL adrid becomes "", and GetData would then send an empty argument
                        ' for that consignor.
                        cmbConsignors.Items.Add(New jalbera.Core.ValueText(If(IsDBNull(reader("adrid")), "", reader("adrid")), _
                                                jalbera.Core.CharsConversions.Charc_swli(If(IsDBNull(reader("username")), "", reader("username")))))
                    End While
                    ' Always close the reader when it is no longer needed.
                    reader.Close()
                End Using
            End Using
            cmbConsignors.SelectedIndex = 0
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.FillConsignorsList")
        Finally
            aConn.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern for warehouses, with paid as the Value and pavad, passed through Charc_swli, as
    ''' the Text.
    ''' </summary>
    Private Sub FillcmbWarehousesList()
        Dim aConn As New jalbera.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim sSQL As String = "call prc_get_warehouses(-1)"
            cmbWarehouse.Items.Clear()
            cmbWarehouse.Items.Add(New jalbera.Core.ValueText(0, ResMan.GetResourceString("AllMasculine", "Visi")))
            Using command As New MySqlCommand(sSQL, aConn.Connection)
                command.CommandTimeout = jalbera.MySQL.ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = command.ExecuteReader
                    ' Always call Read before accessing data.
                    While reader.Read
                        cmbWarehouse.Items.Add(New jalbera.Core.ValueText(
                                               If(IsDBNull(reader("paid")), "", reader("paid")),
                                        JalbeRa.Core.CharsConversions.Charc_swli(If(IsDBNull(reader("pavad")), "", reader("pavad")))))
                    End While
                    ' Always close the reader when it is no longer needed.
                    reader.Close()
                End Using
            End Using
            cmbWarehouse.SelectedIndex = 0
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignGoods.FillWarehousesList")
        Finally
            aConn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reloads everything for the current filters; every refresh path in the form ends here.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            ' The grids are unbound while GetData re-points the binding sources, so they do not
            ' react to the intermediate states.
            dgvMaster.DataSource = Nothing
            dgvDetails.DataSource = Nothing
            GetData()
            dgvMaster.DataSource = bsMaster
            dgvDetails.DataSource = bsDetails
            ' Restyled after rebinding, because the column set comes from the new binding.
            CustomizeDgvColumns()
            ' The master grid is sized once here, while the details keep sizing to all cells as
            ' their rows change with the master selection.
            dgvMaster.AutoResizeColumns()
            dgvDetails.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            If dgvMaster.Rows.Count > 0 Then
                ' Selecting a cell raises dgvMaster_SelectionChanged, which sets sMasterId to the
                ' first post and refreshes the totals.
                dgvMaster.Rows(0).Cells("consignor").Selected = True
                dgvMaster.Focus()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' The context text is built from the sender's name through late binding.
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1." + sender.name + "_Click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Sends the current post's invoice number and date: a first posting when finallyposted is
    ''' "ne", otherwise a change of invoice data. The grid is then reloaded and the same row
    ''' position is selected again.
    ''' </summary>
    Private Sub btnPosting_Click(sender As Object, e As EventArgs) Handles btnPosting.Click
        Dim aConn As New jalbera.MySQL.Connection(True, "", "", "", "", "")
        Try
            With dgvMaster
                Dim mySQLQuery As String = ""
                ' A value still being typed is committed first, so the checks below see it in the
                ' cell.
                If .IsCurrentCellDirty Then
                    .CommitEdit(DataGridViewDataErrorContexts.Commit)
                End If
                If IsNothing(.CurrentRow) Then Exit Sub
                ' Selecting the current row makes it SelectedRows(0), which every check and
                ' parameter below reads.
                .ClearSelection()
                .Rows(.CurrentRow.Index).Selected = True
                Dim iRowIndex As Integer = .CurrentRow.Index
                Dim iVisibleRowIndex As Integer = 0
                ' Whenever rows exist this equals iRowIndex; it is used only to restore the scroll
                ' position after the refresh.
                If .Rows.Count > 0 Then
                    iVisibleRowIndex = iRowIndex
                End If
                'Atlikime posting
                If Trim(.SelectedRows(0).Cells("invoice_number").value.ToString) = "" Then
                    ' With no invoice number, nothing is sent: the cursor is moved into that cell
                    ' and editing starts so the user can type it.
                    System.Windows.Forms.MessageBox.Show(ResMan.GetResourceString("ConsignNeedInvoiceNumber", "Reikia nurodyti sąskaitos-faktūros numerį."),
                                                         My.Application.Info.ProductName,
                                                         MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    .CurrentCell = .Rows(iRowIndex).Cells("invoice_number")
                    .BeginEdit(True)
                    Exit Sub
                End If
                If Trim(.SelectedRows(0).Cells("invoice_date").value.ToString) = "" Then
                    ' Same for a missing invoice date.
                    System.Windows.Forms.MessageBox.Show(ResMan.GetResourceString("ConsignNeedInvoiceDate", "Reikia nurodyti sąskaitos-faktūros datą."),
                                                         My.Application.Info.ProductName,
                                                         MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    .CurrentCell = .Rows(iRowIndex).Cells("invoice_date")
                    .BeginEdit(True)
                    Exit Sub
                End If
                ' Only Yes proceeds; No and Cancel both leave without sending anything.
                If LCase(Trim(.SelectedRows(0).Cells("finallyposted").value.ToString)) = "ne" Then
                    If MsgBox(ResMan.GetResourceString("ConsignFinallyPosting", "Galutinai užpajamuoti šio laiško konsignacines prekes?"), (MsgBoxStyle.YesNoCancel), My.Application.Info.ProductName) <> MsgBoxResult.Yes Then Exit Sub
                    ' The values go as command parameters; @darid comes from
                    ' GetConnEmplDaridFromWinReg.
                    mySQLQuery = "call prc_post_invoice_number_date(@darid, @id, @invoice_number, @invoice_date)"
                    Using command As New MySqlCommand(mySQLQuery, aConn.Connection)
                        command.Parameters.AddWithValue("@darid", CStr(jalbera.MySQL.ConnInfo.GetConnEmplDaridFromWinReg))
                        command.Parameters.AddWithValue("@id", .SelectedRows(0).Cells("id").value.ToString)
                        command.Parameters.AddWithValue("@invoice_number", .SelectedRows(0).Cells("invoice_number").value.ToString)
                        command.Parameters.AddWithValue("@invoice_date", CStr(If(IsDBNull(.SelectedRows(0).Cells("invoice_date").value), "", .SelectedRows(0).Cells("invoice_date").value)))
                        command.CommandTimeout = jalbera.MySQL.ConnInfo.GetMySQLDataTimeout
                        command.ExecuteNonQuery()
                    End Using
                Else
                    If MsgBox(ResMan.GetResourceString("ConsignChangeInvoice", "Pakeisti sąskaitos-faktūros numerį ir datą?"), (MsgBoxStyle.YesNoCancel), My.Application.Info.ProductName) <> MsgBoxResult.Yes Then Exit Sub
                    ' A change of invoice data sends no darid, only the post id and the new number
                    ' and date.
                    mySQLQuery = "call prc_change_invoice_number_date(@id, @invoice_number, @invoice_date)"
                    Using command As New MySqlCommand(mySQLQuery, aConn.Connection)
                        command.Parameters.AddWithValue("@id", .SelectedRows(0).Cells("id").value.ToString)
                        command.Parameters.AddWithValue("@invoice_number", .SelectedRows(0).Cells("invoice_number").value.ToString)
                        command.Parameters.AddWithValue("@invoice_date", CStr(If(IsDBNull(.SelectedRows(0).Cells("invoice_date").value), "", .SelectedRows(0).Cells("invoice_date").value)))
                        command.CommandTimeout = jalbera.MySQL.ConnInfo.GetMySQLDataTimeout
                        command.ExecuteNonQuery()
                    End Using
                End If

                'Atnaujinkime duomenis
                btnPreview_Click(sender, e)

                'Nustatykime žymeklį į atnaujintą eilutę
                If iVisibleRowIndex <> 0 AndAlso iVisibleRowIndex < .Rows.Count Then .FirstDisplayedScrollingRowIndex = iVisibleRowIndex
                ' The row is reselected by position, not by id, so after the refresh it is
                ' whichever post now sits at that index.
                .Rows(iRowIndex).Cells("consignor").Selected = True
            End With
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.btnPosting_Click")
        Finally
            aConn.Connection.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Deletes the current post after checking that it is not finally posted and asking for
    ''' confirmation.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            With dgvMaster
                'Nepalikime nebaigto įvesties
                If .IsCurrentCellDirty Then
                    .CommitEdit(DataGridViewDataErrorContexts.Commit)
                End If
                If IsNothing(.CurrentRow) Then Exit Sub
                .ClearSelection()
                .Rows(.CurrentRow.Index).Selected = True
                ' A post whose finallyposted value is "taip" cannot be deleted; column lookup by
                ' name ignores case, so "FinallyPosted" finds it.
                If LCase(Trim(.SelectedRows(0).Cells("FinallyPosted").value.ToString)) = "taip" Then
                    MessageBox.Show(ResMan.GetResourceString("ConsignEmailNotAllowDelete", "Laiško konsignacinės prekės galutinai užpajamuotos, laiško šalinti negalima."),
                                    My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                If MsgBox(ResMan.GetResourceString("ConsignEmailDeleteQuestion", "Tikrai pašalinti laišką su konsignacinėmis prekėmis?"), (MsgBoxStyle.YesNoCancel), My.Application.Info.ProductName) <> MsgBoxResult.Yes Then Exit Sub

                ' Database errors are reported inside DeleteDgvMasterRowFromDB and not rethrown,
                ' so the grid row is removed regardless; the refresh right after reloads what the
                ' database actually holds. Rows.Remove is a programmatic removal, so
                ' UserDeletingRow does not fire and the row is not deleted twice.
                DeleteDgvMasterRowFromDB(.SelectedRows(0).Cells("id").value.ToString)
                .Rows.Remove(.Rows(.CurrentRow.Index))
                'Atnaujinkime duomenis
                btnPreview_Click(sender, e)

                ' After the reload, the selection goes to the first post so the totals follow it.
                If .Rows.Count > 0 Then
                    .Rows(0).Cells("consignor").Selected = True
                End If
            End With
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.btnDelete_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the three filter combos: any text change reloads the data unless the combo's Tag
    ''' is "n" (compared trimmed and in lower case), which is how fills and programmatic changes
    ''' avoid a reload.
    ''' </summary>
    Private Sub cmbConsignors_TextChanged(sender As Object, e As EventArgs) Handles cmbConsignors.TextChanged,
        cmbWarehouse.TextChanged, cmbEmailSentDatetimes.TextChanged
        Try
            If TypeOf sender Is ComboBox AndAlso LCase(Trim(CType(sender, ComboBox).Tag)) <> "n" Then
                btnPreview_Click(sender, e)
            End If
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.cmbConsignor_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Arrow keys in a filter combo also reload, using the selection the key has just changed.
    ''' </summary>
    Private Sub cmbConsignors_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbConsignors.KeyUp,
        cmbWarehouse.KeyUp, cmbEmailSentDatetimes.KeyUp
        Try
            If TypeOf sender Is ComboBox AndAlso
                    (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right) Then
                btnPreview_Click(sender, e)
            End If
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.cmbConsignors_KeyUp")
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the grid for a user deletion and also called from ProcessCmdKey. It reads
    ''' SelectedRows(0) rather than e.Row; ProcessCmdKey builds e from that same row. The database
    ''' row is deleted here, before the grid removes its row, and setting e.Cancel keeps the grid
    ''' row.
    ''' </summary>
    Private Sub dgvMaster_UserDeletingRow(sender As Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles dgvMaster.UserDeletingRow
        Try
            If TypeOf sender Is DataGridView Then
                If LCase(Trim(CType(sender, DataGridView).SelectedRows(0).Cells("FinallyPosted").value.ToString)) = "taip" Then
                    MessageBox.Show(ResMan.GetResourceString("ConsignEmailNotAllowDelete", "Laiško konsignacinės prekės galutinai užpajamuotos, laiško šalinti negalima."),
                                    My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                    Exit Sub
                End If
                If MsgBox(ResMan.GetResourceString("ConsignEmailDeleteQuestion", "Tikrai pašalinti laišką su konsignacinėmis prekėmis?"), (MsgBoxStyle.YesNoCancel), My.Application.Info.ProductName) <> MsgBoxResult.Yes Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Leaving e.Cancel unset lets the row removal go ahead once the database
                    ' delete has run.
                    DeleteDgvMasterRowFromDB(Trim(CType(sender, DataGridView).SelectedRows(0).Cells("id").value.ToString))
                End If
            End If
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.dgvMaster_UserDeletingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Deletes one post by id, with the id placed directly into the statement text; this statement
    ''' touches no rows of tbl_sold_cons_goods.
    ''' </summary>
    Private Sub DeleteDgvMasterRowFromDB(ByVal aID As String)
        Dim aConn As New jalbera.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim mySQLQuery As String = "delete from tbl_posts_sold_cons_goods where id = " & aID
            Using command As New MySqlCommand(mySQLQuery, aConn.Connection)
                command.CommandTimeout = jalbera.MySQL.ConnInfo.GetMySQLDataTimeout
                command.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.DeleteDgvMasterRowFromDB")
        Finally
            aConn.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The handler body is empty; only the catch has code.
    ''' </summary>
    Private Sub dgvDetails_RowPostPaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvDetails.RowPostPaint
        Try

        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1." + sender.name + "_RowPostPaint")
        End Try
    End Sub

    ''' <summary>
    ''' The Delete key in dgvMaster and dgvDetails is taken here, before the grid: Mono's grid
    ''' removes the row without raising UserDeletingRow. The row leaves the grid only if the
    ''' handler lets it.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Both grids are checked because the grid with focus decides which deletion handler runs.
        For Each dgv In {dgvMaster, dgvDetails}
            ' Delete is taken only when the grid itself has focus. While a cell is being edited
            ' the editing control has focus, so Delete then edits the text instead.
            If keyData = Keys.Delete AndAlso dgv.Focused AndAlso dgv.SelectedRows.Count > 0 Then
                Dim args As New DataGridViewRowCancelEventArgs(dgv.SelectedRows(0))
                ' The chosen handler shows the messages, asks for confirmation and deletes from
                ' the database, setting Cancel when the row must stay.
                If dgv Is dgvMaster Then dgvMaster_UserDeletingRow(dgv, args) Else dgvDetails_UserDeletingRow(dgv, args)
                If Not args.Cancel Then
                    ' An edit left open in the row would be committed into the deleted row.
                    dgv.CancelEdit()
                    ' Removal goes through the grid's BindingSource, so the DataRow leaves the
                    ' bound table at the row's index.
                    CType(dgv.DataSource, BindingSource).RemoveAt(args.Row.Index)
                End If
                ' True is returned even when the deletion was cancelled, so the grid never
                ' receives the key and cannot remove the row by itself.
                Return True
            End If
        Next
        ' All other keys, and Delete when neither grid qualifies, follow normal processing.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Like the master handler, but the posted status is read from dgvMaster.CurrentRow, the post
    ''' whose goods the detail grid is showing.
    ''' </summary>
    Private Sub dgvDetails_UserDeletingRow(sender As Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles dgvDetails.UserDeletingRow
        Try
            If TypeOf sender Is DataGridView Then
                If LCase(Trim(dgvMaster.CurrentRow.Cells("FinallyPosted").value.ToString)) = "taip" Then
                    MessageBox.Show(ResMan.GetResourceString("ConsignGoodNotAllowDelete", "Laiško konsignacinės prekės galutinai užpajamuotos, prekių iš laiško šalinti negalima."),
                                    My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                    Exit Sub
                End If
                If MsgBox(ResMan.GetResourceString("ConsignGoodDeleteQuestion", "Tikrai pašalinti prekę iš laiško su konsignacinėmis prekėmis?"), (MsgBoxStyle.YesNoCancel), My.Application.Info.ProductName) <> MsgBoxResult.Yes Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Both id and post_id go to the delete, so a goods row is removed only under
                    ' the post it belongs to.
                    DeleteDgvDetailsRowFromDB(Trim(CType(sender, DataGridView).SelectedRows(0).Cells("id").value.ToString),
                                              Trim(CType(sender, DataGridView).SelectedRows(0).Cells("post_id").value.ToString))
                End If
            End If
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.dgvDetails_UserDeletingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Deletes one goods row matched on both its id and its post id, with both values placed
    ''' directly into the statement text.
    ''' </summary>
    Private Sub DeleteDgvDetailsRowFromDB(ByVal aID As String, ByVal aPostID As String)
        Dim aConn As New jalbera.MySQL.Connection(True, "", "", "", "", "")
        Try
            Dim mySQLQuery As String = "delete from tbl_sold_cons_goods where id = " & aID & " and post_id = " & aPostID
            Using command As New MySqlCommand(mySQLQuery, aConn.Connection)
                command.CommandTimeout = jalbera.MySQL.ConnInfo.GetMySQLDataTimeout
                command.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.DeleteDgvDetailsRowFromDB")
        Finally
            aConn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Shared by three filter labels: the clicked label and the upper panel of
    ''' SplitContainerHorizontalOuter are passed to ClearOnLabelClick.
    ''' </summary>
    Private Sub laConsignor_Click(sender As Object, e As EventArgs) Handles _
        laConsignor.Click, laWarehouse.Click, laSentMailDateTime.Click
        Try
            If TypeOf sender Is Label Then jalbera.Info.WinApp.ClearOnLabelClick(Me.SplitContainerHorizontalOuter.Panel1, CType(sender, Label))
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1." + sender.name + "_Click")
        End Try

    End Sub

    ''' <summary>
    ''' The same message is shown for any data error in the master grid, whatever the column;
    ''' handling the event replaces the grid's own error dialog, and e is not changed.
    ''' </summary>
    Private Sub dgvMaster_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvMaster.DataError
        Try
            MessageBox.Show(ResMan.GetResourceString("DateInDgvColumnError", "Datą įveskite skaitmenimis formatu metai/mėnuo/diena"),
                                    My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.dgvMaster_DataError")
        End Try

    End Sub

    ''' <summary>
    ''' The date pickers and their labels are enabled only while the date filter is on; GetData
    ''' sends the same state as its first argument, then the data is reloaded.
    ''' </summary>
    Private Sub cbEmailDate_CheckedChanged(sender As Object, e As EventArgs) Handles cbEmailDate.CheckedChanged
        Try
            dtpSentMailDateFrom.Enabled = cbEmailDate.Checked
            dtpSentMailDateTo.Enabled = cbEmailDate.Checked
            laSentMailDateFrom.Enabled = cbEmailDate.Checked
            laSentMailDateTo.Enabled = cbEmailDate.Checked
            btnPreview_Click(Nothing, Nothing)
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.cbEmailDate_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Only the first selected cell is used to find the row. Convert.ToString turns a DBNull or
    ''' Nothing id into "", which DetailsTotalSums skips.
    ''' </summary>
    Private Sub dgvMaster_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvMaster.SelectionChanged
        Try
            If dgvMaster.SelectedCells.Count > 0 Then 'Kartais kilo klaida, kad neturi eilučių, tai tikrinkime
                Dim i As Integer = dgvMaster.SelectedCells(0).RowIndex
                Dim selectedRow As DataGridViewRow = dgvMaster.Rows(i)
                sMasterId = Convert.ToString(selectedRow.Cells("id").Value)
                DetailsTotalSums()
            End If
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1.dgvMaster_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Filters by the double-clicked post's sent time: the combo text is set under a Tag of "n" so
    ''' TextChanged does not reload, then the tag is restored and one reload follows. Setting Text
    ''' on a ComboBox selects an item with matching text, and GetData filters on the selected item.
    ''' </summary>
    Private Sub dgvMaster_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMaster.CellDoubleClick
        Try
            Dim dgv As DataGridView
            Dim sTagCmbEmailSentDatetimes As String = cmbEmailSentDatetimes.Tag
            If TypeOf sender Is DataGridView Then
                dgv = CType(sender, DataGridView)
                ' A grid with one row or none, or whose first cell holds "-1", is left alone.
                If dgv.RowCount <= 1 Or Trim(dgv.CurrentRow.Cells(0).Value.ToString) = "-1" Then Exit Sub 'Jeigu tuščia, nieko nedarykim
                cmbEmailSentDatetimes.Tag = "n"
                cmbEmailSentDatetimes.Text = dgv.CurrentRow.Cells("sent_date_time").Value.ToString

                cmbEmailSentDatetimes.Tag = sTagCmbEmailSentDatetimes
                btnPreview_Click(sender, e)
            End If
        Catch ex As Exception
            jalbera.Core.Exception.ExceptionMessage(ex.Message, "frmConsignation1." + sender.name + "_DGVCellDoubleClick")
        End Try
    End Sub
End Class
