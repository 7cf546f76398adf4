Imports MySql.Data.MySqlClient
Imports NUnit.Framework

''' <summary>
''' Drives the program as a user does: the main window, its menus, the windows they open, and
''' the dialogs that come up (recorded and closed, so a test never hangs on one).
''' </summary>
Public Module Ui
    ''' <summary>
    ''' Set once by StartProgram and shared by every test.
    ''' </summary>
    Public MainWindow As frmMainCytaNo
    Public ReadOnly Dialogs As New List(Of String)
    ''' <summary>
    ''' A forms timer ticks on the UI thread whenever messages are pumped, including inside a modal
    ''' window's own loop. That is how a test gets past a ShowDialog or MessageBox that would
    ''' otherwise block it.
    ''' </summary>
    Private WithEvents Watcher As New Timer With {.Interval = 100}
    ''' <summary>Button text pressed on the next message boxes; Nothing closes them.</summary>
    Public DialogAnswer As String
    ''' <summary>Gets each modal window first; True when it dealt with it.</summary>
    Public OnModal As Func(Of Form, Boolean)

    Public ReadOnly Property ConnectionString As String
        Get
            Dim a = Environment.GetCommandLineArgs()
            ' Command-line arguments 1 to 5 give the server, database, user, password and port, in
            ' that order.
            Return $"server={a(1)};database={a(2)};uid={a(3)};password={a(4)};port={a(5)};charset=utf8"
        End Get
    End Property

    Public Sub StartProgram()
        Watcher.Start()
        MainWindow = New frmMainCytaNo()
        MainWindow.Show()
        Pump()
    End Sub

    Private Sub Watcher_Tick(sender As Object, e As EventArgs) Handles Watcher.Tick
        ' ToList copies the open forms first, since closing one inside the loop changes
        ' Application.OpenForms.
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If f.Modal AndAlso f.Visible Then
                ' A test's handler gets the first pick. Returning True also keeps the window out
                ' of Dialogs.
                If OnModal IsNot Nothing AndAlso OnModal(f) Then Continue For
                ' Only modal windows from the forms library itself, such as message boxes, are
                ' recorded and closed. The program's own modal forms are left for OnModal.
                If f.GetType().Assembly IsNot GetType(Form).Assembly Then Continue For
                ' msgbox_text is a private field read by reflection. When the field is absent, the
                ' texts of all the labels are joined instead.
                Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Dim texts = If(field IsNot Nothing, CStr(field.GetValue(f)), String.Join(" ", Descendants(f).OfType(Of Label).Select(Function(l) l.Text)))
                Dialogs.Add(f.Text & ": " & texts)
                ' Ampersands are removed so that "&No" matches "No". When no button matches, the
                ' box is just closed.
                Dim button = Descendants(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = DialogAnswer)
                If button IsNot Nothing Then button.PerformClick() Else f.Close()
            End If
        Next
    End Sub

    Public Sub Pump(Optional milliseconds As Integer = 300)
        ' Pump runs for the full time even when nothing is queued, and the 10 ms sleeps keep the
        ' loop from spinning.
        Dim until = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < until
    End Sub

    ''' <summary>
    ''' The walk is depth-first, each control before its children, so Find returns the first match
    ''' in that order.
    ''' </summary>
    Public Iterator Function Descendants(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each d In Descendants(c)
                Yield d
            Next
        Next
    End Function

    Public Function Find(Of T As Control)(parent As Control, name As String) As T
        Dim found = Descendants(parent).OfType(Of T).FirstOrDefault(Function(c) c.Name = name)
        ' A missing control fails here with the parent's name and the control's name, instead of
        ' as a null reference later.
        Assert.IsNotNull(found, $"{parent.Name} has no {name}")
        Return found
    End Function

    Public Function MenuItem(name As String, Optional window As Form = Nothing) As ToolStripMenuItem
        Dim all As New List(Of ToolStripMenuItem)
        ' The lambda calls walk itself. This works because walk is assigned before the first call
        ' runs.
        Dim walk As Action(Of ToolStripItemCollection) =
            Sub(items)
                For Each item In items.OfType(Of ToolStripMenuItem)
                    all.Add(item)
                    walk(item.DropDownItems)
                Next
            End Sub
        ' Only the window's first MenuStrip is searched, and OfType skips separators and other
        ' non-menu items.
        walk(Descendants(If(window, MainWindow)).OfType(Of MenuStrip).First().Items)
        Dim found = all.FirstOrDefault(Function(i) i.Name = name)
        Assert.IsNotNull(found, "no menu item " & name)
        Return found
    End Function

    ''' <summary>Clicks a menu item and returns the window it opened.</summary>
    Public Function OpenFromMenu(Of T As Form)(menuName As String) As T
        MenuItem(menuName).PerformClick()
        ' Pump(500) gives the new window time to appear. LastOrDefault takes the most recently
        ' opened one when several of that type are open.
        Pump(500)
        Dim form = Application.OpenForms.OfType(Of T).LastOrDefault()
        Assert.IsNotNull(form, menuName & " opened no " & GetType(T).Name)
        Return form
    End Function

    Public Function Query(sql As String, ParamArray values As Object()) As DataTable
        Using cn As New MySqlConnection(ConnectionString), cmd As New MySqlCommand(sql, cn)
            For i = 0 To values.Length - 1
                ' Values bind to @p0, @p1 and so on, in the order given.
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Dim table As New DataTable
            cn.Open()
            Using reader = cmd.ExecuteReader()
                ' Load reads the whole result while the connection is still open. A statement that
                ' returns no rows leaves the table empty.
                table.Load(reader)
            End Using
            Return table
        End Using
    End Function

    Public Sub Execute(sql As String, ParamArray values As Object())
        ' Execute runs the statement through Query and drops the table it returns.
        Query(sql, values)
    End Sub
End Module
