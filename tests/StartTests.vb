Imports NUnit.Framework

''' <summary>Starts the program once for all tests, as its launcher does.</summary>
<SetUpFixture>
Public Class ProgramStart
    ''' <summary>
    ''' OneTimeSetUp in a SetUpFixture runs once before the fixtures it covers, so every test shares
    ''' the one main window and the connection that StartProgram opens.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Start()
        ' StartProgram starts the dialog watcher before it shows the main window, so a message box
        ' raised while the window loads is recorded and closed instead of blocking the run.
        Ui.StartProgram()
    End Sub
End Class

''' <summary>The start, the main window and its Special and Windows menus.</summary>
<TestFixture>
Public Class StartTests
    <SetUp>
    Public Sub ClearDialogs()
        ' The shared dialog record and both answers are reset before each test. An assertion on
        ' Dialogs then sees only what this test raised, and a handler left by an earlier test
        ' cannot take this test's windows.
        Dialogs.Clear()
        DialogAnswer = Nothing
        OnModal = Nothing
    End Sub

    <Test>
    Public Sub StartShowsCompanyEmployeeAndTheCompanysMenus()
        Assert.AreEqual("cytano (UAB Testas)", MainWindow.Text)
        Assert.IsTrue(MenuItem("tsmiWarehouse").Available, "configured menu shown")
        Assert.IsTrue(MenuItem("tsmiPersonnel").Available)
        StringAssert.Contains("Jonaitis", MenuItem("tsmiEmployee").Text)
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub StartKeepsConnectionSettingsWithThePasswordEncrypted()
        ' The setting is read straight from the registry, not through the program. A stored value
        ' that is non-empty and differs from the plain password is as far as the test can check
        ' the encryption without decrypting it.
        Dim stored = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\VELRORO9001_LAST CONNECTED COMPANY\PARAMETRAI", "MySQLPassword", "")
        Assert.That(stored, [Is].Not.Empty.And.Not.EqualTo("cytano"))
        ' A connection built with no arguments must open from the stored settings alone, which
        ' proves the saved values can be read back, the encrypted password included.
        Dim later As New JalbeRa.MySQL.Connection()
        Assert.AreEqual(ConnectionState.Open, later.Connection.State)
        Assert.AreEqual("TESTCO", JalbeRa.MySQL.ConnInfo.CustomerCompany)
    End Sub

    <Test>
    Public Sub WindowsMenuArrangesAndClosesChildWindows()
        ' Closing every child first makes the counts below independent of windows that earlier
        ' tests left open.
        MenuItem("tsmiCloseAllWindows").PerformClick()
        Dim first = OpenFromMenu(Of GarveDex.frmSupplierDeliveryReport)("tsmiSupplierDeliveryReport")
        Dim second = OpenFromMenu(Of GarveDex.frmMeetingPlanReport)("tsmiMeetingPlanReport")
        Assert.AreEqual(2, MainWindow.MdiChildren.Length)
        MenuItem("tsmiCascade").PerformClick()
        MenuItem("tsmiTileVertical").PerformClick()
        MenuItem("tsmiTileHorizontal").PerformClick()
        ' Pump lets the queued layout messages run before the window positions are read.
        Pump()
        Assert.That(first.Top, [Is].Not.EqualTo(second.Top).Or.Not.EqualTo(second.Left - first.Left + second.Left))
        MenuItem("tsmiCloseLastWindow").PerformClick()
        Pump()
        Assert.AreEqual(1, MainWindow.MdiChildren.Length)
        MenuItem("tsmiCloseAllWindows").PerformClick()
        Pump()
        Assert.AreEqual(0, MainWindow.MdiChildren.Length)
    End Sub

    <Test>
    Public Sub LanguageChangeRebuildsTextsAndClosesChildren()
        OpenFromMenu(Of GarveDex.frmSupplierDeliveryReport)("tsmiSupplierDeliveryReport")
        ' Changing the language must close the open child window as well as rebuild the menu
        ' texts.
        MenuItem("tsmiEnglish").PerformClick()
        Pump()
        Assert.AreEqual("en-US", JalbeRa.MySQL.ConnInfo.GetCompanyLanguageFromWinReg())
        Assert.IsTrue(MenuItem("tsmiEnglish").Checked)
        Assert.AreEqual(0, MainWindow.MdiChildren.Length)
        Assert.AreEqual("Warehouse", MenuItem("tsmiWarehouse").Text)
        Assert.AreEqual("Close all windows", MenuItem("tsmiCloseAllWindows").Text)
        ' The Russian and Lithuanian texts are checked right after the click with no Pump, so the
        ' rebuild has to finish inside the click handler.
        MenuItem("tsmiRussian").PerformClick()
        Assert.AreEqual("Склад", MenuItem("tsmiWarehouse").Text)
        Assert.AreEqual("Специальное", MenuItem("tsmiSpecial").Text)
        MenuItem("tsmiLithuanian").PerformClick()
        Assert.AreEqual("lt-LT", JalbeRa.MySQL.ConnInfo.GetCompanyLanguageFromWinReg())
        Assert.AreEqual("Sandėlis", MenuItem("tsmiWarehouse").Text)
        Assert.AreEqual("Nuoma", MenuItem("tsmiRent").Text)
    End Sub

    <Test>
    Public Sub CompanysDisabledMenusAreDisabledAtStart()
        ' The disabled list is read when a main window loads, so a new frmMainCytaNo is made
        ' instead of reusing MainWindow. The names in the list are separated by a comma and a
        ' space.
        Execute("UPDATE catalogue_cytano SET disabled_menus = 'tsmiWarehouseMovement, tsmiBookkeeping'")
        Dim window As New frmMainCytaNo()
        Try
            window.Show()
            Pump()
            ' The new window is passed to MenuItem, which would otherwise search MainWindow's
            ' menu.
            Assert.IsFalse(MenuItem("tsmiWarehouseMovement", window).Enabled)
            Assert.IsFalse(MenuItem("tsmiBookkeeping", window).Enabled)
            Assert.IsTrue(MenuItem("tsmiWarehouseRemainder", window).Enabled)
        Finally
            ' Finally empties the column again and closes the second window even when an assertion
            ' fails. Later tests share the database and must not start with disabled menus.
            Execute("UPDATE catalogue_cytano SET disabled_menus = ''")
            window.Close()
        End Try
    End Sub

    <Test>
    Public Sub ParametersAreShownAndSaved()
        ' Deleting the stored row means the value read after the window closes can only come from
        ' this test.
        Execute("DELETE FROM acc_tbl_parameters WHERE code = 'nudTimeToWaitForDataFromDBRetrieving'")
        Dim shown As String = Nothing
        ' The handler runs on a watcher tick while the parameters window is modal. It reads the
        ' shown server, sets a new value and closes the window, and returns True so the watcher
        ' neither records nor closes it. PerformClick returns only after the modal window closes,
        ' so the assertions below see the results.
        OnModal = Function(f)
                      If TypeOf f IsNot frmParameters Then Return False
                      shown = Find(Of TextBox)(f, "tbEmailServer").Text
                      Find(Of NumericUpDown)(f, "nudTimeToWaitForDataFromDBRetrieving").Value = 45
                      f.Close()
                      Return True
                  End Function
        MenuItem("tsmiParameters").PerformClick()
        Assert.AreEqual("127.0.0.1", shown)
        ' The parameter is stored as text, so the 45 set on the spinner is compared as "45".
        Assert.AreEqual("45", Query("SELECT par_value FROM acc_tbl_parameters WHERE code = 'nudTimeToWaitForDataFromDBRetrieving'").Rows(0)(0))
    End Sub

    <Test>
    Public Sub EndOfWorkAsksAndNoKeepsTheProgramOpen()
        ' With "No" as the answer, the watcher presses the No button of the confirmation box, so
        ' the window and its connection must both survive.
        DialogAnswer = "No"
        MenuItem("tsmiEndOfWork").PerformClick()
        ' Entries are recorded as "title: text", so Has.Some.Contains matches any box whose title
        ' or text holds the question.
        Assert.That(Dialogs, Has.Some.Contains("Baigti darbą?"))
        Assert.IsTrue(MainWindow.Visible)
        Assert.AreEqual(ConnectionState.Open, MainWindow.cnMain.Connection.State)
    End Sub

    <Test>
    Public Sub AboutAndHelpAnswer()
        Dim about As Form = Nothing
        ' This handler takes only the about window. Any other modal window gets False and falls
        ' through to the watcher's default handling.
        OnModal = Function(f)
                      If TypeOf f IsNot frmAboutCytaNo Then Return False
                      about = f
                      f.Close()
                      Return True
                  End Function
        MenuItem("tsmiAbout").PerformClick()
        Assert.IsNotNull(about)
        ' Help is expected to raise a message box, which the about handler declines, so the
        ' watcher records it.
        MenuItem("tsmiHelp").PerformClick()
        Assert.That(Dialogs, Has.Some.Contains("Help"))
    End Sub
End Class
