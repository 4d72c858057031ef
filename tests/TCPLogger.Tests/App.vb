Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Starts the program as TCPLogger.exe does, through My.Application on a thread of its own, and
''' reaches its window, its modal boxes and its TCP server the way a user would.
''' </summary>
Public Module App
    Private mainForm As FrmMain
    Public LastMessage As String

    Public ReadOnly Property Main As FrmMain
        Get
            If mainForm Is Nothing OrElse mainForm.IsDisposed Then Start()
            Return mainForm
        End Get
    End Property

    Private Sub Start()
        Dim ui As New Thread(Sub() TCP_Logger.My.MyApplication.Main(New String() {}))
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        WaitFor(Function()
                    mainForm = Application.OpenForms.OfType(Of FrmMain).FirstOrDefault(Function(f) Not f.IsDisposed)
                    Return mainForm IsNot Nothing AndAlso mainForm.ToolStripStatusLabelStatus.Text = "Online"
                End Function)
    End Sub

    ''' <summary>
    ''' Stops the server, so that the next start in this process can listen on its port, then
    ''' closes the program as close does and waits until it has ended.
    ''' </summary>
    Public Sub CloseProgram(close As Action)
        Dim form As FrmMain = Main
        UI(Sub()
               form.ToolStripBtnStop.PerformClick()
               close()
           End Sub)
        WaitFor(Function() form.IsDisposed)
    End Sub

    Public Function UI(Of T)(f As Func(Of T)) As T
        Return Main.Invoke(f)
    End Function

    Public Sub UI(a As Action)
        Main.Invoke(a)
    End Sub

    Public Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 10)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Assert.Fail("timed out")
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' Runs a handler that opens modal windows, hands each new window in turn to the next answer
    ''' (on the test's thread), and returns once the handler has ended.
    ''' </summary>
    Public Sub Modal(start As Action, ParamArray answers As Action(Of Form)())
        Dim seen As List(Of Form) = UI(Function() Application.OpenForms.Cast(Of Form).ToList())
        Dim running As IAsyncResult = Main.BeginInvoke(start)
        For Each answer As Action(Of Form) In answers
            Dim box As Form = Nothing
            WaitFor(Function()
                        box = UI(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso Not seen.Contains(f)))
                        Return box IsNot Nothing
                    End Function)
            seen.Add(box)
            answer(box)
        Next
        Assert.True(running.AsyncWaitHandle.WaitOne(10000), "a window is still open")
        Main.EndInvoke(running)
    End Sub

    ''' <summary>Answers a message box with the button named, keeping its text in LastMessage.</summary>
    Public Function Pressed(button As String) As Action(Of Form)
        Return Sub(box) UI(Sub()
                               LastMessage = box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box)
                               box.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick()
                           End Sub)
    End Function

    ''' <summary>Answers an input box with the text given.</summary>
    Public Function Typed(text As String) As Action(Of Form)
        Return Sub(box) UI(Sub()
                               box.Controls.OfType(Of TextBox).First().Text = text
                               CType(box.AcceptButton, Button).PerformClick()
                           End Sub)
    End Function

    ''' <summary>Raises a protected On... event method of a control, as a key or a mouse would.</summary>
    Public Sub Raise(target As Control, method As String, e As EventArgs)
        UI(Sub() target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(target, {e}))
    End Sub

    Public Sub Press(target As Control, key As Char)
        Raise(target, "OnKeyPress", New KeyPressEventArgs(key))
    End Sub

    Public Sub ClickCell(grid As DataGridView, column As Integer, row As Integer, Optional twice As Boolean = False)
        Raise(grid, If(twice, "OnCellMouseDoubleClick", "OnCellMouseClick"), New DataGridViewCellMouseEventArgs(column, row, 0, 0, New MouseEventArgs(MouseButtons.Left, If(twice, 2, 1), 0, 0, 0)))
    End Sub

    ''' <summary>
    ''' Xvfb runs no window manager, so the test sets the state that one would set when the user
    ''' minimizes the window.
    ''' </summary>
    Public Sub Minimize(form As Form)
        Dim hwnd As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.Hwnd")
        Dim window As Object = hwnd.GetMethod("ObjectFromHandle").Invoke(Nothing, {UI(Function() form.Handle)})
        Dim id As Object = hwnd.GetProperty("WholeWindow", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(window)
        Process.Start("xprop", "-id " & id.ToString() & " -f _NET_WM_STATE 32a -set _NET_WM_STATE _NET_WM_STATE_HIDDEN").WaitForExit()
        WaitFor(Function() UI(Function() form.WindowState) = FormWindowState.Minimized)
    End Sub

    Public Function Log() As String
        Return UI(Function() Main.RichTextBox1.Text)
    End Function

    Public Function ColorOf(text As String) As Color
        Return UI(Function()
                      Main.RichTextBox1.Select(Main.RichTextBox1.Text.IndexOf(text), text.Length)
                      Return Main.RichTextBox1.SelectionColor
                  End Function)
    End Function

    Public Function Entries() As List(Of String)
        Return UI(Function() Main.ListBox1.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToList())
    End Function

    Public Function GridOf(tab As TabPage) As DataGridView
        Return tab.Controls.OfType(Of DataGridView).First()
    End Function

    Public Function Messages(tab As TabPage) As List(Of String)
        Return UI(Function() CType(GridOf(tab).DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Message"))).ToList())
    End Function

    Public Function CurrentRow(tab As TabPage) As Integer
        Return UI(Function() GridOf(tab).CurrentCell.RowIndex)
    End Function

    Public Function Csv() As String()
        Return IO.File.ReadAllLines(IO.Path.Combine(IO.Path.GetTempPath(), "TCPLogger.csv"))
    End Function

    ''' <summary>Sets a check-on-click menu item by clicking it, as a user does.</summary>
    Public Sub SetOption(item As ToolStripMenuItem, value As Boolean)
        UI(Sub()
               If item.Checked <> value Then item.PerformClick()
           End Sub)
    End Sub

    ''' <summary>Turns the options back to the first start's.</summary>
    Public Sub Defaults()
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, False)
        SetOption(Main.KeepDisconnectedClientsToolStripMenuItem, False)
        SetOption(Main.ShowDetailsInHtmlViewToolStripMenuItem, False)
        SetOption(Main.ShowConnectedClientsToolStripMenuItem, True)
        UI(Sub() Main.UTF8ToolStripMenuItem.PerformClick())
    End Sub
End Module

''' <summary>Ends the program once every test has run.</summary>
Public Class ProgramFixture
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseProgram(Sub() Main.Close())
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

