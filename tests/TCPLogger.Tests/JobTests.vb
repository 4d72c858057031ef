Imports System.IO
Imports System.Net.Sockets

''' <summary>One test for each job of the program, through its own window.</summary>
<Collection("Program")>
Public Class JobTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, and every test in the "Program" collection shares
    ''' one running program, so Defaults runs first each time to put VPOS separation, keeping
    ''' disconnected clients, HTML view, the client list and UTF-8 back to their first-start values.
    ''' </summary>
    Public Sub New()
        Defaults()
    End Sub

    <Fact>
    Public Sub StartShowsNameAddressAndServerOnline()
        Assert.Equal("TCPLogger", UI(Function() Main.Text))
        Dim lan As String = Main.myIpAddresses.LastOrDefault(Function(a) {"192", "172", "10."}.Contains(a.Substring(0, 3)))
        Assert.Equal("Server IP: " & If(lan, "0.0.0.0"), UI(Function() Main.ToolStripStatusLabelServerIP.Text))
        Assert.Equal("Online", UI(Function() Main.ToolStripStatusLabelStatus.Text))
        ' Peer returns only once the client list and the log both show the new client, and leaving
        ' the Using block waits for the disconnect line, so this proves the server accepts
        ' connections on 9998.
        Using New Peer(9998)
        End Using
    End Sub

    <Fact>
    Public Sub ClientGetsEntryTabAndGrid()
        Using c As New Peer
            c.Show()
            ' The entry name is the peer's address, " - " and eight capital letters from A to X.
            Assert.Matches("^127\.0\.0\.1 - [A-X]{8}$", c.Name)
            Assert.Equal(c.Name, UI(Function() c.Tab.Text))
            Assert.Equal({"Index", "Date/time", "Message"}, UI(Function() GridOf(c.Tab).Columns.Cast(Of DataGridViewColumn).Select(Function(col) col.HeaderText).ToArray()))
            Assert.Equal(Color.Gray, ColorOf("Client connected: " & c.Name))
        End Using
    End Sub

    <Fact>
    Public Sub ReceivedTextIsLoggedWithoutFraming()
        Using c As New Peer
            ' STX and ETX wrap the text; the log must show the text without them, and Peer sends
            ' UTF-8 to match the encoding Defaults chose, so "grüße" arrives whole.
            c.SendAndWait(ChrW(2) & "grüße;;;" & ChrW(3), "grüße;;;")
            Assert.DoesNotContain(CStr(ChrW(2)), Log())
            Assert.DoesNotContain(CStr(ChrW(3)), Log())
        End Using
    End Sub

    <Fact>
    Public Sub VposSegmentsBecomeRowsAndNameTheTab()
        ' With separation on, the stream is cut at each ";;;", and each "name::message" segment
        ' becomes a grid row holding the message, while the name also renames the tab and the
        ' client's entry.
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, True)
        Using c As New Peer
            c.SendAndWait("Loader::one4;;;Loader::two4;;;")
            Assert.Equal({"one4", "two4"}, Messages(c.Tab))
            Assert.Equal(c.Name & " - Loader", UI(Function() c.Tab.Text))
            Assert.Contains(c.Name & " - Loader", Entries())
        End Using
    End Sub

    <Fact>
    Public Sub DisconnectedClientIsLoggedAndRemoved()
        ' No Using block here, because disposing the peer is the step under test.
        Dim c As New Peer
        ' The client's own read reports the close, without the timer that finds dead peers.
        UI(Sub() Main.TimerCheckConnections.Enabled = False)
        ' Finally turns the timer back on even if the disconnect line never appears, so later
        ' tests still get dead peers detected.
        Try
            c.Dispose()
        Finally
            UI(Sub() Main.TimerCheckConnections.Enabled = True)
        End Try
        ' The " - Read" suffix shows that the program's own read found the close.
        Assert.Contains("Client disconnected: " & c.Name & " - Read", Log())
        Assert.Equal(Color.Gray, ColorOf("Client disconnected: " & c.Name))
        ' KeepDisconnectedClients is off after Defaults, so both the entry and the tab must be
        ' gone.
        Assert.DoesNotContain(c.Name, Entries())
        Assert.Null(c.Tab)
    End Sub

    <Fact>
    Public Sub StopAndStartServer()
        Dim c As New Peer
        ' Stopping must disconnect the client, show Offline and make the port box editable again.
        UI(Sub() Main.ToolStripBtnStop.PerformClick())
        Assert.Equal("Offline", UI(Function() Main.ToolStripStatusLabelStatus.Text))
        Assert.True(UI(Function() Main.ToolStripTxtPortNo.Enabled))
        WaitFor(Function() Log().Contains("Client disconnected: " & c.Name))
        ' Nothing listens on 9998 now, so the connect attempt is refused.
        Assert.Throws(Of SocketException)(Function() New TcpClient("127.0.0.1", 9998))
        UI(Sub()
               Main.ToolStripTxtPortNo.Text = "9997"
               Main.ToolStripBtnStart.PerformClick()
           End Sub)
        Assert.Equal("Online", UI(Function() Main.ToolStripStatusLabelStatus.Text))
        Using New Peer(9997)
        End Using
        ' Stop, then 9998, then Start, so that every later Peer, which defaults to 9998, can
        ' connect.
        UI(Sub()
               Main.ToolStripBtnStop.PerformClick()
               Main.ToolStripTxtPortNo.Text = "9998"
               Main.ToolStripBtnStart.PerformClick()
           End Sub)
        Using New Peer
        End Using
    End Sub

    <Fact>
    Public Sub CopyPutsTheLogOnTheClipboard()
        ' A connect and disconnect first puts lines in the log, so the comparison is not between
        ' two empty strings.
        Using New Peer
        End Using
        UI(Sub() Main.ToolStripBtnCopy.PerformClick())
        Assert.Equal(Log(), UI(Function() Clipboard.GetText()))
    End Sub

    <Fact>
    Public Sub DeleteCurrentTabAndDeleteLogging()
        ' Deleting the current tab clears that grid only and leaves the log; Ctrl+Shift+D, raised
        ' on the main form, clears the grid and the log together.
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, True)
        Using c As New Peer
            c.SendAndWait("Loader::d1;;;")
            UI(Sub()
                   Main.TabControl1.SelectedTab = c.Tab
                   Main.ToolStripBtnDeleteCurrentTab.PerformClick()
               End Sub)
            Assert.Empty(Messages(c.Tab))
            Assert.NotEqual("", Log())
            c.SendAndWait("Loader::d2;;;")
            Raise(Main, "OnKeyDown", New KeyEventArgs(Keys.D Or Keys.Control Or Keys.Shift))
            Assert.Empty(Messages(c.Tab))
            Assert.Equal("", Log())
        End Using
    End Sub

    <Fact>
    Public Sub RemoveAllDisconnectedClients()
        ' With this option on, a closed client keeps its entry marked with "†"; the button must
        ' remove only those entries and their tabs, leaving the live client's.
        SetOption(Main.KeepDisconnectedClientsToolStripMenuItem, True)
        Using live As New Peer
            Dim dead As New Peer
            dead.Dispose()
            UI(Sub() Main.ToolStripBtnRemoveAllDisconnectedClients.PerformClick())
            Assert.DoesNotContain(Entries(), Function(e) e.StartsWith("†"))
            Assert.Null(dead.Tab)
            Assert.Contains(live.Name, Entries())
            Assert.NotNull(live.Tab)
        End Using
    End Sub

    <Fact>
    Public Sub ResizeCentresTheWindow()
        UI(Sub() Main.ToolStripBtnResize.PerformClick())
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        ' A 900×550 window centred in the working area: for 1024×768 that is left 512−450 = 62 and
        ' top 384−275 = 109.
        Assert.Equal(New Rectangle(CInt(area.Width / 2 - 450), CInt(area.Height / 2 - 275), 900, 550), UI(Function() Main.Bounds))
    End Sub

    <Fact>
    Public Sub ChangeFontSwitchesFontAndWidths()
        Using c As New Peer
            c.Show()
            ' Two clicks check both font states whatever the start, and leave the font as it was
            ' for later tests; Checked means Courier, with widths 70 and 150 at 8 pt, otherwise 60
            ' and 120 at 8.25 pt.
            For i As Integer = 1 To 2
                UI(Sub() Main.ToolStripBtnChangeFont.PerformClick())
                Dim courier As Boolean = UI(Function() Main.ToolStripBtnChangeFont.Checked)
                Assert.Equal(If(courier, 70, 60), UI(Function() GridOf(c.Tab).Columns("Index").Width))
                Assert.Equal(If(courier, 150, 120), UI(Function() GridOf(c.Tab).Columns("Date/time").Width))
                Assert.Equal(If(courier, 8.0F, 8.25F), UI(Function() GridOf(c.Tab).DefaultCellStyle.Font.Size))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub FindAndFindNextWrapAround()
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, True)
        Using c As New Peer
            c.SendAndWait("L::alpha;;;L::beta;;;L::alphabet;;;")
            c.Show()
            ' The search ignores case: "ALP" first lands on row 0 ("alpha"), and Find Next skips
            ' "beta" to row 2 ("alphabet").
            Modal(Sub() Main.FindToolStripMenuItem.PerformClick(), Typed("ALP"))
            Assert.Equal(0, CurrentRow(c.Tab))
            UI(Sub() Main.FindNextToolStripMenuItem.PerformClick())
            Assert.Equal(2, CurrentRow(c.Tab))
            ' A further Find Next from the last match reaches the end; answering Yes to the prompt
            ' restarts from the top and lands on row 0 again.
            Modal(Sub() Main.FindNextToolStripMenuItem.PerformClick(), Pressed("Yes"))
            Assert.Equal("The end of the document has been reached." & vbCrLf & "Repeat search?", LastMessage)
            Assert.Equal(0, CurrentRow(c.Tab))
        End Using
    End Sub

    <Fact>
    Public Sub FindInAllTablesSelectsTheRow()
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, True)
        ' Setting the first-start flag makes the window take its first-start path, and the window
        ' must clear the flag again.
        TCP_Logger.My.MySettings.Default.FrmFindInAllTablesFirstStart = True
        Using c As New Peer
            c.SendAndWait("L::needle one;;;L::hay;;;L::NEEDLE two;;;")
            c.Show()
            Dim found As List(Of String) = Nothing
            Dim widths As New List(Of Integer)
            Modal(Sub() Main.FindInAllTablesToolStripMenuItem.PerformClick(),
                  Sub(box)
                      Dim find As FrmFindInAllTables = box
                      ' A width change of 0, then 120: the text box must stay 200 pixels narrower
                      ' than the tool strip, so it grows by exactly the 120 the window gains.
                      For Each change As Integer In {0, 120}
                          UI(Sub()
                                 find.Width += change
                                 find.ToolStrip1.PerformLayout()
                                 widths.AddRange({find.ToolStrip1.Width - 200, find.ToolStripTxtFindText.Width})
                             End Sub)
                      Next
                      UI(Sub() find.ToolStripTxtFindText.Text = "needle")
                      ' Enter runs the search, which ignores case, so both needle rows are found
                      ' and "hay" is not.
                      Press(find, ChrW(13))
                      found = UI(Function() find.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Message").Value)).ToList())
                      ' Column 5 is Message and row 1 is "NEEDLE two"; the click must switch the
                      ' main window to that client's tab and put the current cell on row 2 there.
                      ClickCell(find.DataGridView1, 5, 1)
                      ' Escape closes the window, which lets Modal see the handler end.
                      Press(find, ChrW(27))
                  End Sub)
            Assert.Equal({"needle one", "NEEDLE two"}, found)
            Assert.Equal({widths(0), widths(0), widths(0) + 120, widths(0) + 120}, widths)
            Assert.Same(c.Tab, UI(Function() Main.TabControl1.SelectedTab))
            Assert.Equal(2, CurrentRow(c.Tab))
            Assert.False(TCP_Logger.My.MySettings.Default.FrmFindInAllTablesFirstStart)
        End Using
    End Sub

    <Fact>
    Public Sub ExcelExportOfGridAndSearchResults()
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, True)
        Using c As New Peer
            c.SendAndWait("Loader::one14;;;Loader::two14;;;")
            c.Show()
            UI(Sub() Main.MenuExcelExport.PerformClick())
            ' Csv reads TCPLogger.csv from the temporary folder, the file ExcelWorksheet.WriteCsv
            ' writes for a sheet of that name once the workbook is made visible: one header line
            ' and one line per grid row, giving 3 lines.
            Dim lines As String() = Csv()
            Assert.Equal(3, lines.Length)
            Assert.Equal("Index,Date/time,Message", lines(0))
            Assert.Matches("^1,.*,one14$", lines(1))
            Assert.Matches("^2,.*,two14$", lines(2))
            Modal(Sub() Main.FindInAllTablesToolStripMenuItem.PerformClick(),
                  Sub(box)
                      Dim find As FrmFindInAllTables = box
                      UI(Sub() find.ToolStripTxtFindText.Text = "two14")
                      Press(find, ChrW(13))
                      UI(Sub() find.MenuExcelExport.PerformClick())
                      UI(Sub() find.Close())
                  End Sub)
            ' The search results export adds client, tab and table index columns before the row's
            ' own; "two14" is row index 2 in its grid.
            Assert.Equal("Client Name,Tab Name,Table Index,Index,Date/time,Message", Csv()(0))
            Assert.Matches("^" & c.Name & " - Loader," & c.Name & " - Loader,\d+,2,.*,two14$", Csv()(1))
        End Using
        ' With the first tab selected, export refuses with a message box that Pressed answers and
        ' records.
        UI(Sub() Main.TabControl1.SelectedIndex = 0)
        Modal(Sub() Main.MenuExcelExport.PerformClick(), Pressed("OK"))
        Assert.Equal("No Table selected!", LastMessage)
    End Sub

    <Fact>
    Public Sub CalculatorStartsTheStandIn()
        ' Killing any running xcalc first ensures that the pgrep check can only pass for a process
        ' the menu item started; pgrep exits with 0 when a process has exactly that name.
        Process.Start("pkill", "-x xcalc").WaitForExit()
        UI(Sub() Main.CalculatorToolStripMenuItem.PerformClick())
        WaitFor(Function()
                    Dim pgrep As Process = Process.Start(New ProcessStartInfo("pgrep", "-x xcalc") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    pgrep.WaitForExit()
                    Return pgrep.ExitCode = 0
                End Function)
        Process.Start("pkill", "-x xcalc").WaitForExit()
    End Sub

    <Fact>
    Public Sub DecodeJsonStringWindow()
        ' The window opens with the clipboard text, the JSON in it laid out with two-space indents
        ' while the text around it is kept.
        UI(Sub() Clipboard.SetText("id {""a"":1} end"))
        Dim shown As String = Nothing, decoded As String = Nothing, cleared As String = Nothing
        Modal(Sub() Main.DecodeJSONStringToolStripMenuItem.PerformClick(),
              Sub(box)
                  Dim json As FrmShowJsonString = box
                  shown = UI(Function() json.RichTextBox1.Text)
                  UI(Sub() json.RichTextBox1.Text = "[1]")
                  UI(Sub() json.DecodeToolStripMenuItem.PerformClick())
                  decoded = UI(Function() json.RichTextBox1.Text)
                  UI(Sub() json.ClearTextToolStripMenuItem.PerformClick())
                  cleared = UI(Function() json.RichTextBox1.Text)
                  Press(json, ChrW(27))
              End Sub)
        ' Removing CR lets the comparison hold whether the box ends lines with CRLF or LF.
        Assert.StartsWith("id {" & vbLf & "  ""a"": 1" & vbLf & "} end", shown.Replace(vbCr, ""))
        Assert.Equal("[" & vbLf & "  1" & vbLf & "]", decoded.Replace(vbCr, ""))
        Assert.Equal("", cleared)
    End Sub

    <Fact>
    Public Sub DetailViewOfACell()
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, True)
        TCP_Logger.My.MySettings.Default.FrmShowTextFirstStart = True
        Using c As New Peer
            c.SendAndWait("L::see {""k"":2};;;")
            c.Show()
            Dim grid As DataGridView = UI(Function() GridOf(c.Tab))
            ' Column 2 is Message; a space key on the grid must select the current cell's whole
            ' row.
            UI(Sub() grid.CurrentCell = grid.Rows(0).Cells(2))
            Press(grid, " "c)
            Assert.True(UI(Function() grid.Rows(0).Selected))
            Dim text As String = Nothing
            Modal(Sub() ClickCell(grid, 2, 0, True),
                  Sub(box)
                      text = UI(Function() DirectCast(box, FrmShowText).RichTextBox1.Text)
                      Press(box, ChrW(27))
                  End Sub)
            Assert.StartsWith("see {" & vbLf & "  ""k"": 2" & vbLf & "}", text.Replace(vbCr, ""))
            Assert.False(TCP_Logger.My.MySettings.Default.FrmShowTextFirstStart)
            ' With HTML view on, the same double-click opens the HTML window instead and writes
            ' the laid-out JSON to htmlview.txt in the startup folder.
            SetOption(Main.ShowDetailsInHtmlViewToolStripMenuItem, True)
            Modal(Sub() ClickCell(grid, 2, 0, True), Sub(box) Press(Assert.IsType(Of FrmShowHtml)(box), ChrW(27)))
            Assert.Contains("""k"": 2", File.ReadAllText(Path.Combine(Application.StartupPath, "htmlview.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub OptionsAndBoundsAreKeptForTheNextStart()
        ' Every option is set away from its default so that reading them back proves each one was
        ' saved rather than defaulted.
        SetOption(Main.ShowDetailsInHtmlViewToolStripMenuItem, True)
        SetOption(Main.ShowConnectedClientsToolStripMenuItem, False)
        SetOption(Main.KeepDisconnectedClientsToolStripMenuItem, True)
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, True)
        UI(Sub()
               Main.UTF32ToolStripMenuItem.PerformClick()
               Main.Bounds = New Rectangle(40, 50, 800, 500)
           End Sub)
        ' Closing saves the settings; after Reload, the next use of Main finds the form disposed
        ' and starts the program again from them.
        CloseProgram(Sub() Main.Close())
        TCP_Logger.My.MySettings.Default.Reload()
        Assert.Equal(New Rectangle(40, 50, 800, 500), UI(Function() Main.Bounds))
        Assert.True(UI(Function() Main.ShowDetailsInHtmlViewToolStripMenuItem.Checked))
        ' Hiding the connected clients shows up as the collapsed first panel.
        Assert.True(UI(Function() Main.SplitContainer1.Panel1Collapsed))
        Assert.True(UI(Function() Main.KeepDisconnectedClientsToolStripMenuItem.Checked))
        Assert.True(UI(Function() Main.UseVPOSSeparationToolStripMenuItem.Checked))
        Assert.True(UI(Function() Main.UTF32ToolStripMenuItem.Checked))
        Assert.Equal("9998", UI(Function() Main.ToolStripTxtPortNo.Text))
    End Sub

    <Fact>
    Public Sub DoubleClickOnAnEntrySelectsItsTab()
        Using a As New Peer, b As New Peer
            UI(Sub()
                   ' Tab 0 is selected first, and a second client exists, so only the double-click
                   ' can select a's tab.
                   Main.TabControl1.SelectedIndex = 0
                   Main.ListBox1.SelectedItem = a.Name
               End Sub)
            Raise(Main.ListBox1, "OnDoubleClick", EventArgs.Empty)
            Assert.Same(a.Tab, UI(Function() Main.TabControl1.SelectedTab))
        End Using
    End Sub

    <Fact>
    Public Sub LinksOpenOnlyWhenConfirmed()
        Dim marker As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Dim link As String = marker & ".sh"
        ' The link is a script that creates the marker file, made executable so that opening it
        ' runs it; the marker's appearing shows the link was opened after Yes.
        File.WriteAllText(link, "#!/bin/sh" & vbLf & "touch " & marker & vbLf)
        Process.Start("chmod", "+x " & link).WaitForExit()
        Modal(Sub() Raise(Main.RichTextBox1, "OnLinkClicked", New LinkClickedEventArgs(link)), Pressed("No"))
        Assert.Equal("Open external link?", LastMessage)
        Modal(Sub() Raise(Main.RichTextBox1, "OnLinkClicked", New LinkClickedEventArgs(link)), Pressed("Yes"))
        WaitFor(Function() File.Exists(marker))
    End Sub

    <Fact>
    Public Sub AboutAddressesAndExit()
        Modal(Sub() Main.AboutToolStripMenuItem.PerformClick(), Pressed("OK"))
        Assert.StartsWith("TCPLogger (version: ", LastMessage)
        Modal(Sub() Main.ToolStripStatusLabelServerIP.PerformClick(), Pressed("OK"))
        ' Each address is followed by CRLF; no colon means no IPv6 address is listed.
        Assert.Equal(String.Concat(Main.myIpAddresses.Select(Function(a) a & vbCrLf)), LastMessage)
        Assert.DoesNotContain(":", LastMessage)
        ' Exit must clear the first-start flag and save the window's left edge, read before
        ' closing.
        TCP_Logger.My.MySettings.Default.AppFirstStart = True
        Dim left As Integer = UI(Function() Main.Left)
        CloseProgram(Sub() Main.ExitToolStripMenuItem.PerformClick())
        Assert.False(TCP_Logger.My.MySettings.Default.AppFirstStart)
        Assert.Equal(left, TCP_Logger.My.MySettings.Default.FrmMainLeft)
    End Sub

    <Fact>
    Public Sub SendToNamedSelectedAndAllOtherClients()
        Using a As New Peer, b As New Peer
            UI(Sub() Main.SendSingle("grüß", b.Name))
            ' Receive decodes Windows-1252, so this holds only if ü and ß each arrive as the one
            ' byte that encoding gives them; a single send ends with LF.
            Assert.Equal("grüß" & vbLf, b.Receive())
            UI(Sub()
                   Main.ListBox1.SelectedItem = a.Name
                   Main.SendData("chosen")
               End Sub)
            Assert.Equal("chosen" & vbLf, a.Receive())
            Assert.Contains("Receiver: " & a.Name, Log())
            ' Sending to all but a adds no LF, and after a short wait a must have no bytes
            ' waiting.
            UI(Sub() Main.SendAllButone("others", a.Name))
            Assert.Equal("others", b.Receive())
            Threading.Thread.Sleep(300)
            Assert.Equal(0, a.Tcp.Available)
        End Using
    End Sub

    <Fact>
    Public Sub TestMenuAddsSampleTabs()
        ' The Test menu starts hidden, so it is made visible before the click.
        Assert.False(UI(Function() Main.TestToolStripMenuItem.Available))
        UI(Sub()
               Main.TestToolStripMenuItem.Visible = True
               Main.TestToolStripMenuItem.PerformClick()
           End Sub)
        For Each name As String In {"Loader", "Config"}
            Dim tab As TabPage = UI(Function() Main.TabControl1.TabPages(name))
            Assert.Equal(name, UI(Function() tab.Text))
            Assert.Equal(9, Messages(tab).Count)
            ' Removing the sample tabs keeps later tests from finding them.
            UI(Sub() Main.TabControl1.TabPages.Remove(tab))
        Next
    End Sub
End Class
