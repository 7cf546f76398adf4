' Builds the plain-text body of a consignment e-mail inside the rtbEmailBody rich text box.
' Initialize stores a connection, two integer ids, four SQL texts, a DataGridView and resource
' settings, then calls FillRichTextBox, which rebuilds the whole text in a fixed order: pieces
' from the salute and header queries, a fixed-width table of the grid's selected rows, a totals
' line, an optional sum in words, then the goodbye and footer pieces. The nested dgvTableColumns
' list decides which grid columns appear, their widths and format strings, and which are summed,
' and PrepareDGVTable must size it before any cell is formatted. Most methods catch exceptions and
' report them through Exception.ExceptionMessage instead of rethrowing, so a failing step leaves
' the text partly built while later steps still run.
Imports System.ComponentModel
Imports System.Globalization
Imports JalbeRa.Region
Imports JalbeRa.Core
Imports JalbeRa.MySQL
Imports MySql.Data.MySqlClient

Public Class ucEmailRtfBody
    Dim mConnection As JalbeRa.MySQL.Connection
    Dim mResourceManager As JalbeRa.Region.ResourceManager
    Dim sCulture As String
    Dim sResourcesPath As String
    ''' <summary>
    ''' Resource base name; Initialize overwrites it, and FillSumInWords passes it on to
    ''' ConvertFunctions together with sCulture and sResourcesPath.
    ''' </summary>
    Dim sBaseName As String = "resource"
    ''' <summary>
    ''' Both values are used only as the two arguments of the prc_consign_prepare_email_goods call
    ''' in FillDGVTable.
    ''' </summary>
    Dim iConsignorAdrid, iWarehousePaid As Integer
    Dim sSaluteSql, sHeaderSql As String
    ''' <summary>
    ''' Source grid, set by Initialize; only its SelectedRows are rendered, counted and totalled, so
    ''' the table methods cannot run before Initialize has stored it.
    ''' </summary>
    Dim dgv As DataGridView
    ''' <summary>
    ''' Column layout for the e-mail table: which grid columns are shown, in what format, at what
    ''' width and whether they are summed.
    ''' </summary>
    Dim mdgvTableColumns As New dgvTableColumns()
    Dim sTotalSum As String
    Dim bSumInWords As Boolean
    ''' <summary>
    ''' Gap placed between table cells; its length is also counted into dgvTableLength, so changing
    ''' it changes both the row text and the length of the dashed rules.
    ''' </summary>
    Dim Spaces As String = "  "
    ''' <summary>
    ''' Number of positions printed in the totals line: PrepareDGVTable sets it to the count of
    ''' selected rows, and the grouped query in FillDGVTable may replace it with a rec_cnt value.
    ''' </summary>
    Dim PosCount As Integer = 0
    Dim sFooterSql, sGoodbyeSql As String
    
    Public Sub New()
        InitializeComponent()

        mdgvTableColumns = New dgvTableColumns
    End Sub

    <Category("ucEmailRtfBody")> _
    <Browsable(False)> _
    <Description("Connection to MySQL database")> _
    <System.ComponentModel.DefaultValue(GetType(JalbeRa.MySQL.Connection), Nothing)> _
    Public Property MySqlConnection() As JalbeRa.MySQL.Connection
        Get
            Return mConnection
        End Get
        Set(ByVal value As JalbeRa.MySQL.Connection)
            mConnection = value
        End Set
    End Property

    'Properties ..............................................................
    <System.ComponentModel.Category("ucEmailRtfBody")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Description("Resource Manager for User Control")> _
    Public Property ResourceManager() As JalbeRa.Region.ResourceManager
        Get
            Return mResourceManager
        End Get
        Set(ByVal value As JalbeRa.Region.ResourceManager)
            mResourceManager = value
        End Set
    End Property

    <System.ComponentModel.Category("ucEmailRtfBody")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Description("Consignor Adrid")> _
    Public Property ConsignorAdrid() As Integer
        Get
            Return iConsignorAdrid
        End Get
        Set(ByVal value As Integer)
            iConsignorAdrid = value
        End Set
    End Property
    
    <System.ComponentModel.Category("ucEmailRtfBody")> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Description("Warehouse Paid")> _
    Public Property WarehousePaid() As Integer
        Get
            Return iWarehousePaid
        End Get
        Set(ByVal value As Integer)
            iWarehousePaid = value
        End Set
    End Property

    ''' <summary>
    ''' Gives the host access to the finished body after FillRichTextBox has run.
    ''' </summary>
    Public ReadOnly Property RichTextBox() As RichTextBox
        Get
            Return rtbEmailBody
        End Get
    End Property

    ''' <summary>
    ''' Semicolon-joined names of every configured column, rebuilt on each read; callers wrap both
    ''' this list and the candidate name in semicolons, so ";cost;" is found only as a whole entry
    ''' and never inside ";cost_sum;".
    ''' </summary>
    Public ReadOnly Property dgvTableColumnsNames() As String
        Get
            Return mdgvTableColumns.dgvTableColumnsNames
        End Get
    End Property

    ''' <summary>
    ''' Like dgvTableColumnsNames but limited to columns whose BottomType is Sum;
    ''' GetDGVTableColumnTotal adds up only these.
    ''' </summary>
    Public ReadOnly Property dgvTableSummedColumnsNames() As String
        Get
            Return mdgvTableColumns.dgvTableSummedColumnsNames
        End Get
    End Property

    ''' <summary>
    ''' FillTotalString sets this to the last positive column total it finds, and FillSumInWords
    ''' reads it, turning Nothing into "0".
    ''' </summary>
    Public Property TotalSum() As String
        Get
            TotalSum = sTotalSum
        End Get
        Set(ByVal value As String)
            sTotalSum = value
        End Set
    End Property

    Public Property ShowSumInWords() As Boolean
        Get
            ShowSumInWords = bSumInWords
        End Get
        Set(ByVal value As Boolean)
            bSumInWords = value
        End Set
    End Property

    ''' <summary>
    ''' Runs one query and appends the par_value column of each returned row to the box with no
    ''' separator, so any line breaks must come from the stored values; DBNull rows add nothing, and
    ''' blank or whitespace-only SQL is skipped without touching the database.
    ''' </summary>
    Private Sub FillEmailPart(ByVal strSQL As String)
        Try
            With rtbEmailBody
                If Trim(strSQL) <> "" Then
                    Using cmdCommand As New MySqlCommand(strSQL, MySqlConnection.Connection)
                        cmdCommand.CommandTimeout() = ConnInfo.GetMySQLDataTimeout()
                        Using data_reader As MySqlDataReader = cmdCommand.ExecuteReader()
                            Do While data_reader.Read()
                                ' Values go through CharsConversions.Charc_swli before being
                                ' appended; assigning .Text replaces the box content, which is why
                                ' bolding is applied only after all text is in place.
                                .Text = .Text & If(IsDBNull(data_reader("par_value")), "", CharsConversions.Charc_swli(data_reader("par_value")))
                            Loop
                            data_reader.Close()
                        End Using
                    End Using
                End If
            End With

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.FillEmailPart")
        End Try
    End Sub

    ''' <summary>
    ''' For each line with non-blank text from StringFunctions.SplitSubstring(line, ": ", True),
    ''' finds the line in the box and bolds that many characters from its start.
    ''' </summary>
    Private Sub BoldRichTextBoxContent()
        Dim i As Integer = 0
        Dim sSearchString As String = ""

        Try
            With rtbEmailBody
                For Each line As String In .Lines
                    sSearchString = StringFunctions.SplitSubstring(line, ": ", True)
                    If Trim(sSearchString) <> "" Then
                        ' Find returns the first occurrence of the whole line text, so when the
                        ' same line appears twice, only the first copy is bolded.
                        i = .Find(line)
                        .Select(i, sSearchString.Length)
                        .SelectionFont = New System.Drawing.Font(.Font, FontStyle.Bold)
                    End If
                Next
            End With
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.BoldRichTextBoxContent")
        End Try
    End Sub

    ''' <summary>
    ''' Starts from the raw cell text (DBNull gives "") and then replaces it with the
    ''' column-formatted form; bSumRow is always False here, so the format keeps its alignment sign.
    ''' </summary>
    Private Function GetFormatedValue(ByVal aDGVTableColumnName As String, ByVal aDGVTableCellValue As Object) As String
        GetFormatedValue = If(IsDBNull(aDGVTableCellValue), "", CStr(aDGVTableCellValue))

        Try
            GetFormatedValue = mdgvTableColumns.GetFormatedValue(aDGVTableColumnName, aDGVTableCellValue, False)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.GetFormatedValue")
        End Try
    End Function
    
    ''' <summary>
    ''' Adds up one column over the selected rows, but only when that column is in the summed list;
    ''' any other column returns "0", and an exception leaves the initial "".
    ''' </summary>
    Private Function GetDGVTableColumnTotal(ByVal aColumnName As String) As String
        Dim de As Decimal = 0
        GetDGVTableColumnTotal = ""

        Try
            For Each row As DataGridViewRow In dgv.SelectedRows()
                For Each col As DataGridViewColumn In dgv.Columns
                    If LCase(Trim(col.Name)) = LCase(Trim(aColumnName)) Then
                        If InStr(";" & LCase(Trim(dgvTableSummedColumnsNames)) & ";", ";" & LCase(Trim(col.Name)) & ";") > 0 Then
                            ' Each cell is first formatted through its column format and then
                            ' parsed back with CDec under the current culture, so the padding
                            ' added by the format is part of the text being converted.
                            de += CDec(If(row IsNot Nothing And col IsNot Nothing, GetFormatedValue(col.Name, dgv.Rows(row.Index).Cells(col.Index).Value), 0))
                        End If
                    End If
                Next
            Next
            
            ' Converted with the current culture's decimal separator, e.g. three cells 10, 2.5 and
            ' 0.25 give "12.75" under an invariant-style culture.
            GetDGVTableColumnTotal = de.ToString()
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.GetDGVTableColumnTotal")
        End Try
    End Function

    ''' <summary>
    ''' Sizes every configured column before formatting: width becomes the longest of the header
    ''' text and each selected cell's raw ToString length, and dgvTableLength becomes the sum of
    ''' widths plus gaps.
    ''' </summary>
    Private Sub PrepareDGVTable()
        Try
            For Each col As DataGridViewColumn In dgv.Columns
                If InStr(";" & LCase(Trim(dgvTableColumnsNames)) & ";", ";" & LCase(Trim(col.Name)) & ";") > 0 Then
                    ' SetMaxLenghtOfColumn only ever raises MaxLength, and nothing here resets it,
                    ' so widths from an earlier rendering carry over to the next one.
                    mdgvTableColumns.SetMaxLenghtOfColumn(col.Name, col.HeaderText.Length)
                End If
            Next

            PosCount = 0
            For Each row As DataGridViewRow In dgv.SelectedRows()
                PosCount += 1
                For Each col As DataGridViewColumn In dgv.Columns
                    If InStr(";" & LCase(Trim(dgvTableColumnsNames)) & ";", ";" & LCase(Trim(col.Name)) & ";") > 0 Then
                        If dgv.Rows(row.Index).Cells(col.Index).Value IsNot Nothing Then
                            mdgvTableColumns.SetMaxLenghtOfColumn(col.Name, dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Length)
                        End If
                    End If
                Next
            Next

            ' Example: widths 6, 4 and 8 with a two-character gap give (6+2)+(4+2)+(8+2)-2 = 22,
            ' the length of the dashed rules; every configured entry counts, including ones with
            ' no matching grid column.
            mdgvTableColumns.dgvTableLength = 0
            For Each col As dgvTableColumn In mdgvTableColumns.g
                mdgvTableColumns.dgvTableLength += col.MaxLength + Spaces.Length
            Next
            mdgvTableColumns.dgvTableLength -= Spaces.Length
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.PrepareDGVTable")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the table: dashed rule, header row, rule, per-row lines and/or grouped lines from the
    ''' database, and a closing rule; every selected row is also sent to
    ''' prc_consign_fill_email_sold_cons_goods.
    ''' </summary>
    Private Sub FillDGVTable()
        Dim sSql As String = ""
        Dim sHeader As String = ""
        Dim listOfRows As New List(Of DataGridViewRow)
        ' Read before the Try, so an error here is reported by FillRichTextBox's handler instead
        ' of this method's.
        Dim sCharSet As String = JalbeRa.MySQL.DB.TableCollation(JalbeRa.MySQL.ConnInfo.GetMySQLDatabaseFromWinReg,
                                                                     "tbl_posts_sold_cons_goods", MySqlConnection.Connection)

        Try
            PrepareDGVTable()

            With rtbEmailBody
                '-------- Draw top line --------------------------------------------------------------------------
                .Text = .Text & New String("-", mdgvTableColumns.dgvTableLength) & vbCrLf

                '---------- Add table column's names --------------------------------------------------------------
                For Each col As DataGridViewColumn In dgv.Columns
                    ' Header cells go through the same column formats as the body, so the titles
                    ' line up with the values below them.
                    If InStr(";" & LCase(Trim(dgvTableColumnsNames)) & ";", ";" & LCase(Trim(col.Name)) & ";") > 0 Then
                        sHeader = sHeader & If(Trim(sHeader) <> "", Spaces, "") & If(col Is Nothing, "", GetFormatedValue(col.Name, col.HeaderText))
                    End If
                Next

                .Text = .Text & sHeader & vbCrLf

                '-------- Draw line between header and body of table ---------------------------------------------
                .Text = .Text & New String("-", mdgvTableColumns.dgvTableLength) & vbCrLf


                '--------- Fill temporary table (tmp_doc) from consign goods -------------------------------------
                sSql = "call prc_consign_prepare_email_goods(" & ConsignorAdrid.ToString & "," & WarehousePaid.ToString & ")"
                ' The preparation procedure runs once, before any per-row call, with the two
                ' integer ids concatenated into the call text.
                Using cmdCommand As New MySqlCommand(sSql, MySqlConnection.Connection)
                    cmdCommand.CommandTimeout() = ConnInfo.GetMySQLDataTimeout()
                    cmdCommand.ExecuteNonQuery()
                End Using

                listOfRows.Clear()
                ' Inserting each row at index 0 sends and prints the rows in the reverse of
                ' SelectedRows order.
                For Each row As DataGridViewRow In dgv.SelectedRows
                    listOfRows.Insert(0, row)
                Next

                Dim sCollapseSamePositionsInEmail As String
                ' Decides which output is written: "1" prints only the grouped lines, "0" only the
                ' per-row lines, and any other value (including the "" fallback) prints both.
                sCollapseSamePositionsInEmail = JalbeRa.MySQL.VelroroParameter.GetParameter(MySqlConnection.Connection, 
                    "cbConsignCollapseSamePositionsInEmail", JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg, "")

                ' Each selected row gets its own command; a parameter is added only for a grid
                ' column with one of the listed names, so the grid must contain every column the
                ' call text names.
                For Each row As DataGridViewRow In listOfRows
                    sHeader = ""
                    sSql = "call prc_consign_fill_email_sold_cons_goods(@p_scnid,@p_scdid,@p_sckid,@p_product_code,@p_add_code,@p_product_title,@p_unit,@p_sold_quantity,@p_currency_code,@p_cost,@p_cost_sum,@p_get_document_number,@p_sold_date)"
                    Using cmdCommand As New MySqlCommand(sSql, MySqlConnection.Connection)
                        For Each col As DataGridViewColumn In dgv.Columns
                            If LCase(Trim(col.Name)) = "scnid" Then
                                cmdCommand.Parameters.AddWithValue("@p_scnid", dgv.Rows(row.Index).Cells(col.Index).Value.ToString())
                            ElseIf LCase(Trim(col.Name)) = "scdid" Then
                                cmdCommand.Parameters.AddWithValue("@p_scdid", dgv.Rows(row.Index).Cells(col.Index).Value.ToString())
                            ElseIf LCase(Trim(col.Name)) = "sckid" Then
                                cmdCommand.Parameters.AddWithValue("@p_sckid", dgv.Rows(row.Index).Cells(col.Index).Value.ToString())
                            ElseIf LCase(Trim(col.Name)) = "product_code" Then
                                ' When the target table's collation is latin1_swedish_ci, text
                                ' values pass through CharsConversions.Charc_lisw; in both
                                ' branches single and double quotes are doubled before binding.
                                If LCase(Trim(sCharSet)) = "latin1_swedish_ci" Then
                                    cmdCommand.Parameters.AddWithValue("@p_product_code", CharsConversions.Charc_lisw(dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace("'", "''").Replace("""", """""")))
                                Else
                                    cmdCommand.Parameters.AddWithValue("@p_product_code", dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace("'", "''").Replace("""", """"""))
                                End If
                            ElseIf LCase(Trim(col.Name)) = "add_code" Then
                                If LCase(Trim(sCharSet)) = "latin1_swedish_ci" Then
                                    cmdCommand.Parameters.AddWithValue("@p_add_code", CharsConversions.Charc_lisw(dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace("'", "''").Replace("""", """""")))
                                Else
                                    cmdCommand.Parameters.AddWithValue("@p_add_code", dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace("'", "''").Replace("""", """"""))
                                End If
                            ElseIf LCase(Trim(col.Name)) = "product_title" Then
                                If LCase(Trim(sCharSet)) = "latin1_swedish_ci" Then
                                    cmdCommand.Parameters.AddWithValue("@p_product_title", CharsConversions.Charc_lisw(dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace("'", "''").Replace("""", """""")))
                                Else
                                    cmdCommand.Parameters.AddWithValue("@p_product_title", dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace("'", "''").Replace("""", """"""))
                                End If
                            ElseIf LCase(Trim(col.Name)) = "unit" Then
                                If LCase(Trim(sCharSet)) = "latin1_swedish_ci" Then
                                    cmdCommand.Parameters.AddWithValue("@p_unit", CharsConversions.Charc_lisw(dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace("'", "''").Replace("""", """""")))
                                Else
                                    cmdCommand.Parameters.AddWithValue("@p_unit", dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace("'", "''").Replace("""", """"""))
                                End If
                            ElseIf LCase(Trim(col.Name)) = "sold_quantity" Then
                                ' Numeric cells are sent as text with commas turned into dots,
                                ' e.g. "12,5" becomes "12.5".
                                cmdCommand.Parameters.AddWithValue("@p_sold_quantity", dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace(",", "."))
                            ElseIf LCase(Trim(col.Name)) = "currency_code" Then
                                cmdCommand.Parameters.AddWithValue("@p_currency_code", dgv.Rows(row.Index).Cells(col.Index).Value.ToString())
                            ElseIf LCase(Trim(col.Name)) = "cost" Then
                                cmdCommand.Parameters.AddWithValue("@p_cost", dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace(",", "."))
                            ElseIf LCase(Trim(col.Name)) = "cost_sum" Then
                                cmdCommand.Parameters.AddWithValue("@p_cost_sum", dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace(",", "."))
                            ElseIf LCase(Trim(col.Name)) = "get_document_number" Then
                                If LCase(Trim(sCharSet)) = "latin1_swedish_ci" Then
                                    cmdCommand.Parameters.AddWithValue("@p_get_document_number", CharsConversions.Charc_lisw(dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace("'", "''").Replace("""", """""")))
                                Else
                                    cmdCommand.Parameters.AddWithValue("@p_get_document_number", dgv.Rows(row.Index).Cells(col.Index).Value.ToString().Replace("'", "''").Replace("""", """"""))
                                End If
                            ElseIf LCase(Trim(col.Name)) = "sold_date" Then
                                ' The date text is converted for the database using the culture of
                                ' the resource manager built in Initialize.
                                cmdCommand.Parameters.AddWithValue("@p_sold_date", DateFunctions.DateToDBFormat(ResourceManager.Culture, dgv.Rows(row.Index).Cells(col.Index).Value.ToString()))
                            End If

                            ' While the parameters are collected, the same column loop also builds
                            ' this row's printed line from the configured columns, in grid column
                            ' order.
                            If sCollapseSamePositionsInEmail <> "1" Then
                                If InStr(";" & LCase(Trim(dgvTableColumnsNames)) & ";", ";" & LCase(Trim(col.Name)) & ";") > 0 Then
                                    sHeader = sHeader & If(Trim(sHeader) <> "", Spaces, "") & If((row IsNot Nothing) And (col IsNot Nothing), GetFormatedValue(col.Name, dgv.Rows(row.Index).Cells(col.Index).Value), "")
                                End If
                            End If
                        Next
                        ' The row is sent even when its printed line is suppressed, so the grouped
                        ' query below can read it.
                        cmdCommand.CommandTimeout() = ConnInfo.GetMySQLDataTimeout()
                        cmdCommand.ExecuteNonQuery()
                    End Using

                    If sCollapseSamePositionsInEmail <> "1" Then
                        .Text = .Text & sHeader & vbCrLf
                    End If
                Next

                ' Grouped lines are printed from the procedure's result set; its column names are
                ' read once from the reader and matched against the configured names, so only
                ' result columns that share a configured name are printed.
                If sCollapseSamePositionsInEmail <> "0" Then
                    Using cmdCommand As New MySqlCommand("call prc_consign_grouped_email_sold_cons_goods()", MySqlConnection.Connection)
                        cmdCommand.CommandTimeout() = ConnInfo.GetMySQLDataTimeout()
                        Using data_reader As MySqlDataReader = cmdCommand.ExecuteReader()
                            Dim col As New List(Of String)
                            For i As Integer = 0 To data_reader.FieldCount - 1
                                col.Add(data_reader.GetName(i))
                            Next

                            Do While data_reader.Read()
                                sHeader = ""
                                ' Each grouped row overwrites PosCount, so the totals line shows
                                ' the rec_cnt of the last grouped row.
                                PosCount = If(IsDBNull(data_reader("rec_cnt")), "", data_reader("rec_cnt").ToString())
                                For Each strCol As String In col
                                    If InStr(";" & LCase(Trim(dgvTableColumnsNames)) & ";", ";" & LCase(Trim(strCol)) & ";") > 0 Then
                                        ' Result values are formatted by column name and then
                                        ' passed through CharsConversions.Charc_swli, the reverse
                                        ' direction of the conversion applied to parameters above.
                                        sHeader = sHeader & If(Trim(sHeader) <> "", Spaces, "") & If(Trim(strCol) <> "", CharsConversions.Charc_swli(GetFormatedValue(strCol, If(IsDBNull(data_reader(strCol)), "", data_reader(strCol)))), "")
                                    End If
                                Next

                                .Text = .Text & sHeader & vbCrLf
                            Loop

                            data_reader.Close()
                        End Using
                    End Using
                End If

                '------- Draw bottom line ----------------------------------------------------------------------
                .Text = .Text & New String("-", mdgvTableColumns.dgvTableLength)
            End With

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.FillDGVTable")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the totals line beneath the table, one cell per configured grid column: the first
    ''' cell holds the "tot" resource label and PosCount, later cells hold positive column totals or
    ''' blank padding.
    ''' </summary>
    Private Sub FillTotalString()
        Dim de As String = ""
        Dim sRSLine As String = ""

        Try
            With rtbEmailBody
                TotalSum = Nothing
                For Each col As DataGridViewColumn In dgv.Columns
                    If InStr(";" & LCase(Trim(dgvTableColumnsNames)) & ";", ";" & LCase(Trim(col.Name)) & ";") > 0 Then
                        de = GetDGVTableColumnTotal(col.Name)
                        ' TotalSum keeps the last positive total in grid column order, e.g. totals
                        ' 5 and 120.50 leave "120.50".
                        If CDbl(de) > 0 Then
                            TotalSum = de
                        End If
                        ' The first configured column always receives the label, even if it has a
                        ' positive total of its own; the label is formatted with bSumRow False so
                        ' it keeps the column's own alignment.
                        If (CDbl(de) > 0) Or (Trim(sRSLine) = "") Then
                            If Trim(sRSLine) = "" Then
                                sRSLine = mdgvTableColumns.GetFormatedValue(col.Name, ResourceManager.GetResourceString("tot", "Viso") & ": " & PosCount.ToString(), False) & Spaces
                            Else
                                ' Totals use the sum-row format, which drops "-" from the format
                                ' so the number is right-aligned under its column.
                                sRSLine = sRSLine & mdgvTableColumns.GetFormatedValue(col.Name, de, True) & Spaces
                            End If
                        Else
                            ' A column with no positive total still gets an empty cell padded to
                            ' its width, which keeps later totals aligned.
                            sRSLine = sRSLine & mdgvTableColumns.GetFormatedValue(col.Name, "", True) & Spaces
                        End If
                    End If
                Next

                ' The table's closing rule has no trailing line break, so the totals line starts
                ' with one.
                .Text = .Text & vbCrLf & sRSLine
            End With

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.FillTotalString")
        End Try
    End Sub
    
    ''' <summary>
    ''' Appends the total written out in words as EUR, using ConvertFunctions built from the stored
    ''' connection and resource settings; TotalSum is forced to "0" first even when nothing is
    ''' printed.
    ''' </summary>
    Private Sub FillSumInWords()
        Dim cfConvert As JalbeRa.Core.ConvertFunctions

        Try
            If TotalSum Is Nothing Then
                TotalSum = "0"
            End If

            cfConvert = New JalbeRa.Core.ConvertFunctions(mConnection, sCulture, sResourcesPath, sBaseName)

            If ShowSumInWords Then
                With rtbEmailBody
                    ' The label text is fixed here and not taken from the resource manager.
                    .Text = .Text & vbCrLf & vbCrLf & "Suma žodžiais: " & cfConvert.SumInWords(TotalSum, "EUR")
                End With
            End If

        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.FillSumInWords")
        End Try
    End Sub
    
    ''' <summary>
    ''' Adds a column layout entry; entries must be added before Initialize or FillRichTextBox for
    ''' their columns to appear in the table.
    ''' </summary>
    Public Sub AddColumnInfo(aColumn As dgvTableColumn)
        Try
            mdgvTableColumns.Add(aColumn)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.AddColumnInfo")
        End Try
    End Sub
    
    ''' <summary>
    ''' Removes every column layout entry, including the widths already measured.
    ''' </summary>
    Public Sub ClearColumnsInfo()
        Try
            mdgvTableColumns.Clear()
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.ClearColumns")
        End Try
    End Sub
    
    ''' <summary>
    ''' Stores all inputs and renders the body at once; the resource manager is built first because
    ''' FillDGVTable uses its culture for dates and FillTotalString uses it for the label.
    ''' </summary>
    Public Sub Initialize(aConnection As JalbeRa.MySQL.Connection, aConsignorAdrid As Integer, aWarehousePaid As Integer, _
                          aSaluteSQL As String, aHeaderSql As String, _
                          adgv As DataGridView, _
                          aGoodbyeSQL As String, aFooterSql As String, _
                          aCulture As String, aResourcesPath As String, _
                          Optional aBaseName As String = "resource", Optional aShowSumInWords As Boolean = True)
        Try
            SetResourceManager(aCulture, aResourcesPath, aBaseName)

            mConnection = aConnection
            sCulture = aCulture
            sResourcesPath = aResourcesPath
            sBaseName = aBaseName
            ShowSumInWords = aShowSumInWords
            iConsignorAdrid = aConsignorAdrid
            iWarehousePaid = aWarehousePaid
            sSaluteSql = aSaluteSQL
            sHeaderSql = aHeaderSql
            dgv = adgv
            sGoodbyeSql = aGoodbyeSQL
            sFooterSql = aFooterSql

            ' The body is rebuilt from scratch here, so a second Initialize replaces the earlier
            ' text instead of appending to it.
            FillRichTextBox()
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.Initialize")
        End Try
    End Sub
    
    ''' <summary>
    ''' Replaces the resource manager; the culture, path and base name used by FillSumInWords are
    ''' changed only by Initialize.
    ''' </summary>
    Public Sub SetResourceManager(aCulture As String, aResourcesPath As String, Optional aBaseName As String = "resource")
        Try
            ResourceManager = New JalbeRa.Region.ResourceManager(aCulture, aResourcesPath, aBaseName)
        Catch ex As System.Exception
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.SetResourceManager")
        End Try
    End Sub
    
    ''' <summary>
    ''' Clears the box and rebuilds it; the call order below is the order of the e-mail's parts, and
    ''' bolding must come last because each later step reassigns .Text and would discard formatting
    ''' applied earlier.
    ''' </summary>
    Public Sub FillRichTextBox()
        Try
            Me.Cursor = Cursors.WaitCursor

            rtbEmailBody.Clear()

            FillEmailPart(sSaluteSql)
            FillEmailPart(sHeaderSql)
            FillDGVTable()
            FillTotalString()
            FillSumInWords()
            FillEmailPart(sGoodbyeSql)
            FillEmailPart(sFooterSql)

            BoldRichTextBoxContent()

        Catch ex As System.Exception
            ' The cursor is reset both here and in Finally, so it returns to default on either
            ' path.
            Me.Cursor = Cursors.Default
            Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.FillRichTextBox")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    

    ''' <summary>
    ''' One table column's layout: the grid column name it matches, a composite format string that
    ''' may contain the token "spacescount", the measured width and which bottom cell it gets.
    ''' </summary>
    Public Class dgvTableColumn

        '................ Private variables ...................................
        Private sColumnName As String
        ''' <summary>
        ''' Format passed to String.Format; "spacescount" is replaced by MaxLength on first use,
        ''' e.g. "{0,-spacescount}" with width 6 becomes "{0,-6}".
        ''' </summary>
        Private sColumnFormat As String
        ''' <summary>
        ''' Width in characters, starting at 0 and raised by SetMaxLenghtOfColumn.
        ''' </summary>
        Private iMaxLength As Integer
        Private mBottomType As TypeOfBottomCellOfDGVTableColumn
        ''' <summary>
        ''' Holds the last text GetFormatedValue produced for this column.
        ''' </summary>
        Private sText As String

        '.................. Constructors .....................................
        Public Sub New(ByVal aColumnName As String, ByVal aColumnFormat As String, Optional ByVal aBottomType As TypeOfBottomCellOfDGVTableColumn = TypeOfBottomCellOfDGVTableColumn.None)
            sColumnName = aColumnName
            sColumnFormat = aColumnFormat
            iMaxLength = 0
            mBottomType = aBottomType
        End Sub

        '.................. Properties .......................................
        Public Property ColumnName() As String
            Get
                Return sColumnName
            End Get
            Set(ByVal value As String)
                sColumnName = value
            End Set
        End Property

        Public Property ColumnFormat() As String
            Get
                Return sColumnFormat
            End Get
            Set(ByVal value As String)
                sColumnFormat = value
            End Set
        End Property

        Public Property MaxLength() As Integer
            Get
                Return iMaxLength
            End Get
            Set(ByVal value As Integer)
                iMaxLength = value
            End Set
        End Property

        Public Property BottomType() As TypeOfBottomCellOfDGVTableColumn
            Get
                Return mBottomType
            End Get
            Set(ByVal value As TypeOfBottomCellOfDGVTableColumn)
                mBottomType = value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return sText
            End Get
            Set(ByVal value As String)
                sText = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Sum puts a column into dgvTableSummedColumnsNames, which GetDGVTableColumnTotal checks
    ''' before adding anything up.
    ''' </summary>
    Public Enum TypeOfBottomCellOfDGVTableColumn
        None
        RecordCount
        Sum
    End Enum

    ''' <summary>
    ''' Ordered list of column layouts; the order of entries here sets the order of
    ''' dgvTableColumnsNames, while rendered cell order follows the grid's columns.
    ''' </summary>
    Public Class dgvTableColumns

        '.................. Private variables .................................
        Private mdgvTableColumns As New List(Of dgvTableColumn)
        ''' <summary>
        ''' Full rule length computed by PrepareDGVTable; callers set and read it directly.
        ''' </summary>
        Private iDGVTableLength As Integer

        '................... Properties ........................................
        Public ReadOnly Property Count() As String
            Get
                Return mdgvTableColumns.Count
            End Get
        End Property

        Public Property g() As List(Of dgvTableColumn)
            Get
                Return mdgvTableColumns
            End Get
            Set(ByVal value As List(Of dgvTableColumn))
                mdgvTableColumns = value
            End Set
        End Property

        Public ReadOnly Property dgvTableColumnsNames() As String
            Get
                dgvTableColumnsNames = ""

                For i As Integer = 0 To g.Count - 1
                    dgvTableColumnsNames = dgvTableColumnsNames & If(Trim(dgvTableColumnsNames) <> "", ";", "") & Trim(g(i).ColumnName)
                Next
            End Get
        End Property

        Public ReadOnly Property dgvTableSummedColumnsNames() As String
            Get
                dgvTableSummedColumnsNames = ""

                For i As Integer = 0 To g.Count - 1
                    If g(i).BottomType = TypeOfBottomCellOfDGVTableColumn.Sum Then
                        dgvTableSummedColumnsNames = dgvTableSummedColumnsNames & If(Trim(dgvTableSummedColumnsNames) <> "", ";", "") & Trim(g(i).ColumnName)
                    End If
                Next
            End Get
        End Property

        Public Property dgvTableLength() As Integer
            Get
                Return iDGVTableLength
            End Get
            Set(ByVal value As Integer)
                iDGVTableLength = value
            End Set
        End Property

        '................... Public methods ...........................................
        Public Sub Add(aColumn As dgvTableColumn)
            mdgvTableColumns.Add(aColumn)
        End Sub

        Public Sub Clear()
            mdgvTableColumns.Clear()
        End Sub

        ''' <summary>
        ''' Name matching is trimmed and case-insensitive, and the width only grows, e.g. widths 4
        ''' then 6 then 3 leave 6.
        ''' </summary>
        Public Sub SetMaxLenghtOfColumn(aDGVTableColumnName As String, aDGVTableColumnLength As Integer)
            For Each col As dgvTableColumn In g
                If (LCase(Trim(col.ColumnName)) = LCase(Trim(aDGVTableColumnName))) AndAlso (aDGVTableColumnLength > col.MaxLength) Then
                    col.MaxLength = aDGVTableColumnLength
                End If
            Next
        End Sub

        ''' <summary>
        ''' Formats one value for the named column; Nothing gives "", and with no matching entry the
        ''' value's plain ToString is returned, while a matching entry applies its format.
        ''' </summary>
        Public Function GetFormatedValue(aDGVTableColumnName As String, aDGVTableCellValue As Object, Optional bSumRow As Boolean = False) As String
            Dim dtDate As Date

            If aDGVTableCellValue Is Nothing Then
                GetFormatedValue = ""
            Else
                GetFormatedValue = aDGVTableCellValue.ToString

                Try
                    For Each col As dgvTableColumn In g
                        If col IsNot Nothing Then
                            If LCase(Trim(col.ColumnName)) = LCase(Trim(aDGVTableColumnName)) Then
                                ' The substitution is written back into ColumnFormat, so it
                                ' happens once; width changes after the first formatting call do
                                ' not change this column's format.
                                col.ColumnFormat = col.ColumnFormat.Replace("spacescount", col.MaxLength.ToString())
                                ' Decimals are padded on the left to the column width before
                                ' formatting, so they come out right-aligned.
                                If TypeOf aDGVTableCellValue Is Decimal Then
                                    GetFormatedValue = String.Format(col.ColumnFormat, aDGVTableCellValue.ToString.PadLeft(col.MaxLength, " "))
                                Else
                                    ' Text in en-US month/day/year form is rewritten with
                                    ' two-digit month and day before formatting; other text falls
                                    ' through unchanged.
                                    If Date.TryParseExact(aDGVTableCellValue, "M/d/yyyy", New CultureInfo("en-US").DateTimeFormat, DateTimeStyles.None, dtDate) Then
                                        GetFormatedValue = String.Format(col.ColumnFormat, dtDate.ToString("MM/dd/yyyy"))
                                    Else
                                        If bSumRow = False Then
                                            GetFormatedValue = String.Format(col.ColumnFormat, aDGVTableCellValue.ToString)
                                        Else
                                            ' For the sum row the "-" is removed, turning "{0,-6}"
                                            ' into "{0,6}", so "12.5" becomes "  12.5".
                                            GetFormatedValue = String.Format(col.ColumnFormat.Replace("-", ""), aDGVTableCellValue.ToString)
                                        End If
                                    End If
                                End If
                                ' Loops over every entry, so if two entries share a name, the last
                                ' one's result is returned.
                                col.Text = GetFormatedValue
                            End If
                        End If
                    Next

                Catch ex As System.Exception
                    Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.dgvTableColumns.GetFormatedValue")
                End Try
            End If
        End Function

        ''' <summary>
        ''' Returns the matching entry's format with the width already filled in, baking it into the
        ''' entry as GetFormatedValue does; no match returns "".
        ''' </summary>
        Public Function GetColumnFormatByColumnName(aDGVTableColumnName As String) As String
            GetColumnFormatByColumnName = ""

            Try
                For Each col As dgvTableColumn In g
                    If LCase(Trim(col.ColumnName)) = LCase(Trim(aDGVTableColumnName)) Then
                        col.ColumnFormat = col.ColumnFormat.Replace("spacescount", col.MaxLength.ToString())
                        GetColumnFormatByColumnName = col.ColumnFormat
                    End If
                Next

            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.dgvTableColumns.GetColumnFormatByColumnName")
            End Try
        End Function

        ''' <summary>
        ''' Returns the matching entry's measured width, or 0 when no entry has that name.
        ''' </summary>
        Public Function GetColumnMaxLenghtByColumnName(aDGVTableColumnName As String) As Integer
            GetColumnMaxLenghtByColumnName = 0

            Try
                For Each col As dgvTableColumn In g
                    If LCase(Trim(col.ColumnName)) = LCase(Trim(aDGVTableColumnName)) Then
                        GetColumnMaxLenghtByColumnName = col.MaxLength
                    End If
                Next

            Catch ex As System.Exception
                Exception.ExceptionMessage(ex.Message, "ucEmailRtfBody.dgvTableColumns.GetColumnMaxLenghtByColumnName")
            End Try
        End Function

    End Class

End Class