''' <summary>A TCP client of the program's server, known by its entry in the client list.</summary>
Public Class Peer
    Implements IDisposable
    Public ReadOnly Tcp As TcpClient
    Public ReadOnly Name As String

    Public Sub New(Optional port As Integer = 9998)
        Dim before As List(Of String) = Entries()
        Tcp = New TcpClient("127.0.0.1", port)
        WaitFor(Function() Entries().Except(before).Any())
        Name = Entries().Except(before).First()
        WaitFor(Function() Log().Contains("Client connected: " & Name))
    End Sub

    Public ReadOnly Property Tab As TabPage
        Get
            Return UI(Function() Main.TabControl1.TabPages.Cast(Of TabPage).FirstOrDefault(Function(t) t.Name.Contains(Name)))
        End Get
    End Property

    ''' <summary>Shows the client's tab, as a user does before working in its grid.</summary>
    Public Sub Show()
        UI(Sub() Main.TabControl1.SelectedTab = Tab)
    End Sub

    Public Sub Send(text As String, Optional encoding As System.Text.Encoding = Nothing)
        Dim bytes As Byte() = If(encoding, System.Text.Encoding.UTF8).GetBytes(text)
        Tcp.GetStream().Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>Sends the text and waits until the log shows it, or what is given.</summary>
    Public Sub SendAndWait(text As String, Optional logged As String = Nothing)
        Send(text)
        WaitFor(Function() Log().Contains(If(logged, text)))
    End Sub

    ''' <summary>Reads what the program sent, as Windows-1252.</summary>
    Public Function Receive() As String
        Tcp.ReceiveTimeout = 5000
        Dim buffer(1023) As Byte
        Dim count As Integer = Tcp.GetStream().Read(buffer, 0, buffer.Length)
        Return System.Text.Encoding.GetEncoding(1252).GetString(buffer, 0, count)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Tcp.Close()
        WaitFor(Function() Log().Contains("Client disconnected: " & Name))
    End Sub
End Class
