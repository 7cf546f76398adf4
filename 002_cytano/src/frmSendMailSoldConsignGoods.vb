' Builds and sends an email to a consignor about sold consignment goods. On Load,
' SetMailAttributes fills the subject and recipient boxes for the consignor in consignor_adrid. On
' Shown, the email body control gets its column layout and is initialized with stored-procedure
' calls for salutation, header, goodbye and manager text, using the public fields and the dgv
' grid. The caller must therefore set those public fields before showing the form. The send button
' runs one procedure once ValidMail passes, and each handler reports errors through
' ExceptionMessage.
#Region " Imports "

Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports JalbeRa.MySQL
Imports JalbeRa.MySQL.ConnInfo
Imports JalbeRa.Core
Imports RenraRel
    
#End Region

Public Class frmSendMailSoldConsignGoods
    ''' <summary>
    ''' Both dates are used only in the salutation call on Shown, where Nothing becomes an empty
    ''' string before escaping.
    ''' </summary>
    Public sold_date_from As String
    Public sold_date_to As String
    Public consignor_adrid As String
    Public warehouse_paid As String
    Public dgv As DataGridView
    Public dgv_columns As String

    Private Sub frmSendMailSoldConsignGoods_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetMailAttributes()
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmSendMailSoldConsignGoods.Load")
        End Try
    End Sub

    Private Sub frmSendMailSoldConsignGoods_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' The setting is looked up for the employee id read from the Windows registry. Any
            ' value other than "0", including an empty result, adds the add_code column.
            Dim consignShowSupplierCodeInEmail As String = JalbeRa.MySQL.VelroroParameter.GetParameter(cnMain.Connection, "cbConsignShowSupplierCodeInEmail", GetConnEmplDaridFromWinReg, "")
            With UcEmailRtfBody1
                .ClearColumnsInfo()
                ' Text columns use "-spacescount" and quantity or amount columns omit the minus,
                ' matching composite-format left versus right alignment. This first column's
                ' bottom cell holds the record count.
                .AddColumnInfo(New ucEmailRtfBody.dgvTableColumn("product_code", "{0,-spacescount}", ucEmailRtfBody.TypeOfBottomCellOfDGVTableColumn.RecordCount))
                'consignShowSupplierCodeInEmail = 0 -> dont show supplierproductcode, 1 -> show only supplierproductcode, 2 -> show velroro code, 3 -> show both codes
                If consignShowSupplierCodeInEmail <> "0" Then '1, 2, 3
                    .AddColumnInfo(New ucEmailRtfBody.dgvTableColumn("add_code", "{0,-spacescount}"))
                End If
                .AddColumnInfo(New ucEmailRtfBody.dgvTableColumn("product_title", "{0,-spacescount}"))
                .AddColumnInfo(New ucEmailRtfBody.dgvTableColumn("unit", "{0,-spacescount}"))
                .AddColumnInfo(New ucEmailRtfBody.dgvTableColumn("sold_quantity", "{0,spacescount}"))
                .AddColumnInfo(New ucEmailRtfBody.dgvTableColumn("currency_code", "{0,-spacescount}"))
                .AddColumnInfo(New ucEmailRtfBody.dgvTableColumn("cost", "{0,spacescount}"))
                ' Only cost_sum gets a summed bottom cell, so the table footer shows the total
                ' cost next to the record count from product_code.
                .AddColumnInfo(New ucEmailRtfBody.dgvTableColumn("cost_sum", "{0,spacescount}", ucEmailRtfBody.TypeOfBottomCellOfDGVTableColumn.Sum))
                .AddColumnInfo(New ucEmailRtfBody.dgvTableColumn("sold_date", "{0:yyyy.MM.dd,-spacescount}"))
                .AddColumnInfo(New ucEmailRtfBody.dgvTableColumn("get_document_number", "{0,-spacescount}"))
                ' The dates are escaped and quoted because they are concatenated into SQL. Both
                ' ids go through CInt, so only integers reach the header call. A non-numeric or
                ' Nothing id throws here, leaving the body uninitialized, and the catch below
                ' reports it.
                .Initialize(cnMain, CInt(consignor_adrid), CInt(warehouse_paid), "call prc_get_salute_consignation('" & MySqlHelper.EscapeString(If(sold_date_from, "")) & "','" & MySqlHelper.EscapeString(If(sold_date_to, "")) & "')", _
                            "call prc_get_header_consignation(" & CInt(consignor_adrid) & "," & CInt(warehouse_paid) & ")", dgv, "call prc_get_goodbye_consignation()", "call prc_get_manager_consignation(" & JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg & ")", ResMan.Culture, strResourcesPath, "resource", True)
            End With
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmSendMailSoldConsignGoods.Shown")
        End Try
    End Sub

    Private Sub frmSendMailSoldConsignGoods_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            UcEmailRtfBody1.TotalSum = ""
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmSendMailSoldConsignGoods.FormClosing")
        End Try
    End Sub

    ''' <summary>
    ''' Runs from Load, so the boxes are filled before Shown builds the body. Unlike the calls on
    ''' Shown, the ids are sent as command parameters.
    ''' </summary>
    Private Sub SetMailAttributes()
        Try
            Dim strSelectCommand As String = "call prc_get_consignor_email_attributes(@consignor_adrid, @empl_darid, '')"
            Using commandMySQL As New MySqlCommand(strSelectCommand, cnMain.Connection)
                commandMySQL.Parameters.AddWithValue("@consignor_adrid", If(consignor_adrid, ""))
                commandMySQL.Parameters.AddWithValue("@empl_darid", CStr(JalbeRa.MySQL.ConnInfo.GetConnEmplDaridFromWinReg))
                commandMySQL.CommandTimeout = GetMySQLDataTimeout()
                Using readerMySQL As MySqlDataReader = commandMySQL.ExecuteReader()
                    ' Only the first row is read. If there is no row, both boxes are blanked, and
                    ' a DBNull column gives an empty box rather than going through Charc_swli.
                    If readerMySQL.Read() Then
                        tbEmailSubject.Text = If(IsDBNull(readerMySQL.Item("consignors_subject")), "", Charc_swli(CStr(readerMySQL.Item("consignors_subject"))))
                        tbEmailTo.Text = If(IsDBNull(readerMySQL.Item("consignor_emails_to")), "", Charc_swli(CStr(readerMySQL.Item("consignor_emails_to"))))
                    Else
                        tbEmailSubject.Text = ""
                        tbEmailTo.Text = ""
                    End If
                    readerMySQL.Close()
                End Using
            End Using
        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmSendMailSoldConsignGoods.SetMailAttributes")
        End Try
    End Sub

    Private Sub btnSendMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSendMail.Click
        ' If validation fails, the handler exits before any database work.
        If Not ValidMail Then Exit Sub
        Try
            ' The procedure is called without arguments, so this code passes none of the form's
            ' subject, recipients or body to it.
            Dim strSQLCommand As String = "call prc_consign_post_email_goods()"
            Using commandMySQL As New MySqlCommand(strSQLCommand, cnMain.Connection)
                commandMySQL.CommandTimeout = GetMySQLDataTimeout()
                commandMySQL.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmSendMailSoldConsignGoods.btnSendMail_Click")
        End Try
    End Sub
End Class
