' Fills a document template with values and lets the user save or print the result through Word,
' Excel or LibreOffice, from a Windows form whose slow work runs on background STA threads. The
' constructor stores the replacement dictionaries, mode flags and an optional MySQL connection.
' Load restores the last template path from the registry and may build a connection from
' command-line arguments. Shown either hides the form or shrinks it to a progress bar, and can
' start generation at once. Worker threads touch controls only through the Invoke-based helpers,
' and Print and Save expect a prepared copy in the startup folder named after the template, which
' the closing handler deletes.
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports System.Threading
Imports System.Runtime.InteropServices
Imports JalbeRa
Imports JalbeRa.Region
Imports System.ComponentModel

Public Class FormPrintFromTemplate
    ''' <summary>
    ''' Read once per form. Indices 1 to 5 are read as server, database, user, password and port,
    ''' and index 6 as a prefix for the per-form auto-generate setting.
    ''' </summary>
    Private ReadOnly arguments() As String = Environment.GetCommandLineArgs()

    Private sqlStr As String = ""
    Public conn As MySqlConnection = Nothing
    ''' <summary>
    ''' The three public dictionaries come from the constructor. It overwrites the empty
    ''' TableTextToReplaceTo with its t2 argument, so after construction that field can be Nothing.
    ''' </summary>
    Public TextToReplaceTo As Dictionary(Of String, String)
    Public TableTextToReplaceTo As New Dictionary(Of String, String)
    Public TextoToReplaceToImgs As Dictionary(Of String, Bitmap)

    ''' <summary>
    ''' Win32 call used in preview to bring the Word or Excel window to the front; it is only
    ''' reached when the platform is Win32NT.
    ''' </summary>
    Public Declare Function SetForegroundWindow Lib "User32.dll" (ByVal hWnd As IntPtr) As Boolean
    ''' <summary>
    ''' These delegate types match the helper signatures, so each helper can pass itself to
    ''' Control.Invoke with its own arguments.
    ''' </summary>
    Delegate Sub DelStringParamHelper(ByVal [text] As String)
    Delegate Sub DelNoParamHelper()
    Delegate Sub DelDecimalParamHelper(ByVal pbv As Decimal)
    ''' <summary>
    ''' Holds the last value written to the progress bar after clamping, so it never exceeds 100.
    ''' </summary>
    Dim tpbv As Decimal = 0
    ''' <summary>
    ''' Vis keeps the form visible after Shown, cop closes the form at the end of every Print run,
    ''' and hfd, Sav and Pr keep the constructor's flags.
    ''' </summary>
    Dim Vis As Boolean = False, Sav As Boolean = False, Pr As Boolean = False, cop As Boolean = False, hfd As Boolean = False
    ''' <summary>
    ''' bname becomes part of the registry value name, so each calling button remembers its own
    ''' template path; Filen is a template path passed in that takes precedence over the remembered
    ''' one.
    ''' </summary>
    Dim bname As String = "", Filen As String = ""
    ''' <summary>
    ''' copyCount is handed to the print dialogs and PrintOut calls as the number of copies.
    ''' </summary>
    Dim uzid As Integer = -1, copyCount As Integer = 1
    ''' <summary>
    ''' When True the form shows only the progress bar, starts generating on Shown and closes itself
    ''' after printing.
    ''' </summary>
    Dim onlybar As Boolean = False
    ''' <summary>
    ''' pn is the printer name; it is applied to Word only when it appears in the installed printer
    ''' list.
    ''' </summary>
    Dim pn As String = ""
    ''' <summary>
    ''' we selects the printing path in Print: 0 uses Word through interop, any other value uses the
    ''' LibreOffice document held in oDoc.
    ''' </summary>
    Dim we As Integer = 0
    ''' <summary>
    ''' Late-bound COM objects. OOGetText and the LibreOffice branch of Print read the oDoc field
    ''' rather than a parameter, and a non-Nothing fileObject makes Shown start Ready_file at once.
    ''' </summary>
    Dim fileObject As Object = Nothing, oDesk As Object = Nothing, oDoc As Object = Nothing, oSM As Object = Nothing
    Dim arg(0) As Object
    ''' <summary>
    ''' Localised texts come from the Languages\Resources folder under the startup path, in the
    ''' language read from the registry.
    ''' </summary>
    Dim ResMan As New JalbeRa.Region.ResourceManager(JalbeRa.MySQL.ConnInfo.GetCompanyLanguageFromWinReg,
         Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "Languages" & System.IO.Path.DirectorySeparatorChar & "Resources", "resource")
    Private Sub FormPrintFromTemplate_load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The value name depends on bname: "Invoice" gives "FormPrintFromTemplate_Invoice_Path"
        ' and an empty bname gives "FormPrintFromTemplate_Path". IIf evaluates both branches, so
        ' the key is read twice, and t is Nothing when no value exists.
        Dim t As String = IIf(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\VELRORO9001_" & Global.JalbeRa.MySQL.ConnInfo.CustomerCompany & "\PARAMETRAI", "FormPrintFromTemplate_" & IIf(bname = "", "", $"{bname}_") & "Path", Nothing) <> Nothing, My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\VELRORO9001_" & Global.JalbeRa.MySQL.ConnInfo.CustomerCompany & "\PARAMETRAI", "FormPrintFromTemplate_" & IIf(bname = "", "", $"{bname}_") & "Path", Nothing), Nothing)
        ShowIcon = True
        ' Each text is looked up by the control's Name, and the designer text is the fallback when
        ' no translation exists.
        Text = ResMan.GetResourceString(Me.Name, Text)
        btnSave.Text = ResMan.GetResourceString(btnSave.Name, btnSave.Text)
        btnPrint.Text = ResMan.GetResourceString(btnPrint.Name, btnPrint.Text)
        lblTemplateLocation.Text = ResMan.GetResourceString(lblTemplateLocation.Name, lblTemplateLocation.Text)
        btnGenerate.Text = ResMan.GetResourceString(btnGenerate.Name, btnGenerate.Text)
        ' The checkbox falls back to a fixed default caption rather than its designer text.
        cbGenerateAutomatically.Text = ResMan.GetResourceString(cbGenerateAutomatically.Name, "Generuoti automatiškai")

        ' The form is centred over its owner. In bar mode the top edge sits at the owner's
        ' vertical middle and the form shifts 5 px left, because WatchBar later shrinks it to 77
        ' px. For example, an owner at X=100 that is 800 wide and a form 500 wide give X =
        ' 100+400-250-5 = 245.
        If Not IsNothing(Me.Owner) Then
            If onlybar Then
                Me.Location = New Point(Me.Owner.Location.X + (Me.Owner.Width / 2) - (Me.Width / 2) - 5, Me.Owner.Location.Y + (Me.Owner.Height / 2))
            Else
                Me.Location = New Point(Me.Owner.Location.X + (Me.Owner.Width / 2) - (Me.Width / 2), Me.Owner.Location.Y + (Me.Owner.Height / 2) - (Me.Height / 2))
            End If
        End If
        ' A path passed to the constructor wins over the remembered one. With neither, the dialog
        ' starts in the Templates folder under the startup path and the text box stays empty.
        If Not t Is Nothing And Filen = "" Then
            OpenFileDialog1.FileName = t
            TextBox1.Text = t
            OpenFileDialog1.InitialDirectory = GetPath(t)
        ElseIf Filen <> "" Then
            OpenFileDialog1.FileName = Filen
            TextBox1.Text = Filen
            OpenFileDialog1.InitialDirectory = GetPath(Filen)
        Else
            OpenFileDialog1.InitialDirectory = Application.StartupPath & $"{System.IO.Path.DirectorySeparatorChar}Templates"
        End If

        ' This needs the executable plus five arguments and applies only when no connection was
        ' supplied. The connection is built here but not opened. Convert Zero Datetime makes zero
        ' dates come back as DateTime.MinValue instead of throwing.
        If arguments.Count > 5 And IsNothing(conn) Then
            sqlStr = "Server=" & arguments(1) & ";Database=" & arguments(2) & ";Uid=" & arguments(3) & ";Pwd=" & arguments(4) & ";Port=" & arguments(5) & ";Convert Zero Datetime=True"
            Dim myconn = New MySqlConnection(sqlStr)
            conn = myconn
        End If
        ' Setting Checked here raises CheckedChanged, which writes the same value back under the
        ' same parameter name.
        If Environment.GetCommandLineArgs.Count > 6 Then
            cbGenerateAutomatically.Checked = JalbeRa.Core.Variables.GetProperBooleanValue(JalbeRa.Core.VelroroRegistry.GetVelroroParameter($"{Environment.GetCommandLineArgs()(6)}_{Me.Name}_GenerateAfterStart", 0))
        End If
    End Sub

    Private Sub Me_shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Bar mode shows the reduced progress window; otherwise the form hides itself only when
        ' Vis is False.
        If onlybar Then WatchBar() Else If Not Vis Then HideForm()
        If Not IsNothing(fileObject) Then
            Dim t1 As New Thread(AddressOf Ready_file) With {.IsBackground = True}
            t1.SetApartmentState(ApartmentState.STA)
            t1.Start()
        End If
        ' Auto-generation goes through BtnGenerate_Click, so it starts work only when TextBox1
        ' names an existing file.
        If cbGenerateAutomatically.Checked Or onlybar Then BtnGenerate_Click(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Fields are assigned before InitializeComponent, and the Load handler reads them. Label2 is
    ''' reparented onto ProgressBar1 so status text draws over the bar, and Top = 6 is relative to
    ''' the bar. A Connection argument only replaces conn when given, which leaves Load free to
    ''' build one from the command line.
    ''' </summary>
    Public Sub New(Optional ByVal temp As Dictionary(Of String, String) = Nothing,
                   Optional ByVal t2 As Dictionary(Of String, String) = Nothing,
                   Optional ByVal imgs As Dictionary(Of String, Bitmap) = Nothing,
                   Optional ByVal uzid As Integer = -1, Optional ByVal Vis As Boolean = True, Optional ByVal Save As Boolean = False,
                   Optional ByVal Print As Boolean = False, Optional ByVal Filen As String = "",
                   Optional ByVal ButtonName As String = "", Optional ByVal Connection As MySqlConnection = Nothing,
                   Optional ByVal Copies As Integer = 1, Optional ByVal OnlyBarVisible As Boolean = False,
                   Optional ByVal closeonprint As Boolean = False, Optional ByVal PrinterName As String = "",
                   Optional ByVal WordEditor As Integer = 0, Optional ByVal File As Object = Nothing, Optional ByVal HideFileWhenDone As Boolean = False)
        Me.uzid = uzid : Me.Vis = Vis : Sav = Save : Pr = Print : copyCount = Copies
        Me.Filen = Filen : bname = ButtonName
        InitializeComponent()
        TextToReplaceTo = temp
        TableTextToReplaceTo = t2
        TextoToReplaceToImgs = imgs
        Label2.Parent = ProgressBar1
        Label2.Top = 6
        Label2.ForeColor = Color.Black
        If Not IsNothing(Connection) Then conn = Connection
        onlybar = OnlyBarVisible
        cop = closeonprint
        pn = PrinterName
        we = WordEditor
        fileObject = File
        hfd = HideFileWhenDone
    End Sub

    ''' <summary>
    ''' With this constructor every field keeps its default, including Vis = False, so Shown hides
    ''' the form, and only TableTextToReplaceTo is a non-Nothing (empty) dictionary.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' When called from a worker thread, the method re-runs itself synchronously on the UI thread
    ''' with the same argument, and that second call takes the Else branch. Errors go to the shared
    ''' exception helper instead of reaching the worker thread.
    ''' </summary>
    Private Sub SetTextBoxText(ByVal [text] As String)
        Try
            If TextBox1.InvokeRequired = True Then
                TextBox1.Invoke(New DelStringParamHelper(AddressOf SetTextBoxText), New Object() {[text]})
            Else
                TextBox1.Text = [text]
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "SetTextBoxText")
        End Try
    End Sub

    Private Sub HideForm()
        Try
            If Me.InvokeRequired = True Then
                Me.Invoke(New DelNoParamHelper(AddressOf HideForm))
            Else
                Me.Hide()
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "HideForm")
        End Try
    End Sub

    Private Sub ShowForm()
        Try
            If Me.InvokeRequired = True Then
                Me.Invoke(New DelNoParamHelper(AddressOf ShowForm))
            Else
                MyBase.Show()
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "ShowForm")
        End Try
    End Sub

    ''' <summary>
    ''' Each button is checked on its own. From a worker thread every check re-invokes the whole
    ''' method, so the UI-thread pass can run more than once, but the end state is the same.
    ''' </summary>
    Private Sub DisableButtons()
        Try
            If btnSave.InvokeRequired = True Then
                btnSave.Invoke(New DelNoParamHelper(AddressOf DisableButtons))
            Else
                btnSave.Enabled = False
            End If
            If btnPrint.InvokeRequired = True Then
                btnPrint.Invoke(New DelNoParamHelper(AddressOf DisableButtons))
            Else
                btnPrint.Enabled = False
            End If
            If btnGenerate.InvokeRequired = True Then
                btnGenerate.Invoke(New DelNoParamHelper(AddressOf DisableButtons))
            Else
                btnGenerate.Enabled = False
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "DisableButtons")
        End Try
    End Sub

    Private Sub EnableButtons()
        Try
            If btnSave.InvokeRequired = True Then
                btnSave.Invoke(New DelNoParamHelper(AddressOf EnableButtons))
            Else
                btnSave.Enabled = True
            End If
            If btnPrint.InvokeRequired = True Then
                btnPrint.Invoke(New DelNoParamHelper(AddressOf EnableButtons))
            Else
                btnPrint.Enabled = True
            End If
            If btnGenerate.InvokeRequired = True Then
                btnGenerate.Invoke(New DelNoParamHelper(AddressOf EnableButtons))
            Else
                btnGenerate.Enabled = True
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "EnableButtons")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike EnableButtons, this also re-enables the form itself, the text box and Button2. Print
    ''' calls it in non-bar mode after handing the document to the user.
    ''' </summary>
    Private Sub EnableForm()
        Try
            If IsNothing(Me) Then Exit Sub
            If Me.InvokeRequired = True Then
                Me.Invoke(New DelNoParamHelper(AddressOf EnableForm))
            Else
                Me.Enabled = True
            End If
            If TextBox1.InvokeRequired = True Then
                TextBox1.Invoke(New DelNoParamHelper(AddressOf EnableForm))
            Else
                TextBox1.Enabled = True
            End If
            If btnSave.InvokeRequired = True Then
                btnSave.Invoke(New DelNoParamHelper(AddressOf EnableForm))
            Else
                btnSave.Enabled = True
            End If
            If Button2.InvokeRequired = True Then
                Button2.Invoke(New DelNoParamHelper(AddressOf EnableForm))
            Else
                Button2.Enabled = True
            End If
            If btnPrint.InvokeRequired = True Then
                btnPrint.Invoke(New DelNoParamHelper(AddressOf EnableForm))
            Else
                btnPrint.Enabled = True
            End If
            If btnGenerate.InvokeRequired = True Then
                btnGenerate.Invoke(New DelNoParamHelper(AddressOf EnableForm))
            Else
                btnGenerate.Enabled = True
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "EnableForm")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors EnableForm for the five controls but leaves the form's own Enabled state unchanged.
    ''' </summary>
    Private Sub DisableForm()
        Try
            If TextBox1.InvokeRequired = True Then
                TextBox1.Invoke(New DelNoParamHelper(AddressOf DisableForm))
            Else
                TextBox1.Enabled = False
            End If
            If btnSave.InvokeRequired = True Then
                btnSave.Invoke(New DelNoParamHelper(AddressOf DisableForm))
            Else
                btnSave.Enabled = False
            End If
            If Button2.InvokeRequired = True Then
                Button2.Invoke(New DelNoParamHelper(AddressOf DisableForm))
            Else
                Button2.Enabled = False
            End If
            If btnPrint.InvokeRequired = True Then
                btnPrint.Invoke(New DelNoParamHelper(AddressOf DisableForm))
            Else
                btnPrint.Enabled = False
            End If
            If btnGenerate.InvokeRequired = True Then
                btnGenerate.Invoke(New DelNoParamHelper(AddressOf DisableForm))
            Else
                btnGenerate.Enabled = False
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "DisableForm")
        End Try
    End Sub

    ''' <summary>
    ''' Turns the form into a 500 by 77 progress window with the bar at (12,12). Visible is forced
    ''' True because Shown may run it on a form that is otherwise hidden, and the form is disabled
    ''' so the user cannot interact while work runs.
    ''' </summary>
    Private Sub WatchBar()
        Try
            If Me.InvokeRequired = True Then
                Me.Invoke(New DelNoParamHelper(AddressOf WatchBar))
            Else
                Me.Visible = True
                Me.Size = New Size(500, 77)
                Me.Enabled = False
                Me.BringToFront()
                Me.Activate()
            End If
            If lblTemplateLocation.InvokeRequired = True Then
                lblTemplateLocation.Invoke(New DelNoParamHelper(AddressOf WatchBar))
            Else
                lblTemplateLocation.Visible = False
            End If
            If Label2.InvokeRequired = True Then
                Label2.Invoke(New DelNoParamHelper(AddressOf WatchBar))
            Else
                Label2.Enabled = True
            End If
            If TextBox1.InvokeRequired = True Then
                TextBox1.Invoke(New DelNoParamHelper(AddressOf WatchBar))
            Else
                TextBox1.Visible = False
            End If
            If TextBox1.InvokeRequired = True Then
                TextBox1.Invoke(New DelNoParamHelper(AddressOf WatchBar))
            Else
                TextBox1.Visible = False
            End If
            If btnSave.InvokeRequired = True Then
                btnSave.Invoke(New DelNoParamHelper(AddressOf WatchBar))
            Else
                btnSave.Visible = False
            End If
            If Button2.InvokeRequired = True Then
                Button2.Invoke(New DelNoParamHelper(AddressOf WatchBar))
            Else
                Button2.Visible = False
            End If
            If btnPrint.InvokeRequired = True Then
                btnPrint.Invoke(New DelNoParamHelper(AddressOf WatchBar))
            Else
                btnPrint.Visible = False
            End If
            If ProgressBar1.InvokeRequired = True Then
                ProgressBar1.Invoke(New DelNoParamHelper(AddressOf WatchBar))
            Else
                ProgressBar1.Location = New Point(12, 12)
                ProgressBar1.Enabled = True
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "WatchBar")
        End Try
    End Sub

    ''' <summary>
    ''' Closing goes through Invoke so worker threads can end the form; closing raises Form_Closing,
    ''' which deletes the prepared copy.
    ''' </summary>
    Private Sub Quit()
        Try
            If Me.InvokeRequired = True Then
                Me.Invoke(New DelNoParamHelper(AddressOf Quit))
            Else
                Me.Close()
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "Quit")
        End Try
    End Sub

    ''' <summary>
    ''' The label's minimum height is the bar height minus 12, which with Top = 6 leaves a 6 px
    ''' margin above and below. Left is recomputed after each text change to recentre it, e.g. a 476
    ''' px bar and a 100 px label give Left = 238 - 50 = 188.
    ''' </summary>
    Private Sub SetLabelText(ByVal [text] As String)
        Try
            If Label2.InvokeRequired = True Then
                Label2.Invoke(New DelStringParamHelper(AddressOf SetLabelText), New Object() {[text]})
            Else
                Label2.Text = [text]
                Label2.MinimumSize = New Size(100, ProgressBar1.Height - 12)
                Label2.Left = (ProgressBar1.Width / 2) - (Label2.Width / 2)
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "SetLabelText")
        End Try
    End Sub

    ''' <summary>
    ''' Values of 100 or more are clamped to 100. Smaller ones are rounded away from zero, so 42.5
    ''' shows 43 and 42.49 shows 42. A value below the bar's minimum makes the assignment throw, and
    ''' the error is reported through the catch.
    ''' </summary>
    Private Sub SetProgressBarValue(ByVal pbv As Decimal)
        Try
            If ProgressBar1.InvokeRequired = True Then
                ProgressBar1.Invoke(New DelDecimalParamHelper(AddressOf SetProgressBarValue), New Object() {pbv})
            Else
                If pbv >= 100 Then
                    tpbv = 100
                    ProgressBar1.Value = 100
                Else
                    tpbv = pbv
                    ProgressBar1.Value = Convert.ToInt32(Decimal.Round(tpbv, 0, MidpointRounding.AwayFromZero))
                End If
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "SetProgressBarValue")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on its own STA thread because OpenFileDialog needs one. The dialog is shown without an
    ''' owner. The chosen file is written to the same registry value Load reads, so the next form
    ''' opened with the same bname starts from it.
    ''' </summary>
    Private Sub Change_Path()
        Dim result As DialogResult = OpenFileDialog1.ShowDialog
        If result = DialogResult.OK Then
            SetTextBoxText(OpenFileDialog1.FileName)
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\VELRORO9001_" & Global.JalbeRa.MySQL.ConnInfo.CustomerCompany & "\PARAMETRAI", "FormPrintFromTemplate_" & IIf(bname = "", "", $"{bname}_") & "Path", TextBox1.Text)
        End If
    End Sub

    ''' <summary>
    ''' Background thread, so an open dialog does not keep the process alive after the main form
    ''' exits.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim t As New Thread(AddressOf Change_Path) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
    End Sub

    ''' <summary>
    ''' Print and Save stay disabled until Save's Finally block calls EnableButtons.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        btnPrint.Enabled = False
        btnSave.Enabled = False
        ' save file
        Dim t1 As New Thread(AddressOf Save) With {.IsBackground = True}
        t1.SetApartmentState(ApartmentState.STA)
        t1.Start()
    End Sub

    ''' <summary>
    ''' Each call creates a new ServiceManager and builds a com.sun.star.beans.PropertyValue struct
    ''' through the bridge. Print uses it for CopyCount and OOPaste for its dispatch argument.
    ''' </summary>
    Public Function MakePropertyValue(ByVal cName As Object, ByVal uValue As Object) As Object
        Dim oSM As Object = CreateObject("com.sun.star.ServiceManager")
        Dim oPropertyValue As Object = oSM.Bridge_GetStruct("com.sun.star.beans.PropertyValue")
        oPropertyValue.Name = cName
        oPropertyValue.Value = uValue
        Return oPropertyValue
    End Function

    ''' <summary>
    ''' replaceAll replaces every match. The result of findAll is discarded, so only replaceAll
    ''' changes the document, and errors are shown in a message box carrying the method name.
    ''' </summary>
    Public Sub OOFindAndReplace(ByVal oDoc As Object, ByVal searchText As String, ByVal replaceText As Object)
        Try
            Dim oReplace As Object = oDoc.createReplaceDescriptor
            oReplace.SearchString = searchText
            oReplace.ReplaceString = replaceText

            'All occurrences of searchText will be replaced.
            oDoc.findAll(oReplace)
            oDoc.replaceAll(oReplace)
        Catch ex As Exception
            MessageBox.Show(ex.Message + " OOFindAndReplace")
        End Try
    End Sub

    ''' <summary>
    ''' Pastes the current clipboard content at every match of searchText, so the caller must place
    ''' the content on the clipboard first. UNO shape sizes are in hundredths of a millimetre, so
    ''' width 50 becomes 5000, i.e. 50 mm. A zero width and height keep the pasted size.
    ''' </summary>
    Public Sub OOPaste(ByVal oDoc As Object, ByVal oSM As Object, ByVal searchText As String, Optional width As Integer = 0, Optional height As Integer = 0)
        Dim oController As Object = oDoc.getCurrentController 'knyga
        Dim oReplace As Object = oDoc.createReplaceDescriptor 'paieška
        oReplace.SearchString = searchText
        Dim oSearch As Object = oDoc.findFirst(oReplace) 'paieškos rezultatai
        Dim oSize As Object = oSM.Bridge_GetStruct("com.sun.star.awt.Size")
        If width <> 0 Then oSize.Width = width * 100
        If height <> 0 Then oSize.Height = height * 100
        ' With no match the method returns before fetching the frame or creating a dispatcher.
        If IsNothing(oSearch) Then Exit Sub
        Dim oFrame As Object = oController.getFrame 'puslapis
        Dim oArgs(0) As Object
        Dim oDispatcher As Object = oSM.CreateInstance("com.sun.star.frame.DispatchHelper")
        oArgs(0) = MakePropertyValue("", 0)
        While Not IsNothing(oSearch)
            oController.select(oSearch)
            Try
                ' A failed paste is logged and the search moves to the next match, so the loop
                ' still ends.
                oDispatcher.executeDispatch(oFrame, ".uno:Paste", oFrame.getname, 0, oArgs) 'prikelimas
            Catch ex As Exception
                JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "OOPaste")
                oSearch = oDoc.findNext(oSearch, oReplace)
                Continue While

            End Try
            Dim oSelect As Object = oController.getselection 'prikeltas objektas
            If Not IsNothing(oSelect) Then
                If width <> 0 Or height <> 0 Then oSelect.setsize(oSize) 'keitimas dydis
            End If
            ' Each search continues from the current match, and the loop ends when findNext
            ' returns Nothing.
            oSearch = oDoc.findNext(oSearch, oReplace)
        End While
        ' The cursor goes back to the document start so the view no longer selects the last pasted
        ' object.
        Dim oCursor As Object = oDoc.Text.createTextCursor
        oCursor.gotoStart(False)
        oController.select(oCursor)
    End Sub

    Public Sub OOSave(ByVal oDoc As Object, ByVal fName As String)
        Dim noArgs(0) As Object
        fName = fName.Replace("\", "/")
        Try
            oDoc.storeToURL($"file:///{fName}", noArgs)
        Catch ex As Exception
            MessageBox.Show(ex.Message + " OOSave")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the table the view cursor is in, cell by cell in getCellNames order, then appends the
    ''' whole body text. When the cursor is not in a table the access throws, the error is
    ''' swallowed, and only the body text is returned.
    ''' </summary>
    Public Function OOGetText() As String
        Dim oText As Object = oDoc.GetText()
        Dim docText As String = ""
        Try
            For Each i As String In oDoc.CurrentController.ViewCursor.TextTable.getcellnames 'pasikartoja visas lenteles iš lentelių sąrašo
                docText &= oDoc.CurrentController.ViewCursor.TextTable.getcellbyname(i).getstring
            Next
        Catch ex As Exception
        End Try
        docText &= oText.getstring
        Return docText
    End Function

    ''' <summary>
    ''' The template extension picks the dialog filter. ".xls", ".xlsx", ".xlt" and ".xltx" all
    ''' match the Excel patterns, and everything else is treated as Word. An existing target is
    ''' deleted first because File.Copy without overwrite throws when the destination exists. The
    ''' prepared copy's bytes are copied unchanged, so the chosen filter only shapes the file name.
    ''' </summary>
    Private Sub Save()
        Try
            Dim w As Boolean = True
            If GetExtn(OpenFileDialog1.SafeFileName) Like "*xls*" Or GetExtn(OpenFileDialog1.SafeFileName) Like "*xlt*" Then w = False
            SetLabelText("Išsaugomas dokumentas")
            Dim sfd As New SaveFileDialog With {
                    .FileName = "dokumentas",
                    .Filter = IIf(w, "Word dokumentas|*.docx|Senas Word dokumentas|*.doc|OpenDocument|*.odt", "Excel darbaknygė|*.xlsx|Sena Excel darbaknygė|*.xls")
                }
            Dim result As DialogResult = sfd.ShowDialog
            If result = DialogResult.OK Then
                If sfd.FileName <> "" Then
                    If System.IO.File.Exists(sfd.FileName) Then My.Computer.FileSystem.DeleteFile(sfd.FileName)
                    IO.File.Copy(Application.StartupPath & System.IO.Path.DirectorySeparatorChar & OpenFileDialog1.SafeFileName, sfd.FileName)
                    SetLabelText("Dokumentas sėkmingai išsaugotas")
                End If
            Else
                SetLabelText("Dokumento išsaugojimas atšauktas")
                ' Only a cancel moves the bar to 100; a successful save leaves it where it was.
                SetProgressBarValue(100)
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "Save")
        Finally
            EnableButtons()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text from the last dot, dot included, only when that dot follows the last
    ''' backslash. "report.v2.docx" gives ".docx", while "C:\a.b\file" gives "" because its dot is
    ''' in a folder name.
    ''' </summary>
    Public Function GetExtn(ByVal FullName As String) As String
        GetExtn = ""
        Dim lDot As Integer
        Dim lSlash As Integer
        lDot = InStrRev(FullName, ".")
        lSlash = InStrRev(FullName, "\")
        If lDot > lSlash Then GetExtn = Mid(FullName, lDot)
    End Function

    Public Function GetPath(ByVal fn As String) As String
        ' Everything from the last backslash on is removed, e.g. "C:\T\a.docx" gives "C:\T". A path
        ' without one (Mono's "/tmp/T/a.docx") gives its folder the system's way.
        If InStrRev(fn, "\") = 0 Then Return IO.Path.GetDirectoryName(fn)
        ' InStrRev is 1-based, so the 0-based start is one less. For "C:\T\a.docx" (11 characters,
        ' last backslash at 5) this is Remove(4, 7).
        Return fn.Remove(InStrRev(fn, "\") - 1, fn.Count - InStrRev(fn, "\") + 1)
    End Function

    ''' <summary>
    ''' Cuts the name before the first occurrence of the extension, so "invoice.dotx" gives
    ''' "invoice". A name without an extension gives "", and Print then looks for "\.docx".
    ''' </summary>
    Public Function RemoveExt(ByVal fn As String) As String
        RemoveExt = ""
        Dim sExt As String = GetExtn(fn)
        If sExt <> "" Then RemoveExt = Strings.Left(fn, InStr(fn, sExt) - 1)
    End Function

    ''' <summary>
    ''' The choice is saved only when a seventh argument exists, keyed by that argument and the form
    ''' name, so the next start with the same argument generates at once.
    ''' </summary>
    Private Sub CbGenerateAutomatically_CheckedChanged(sender As Object, e As EventArgs) Handles cbGenerateAutomatically.CheckedChanged
        If Environment.GetCommandLineArgs.Count > 6 Then JalbeRa.Core.VelroroRegistry.SetVelroroParameter($"{Environment.GetCommandLineArgs()(6)}_{Me.Name}_GenerateAfterStart", JalbeRa.Core.Variables.GetProperBooleanValue(cbGenerateAutomatically.Checked)) 'kai paleidžias paruošimą iš karto
    End Sub

    ''' <summary>
    ''' EnableButtons runs right away on the UI thread, not when the generation thread finishes.
    ''' </summary>
    Private Sub BtnGenerate_Click(sender As Object, e As EventArgs) Handles btnGenerate.Click
        If System.IO.File.Exists(TextBox1.Text) Then
            Dim t1 As New Thread(AddressOf Ready_file) With {.IsBackground = True}
            t1.SetApartmentState(ApartmentState.STA)
            t1.Start()
        End If
        EnableButtons()
    End Sub

    ''' <summary>
    ''' The prepared file is the template name with .docx or .xlsx in the startup folder. A missing
    ''' file only sets a message and exits, and the Finally block still runs. Word is created hidden
    ''' with alerts off. The printer is set through WordBasic without becoming the system default.
    ''' Documents.Add opens a new document based on the file instead of the file itself.
    ''' </summary>
    Private Sub Print(preview As Boolean)
        Dim wApp As Word.Application = Nothing, wDoc As Word.Document = Nothing 'word
        Dim xlApp As Excel.Application = Nothing, xlBook As Excel.Workbook = Nothing, xlSheet As Excel.Worksheet = Nothing
        Dim w As Boolean = True
        Dim docPath As String
        If GetExtn(OpenFileDialog1.SafeFileName) Like "*xls*" Or GetExtn(OpenFileDialog1.SafeFileName) Like "*xlt*" Then w = False
        docPath = $"{System.IO.Path.DirectorySeparatorChar}{RemoveExt(OpenFileDialog1.SafeFileName)}{IIf(w, ".docx", ".xlsx")}"
        Try
            If Not System.IO.File.Exists($"{Application.StartupPath}{docPath}") Then
                SetLabelText(IIf(w, "Nerastas paruoštas Word dokumentas.", "Nerasta paruošta Excel darbaknygė."))
                Exit Sub
            End If
            If w Then 'word
                SetLabelText("Atidaromas Word dokumentas.")
                If we = 0 Then 'word
                    Dim app As New Word.Application With {.Visible = False, .DisplayAlerts = Word.WdAlertLevel.wdAlertsNone}
                    wApp = app
                    If pn <> "" Then
                        If JalbeRa.Core.Printer.GetPrinterList.Contains(pn) Then app.WordBasic.FilePrintSetup(Printer:=pn, DoNotSetAsSysDefault:=1)
                    End If
                    Dim doc As Word.Document = wApp.Documents.Add($"{Application.StartupPath}{docPath}")
                    wDoc = doc
                    SetLabelText("Spausdinama.")
                    If preview Then 'preview
                        wApp.Visible = True
                        wApp.WindowState = Word.WdWindowState.wdWindowStateMaximize
                        wApp.Activate()
                        ' SetForegroundWindow is needed because Activate alone may leave Word
                        ' behind this application's windows.
                        If Environment.OSVersion.Platform = PlatformID.Win32NT Then SetForegroundWindow(wDoc.ActiveWindow.Hwnd)
                        Dim wddlgPrint As Word.Dialog = wApp.Dialogs(Word.WdWordDialog.wdDialogFilePrint)
                        wddlgPrint.NumCopies = copyCount
                        wddlgPrint.Show()
                    Else
                        ' Prints all pages copyCount times, then closes without saving and quits
                        ' Word.
                        wDoc.PrintOut(False, , Word.WdPrintOutPages.wdPrintAllPages, , , , , copyCount)
                        If Not wDoc Is Nothing Then wDoc.Close(False)
                        If Not wApp Is Nothing Then wApp.Quit(False)
                    End If
                    ' In bar mode the references are dropped before Quit, so the Finally block
                    ' leaves the previewed Word open for the user while the form closes.
                    If onlybar Then
                        wDoc = Nothing : wApp = Nothing : Quit()
                    Else
                        EnableForm()
                    End If
                    ' In preview this keeps the worker polling every 100 ms until Word is no
                    ' longer visible, so Finally closes it only after the user is done.
                    If Not IsNothing(wApp) Then
                        While wApp.Visible
                            Thread.Sleep(100)
                        End While
                    End If
                    wDoc = Nothing : wApp = Nothing
                Else 'libre office
                    ' This branch works on the oDoc field, shows its window, brings it forward and
                    ' prints with a CopyCount property.
                    oDoc.CurrentController.Frame.ContainerWindow.Visible = True
                    oDoc.CurrentController.Frame.ContainerWindow.toFront()
                    Dim oPropertyX(0) As Object
                    oPropertyX(0) = MakePropertyValue("CopyCount", copyCount)
                    oDoc.print(oPropertyX)
                    If onlybar Then
                        wDoc = Nothing : wApp = Nothing : Quit()
                    Else
                        EnableForm()
                    End If

                    While Not IsNothing(oDoc)
                        Thread.Sleep(100)
                    End While
                    Try : oDoc.close() : Catch : End Try
                    oDoc = Nothing
                End If
            Else 'excel
                SetLabelText("Atidaroma Excel darbaknygė.")
                ' Excel is created visible from the start with alerts off, so Close and Quit do
                ' not prompt. Sheets(1) is the first sheet, and a direct print covers only that
                ' sheet, with copyCount as the Copies argument.
                Dim xlApplication As New Excel.Application With {.Visible = True, .DisplayAlerts = False}
                xlApp = xlApplication
                xlBook = xlApp.Workbooks.Open($"{Application.StartupPath}{docPath}")
                xlSheet = xlBook.Sheets(1) 'primary sheet
                SetLabelText("Spausdinama.")
                If preview Then 'preview
                    xlBook.Visible = True
                    xlBook.WindowState = Word.WdWindowState.wdWindowStateMaximize
                    xlSheet.Activate()
                    If Environment.OSVersion.Platform = PlatformID.Win32NT Then SetForegroundWindow(xlBook.ActiveWindow.Hwnd)
                    Dim xlApp_dialog_print = xlApp.Dialogs(Excel.XlBuiltInDialog.xlDialogPrint)
                    xlApp_dialog_print.NumCopies = copyCount
                    xlApp_dialog_print.Show()
                Else
                    xlSheet.PrintOut(, , copyCount)
                End If
                If onlybar Then
                    xlApp = Nothing : xlSheet = Nothing : xlBook = Nothing : Quit()
                Else
                    EnableForm()
                End If
                ' Because Excel was created visible, the worker polls every 100 ms until Excel's
                ' Visible turns False, also after a direct print.
                If Not IsNothing(xlApp) Then
                    While xlApp.Visible
                        Thread.Sleep(100)
                    End While
                End If
                xlApp = Nothing : xlSheet = Nothing : xlBook = Nothing
            End If
            SetLabelText("Darbas baigtas.")
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "Print")
        Finally
            ' Whichever documents and applications are still referenced are closed without saving.
            ' The bar-mode paths cleared their references beforehand. With cop set the form closes
            ' after every run, including a failed one or a missing document.
            If Not wDoc Is Nothing Then wDoc.Close(False)
            If Not wApp Is Nothing Then wApp.Quit(False)
            If Not xlBook Is Nothing Then xlBook.Close(False)
            If Not xlApp Is Nothing Then xlApp.Quit()
            EnableButtons()
            If cop Then Quit()
        End Try
    End Sub

    ''' <summary>
    ''' The button always passes True, so it opens the print dialog preset to copyCount instead of
    ''' printing directly.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        btnPrint.Enabled = False
        btnSave.Enabled = False
        Dim t1 As New Thread(Sub() Print(True)) With {.IsBackground = True}
        t1.SetApartmentState(ApartmentState.STA)
        t1.Start()
    End Sub

    ''' <summary>
    ''' "add;3" and "delete;3" give 3, and "2;x" gives 2. A non-numeric part makes CInt throw
    ''' InvalidCastException.
    ''' </summary>
    Private Function GetTableNum(ByVal s As String) As Integer
        If s.Split(";"c)(0) = "add" OrElse s.Split(";"c)(0) = "delete" Then Return CInt(s.Split(";"c)(1))
        Return CInt(s.Split(";"c)(0))
    End Function

    ''' <summary>
    ''' Deletes the prepared copy named like the template, and delete errors are ignored so closing
    ''' goes on. With no template chosen the path is the startup folder itself, File.Exists is False
    ''' for a directory, and nothing is deleted.
    ''' </summary>
    Private Sub Form_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim file As String = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & OpenFileDialog1.SafeFileName
        If System.IO.File.Exists(file) Then
            Try
                My.Computer.FileSystem.DeleteFile(file)
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
