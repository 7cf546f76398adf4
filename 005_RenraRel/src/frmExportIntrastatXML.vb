' Collects the header data for an Intrastat declaration in a dialog, checks it, and writes the
' rows of a grid as an INSTAT XML file that is then opened. DGV, FlowCode and ReportingPeriod are
' public properties read by the form: ReportingPeriod when it loads, the others when the file is
' written. Loading fills the text boxes from stored program parameters and gives defaults to some
' blank ones. Closing writes every box back to those parameters and, only for an OK close, checks
' the required fields and records the result in AllRequiredFieldsFilled. The Form button closes
' the form and then calls FormIntrastatXMLFile, which writes the file line by line only when that
' flag is set and the grid has at least two rows.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports JalbeRa.Region

Public Class frmExportIntrastatXML
    Inherits ValsaTix.frmAny

    ''' <summary>
    ''' All exports go to an Export folder beside the executable; FillIntrastatXMLFile creates it
    ''' when it is missing.
    ''' </summary>
    Private strExportPath As String = Application.StartupPath & Path.DirectorySeparatorChar & "Export"
    ''' <summary>
    ''' The XML goes to this one fixed file name, despite the .txt ending, so each export replaces
    ''' the previous file; Process.Start later opens it with whatever program the system associates
    ''' with that extension.
    ''' </summary>
    Private IntrastatXMLFile As String = strExportPath & Path.DirectorySeparatorChar & "ucDGVintrastatXML.txt"

    Private sReportingPeriod As String
    ''' <summary>
    ''' Read once, in InitExportIntrastatXML, to prefill the period box; the file later takes its
    ''' period from that box, not from this property.
    ''' </summary>
    Public Property ReportingPeriod() As String
        Get
            Return sReportingPeriod
        End Get
        Set(ByVal value As String)
            ' Accepts either form of period: text with a hyphen is kept as given, anything else is
            ' split after four characters, so "123456" becomes "1234-56". Shorter text gives a
            ' shorter result, e.g. "1234" becomes "1234-", because Mid returns only what exists.
            If InStr(value, "-") > 0 Then
                sReportingPeriod = value
            Else
                sReportingPeriod = Mid(value, 1, 4) & "-" & Mid(value, 5, 2)
            End If
        End Set
    End Property

    Private sFlowCode As String
    Public Property FlowCode() As String
        Get
            Return sFlowCode
        End Get
        Set(ByVal value As String)
            sFlowCode = value
        End Set
    End Property

    Private mDGV As DataGridView
    ''' <summary>
    ''' Grid holding the declaration lines; its last row is never exported, and its columns are
    ''' looked up by the names used in FillIntrastatXMLFile, so each of those columns has to exist
    ''' even when hidden.
    ''' </summary>
    Public Property DGV() As DataGridView
        Get
            Return mDGV
        End Get
        Set(ByVal value As DataGridView)
            mDGV = value
        End Set
    End Property

    Private sTotalInvoicedAmount As String
    Public Property TotalInvoicedAmount() As String
        Get
            Return sTotalInvoicedAmount
        End Get
        Set(ByVal value As String)
            ' Stores the amount as a string of digits: rounded to three places, then formatted
            ' with "#", which rounds to a whole number, so "1234.567" gives "1235". Removing
            ' commas and dots covers either decimal separator. A zero value formats as an empty
            ' string, because "#" prints no digit for zero.
            sTotalInvoicedAmount = Replace(Replace(Math.Round(CDec(value), 3).ToString("#"), ",", ""), ".", "")
        End Set
    End Property

    Private sFunctionCode As String
    ''' <summary>
    ''' Set by FillIntrastatXMLFile from the option buttons before anything is written: O, M or N.
    ''' N, compared case-insensitively, leaves out the items and the line count.
    ''' </summary>
    Public Property FunctionCode() As String
        Get
            Return sFunctionCode
        End Get
        Set(ByVal value As String)
            sFunctionCode = value
        End Set
    End Property

    ''' <summary>
    ''' False until FormClosing has seen an OK close with every required box non-blank;
    ''' FormIntrastatXMLFile writes nothing while it is False, so a refused close also blocks the
    ''' export.
    ''' </summary>
    Private AllRequiredFieldsFilled As Boolean

    ''' <summary>
    ''' Captions are set before the boxes are filled; each step reports its own errors, and the form
    ''' still opens.
    ''' </summary>
    Private Sub frmExportIntrastatXML_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            SetUI()
            InitExportIntrastatXML()
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmExportIntrastatXML.Load")
        End Try
    End Sub

    Private Sub frmExportIntrastatXML_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' One connection serves all the parameter writes and is closed in the Finally block, also
        ' when a write throws.
        Dim Connection As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")

        Try
            ' Every box is saved on each close, OK or cancel, and before any check, so the form
            ' shows these values again next time; boxes saved blank get a default at the next load
            ' only where InitExportIntrastatXML has one.
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "OurVATPayerCode", Trim(Me.tbVATPayerCode.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "OurIntrastatXMLAddress", Trim(Me.tbAddress.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "OurIntrastatXMLPhone", Trim(Me.tbPhone.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "OurIntrastatXMLFax", Trim(Me.tbFax.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "OurIntrastatXMLEmail", Trim(Me.tbEmail.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "ContactIntrastatXMLNameSurname", Trim(Me.tbContactNameSurname.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "ContactIntrastatXMLPhone", Trim(Me.tbContactPhone.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "ContactIntrastatXMLFax", Trim(Me.tbContactFax.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "ContactIntrastatXMLEmail", Trim(Me.tbContactEmail.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "IntrastatCurrencyCode", Trim(Me.tbCurrencyCode.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "IntrastatSenderName", Trim(Me.tbSenderName.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "IntrastatCustomCode", Trim(Me.tbCustomCode.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "IntrastatCustomName", Trim(Me.tbCustomName.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "IntrastatFirstIntroRow", Trim(Me.tbFirstIntroRow.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "IntrastatSecondIntroRow", Trim(Me.tbSecondIntroRow.Text), "", "")
            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "IntrastatThirdIntroRow", Trim(Me.tbThirdIntroRow.Text), "", "")

            ' Checks run only for an OK close and stop at the first blank required box, in the
            ' order below: the user sees one message, the close is cancelled and focus moves to
            ' that box. The fax and e-mail boxes, the previous declaration id and the filling
            ' times are never checked.
            If Me.DialogResult = DialogResult.OK Then
                ' Reset first so that a flag left True by an earlier close cannot let a form that
                ' now fails the checks export.
                AllRequiredFieldsFilled = False
                If Trim(Me.tbReportingPeriod.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyReportingPeriod", "Neįvestas ataskaitinis periodas!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbReportingPeriod.Focus()
                ElseIf Trim(Me.tbVATPayerCode.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyVATPayerCode", "Neįvestas PVM mokėtojo kodas!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbVATPayerCode.Focus()
                ElseIf Trim(Me.tbEnvelopeID.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyEnvelopeID", "Neįvestas voko ID!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbEnvelopeID.Focus()
                ElseIf Trim(Me.tbDeclarationID.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyDeclarationID", "Neįvestas deklaracijos ID!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbDeclarationID.Focus()
                ElseIf Trim(Me.tbAddress.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyAddress", "Neįvestas įmonės adresas!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbAddress.Focus()
                ElseIf Trim(Me.tbPhone.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyPhone", "Neįvestas įmonės telefonas!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbPhone.Focus()
                ElseIf Trim(Me.tbContactNameSurname.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyContactNameSurname", "Neįvesti kontaktinio asmens vardas ir pavardė!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbContactNameSurname.Focus()
                ElseIf Trim(Me.tbContactPhone.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyContactPhone", "Neįvestas kontaktinio asmens telefonas!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbContactPhone.Focus()
                ElseIf Trim(Me.tbCurrencyCode.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyCurrencyCode", "Neįvestas valiutos kodas!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbCurrencyCode.Focus()
                ElseIf Trim(Me.tbSenderName.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptySenderName", "Neįvestas siuntėjo pavadinimas!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbSenderName.Focus()
                ElseIf Trim(Me.tbCustomCode.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyCustomCode", "Neįvestas muitinės kodas!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbCustomCode.Focus()
                ElseIf Trim(Me.tbCustomName.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyCustomName", "Neįvestas muitinės pavadinimas!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbCustomName.Focus()
                ElseIf Trim(Me.tbFirstIntroRow.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyFirstIntroRow", "Neįvesta pirma XML failo įžangos eilutė!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbFirstIntroRow.Focus()
                ElseIf Trim(Me.tbSecondIntroRow.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptySecondIntroRow", "Neįvesta antra XML failo įžangos eilutė!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbSecondIntroRow.Focus()
                ElseIf Trim(Me.tbThirdIntroRow.Text) = "" Then
                    System.Windows.MessageBox.Show(ResMan.GetResourceString("IntrastatXMLEmptyThirdIntroRow", "Neįvesta trečia XML failo įžangos eilutė!"), ResMan.GetResourceString("ErrorMessage", "Klaidos pranešimas"), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error, System.Windows.MessageBoxResult.OK)
                    e.Cancel = True
                    Me.tbThirdIntroRow.Focus()
                Else
                    ' Reached only when all fifteen checked boxes hold more than spaces.
                    AllRequiredFieldsFilled = True
                End If
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmExportIntrastatXML.FormClosing")
        Finally
            Connection.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each caption comes from the resource lookup, with the Lithuanian text as fallback; the
    ''' captions ending in an asterisk are exactly those of the boxes that FormClosing requires.
    ''' </summary>
    Protected Overrides Sub SetUI()
        Try
            MyBase.SetUI()
            With ResMan
                Me.Text = .GetResourceString("frmExportIntrastatXMLParameters", "Intrastato ataskaitos eksporto į XML parametrai")
                Me.gbCommon.Text = .GetResourceString("gbCommon", "Pagrindiniai nustatymai")
                Me.gbFunction.Text = .GetResourceString("gbFunction", "Funkcija")
                Me.gbFillingTime.Text = .GetResourceString("gbFillingTime", "Sugaištas laikas ataskaitos pildymui")
                Me.gbSender.Text = .GetResourceString("gbSender", "Įmonė")
                Me.gbContact.Text = .GetResourceString("gbContact", "Kontaktinis asmuo")
                Me.gbOthers.Text = .GetResourceString("gbOthers", "Kiti nustatymai")
                Me.gbSenderRequisites.Text = .GetResourceString("gbSenderRequisites", "Siuntėjas")
                Me.gbCustomRequisites.Text = .GetResourceString("gbCustomRequisites", "Muitinės departamentas")
                Me.gbXMLintroduction.Text = .GetResourceString("gbXMLintroduction", "XML failo įžanga")
                Me.laReportingPeriod.Text = .GetResourceString("laReportingPeriod", "Ataskaitinis laikotarpis (YYYY-MM) * ")
                Me.laVATPayerCode.Text = .GetResourceString("laVATPayerCode", "PVM mokėtojo kodas * ")
                Me.laEnvelopeID.Text = .GetResourceString("laEnvelopeID", "Voko ID * ")
                Me.laDeclarationID.Text = .GetResourceString("laDeclarationID", "Deklaracijos ID * ")
                Me.rbPrimary.Text = .GetResourceString("rbPrimary", "Pirminė")
                Me.rbClarifying.Text = .GetResourceString("rbClarifying", "Tikslinančioji")
                Me.rbNull.Text = .GetResourceString("rbNull", "Nulinė")
                Me.laPreviousDeclarationId.Text = .GetResourceString("laPreviousDeclarationId", "Tikslinamos deklaracijos numeris")
                Me.laFillingTimeHours.Text = .GetResourceString("laFillingTimeHours", "Valandos (0 - 99)")
                Me.laFillingTimeMinutes.Text = .GetResourceString("laFillingTimeMinutes", "Minutės (0 - 59)")
                Me.laRequiredFields.Text = .GetResourceString("laRequiredFields", "* privalomi laukai")
                Me.laIntrastatAddress.Text = .GetResourceString("laIntrastatAddress", "Adresas * ")
                Me.laIntrastatPhone.Text = .GetResourceString("laIntrastatPhone", "Telefonas * ")
                Me.laIntrastatFax.Text = .GetResourceString("laIntrastatFax", "Faksas")
                Me.laIntrastatEmail.Text = .GetResourceString("laIntrastatEmail", "El. paštas")
                Me.laContactNameSurname.Text = .GetResourceString("laContactNameSurname", "Vardas ir pavardė * ")
                Me.laContactPhone.Text = .GetResourceString("laContactPhone", "Telefonas * ")
                Me.laContactFax.Text = .GetResourceString("laContactFax", "Faksas")
                Me.laContactEmail.Text = .GetResourceString("laContactEmail", "El. paštas")
                Me.laCurrencyCode.Text = .GetResourceString("laCurrencyCode", "Valiutos kodas * ")
                Me.cbTestReport.Text = .GetResourceString("cbTestReport", "bandomoji ataskaita")
                Me.laSenderName.Text = .GetResourceString("laSenderName", "Pavadinimas * ")
                Me.laCustomCode.Text = .GetResourceString("laCustomCode", "Kodas * ")
                Me.laCustomName.Text = .GetResourceString("laCustomName", "Pavadinimas * ")
                Me.laFirstIntroRow.Text = .GetResourceString("laFirstIntroRow", "Pirma eilutė * ")
                Me.laSecondIntroRow.Text = .GetResourceString("laSecondIntroRow", "Antra eilutė * ")
                Me.laThirdIntroRow.Text = .GetResourceString("laThirdIntroRow", "Trečia eilutė * ")
                Me.btnForm.Text = .GetResourceString("btnForm", "Suformuoti")
                Me.btnClose.Text = .GetResourceString("btnClose", "Uždaryti")
            End With
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmExportIntrastatXML.SetUI")
        End Try
    End Sub

    Private Sub InitExportIntrastatXML()
        ' Loads the stored parameters into the boxes; the same connection also serves the fallback
        ' VAT code query and is closed in the Finally block.
        Dim Connection As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")

        Try
            Me.tbCurrencyCode.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "IntrastatCurrencyCode", "", ""))
            Me.tbCustomCode.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "IntrastatCustomCode", "", ""))
            Me.tbCustomName.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "IntrastatCustomName", "", ""))
            Me.tbFirstIntroRow.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "IntrastatFirstIntroRow", "", ""))
            Me.tbSecondIntroRow.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "IntrastatSecondIntroRow", "", ""))
            Me.tbThirdIntroRow.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "IntrastatThirdIntroRow", "", ""))
            ' Blank stored values get fixed defaults: currency EUR, a customs code and name, and
            ' three intro rows that give the XML declaration and the two attributes of the INSTAT
            ' start tag.
            If Trim(Me.tbCurrencyCode.Text) = "" Then
                Me.tbCurrencyCode.Text = "EUR"
            End If
            If Trim(Me.tbCustomCode.Text) = "" Then
                Me.tbCustomCode.Text = "MM39"
            End If
            If Trim(Me.tbCustomName.Text) = "" Then
                Me.tbCustomName.Text = "MD STATISTIKOS ANALIZĖS SKYRIUS"
            End If
            If Trim(Me.tbFirstIntroRow.Text) = "" Then
                ' The first intro row is written as the file's first line, so it has to be a
                ' complete XML declaration; the default names UTF-8, which is also the encoding
                ' File.CreateText writes.
                Me.tbFirstIntroRow.Text = "<?xml version='1.0' encoding='UTF-8'?>"
            End If
            If Trim(Me.tbSecondIntroRow.Text) = "" Then
                ' The default attributes declare the XML Schema instance prefix and point to a
                ' schema file, instat.xsd, with no namespace.
                Me.tbSecondIntroRow.Text = "xmlns:xsi=" & """" & "http://www.w3.org/2001/XMLSchema-instance" & """"
            End If
            If Trim(Me.tbThirdIntroRow.Text) = "" Then
                Me.tbThirdIntroRow.Text = "xsi:noNamespaceSchemaLocation=" & """" & "instat.xsd" & """"
            End If

            ' The period comes from the property, already in hyphen form; the envelope and
            ' declaration ids are cleared on every load, so values from an earlier run are never
            ' reused.
            Me.tbReportingPeriod.Text = Me.ReportingPeriod
            Me.tbEnvelopeID.Text = ""
            Me.tbDeclarationID.Text = ""
            ' A new form starts as a primary declaration with zero filling time; choosing the
            ' clarifying option later proposes a previous declaration id.
            Me.rbPrimary.Checked = True
            Me.nudFillingTimeHours.Text = "0"
            Me.nudFillingTimeMinutes.Text = "0"

            Dim Our_PVMkod_c As String

            Our_PVMkod_c = JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "OurVATPayerCode", "", "")
            ' Only when no VAT payer code is stored is the stored procedure asked for one; the
            ' o_value of its first row is saved as the parameter and read back, so later loads
            ' skip the query. If the procedure returns no row, the box stays blank and FormClosing
            ' will ask for it.
            If Trim(Our_PVMkod_c) = "" Then
                Dim Sql As String = "call prc_emp_div_com_data_one_sel(" & 1 & ", " & "'pvmkod_c'" & ")"

                Using Cmd As New MySqlCommand(Sql, Connection.Connection)
                    ' The timeout comes from the shared connection settings.
                    Cmd.CommandTimeout = CInt(JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout())
                    Using R As MySqlDataReader = Cmd.ExecuteReader
                        If R.Read Then
                            Dim OurVATPayerCode As String
                            ' Both branches yield the trimmed value, so a blank one is stored as
                            ' blank.
                            OurVATPayerCode = If(Trim(R("o_value").ToString) = "", "", Trim(R("o_value").ToString))
                            ' The reader is closed before SetParameter uses the same connection,
                            ' because MySQL Connector/NET refuses a new command on a connection
                            ' that still has an open reader.
                            R.Close()
                            JalbeRa.MySQL.VelroroParameter.SetParameter(Connection.Connection, "OurVATPayerCode", OurVATPayerCode, "", "")
                            Our_PVMkod_c = JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "OurVATPayerCode", "", "")
                        End If
                        R.Close()
                    End Using
                End Using
            End If

            ' Shown untrimmed, unlike the other parameters loaded here, which are all trimmed.
            Me.tbVATPayerCode.Text = Our_PVMkod_c
            Me.tbAddress.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "OurIntrastatXMLAddress", "", ""))
            Me.tbPhone.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "OurIntrastatXMLPhone", "", ""))
            Me.tbFax.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "OurIntrastatXMLFax", "", ""))
            Me.tbEmail.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "OurIntrastatXMLEmail", "", ""))
            Me.tbContactNameSurname.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "ContactIntrastatXMLNameSurname", "", ""))
            Me.tbContactPhone.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "ContactIntrastatXMLPhone", "", ""))
            Me.tbContactFax.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "ContactIntrastatXMLFax", "", ""))
            Me.tbContactEmail.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "ContactIntrastatXMLEmail", "", ""))
            Me.tbSenderName.Text = Trim(JalbeRa.MySQL.VelroroParameter.GetParameter(Connection.Connection, "IntrastatSenderName", "", ""))
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmExportIntrastatXML.InitExportIntrastatXML")
        Finally
            Connection.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Shared by all nine group boxes: the whole surface is cleared to the control colour and only
    ''' the caption is drawn, in black at the top-left corner, so no frame line remains.
    ''' </summary>
    Private Sub gbCommon_Paint(sender As Object, e As PaintEventArgs) Handles gbOthers.Paint, gbContact.Paint, gbFillingTime.Paint, gbSender.Paint, gbFunction.Paint, gbCommon.Paint, gbCustomRequisites.Paint, gbXMLintroduction.Paint, gbSenderRequisites.Paint
        Try
            ' The implicit cast holds because only group boxes are wired to this handler.
            Dim G As GroupBox = sender
            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(G.Text, G.Font, Brushes.Black, 0, 0)
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmExportToIntrastatXML." & sender.name & "_Paint")
        End Try
    End Sub

    Private Sub btnForm_Click(sender As Object, e As EventArgs) Handles btnForm.Click
        Try
            ' Setting OK makes FormClosing run the required-field checks, and their result,
            ' through AllRequiredFieldsFilled, decides whether the call below writes anything.
            Me.DialogResult = DialogResult.OK
            ' Mono runs the FormClosing checks as soon as DialogResult is set and clears it when they
            ' refuse; closing again then would close the form without the checks.
            If Me.DialogResult = DialogResult.OK Then Me.Close()

            ' Runs after the close attempt whatever its outcome, and still reads the form's boxes.
            FormIntrastatXMLFile(IntrastatXMLFile)
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmExportToIntrastatXML." & sender.name & "_Click")
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Try
            ' Cancel still saves all boxes as parameters in FormClosing, but skips the checks, and
            ' no file is written.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmExportToIntrastatXML." & sender.name & "_Click")
        End Try
    End Sub

    Private Sub rbClarifying_Click(sender As Object, e As EventArgs) Handles rbClarifying.Click, rbNull.Click, rbPrimary.Click
        Try
            If rbClarifying.Checked Then
                Me.tbPreviousDeclarationId.Text = Mid(DateTime.Now.ToString("yyyy").ToString, 4, 1) & UCase(Me.tbCustomCode.Text) & If(LCase(Trim(Me.FlowCode)) = "a", "I", "E") & "00001"
            Else
                Me.tbPreviousDeclarationId.Text = ""
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmExportToIntrastatXML." & sender.name & "_Click")
        End Try
    End Sub

    Private Sub FormIntrastatXMLFile(IntrastatXMLFile As String)
        Try
            ' With one grid row or fewer there is nothing to export, because the last row is
            ' always left out.
            If Me.DGV.Rows.Count <= 1 Then
                Exit Sub
            End If

            If AllRequiredFieldsFilled Then
                FillIntrastatXMLFile(IntrastatXMLFile)
                ' Process.Start opens the written file with the program the system associates with
                ' its extension.
                If File.Exists(IntrastatXMLFile) Then
                    Process.Start(IntrastatXMLFile)
                End If
            End If

        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmExportToIntrastatXML.FormIntrastatXMLFile")
        End Try
    End Sub

    Private Sub FillIntrastatXMLFile(IntrastatXMLFile As String)
        Try
            ' Creates the Export folder if it is missing and leaves an existing one as it is;
            ' File.CreateText then replaces any earlier file.
            Directory.CreateDirectory(strExportPath)
            Using sw As StreamWriter = File.CreateText(IntrastatXMLFile)
            Dim strLine As String = ""
            ' The wait cursor stays until the Finally block restores the default, also after an
            ' error.
            Me.Cursor = Cursors.WaitCursor
            Dim TotalCol As Integer = Me.DGV.Columns.Count - 1
            ' Index of the last exported row, as the grid's final row is left out: with 5 rows the
            ' loop runs r = 0 to 3 and writes four items.
            Dim TotalRow As Integer = Me.DGV.Rows.Count - 2
            Dim TotalDetailedLines As Integer = 0

            ' Function code from the options: primary gives O, clarifying M, and null N.
            If rbPrimary.Checked Then
                Me.FunctionCode = "O"
            ElseIf rbClarifying.Checked Then
                Me.FunctionCode = "M"
            Else
                Me.FunctionCode = "N"
            End If

            ' A null declaration reports zero; it also skips the items and the line count further
            ' down.
            If LCase(Trim(Me.FunctionCode)) = "n" Then
                Me.TotalInvoicedAmount = 0
            Else
                ' This local Long shadows the property. Each row's value at column index 21 is
                ' rounded to a whole number, halves away from zero, before it is added, so 10.5
                ' and 2.4 give 11 + 2 = 13. The column is read by position whether it is visible
                ' or not, and the sum then passes through the property setter.
                Dim TotalInvoicedAmount As Long
                For t As Integer = 0 To Me.DGV.RowCount - 2
                    TotalInvoicedAmount += Math.Round(Me.DGV.Item(21, t).Value, 0, MidpointRounding.AwayFromZero)
                Next
                Me.TotalInvoicedAmount = TotalInvoicedAmount
            End If

            ' The output is built as raw text lines with fixed indentation rather than through an
            ' XML writer, so element order and nesting depend entirely on the order of these
            ' writes.
            strLine = Me.tbFirstIntroRow.Text
            sw.WriteLine(strLine)

            ' The root start tag spans two lines: its name with intro row two, then intro row
            ' three closed by >, so both rows must be attribute text.
            strLine = "<INSTAT " & Me.tbSecondIntroRow.Text
            sw.WriteLine(strLine)
            strLine = "        " & Me.tbThirdIntroRow.Text & ">"
            sw.WriteLine(strLine)

            strLine = "        <Envelope>"
            sw.WriteLine(strLine)
            strLine = "                <envelopeId>" & Me.tbEnvelopeID.Text & "</envelopeId>"
            sw.WriteLine(strLine)
            strLine = "                <DateTime>"
            sw.WriteLine(strLine)
            ' The envelope and the declaration both carry the local date at writing time, in
            ' yyyy-MM-dd form.
            strLine = "                        <date>" & DateTime.Now.ToString("yyyy-MM-dd") & "</date>"
            sw.WriteLine(strLine)
            strLine = "                </DateTime>"
            sw.WriteLine(strLine)
            ' The sender party is identified by the VAT payer code. Only the names, the address
            ' and the contact name pass through SecurityElement.Escape, which turns & < > " ' into
            ' entities; the phone, fax, e-mail and code fields are written as typed.
            strLine = "                <Party partyType=" & """" & "PSI" & """" & " partyRole=" & """" & "sender" & """" & ">"
            sw.WriteLine(strLine)
            strLine = "                        <partyId>" & Me.tbVATPayerCode.Text & "</partyId>"
            sw.WriteLine(strLine)
            strLine = "                        <partyName>" & System.Security.SecurityElement.Escape(Me.tbSenderName.Text) & "</partyName>"
            sw.WriteLine(strLine)
            strLine = "                        <Address>"
            sw.WriteLine(strLine)
            strLine = "                                <adresas>" & System.Security.SecurityElement.Escape(Me.tbAddress.Text) & "</adresas>"
            sw.WriteLine(strLine)
            strLine = "                                <phoneNumber>" & Me.tbPhone.Text & "</phoneNumber>"
            sw.WriteLine(strLine)
            strLine = "                                <faxNumber>" & Me.tbFax.Text & "</faxNumber>"
            sw.WriteLine(strLine)
            strLine = "                                <e-mail>" & Me.tbEmail.Text & "</e-mail>"
            sw.WriteLine(strLine)
            strLine = "                        </Address>"
            sw.WriteLine(strLine)
            strLine = "                        <ContactPerson>"
            sw.WriteLine(strLine)
            strLine = "                                <contactPersonName>" & System.Security.SecurityElement.Escape(Me.tbContactNameSurname.Text) & "</contactPersonName>"
            sw.WriteLine(strLine)
            strLine = "                                <phoneNumber>" & Me.tbContactPhone.Text & "</phoneNumber>"
            sw.WriteLine(strLine)
            strLine = "                                <faxNumber>" & Me.tbContactFax.Text & "</faxNumber>"
            sw.WriteLine(strLine)
            strLine = "                                <e-mail>" & Me.tbContactEmail.Text & "</e-mail>"
            sw.WriteLine(strLine)
            strLine = "                        </ContactPerson>"
            sw.WriteLine(strLine)
            strLine = "                </Party>"
            sw.WriteLine(strLine)

            ' The receiver party is the customs body given by the customs code and name boxes.
            strLine = "                <Party partyType=" & """" & "CC" & """" & " partyRole=" & """" & "receiver" & """" & ">"
            sw.WriteLine(strLine)
            strLine = "                        <partyId>" & Me.tbCustomCode.Text & "</partyId>"
            sw.WriteLine(strLine)
            strLine = "                        <partyName>" & System.Security.SecurityElement.Escape(Me.tbCustomName.Text) & "</partyName>"
            sw.WriteLine(strLine)
            strLine = "                </Party>"
            sw.WriteLine(strLine)

            ' testIndicator appears only for a test report; otherwise the element is absent.
            If cbTestReport.Checked Then
                strLine = "                <testIndicator>true</testIndicator>"
                sw.WriteLine(strLine)
            End If
            strLine = "                <softwareUsed>VELRORO 9001 NET</softwareUsed>"
            sw.WriteLine(strLine)
            strLine = "                <Declaration>"
            sw.WriteLine(strLine)
            strLine = "                        <declarationId>" & Me.tbDeclarationID.Text & "</declarationId>"
            sw.WriteLine(strLine)
            strLine = "                        <DateTime>"
            sw.WriteLine(strLine)
            strLine = "                                <date>" & DateTime.Now.ToString("yyyy-MM-dd") & "</date>"
            sw.WriteLine(strLine)
            strLine = "                        </DateTime>"
            sw.WriteLine(strLine)
            ' The period box is brought into hyphen form again, in the same way as the
            ' ReportingPeriod setter, because the user may have typed it without a hyphen.
            strLine = "                        <referencePeriod>" & If(InStr(Me.tbReportingPeriod.Text, "-") > 0, Trim(Me.tbReportingPeriod.Text), Mid(Trim(Me.tbReportingPeriod.Text), 1, 4) & "-" & Mid(Trim(Me.tbReportingPeriod.Text), 5, 2)) & "</referencePeriod>"
            sw.WriteLine(strLine)
            strLine = "                        <PSIId>" & Me.tbVATPayerCode.Text & "</PSIId>"
            sw.WriteLine(strLine)
            strLine = "                        <Function>"
            sw.WriteLine(strLine)
            strLine = "                                <functionCode>" & Me.FunctionCode & "</functionCode>"
            sw.WriteLine(strLine)
            ' previousDeclarationId is written only for a clarifying declaration, with whatever
            ' the box holds.
            If LCase(Trim(Me.FunctionCode)) = "m" Then
                strLine = "                                <previousDeclarationId>" & Me.tbPreviousDeclarationId.Text & "</previousDeclarationId>"
                sw.WriteLine(strLine)
            End If
            strLine = "                        </Function>"
            sw.WriteLine(strLine)
            strLine = "                        <flowCode>" & Me.FlowCode & "</flowCode>"
            sw.WriteLine(strLine)
            strLine = "                        <currencyCode>" & Me.tbCurrencyCode.Text & "</currencyCode>"
            sw.WriteLine(strLine)
            ' Already a string of digits, produced by the property setter.
            strLine = "                        <totalInvoicedAmount>" & Me.TotalInvoicedAmount & "</totalInvoicedAmount>"
            sw.WriteLine(strLine)

            ' Items are written only for primary and clarifying declarations.
            If LCase(Me.FunctionCode) <> "n" Then
                For r As Integer = 0 To TotalRow
                    strLine = "                        <Item>"
                    sw.WriteLine(strLine)
                    ' itemNumber counts from 1 in grid order, so the last one equals
                    ' totalNumberDetailedLines at the end.
                    TotalDetailedLines = TotalDetailedLines + 1
                    strLine = "                                <itemNumber>" & TotalDetailedLines & "</itemNumber>"
                    sw.WriteLine(strLine)
                    strLine = "                                <CN8>"
                    sw.WriteLine(strLine)
                    ' Every item field follows one rule: a visible column gives the trimmed cell
                    ' text and a hidden column gives an empty element, so hiding a grid column
                    ' removes its data from the export without changing the structure.
                    If Me.DGV.Columns("Prekes KPN kodas").Visible Then
                        strLine = "                                        <CN8Code>" & Trim(Me.DGV.Rows(r).Cells("Prekes KPN kodas").Value.ToString) & "</CN8Code>"
                    Else
                        strLine = "                                        <CN8Code></CN8Code>"
                    End If
                    sw.WriteLine(strLine)
                    If Me.DGV.Columns("Prekes papildomas mato vnt.").Visible Then
                        strLine = "                                        <SUCode>" & Trim(Me.DGV.Rows(r).Cells("Prekes papildomas mato vnt.").Value.ToString) & "</SUCode>"
                    Else
                        strLine = "                                        <SUCode></SUCode>"
                    End If
                    sw.WriteLine(strLine)
                    strLine = "                                </CN8>"
                    sw.WriteLine(strLine)
                    If Me.DGV.Columns("Prekes pavadinimas").Visible Then
                        ' The description is cut to 100 characters, and then @ # $ % ^ & are
                        ' removed and the rest escaped for XML. The closing tag is written on the
                        ' next line.
                        strLine = "                                <goodsDescription>" & System.Security.SecurityElement.Escape(Replace(Replace(Replace(Replace(Replace(Replace(Mid(Trim(Me.DGV.Rows(r).Cells("Prekes pavadinimas").Value.ToString), 1, 100), "@", ""), "#", ""), "$", ""), "%", ""), "^", ""), "&", ""))
                    Else
                        strLine = "                                <goodsDescription>"
                    End If
                    sw.WriteLine(strLine)
                    strLine = "                                </goodsDescription>"
                    sw.WriteLine(strLine)
                    ' Flow "a" takes the sending country and any other flow the receiving country;
                    ' the visibility check applies to whichever column is used.
                    If Trim(LCase(Me.FlowCode)) = "a" Then
                        If Me.DGV.Columns("Salis siunteja").Visible Then
                            strLine = "                                <MSConsDestCode>" & If(Trim(LCase(Me.FlowCode)) = "a", Trim(Me.DGV.Rows(r).Cells("Salis siunteja").Value.ToString), Trim(Me.DGV.Rows(r).Cells("Salis gaveja").Value.ToString)) & "</MSConsDestCode>"
                        Else
                            strLine = "                                <MSConsDestCode></MSConsDestCode>"
                        End If
                    Else
                        If Me.DGV.Columns("Salis gaveja").Visible Then
                            strLine = "                                <MSConsDestCode>" & If(Trim(LCase(Me.FlowCode)) = "a", Trim(Me.DGV.Rows(r).Cells("Salis siunteja").Value.ToString), Trim(Me.DGV.Rows(r).Cells("Salis gaveja").Value.ToString)) & "</MSConsDestCode>"
                        Else
                            strLine = "                                <MSConsDestCode></MSConsDestCode>"
                        End If
                    End If
                    sw.WriteLine(strLine)
                    If Me.DGV.Columns("Prekes kilmes salis").Visible Then
                        strLine = "                                <countryOfOriginCode>" & Trim(Me.DGV.Rows(r).Cells("Prekes kilmes salis").Value.ToString) & "</countryOfOriginCode>"
                    Else
                        strLine = "                                <countryOfOriginCode></countryOfOriginCode>"
                    End If
                    sw.WriteLine(strLine)
                    If Me.DGV.Columns("Prekes mase neto kg").Visible Then
                        ' Mass is written in thousandths with no separator: rounded to three
                        ' places, formatted with three decimals, then commas and dots removed, so
                        ' 12.3456 becomes 12.346 and then 12346, and 0.5 becomes .500 and then
                        ' 500.
                        strLine = "                                <netMass>" & Replace(Replace(Math.Round(CDec(Me.DGV.Rows(r).Cells("Prekes mase neto kg").Value), 3).ToString("#.000"), ",", ""), ".", "") & "</netMass>"
                    Else
                        strLine = "                                <netMass></netMass>"
                    End If
                    sw.WriteLine(strLine)
                    If Me.DGV.Columns("Prekes kiekis papildomu mato vnt.").Visible Then
                        ' Quantity uses the same thousandths form as the mass.
                        strLine = "                                <quantityInSU>" & Replace(Replace(Math.Round(CDec(Me.DGV.Rows(r).Cells("Prekes kiekis papildomu mato vnt.").Value), 3).ToString("#.000"), ",", ""), ".", "") & "</quantityInSU>"
                    Else
                        strLine = "                                <quantityInSU></quantityInSU>"
                    End If
                    sw.WriteLine(strLine)
                    If Me.DGV.Columns("Prekes fakturine verte").Visible Then
                        ' Amounts are written as whole numbers, because the "#" format rounds to
                        ' an integer: 250.6 gives 251, and a zero amount gives an empty element.
                        strLine = "                                <invoicedAmount>" & Replace(Replace(Math.Round(CDec(Me.DGV.Rows(r).Cells("Prekes fakturine verte").Value), 3).ToString("#"), ",", ""), ".", "") & "</invoicedAmount>"
                    Else
                        strLine = "                                <invoicedAmount></invoicedAmount>"
                    End If
                    sw.WriteLine(strLine)
                    If Me.DGV.Columns("Prekes statistine verte").Visible Then
                        ' The statistical value uses the same whole-number form as the invoiced
                        ' amount.
                        strLine = "                                <statisticalValue>" & Replace(Replace(Math.Round(CDec(Me.DGV.Rows(r).Cells("Prekes statistine verte").Value), 3).ToString("#"), ",", ""), ".", "") & "</statisticalValue>"
                    Else
                        strLine = "                                <statisticalValue></statisticalValue>"
                    End If
                    sw.WriteLine(strLine)
                    strLine = "                                <NatureOfTransaction>"
                    sw.WriteLine(strLine)
                    If Me.DGV.Columns("Sandoris").Visible Then
                        ' The Sandoris cell holds both transaction codes: its first character is
                        ' the A code and its second the B code, with "0" when there is no second
                        ' character, so "1" gives A=1, B=0 and "21" gives A=2, B=1.
                        strLine = "                                        <natureOfTransactionACode>" & Mid(Trim(Me.DGV.Rows(r).Cells("Sandoris").Value.ToString), 1, 1) & "</natureOfTransactionACode>"
                    Else
                        strLine = "                                        <natureOfTransactionACode></natureOfTransactionACode>"
                    End If
                    sw.WriteLine(strLine)
                    If Me.DGV.Columns("Sandoris").Visible Then
                        strLine = "                                        <natureOfTransactionBCode>" & If(Mid(Trim(Me.DGV.Rows(r).Cells("Sandoris").Value.ToString), 2, 1) = "", "0", Mid(Trim(Me.DGV.Rows(r).Cells("Sandoris").Value.ToString), 2, 1)) & "</natureOfTransactionBCode>"
                    Else
                        strLine = "                                        <natureOfTransactionBCode></natureOfTransactionBCode>"
                    End If
                    sw.WriteLine(strLine)
                    strLine = "                                </NatureOfTransaction>"
                    sw.WriteLine(strLine)
                    If Me.DGV.Columns("Transporto rusis").Visible Then
                        ' Only the first character of the transport cell is used.
                        strLine = "                                <modeOfTransportCode>" & Mid(Trim(Me.DGV.Rows(r).Cells("Transporto rusis").Value.ToString), 1, 1) & "</modeOfTransportCode>"
                    Else
                        strLine = "                                <modeOfTransportCode></modeOfTransportCode>"
                    End If
                    sw.WriteLine(strLine)
                    If Me.DGV.Columns("Prekes apskritis").Visible Then
                        strLine = "                                <regionCode>" & Trim(Me.DGV.Rows(r).Cells("Prekes apskritis").Value.ToString) & "</regionCode>"
                    Else
                        strLine = "                                <regionCode></regionCode>"
                    End If
                    sw.WriteLine(strLine)
                    strLine = "                                <DeliveryTerms>"
                    sw.WriteLine(strLine)
                    If Me.DGV.Columns("Pristatymo salygos").Visible Then
                        strLine = "                                        <TODCode>" & Trim(Me.DGV.Rows(r).Cells("Pristatymo salygos").Value.ToString) & "</TODCode>"
                    Else
                        strLine = "                                        <TODCode></TODCode>"
                    End If
                    sw.WriteLine(strLine)
                    strLine = "                                </DeliveryTerms>"
                    sw.WriteLine(strLine)
                    strLine = "                        </Item>"
                    sw.WriteLine(strLine)
                Next
            End If

            ' Filling times come from the numeric boxes, whose captions state 0 - 99 hours and 0 -
            ' 59 minutes; they are written for every function code.
            strLine = "                        <fillingTimeHours>" & Me.nudFillingTimeHours.Value.ToString & "</fillingTimeHours>"
            sw.WriteLine(strLine)
            strLine = "                        <fillingTimeMinutes>" & Me.nudFillingTimeMinutes.Value.ToString & "</fillingTimeMinutes>"
            sw.WriteLine(strLine)
            If LCase(Me.FunctionCode) <> "n" Then
                ' TotalRow + 1 equals the number of items written above.
                strLine = "                        <totalNumberDetailedLines>" & TotalRow + 1 & "</totalNumberDetailedLines>"
                sw.WriteLine(strLine)
            End If
            strLine = "                </Declaration>"
            sw.WriteLine(strLine)
            ' Each file holds exactly one declaration.
            strLine = "                <numberOfDeclarations>1</numberOfDeclarations>"
            sw.WriteLine(strLine)
            strLine = "        </Envelope>"
            sw.WriteLine(strLine)
            strLine = "</INSTAT>"
            sw.WriteLine(strLine)
            ' End Using flushes and closes the writer, also when an exception occurred.
            End Using
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmExportToIntrastatXML.FillIntrastatXMLFile")
        Finally
            ' Restores the cursor also when the export stops early because of an error.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
