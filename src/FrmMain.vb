Imports Newtonsoft.Json.Formatting
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Runtime.InteropServices.ComTypes
Imports System.Text
Imports System.Threading
Public Class FrmMain
    Public myIpAddresses As New List(Of String)
    ''' <summary>
    ''' Keyed by the ConnectedClient object, with the client's Name at connect time as the value.
    ''' The send methods match names against these values, and Disconnected removes entries by key.
    ''' HandleRequest may later lengthen client.Name, but the stored value keeps the original name,
    ''' which is why SendData trims list entries back before looking them up.
    ''' </summary>
    Dim clients As New Hashtable
    ''' <summary>
    ''' Created and started on the listener thread in Listen. Calling Stop from the Stop button
    ''' makes the blocking AcceptTcpClient throw, which ends Listen's loop.
    ''' </summary>
    Dim tListener As TcpListener
    ''' <summary>
    ''' Holds the most recently accepted client. The lambdas in Listen read this field, not a local,
    ''' and the Stop button and DeleteTab also use it.
    ''' </summary>
    Dim client As ConnectedClient

    ''' <summary>
    ''' Row where the next grid search starts. Search sets it to the row after a hit, and Find or a
    ''' wrap-around resets it to 0.
    ''' </summary>
    Dim searchPosRow As Integer
    ''' <summary>
    ''' Start position of the last match in a rich text box. While it is 0, Search runs a fresh
    ''' search from the top.
    ''' </summary>
    Dim searchPosRtf As Integer
    ''' <summary>
    ''' Kept so Find Next can repeat the last term that was entered through Find.
    ''' </summary>
    Dim lastSearchText As String

    ''' <summary>
    ''' DoubleBuffered is a protected property of Control, so it can only be reached through
    ''' reflection with NonPublic. Turning it on lets a grid redraw without flicker while rows keep
    ''' arriving.
    ''' </summary>
    Public Sub EnableDoubleBuffered(ByVal dgv As DataGridView)
        Dim dgvType As Type = dgv.GetType()
        Dim pi As PropertyInfo = dgvType.GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic)
        pi.SetValue(dgv, True, Nothing)
    End Sub

    ''' <summary>
    ''' Handler for each client's GotMessage event. It strips the leading Chr(2) and trailing Chr(3)
    ''' framing characters and passes the payload on. TrimStart and TrimEnd remove repeated framing
    ''' characters as well, not just one.
    ''' </summary>
    Sub Recieved(ByVal msg As String, ByVal client As ConnectedClient)
        Select Case msg
            ' In VB a string compared with Nothing also equals "", so empty messages end here too.
            Case Nothing
                Exit Sub
            Case Else
                Dim recMsg2 As String
                recMsg2 = msg.TrimStart(Chr(2))
                recMsg2 = recMsg2.TrimEnd(Chr(3))
                HandleRequest(recMsg2, client)
        End Select
    End Sub

    ''' <summary>
    ''' Each logger appends one line and selects just that new span to colour it. It then parks the
    ''' caret at the end with zero length so later appends do not inherit the colour. Invoke runs
    ''' this on the UI thread and blocks the caller until it finishes.
    ''' </summary>
    Private Sub LogOutClientNames(ByVal clientname As String)
        RichTextBox1.Invoke(New Action(Sub()
                                           Dim L0 = RichTextBox1.TextLength
                                           Dim msg = "Receiver: " + clientname + vbCrLf
                                           RichTextBox1.AppendText(msg)
                                           RichTextBox1.Select(L0, msg.Length)
                                           RichTextBox1.SelectionColor = Color.Gray
                                           RichTextBox1.SelectionStart = RichTextBox1.Text.Length
                                           RichTextBox1.SelectionLength = 0
                                       End Sub))
    End Sub

    Private Sub LogInMsg(ByVal InStr As String)
        RichTextBox1.Invoke(New Action(Sub()
                                           Dim L0 = RichTextBox1.TextLength
                                           RichTextBox1.AppendText("In:  " + InStr + vbCrLf)
                                           ' The "In:  " prefix is 5 characters, so the selection
                                           ' covers the prefix plus the message but not the
                                           ' trailing CRLF.
                                           RichTextBox1.Select(L0, InStr.Length + 5)
                                           RichTextBox1.SelectionColor = Color.Brown
                                           RichTextBox1.SelectionStart = RichTextBox1.Text.Length
                                           RichTextBox1.SelectionLength = 0
                                       End Sub))
    End Sub

    Private Sub LogOutMsg(ByVal OutStr As String)
        RichTextBox1.Invoke(New Action(Sub()
                                           Dim L0 = RichTextBox1.TextLength
                                           RichTextBox1.AppendText("Out: " + OutStr + vbCrLf)
                                           ' "Out: " is also 5 characters long, so the same
                                           ' arithmetic as LogInMsg applies.
                                           RichTextBox1.Select(L0, OutStr.Length + 5)
                                           RichTextBox1.SelectionColor = Color.Blue
                                           RichTextBox1.SelectionStart = RichTextBox1.Text.Length
                                           RichTextBox1.SelectionLength = 0
                                       End Sub))
    End Sub

    ''' <summary>
    ''' With separation off, the message only goes to the log. With it on, the payload is also split
    ''' into rows of the client's own grid. That tab is found by Name equal to client.Name, and when
    ''' TabPages has no page with that key it returns Nothing and only the log is written.
    ''' </summary>
    Sub HandleRequest(ByVal recMsg As String, ByVal client As ConnectedClient)

        If My.Settings.UseVposSeparation = False Then
            RichTextBox1.Invoke(New Action(Sub()
                                               RichTextBox1.AppendText(recMsg + vbCrLf)
                                           End Sub))
        Else
            TabControl1.Invoke(New Action(Sub()
                                              Dim dgTable As DataTable
                                              Dim dg As TabPage = TabControl1.TabPages(client.Name)
                                              If dg IsNot Nothing Then

                                                  'Rename tab page and listbox entry
                                                  If client.TabName = "" Then
                                                      ' The first message names the tab. For example,
                                                      ' "Loader::start" yields "Loader", so client "X"
                                                      ' becomes "X - Loader" in the list box, the tab Name
                                                      ' and Text, and client.Name. This keeps later
                                                      ' lookups by client.Name pointing at the same tab.
                                                      ' If no name can be taken, TabName stays Nothing,
                                                      ' which again compares equal to "", so the next
                                                      ' message retries.
                                                      client.TabName = GetTextForTabPage(recMsg)
                                                      Dim idx As Integer = ListBox1.Items.IndexOf(client.Name)
                                                      If idx > -1 And client.TabName <> "" Then
                                                          Dim NewName = client.Name + " - " + client.TabName
                                                          ListBox1.Items(idx) = NewName
                                                          dg.Name = NewName
                                                          dg.Text = NewName
                                                          client.Name = NewName
                                                      End If
                                                  End If

                                                  ' Only the first DataGridView on the page is used;
                                                  ' its DataSource is the DataTable built for this
                                                  ' client in Listen.
                                                  For Each cntrl As Control In dg.Controls
                                                      If TypeOf (cntrl) Is DataGridView Then
                                                          Dim dgt As DataGridView = cntrl
                                                          ' Listen creates each grid with an empty Name as a
                                                          ' marker, and the grid takes TabName here once one
                                                          ' is known.
                                                          If cntrl.Name = "" Then
                                                              cntrl.Name = client.TabName
                                                          End If
                                                          dgTable = dgt.DataSource
                                                          ' Rows are added inside TabControl1.Invoke, so the
                                                          ' bound table changes on the UI thread.
                                                          AddRawMessageToDataTable(recMsg, dgTable)
                                                          Exit For
                                                      End If
                                                  Next
                                              End If
                                          End Sub))

            ' In separation mode the raw message is still echoed to the log after the grid update.
            RichTextBox1.Invoke(New Action(Sub()
                                               RichTextBox1.AppendText(recMsg + vbCrLf)
                                           End Sub))
        End If
    End Sub

    ''' <summary>
    ''' The message splits into segments on ";;;" and each segment on "::", and only the text after
    ''' the first "::" becomes a row. For example, "Loader::a;;;Loader::b;;;" gives rows "a" and
    ''' "b". The trailing empty segment and any segment without "::" are skipped, and anything after
    ''' a second "::" is dropped. Index is Rows.Count + 1, giving 1-based running numbers, and the
    ''' time string has no zero padding, as in "9:5:7".
    ''' </summary>
    Private Sub AddRawMessageToDataTable(ByVal msg As String, ByRef table As DataTable)
        Dim hour = Date.Now.Hour.ToString
        Dim Minute = Date.Now.Minute.ToString
        Dim second = Date.Now.Second.ToString
        Dim tstr = hour + ":" + Minute + ":" + second
        Dim aMsg = Split(msg, ";;;")

        For Each segment As String In aMsg
            If segment = "" Then
                Continue For
            End If
            Dim newseg() As String = Split(segment, "::")
            If newseg.Length > 1 Then
                table.Rows.Add(table.Rows.Count + 1, tstr, newseg(1))
            End If
        Next
    End Sub

    ''' <summary>
    ''' With separation on, it returns the text before the first "::". A position of 0 (a leading
    ''' "::") or no "::" falls off the end and returns Nothing. With separation off, the whole
    ''' message is the name.
    ''' </summary>
    Private Function GetTextForTabPage(ByVal msg As String) As String
        If My.Settings.UseVposSeparation = True Then
            Dim iPosSymbIn = msg.IndexOf("::")
            If iPosSymbIn > 0 Then
                Return msg.Substring(0, iPosSymbIn)
            End If
        Else
            Return msg
        End If
    End Function

    ''' <summary>
    ''' Sends to every client whose stored name differs from the exempt name, without the vbLf the
    ''' other send methods append. An exception from any client ends the loop silently, so the
    ''' remaining clients get nothing.
    ''' </summary>
    Public Sub SendAllButone(ByVal message As String, ByVal exemptclientname As String)
        Dim de As DictionaryEntry

        Try
            For Each de In clients
                ' de.Value is an Object, so this is a late-bound string comparison against the
                ' name stored at connect time.
                If de.Value <> exemptclientname Then
                    Dim c1 As ConnectedClient = de.Key
                    c1.SendData(message)
                End If
            Next de
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Sends to each listed name in turn through the single-name overload.
    ''' </summary>
    Public Sub SendSingle(ByVal message As String, ByVal clientnames As List(Of String))
        For Each clientname As String In clientnames
            SendSingle(message, clientname)
        Next
    End Sub

    ''' <summary>
    ''' Every client whose stored name matches receives the message, terminated by vbLf. Names are
    ''' compared with the hashtable values, not the possibly renamed client.Name.
    ''' </summary>
    Public Sub SendSingle(ByVal message As String, ByVal clientname As String)
        Dim de As DictionaryEntry

        Try
            For Each de In clients
                If de.Value = clientname Then
                    Dim c1 As ConnectedClient = de.Key
                    c1.SendData(message + vbLf)
                End If
            Next de
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' With list entries selected, it sends only to those clients; otherwise it broadcasts to all.
    ''' Either way each message ends with vbLf.
    ''' </summary>
    Public Sub SendData(ByVal message As String)
        Dim de As DictionaryEntry

        If ListBox1.SelectedItems.Count > 0 Then
            'sends only to selected client
            For Each item In ListBox1.SelectedItems
                Dim clName As String = item.ToString
                ' Renamed entries such as "abc - Loader" are not hashtable values, so the text is
                ' cut before the last "-" and the space in front of it. Here LastIndexOf("-") is
                ' 4, so Substring(0, 3) gives "abc".
                If Not clients.ContainsValue(clName) Then clName = clName.Substring(0, clName.LastIndexOf("-") - 1)
                SendSingle(message, clName)

                ' The recipient line is logged after the send, one line per selected entry.
                LogOutClientNames(clName)
            Next
        Else
            'sends to all clients
            LogOutClientNames("ALL")

            ' A failing client ends the broadcast loop, and the catch hides the error, so later
            ' clients in the table are skipped.
            Try
                For Each de In clients
                    Dim c1 As ConnectedClient = de.Key
                    c1.SendData(message + vbLf)
                Next de
            Catch
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Handler for a client's Disconnected event. The client leaves the hashtable first so no send
    ''' targets it, then the list, tab and log are updated on the UI thread. With
    ''' KeepDisconnectedClients checked, the entry and tab get a "† " prefix, which the Remove All
    ''' Disconnected button later looks for; otherwise both are removed. Any exception abandons the
    ''' remaining steps.
    ''' </summary>
    Public Sub Disconnected(ByVal client As ConnectedClient, ByVal infoText As String)
        Try
            clients.Remove(client)

            ListBox1.Invoke(New Action(
                Sub()
                    If KeepDisconnectedClientsToolStripMenuItem.Checked Then
                        Dim idx As Integer = ListBox1.Items.IndexOf(client.Name)
                        If idx > -1 Then
                            ' After this prefix, list lookups by client.Name no longer find the
                            ' entry.
                            Dim NewName As String = "† " & ListBox1.Items(idx)
                            ListBox1.Items(idx) = NewName
                        End If
                    Else
                        ListBox1.Items.Remove(client.Name)
                    End If
                End Sub))

            TabControl1.Invoke(New Action(
                Sub()
                    ' The key includes any " - TabName" suffix, because HandleRequest renamed the
                    ' tab and client.Name together.
                    Dim tb As TabPage = TabControl1.TabPages(client.Name)

                    If KeepDisconnectedClientsToolStripMenuItem.Checked Then
                        ' Prefixing Name as well as Text means TabPages(client.Name) no longer
                        ' returns this page.
                        tb.Name = "† " + tb.Name
                        tb.Text = "† " + tb.Text
                    Else
                        ' Under Mono, removing the tab that holds the focus breaks the tab control.
                        TabControl1.Focus()
                        TabControl1.TabPages.Remove(tb)
                    End If


                End Sub))

            RichTextBox1.Invoke(New Action(
                Sub()
                    Dim L0 = RichTextBox1.TextLength
                    ' infoText is appended right after the name with no separator.
                    Dim msg As String = "Client disconnected: " & client.Name & infoText & vbCrLf
                    RichTextBox1.AppendText(msg)
                    RichTextBox1.Select(L0, msg.Length)
                    RichTextBox1.SelectionColor = Color.Gray
                    RichTextBox1.SelectionStart = RichTextBox1.Text.Length
                    RichTextBox1.SelectionLength = 0
                End Sub))
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the background thread started by the Start button and accepts clients on all
    ''' interfaces until AcceptTcpClient throws, normally after tListener.Stop. That exception only
    ''' goes to Debug.Print. For each client it wires the events, stores the client, and builds its
    ''' list entry, tab, grid and log line.
    ''' </summary>
    Public Sub Listen(ByVal port As Integer)
        Try
            tListener = New TcpListener(IPAddress.Any, port)
            tListener.Start()

            While True
                client = New ConnectedClient(tListener.AcceptTcpClient())
                ' The handlers are attached before the client is stored or given a tab, so
                ' HandleRequest copes with a missing tab by only logging.
                AddHandler client.GotMessage, AddressOf Recieved
                AddHandler client.Disconnected, AddressOf Disconnected

                ' The key is the client object itself, so two clients with the same name can both
                ' be added.
                clients.Add(client, client.Name)

                ' Invoke is synchronous, so the lambdas still see this client in the field before
                ' the next accept replaces it.
                ListBox1.Invoke(New Action(Sub()
                                               ListBox1.Items.Add(client.Name)
                                           End Sub))

                ' The column names and order (Index, Date/time, Message) are relied on by
                ' AddRawMessageToDataTable, ChangeDataGridViewLayout and DeleteTab.
                TabControl1.Invoke(New Action(Sub()
                                                  Dim dataTable = New DataTable
                                                  With dataTable
                                                      .TableName = client.Name
                                                      .Columns.Add("Index", GetType(Integer))
                                                      .Columns.Add("Date/time", GetType(Date))
                                                      .Columns.Add("Message", GetType(String))
                                                  End With

                                                  Dim dgv = New DataGridView
                                                  With dgv
                                                      ' The empty Name is the marker HandleRequest checks
                                                      ' before naming the grid after TabName.
                                                      .Name = ""
                                                      .Dock = DockStyle.Fill
                                                      .DataSource = dataTable
                                                      .AllowUserToAddRows = False
                                                      .AllowUserToDeleteRows = False
                                                      .ReadOnly = True
                                                  End With
                                                  ' A double-click opens the cell in a detail window,
                                                  ' and the space key selects the whole row.
                                                  AddHandler dgv.CellMouseDoubleClick, AddressOf ShowDataGridViewCell
                                                  AddHandler dgv.KeyPress, AddressOf ShowDataGridSelectLine
                                                  EnableDoubleBuffered(dgv)

                                                  Dim tabPage As New TabPage
                                                  With tabPage
                                                      ' The page Name equals client.Name; this is the key
                                                      ' HandleRequest, Disconnected and
                                                      ' ListBox1_DoubleClick use to find it.
                                                      .Name = client.Name
                                                      .Text = client.Name
                                                      .Controls.Add(dgv)
                                                  End With

                                                  TabControl1.TabPages.Add(tabPage)
                                              End Sub))


                RichTextBox1.Invoke(New Action(Sub()
                                                   Dim L0 = RichTextBox1.TextLength
                                                   Dim msg As String = "Client connected: " & client.Name & vbCrLf
                                                   RichTextBox1.AppendText(msg)
                                                   RichTextBox1.Select(L0, msg.Length)
                                                   RichTextBox1.SelectionColor = Color.Gray
                                                   RichTextBox1.SelectionStart = RichTextBox1.Text.Length
                                                   RichTextBox1.SelectionLength = 0
                                               End Sub))
            End While
        Catch ex As Exception
            Debug.Print("Main - Listen: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Called every second from the timer on the UI thread. Poll(0, SelectRead) returns True
    ''' without waiting when data is pending or the peer has closed. Peeking one byte tells these
    ''' apart, because 0 means an orderly close. Peek leaves any pending data in the socket for the
    ''' client's own reader. An exception ends the sweep for the remaining clients.
    ''' </summary>
    Private Sub CheckClientConnections()
        Try
            Dim de As DictionaryEntry
            For Each de In clients
                Dim c1 As ConnectedClient = de.Key

                If c1.TCPClient.Client.Poll(0, SelectMode.SelectRead) Then
                    Dim buff(0) As Byte
                    If c1.TCPClient.Client.Receive(buff, SocketFlags.Peek) = 0 Then
                        'client is no longer connected/valid
                        c1.TCPClient.Close()

                    End If
                End If

            Next de
        Catch ex As Exception
            Debug.Print("Main - CheckConnection: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each stored client in turn; an exception stops the loop and is only printed.
    ''' </summary>
    Private Sub KillAllClientConnections()
        Try
            Dim de As DictionaryEntry
            For Each de In clients
                Dim c1 As ConnectedClient = de.Key

                c1.Close()
            Next de
        Catch ex As Exception
            Debug.Print("Main - KillAllClientConnections: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The Test menu is visible only under a debugger. The status label gets the last IPv4 address
    ''' whose first three characters are "192", "172" or "10.", every IPv4 address is kept for the
    ''' IP list, and a first argument containing "reset" clears the first-start flags before the
    ''' options load.
    ''' </summary>
    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Debugger.IsAttached Then
            TestToolStripMenuItem.Visible = True
        Else
            TestToolStripMenuItem.Visible = False
        End If


        ' The host entry is resolved once for the count and again for each address inside the
        ' loop.
        Dim addresscount As Int32 = Dns.GetHostEntry(Dns.GetHostName()).AddressList.Count
        For i As Integer = 0 To addresscount - 1
            Dim ipa As IPAddress = Dns.GetHostEntry(Dns.GetHostName()).AddressList(i)

            ' IPv6 text always contains ":", so only IPv4 addresses pass, and these are at least 7
            ' characters long, which makes Substring(0, 3) safe.
            If ipa.IsIPv6LinkLocal = True Or ipa.ToString.Contains(":") = True Then
                Continue For
            End If

            myIpAddresses.Add(ipa.ToString)

            Select Case ipa.ToString.Substring(0, 3)
                Case "192"
                    ToolStripStatusLabelServerIP.Text = "Server IP: " + ipa.ToString
                Case "172"
                    ToolStripStatusLabelServerIP.Text = "Server IP: " + ipa.ToString
                Case "10."
                    ToolStripStatusLabelServerIP.Text = "Server IP: " + ipa.ToString
            End Select

        Next

        'Delete usersettings
        Dim args() As String = Environment.GetCommandLineArgs()
        ' args(0) is the executable path, so anzahl counts only the real arguments.
        Dim anzahl As Integer = args.Count() - 1
        If anzahl >= 1 Then
            If args(1).Contains("reset") Then
                ResetOptions()
            End If
        End If

        Me.Text = Application.ProductName
        TabPage1.Text = "Communication"
        ListBox1.Font = New Font("Courier New", 8, FontStyle.Regular)
        RichTextBox1.Font = New Font("Courier New", 8, FontStyle.Regular)
        ' The log stays disabled until the Start button enables it.
        RichTextBox1.Enabled = False

        LoadOptions()

        ' One-second polling interval for CheckClientConnections.
        TimerCheckConnections.Interval = 1000
        TimerCheckConnections.Enabled = True
    End Sub

    ''' <summary>
    ''' Setting AppFirstStart makes LoadOptions skip restoring the saved window geometry on the next
    ''' start, until SaveOptions clears it again.
    ''' </summary>
    Private Sub ResetOptions()
        My.Settings.AppFirstStart = True
        My.Settings.FrmFindInAllTablesFirstStart = True
        My.Settings.FrmShowTextFirstStart = True
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Upgrade copies user settings kept by a previous install, and clearing the flag (saved at
    ''' close) makes this happen once. Window geometry is restored only after a save has cleared
    ''' AppFirstStart. The menu check states are then set from the settings.
    ''' </summary>
    Private Sub LoadOptions()
        'update option settings
        If My.Settings.UpgradeRequired = True Then
            My.Settings.Upgrade()
            My.Settings.UpgradeRequired = False
        End If

        If My.Settings.AppFirstStart = False Then
            ' Under Mono a centred start position is applied after Load and would move the window.
            Me.StartPosition = FormStartPosition.Manual
            Me.Left = My.Settings.FrmMainLeft
            Me.Top = My.Settings.FrmMainTop
            Me.Width = My.Settings.FrmMainWidth
            Me.Height = My.Settings.FrmMainHeight
            If My.Settings.FrmMainMaximized = True Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
        End If

        ' The Start button passes this text to Listen as the port.
        ToolStripTxtPortNo.Text = My.Settings.TcpPortNo
        ShowDetailsInHtmlViewToolStripMenuItem.Checked = My.Settings.ShowDetailsInHtmlView
        ShowConnectedClientsToolStripMenuItem.Checked = My.Settings.ShowConnectedClients
        ShowConnectedClients()
        KeepDisconnectedClientsToolStripMenuItem.Checked = My.Settings.KeepDisconnectedClients
        UseVPOSSeparationToolStripMenuItem.Checked = My.Settings.UseVposSeparation
        CheckMenuItemEncodings(My.Settings.Encoding)

    End Sub

    ''' <summary>
    ''' Val reads the leading number of the port text, so non-numeric text stores 0. While
    ''' minimized, only the flags are saved, keeping the last normal geometry. When maximized, only
    ''' the flag is saved, so the normal bounds from an earlier save survive.
    ''' </summary>
    Private Sub SaveOptions()
        My.Settings.AppFirstStart = False
        My.Settings.TcpPortNo = Val(ToolStripTxtPortNo.Text)
        My.Settings.ShowDetailsInHtmlView = ShowDetailsInHtmlViewToolStripMenuItem.Checked
        My.Settings.ShowConnectedClients = ShowConnectedClientsToolStripMenuItem.Checked
        My.Settings.KeepDisconnectedClients = KeepDisconnectedClientsToolStripMenuItem.Checked
        My.Settings.UseVposSeparation = UseVPOSSeparationToolStripMenuItem.Checked

        If Me.WindowState = FormWindowState.Minimized Then
            My.Settings.Save()
            Exit Sub
        End If

        If Me.WindowState = FormWindowState.Maximized Then
            My.Settings.FrmMainMaximized = True
        Else
            My.Settings.FrmMainMaximized = False
            My.Settings.FrmMainLeft = Me.Left
            My.Settings.FrmMainTop = Me.Top
            My.Settings.FrmMainWidth = Me.Width
            My.Settings.FrmMainHeight = Me.Height
        End If

        'save settings
        My.Settings.Save()
    End Sub

    Private Sub FrmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveOptions()
    End Sub

    Private Sub ToolStripBtnStart_Click(sender As Object, e As EventArgs) Handles ToolStripBtnStart.Click
        ' IsBackground lets the process exit while Listen is still blocked in AcceptTcpClient.
        ' Start passes the port text, which is converted to Listen's Integer parameter when the
        ' delegate runs.
        Dim listenThread = New Thread(AddressOf Listen)
        listenThread.IsBackground = True
        listenThread.Start(ToolStripTxtPortNo.Text)

        ToolStripBtnStart.Enabled = False
        ToolStripTxtPortNo.Enabled = False
        ToolStripStatusLabelStatus.Text = "Online"
        RichTextBox1.Enabled = True
        ToolStripBtnStop.Enabled = True
    End Sub

    ''' <summary>
    ''' Closes the most recent client, then stops the listener, which ends Listen's loop, and
    ''' finally closes every remaining client.
    ''' </summary>
    Private Sub ToolStripBtnStop_Click(sender As Object, e As EventArgs) Handles ToolStripBtnStop.Click
        If clients.Count > 0 Then
            client.Close()
        End If
        tListener.Stop()

        ToolStripBtnStart.Enabled = True
        ToolStripTxtPortNo.Enabled = True
        ToolStripStatusLabelStatus.Text = "Offline"
        RichTextBox1.Enabled = False
        ToolStripBtnStop.Enabled = False

        'kill all client connections
        KillAllClientConnections()
    End Sub

    Private Sub ToolStripBtnCopy_Click(sender As Object, e As EventArgs) Handles ToolStripBtnCopy.Click
        ' The clipboard is cleared first, so copying an empty log leaves it empty. SetText throws
        ' on an empty string, and an empty Text equals Nothing in VB, so SetText is skipped then.
        Clipboard.Clear()
        If Not RichTextBox1.Text = Nothing Then
            Clipboard.SetText(RichTextBox1.Text)
        End If
    End Sub

    Private Sub ToolStripBtnDeleteLogging_Click(sender As Object, e As EventArgs) Handles ToolStripBtnDeleteLogging.Click
        ' Every tab, the log tab included, goes through DeleteTab.
        For Each t As TabPage In TabControl1.TabPages

            DeleteTab(t)

        Next
    End Sub

    Private Sub TimerCheckConnections_Tick(sender As Object, e As EventArgs) Handles TimerCheckConnections.Tick
        CheckClientConnections()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        Dim strVersion = System.Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileVersion
        MsgBox(Application.ProductName + " (version: " + strVersion + ")" + vbNewLine + vbNewLine + "Copyright (c) 2019-2025 by Sam Sample" + vbNewLine + "All rights reserved!", vbInformation, "About")
    End Sub

    Private Sub FrmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'activates the form and starts server
        ToolStripBtnStart.PerformClick()
        ' Start runs automatically once the form is visible, and the log then takes focus.
        RichTextBox1.Select()
    End Sub

    ''' <summary>
    ''' Centres a 900×550 window in the primary working area. For a 1920×1040 area, Left = 960 - 450
    ''' = 510 and Top = 520 - 275 = 245.
    ''' </summary>
    Private Sub ToolStripBtnResize_Click(sender As Object, e As EventArgs) Handles ToolStripBtnResize.Click
        Me.WindowState = FormWindowState.Normal
        Me.Width = 900
        Me.Height = 550

        Dim screenWidth = Screen.PrimaryScreen.WorkingArea.Width
        Dim screenHeigth = Screen.PrimaryScreen.WorkingArea.Height
        screenWidth = (screenWidth / 2) - (Me.Width / 2)
        screenHeigth = (screenHeigth / 2) - (Me.Height / 2)
        Me.Left = screenWidth
        Me.Top = screenHeigth

    End Sub

    ''' <summary>
    ''' Applies the font and column widths to the first grid on the selected tab; a tab without a
    ''' grid is left unchanged. The Message column takes the remaining width after the other two
    ''' columns and a margin of 90 (or 70) pixels. For a 1000-pixel grid in Courier this gives 1000
    ''' - 70 - 150 - 90 = 690.
    ''' </summary>
    Private Sub ChangeDataGridViewLayout(sender As Object, e As EventArgs) Handles TabControl1.Resize, TabControl1.SizeChanged, TabControl1.SelectedIndexChanged
        Dim tabPage As TabPage = TabControl1.SelectedTab
        For Each cntrl As Control In tabPage.Controls
            If TypeOf (cntrl) Is DataGridView Then
                Dim dgv As DataGridView = cntrl
                With dgv
                    If ToolStripBtnChangeFont.Checked Then
                        .DefaultCellStyle.Font = New Font("Courier New", 8, FontStyle.Regular)
                        .Columns("Index").Width = 70
                        .Columns("Date/time").Width = 150
                        .Columns("Message").Width = dgv.Width - 70 - 150 - 90
                    Else
                        .DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
                        .Columns("Index").Width = 60
                        .Columns("Date/time").Width = 120
                        .Columns("Message").Width = dgv.Width - 60 - 120 - 70
                    End If

                    .Columns("Date/time").DefaultCellStyle.Format = "dd/MM/yyyy HH:mm:ss"
                    .Columns("Message").DefaultCellStyle.WrapMode = DataGridViewTriState.True
                    .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
                End With
                Exit For
            End If
        Next
    End Sub

    Private Sub ToolStripBtnChangeFont_Click(sender As Object, e As EventArgs) Handles ToolStripBtnChangeFont.Click
        ' Re-applies the layout to the selected tab using the button's current Checked state.
        ChangeDataGridViewLayout(Me, e)
    End Sub

    Private Sub ToolStripBtnFind_Click(sender As Object, e As EventArgs) Handles ToolStripBtnFind.Click
        FindInAllTablesToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Header clicks arrive with RowIndex -1 and are ignored. The cell value is made readable with
    ''' DecodeJsonString, then shown either as a file in a WebBrowser dialog or in a text dialog.
    ''' Any error, such as a value that cannot become a String, ends in a message box.
    ''' </summary>
    Private Sub ShowDataGridViewCell(sender As Object, e As DataGridViewCellMouseEventArgs)
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        Try
            Dim tmpText As String = sender.Item(e.ColumnIndex, e.RowIndex).Value

            'format text if .NET serialized
            tmpText = DecodeJsonString(tmpText)

            If ShowDetailsInHtmlViewToolStripMenuItem.Checked Then
                Dim FrmShowHtml As New FrmShowHtml
                FrmShowHtml.Text = "Detail view"

                'write text to html file
                Dim myFile = Application.StartupPath + "\" + "htmlview.txt"
                ' htmlview.txt in the startup folder is overwritten on every double-click (append
                ' is False), and the browser then loads that file.
                Dim outputFile As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(myFile, False)
                outputFile.WriteLine(tmpText)
                outputFile.Close()

                'show html file in webbrowser control
                FrmShowHtml.WebBrowser1.Navigate(myFile)
                FrmShowHtml.ShowDialog()
            Else

                Dim FrmShowText As New FrmShowText
                With FrmShowText
                    .Text = "Detail view"
                    .RichTextBox1.DetectUrls = True
                    .RichTextBox1.Text = tmpText + vbCrLf
                    .ShowDialog()
                End With
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Space selects the whole row of the current cell, and Handled stops the key from being
    ''' processed further.
    ''' </summary>
    Private Sub ShowDataGridSelectLine(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = " "c AndAlso sender.CurrentCell IsNot Nothing Then
            With sender
                Dim row As Integer = .CurrentCell.RowIndex
                .Rows(row).Selected = True
                e.Handled = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Takes the span from the first "{" to the last "}", or failing that from the first "[" to the
    ''' last "]", and pretty-prints it while keeping the text around it. For example, 'id=5 {"a":1}
    ''' end' splits into "id=5 ", '{"a":1}' and " end". When no pair is found or parsing fails, the
    ''' result equals the input.
    ''' </summary>
    Public Function DecodeJsonString(ByVal txt As String) As String
        Dim isJsonStart = txt.IndexOf("{")
        Dim isJsonEnd = txt.LastIndexOf("}")

        If isJsonStart < 0 Or isJsonEnd < isJsonStart Then
            isJsonStart = txt.IndexOf("[")
            isJsonEnd = txt.LastIndexOf("]")
        End If

        If isJsonStart < 0 Or isJsonEnd < isJsonStart Then
            Return txt
        End If

        Dim outtextStart = txt.Substring(0, isJsonStart)
        Dim outtextEnd = txt.Substring(isJsonEnd + 1)
        ' The length works out to isJsonEnd - isJsonStart + 1, so both brackets are included.
        Dim jsonText = txt.Substring(isJsonStart, txt.Length - outtextStart.Length - outtextEnd.Length)

        Dim newjson As String = ""
        Try
            ' Indented comes from the imported Newtonsoft.Json.Formatting enum.
            newjson = Newtonsoft.Json.Linq.JToken.Parse(jsonText).ToString(Indented)
            Return outtextStart + newjson + outtextEnd
        Catch ex As Exception
            Return outtextStart + jsonText + outtextEnd
        End Try

    End Function

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()
    End Sub

    Private Sub FrmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' Comparisons bind tighter than And, so this is Keys.D And True And True And True when
            ' Ctrl and Shift are held without Alt. That evaluates to Keys.D, since True is -1. Any
            ' other modifier state yields 0, and the case cannot match D.
            Case Keys.D And e.Control = True And e.Shift = True And e.Alt = False
                ToolStripBtnDeleteLogging.PerformClick()
        End Select
    End Sub

    Private Sub ToolStripBtnDeleteCurrentTab_Click(sender As Object, e As EventArgs) Handles ToolStripBtnDeleteCurrentTab.Click
        Dim currentTab = TabControl1.SelectedTab
        DeleteTab(currentTab)
    End Sub

    ''' <summary>
    ''' A grid gets a fresh empty table with the same three columns, dropping the old rows so Index
    ''' restarts at 1. A RichTextBox directly on the page has its text cleared instead. Only the
    ''' first matching control is handled.
    ''' </summary>
    Private Sub DeleteTab(ByRef tabToDelete As TabPage)
        For Each cntrl As Control In tabToDelete.Controls


            If TypeOf (cntrl) Is DataGridView Then
                Dim dataTable = New DataTable
                With dataTable
                    .TableName = client.Name
                    .Columns.Add("Index", GetType(Integer))
                    .Columns.Add("Date/time", GetType(Date))
                    .Columns.Add("Message", GetType(String))
                End With

                With DirectCast(cntrl, DataGridView)
                    .DataSource = dataTable
                End With
                Exit For

            ElseIf TypeOf (cntrl) Is RichTextBox Then

                With DirectCast(cntrl, RichTextBox)
                    .Text = ""
                End With
                Exit For

            End If
        Next
    End Sub

    ''' <summary>
    ''' Exports the first grid on the selected tab through UserInterface.ExcelExport, restoring the
    ''' cursor on both outcomes. A tab without a grid gets the "No Table selected" message.
    ''' </summary>
    Private Sub MenuExcelExport_Click(sender As Object, e As EventArgs) Handles MenuExcelExport.Click
        Dim tabPage As TabPage = TabControl1.SelectedTab
        For Each cntrl As Control In tabPage.Controls
            If TypeOf (cntrl) Is DataGridView Then

                Dim ui As New UserInterface
                Me.Cursor = Cursors.WaitCursor
                If (ui.ExcelExport(cntrl) = False) Then
                    Me.Cursor = Cursors.Default

                    MsgBox("The table could Not be exported To Excel!", vbExclamation, "Error")
                End If

                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Next

        MsgBox("No Table selected!", vbInformation)
    End Sub

    Private Sub CalculatorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalculatorToolStripMenuItem.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    ''' <summary>
    ''' Adds two tabs of sample rows with the same three columns, for trying the grid features. Only
    ''' grids built this way lack the space-key handler and double buffering.
    ''' </summary>
    Private Sub TestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TestToolStripMenuItem.Click

        Dim testtable As New DataTable
        With testtable
            .TableName = "Loader"
            .Columns.Add("Index", GetType(Integer))
            .Columns.Add("Date/time", GetType(Date))
            .Columns.Add("Message", GetType(String))

            .Rows.Add(1, Now, "fdjhjdgdjkghdkjsghdkjghjkdghjdkghjfkdghjfaghjfhgak")
            .Rows.Add(2, Now, "fdjhjdgdjkghdkjsghdkjghjkdghjdkghjfkdghjfaghjfhgak")
            .Rows.Add(3, Now, "fdjhjdgdjkghdkjsghdkjghjkdghjdkghjfkdghjfaghjfhgak")
            .Rows.Add(4, Now, "fdjhjdgdjkghdkjsghdkjghBananejkdghjdkghjfkdghjfaghjfhgak")
            .Rows.Add(5, Now, "fdjhjdgdjkghdkjsghdkjghjkdghjdkghjfkdghjfaghjfhgak")
            .Rows.Add(6, Now, "fdjhjdgdjkghdkjsghdkjghjkdghjdkghjfkdghjfaghjfhgak")
            .Rows.Add(7, Now, "fdjhjdgdjkghdkjsghdkjghjkdghjApfeldkghjfkdghjfaghjfhgak")
            .Rows.Add(8, Now, "fdjhjdgdjkghdkjsghdkjghjkdghjdkghjfkdghjfaghjfhgak")
            .Rows.Add(9, Now, "fdjhjdgdjkghdkjsghdkjghjkdghj Birne dkghjfkdghjfaghjfhgak")
        End With

        Dim dgL = New DataGridView
        With dgL
            .Name = "Loader"
            .Dock = DockStyle.Fill
            .DataSource = testtable
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
        End With
        AddHandler dgL.CellMouseDoubleClick, AddressOf ShowDataGridViewCell

        Dim dgPageL As New TabPage
        With dgPageL
            .Name = "Loader"
            .Text = "Loader"
            .Controls.Add(dgL)
        End With
        TabControl1.TabPages.Add(dgPageL)

        Dim testtable2 As New DataTable
        With testtable2
            .TableName = "Config"
            .Columns.Add("Index", GetType(Integer))
            .Columns.Add("Date/time", GetType(Date))
            .Columns.Add("Message", GetType(String))

            .Rows.Add(1, Now, "fdjhjdgdjkghdkjsghdkjghjkdghjdkghjfkdghjfaghjfhgak")
            .Rows.Add(2, Now, "fdjhjdgdjkghdkjsghdkjghjkdghjdkghjfkdghjfaghjfhgak")
            .Rows.Add(3, Now, "589357u857958957839fsdf7sd6fds78g6ds78vgsd78vgzds87gvzsd")
            .Rows.Add(4, Now, "fdjhjdgdjkghdkjsghdkjghBananejkdghjdkghjfkdghjfaghjfhgak")
            .Rows.Add(5, Now, "fdjhjdgdjkghdkjsghdkjghjkdghjdkghjfkdghjfaghjfhgak")
            .Rows.Add(6, Now, "897fsd8f7sd8f7ds8g7s8d97g8ds97gd8s97g8ds9g78ds9g78ds9dsnjk66")
            .Rows.Add(7, Now, "fdjhjdgdjkghdkjsghdkjghjkdghjApfeldkghjfkdghjfaghjfhgak")
            .Rows.Add(8, Now, "fdjhjdgdjkghdkjsghdkjghjkdghjdkghjfkdghjfaghjfhgak")
            .Rows.Add(9, Now, "fdjhjdgdjkghdkjsghdkjghjkdghj Birne dkghjfkdghjfaghjfhgak")
        End With
        Dim dgC = New DataGridView
        With dgC
            .Name = "Config"
            .Dock = DockStyle.Fill
            .DataSource = testtable2
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
        End With
        AddHandler dgC.CellMouseDoubleClick, AddressOf ShowDataGridViewCell

        Dim dgPageC As New TabPage
        With dgPageC
            .Name = "Config"
            .Text = "Config"
            .Controls.Add(dgC)
        End With
        TabControl1.TabPages.Add(dgPageC)
    End Sub

    Private Sub FindInAllTablesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindInAllTablesToolStripMenuItem.Click
        ' The dialog receives the whole tab control. Afterwards the first grid on whichever tab is
        ' then selected gets focus.
        Dim FrmFind As New FrmFindInAllTables(TabControl1)
        With FrmFind
            .Text = "Find in all Tables"
            .ShowDialog()
        End With

        Dim tabPage As TabPage = TabControl1.SelectedTab
        For Each cntrl As Control In tabPage.Controls

            If TypeOf (cntrl) Is DataGridView Then
                Dim dataGridView As DataGridView = cntrl
                With dataGridView
                    .Select()

                End With
                Exit For
            End If
        Next
    End Sub

#Region "FindReplaceDataGrid"
    ''' <summary>
    ''' Cancel in InputBox returns "", which does nothing. A new term restarts both search positions
    ''' from the top.
    ''' </summary>
    Private Sub FindToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindToolStripMenuItem.Click
        Dim searchText As String = InputBox("Find:")
        If searchText <> "" Then
            searchPosRow = 0
            searchPosRtf = 0
            lastSearchText = searchText

            Search(searchText)
        End If
    End Sub

    ''' <summary>
    ''' Continues from the stored positions, so it only does something after a successful Find.
    ''' </summary>
    Private Sub FindNextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindNextToolStripMenuItem.Click
        If lastSearchText <> "" Then
            Search(lastSearchText)
        End If
    End Sub

    ''' <summary>
    ''' In a grid, it scans rows from searchPosRow and each row's columns in order,
    ''' case-insensitively via ToLower, skipping DBNull. The first hit becomes the current, selected
    ''' and first visible cell. Because searchPosRow then moves to the next row, a second hit in the
    ''' same row is skipped. If the scan runs out, a searchPosRow of 0 means no match at all;
    ''' otherwise the user may wrap, which resets it and searches again.
    ''' </summary>
    Private Sub Search(ByVal searchText As String)
        Dim tabPage As TabPage = TabControl1.SelectedTab
        For Each cntrl As Control In tabPage.Controls


            If TypeOf (cntrl) Is DataGridView Then
                Dim dataGridView As DataGridView = cntrl
                With dataGridView
                    Dim i, j As Integer
                    i = 0
                    j = .ColumnCount - 1
                    'first clear selection
                    .ClearSelection()
                    For index As Integer = searchPosRow To .Rows.Count - 1
                        For col As Integer = i To j
                            ' DBNull.ToString would give "", so these cells are skipped instead of
                            ' compared.
                            If TypeOf (.Rows(index).Cells(col).Value) Is DBNull Then
                                Continue For
                            End If
                            If .Rows(index).Cells(col).Value.ToString.ToLower.Contains(searchText.ToLower) Then
                                .CurrentCell = .Rows(index).Cells(col)
                                .Rows(index).Cells(col).Selected = True
                                .FirstDisplayedCell = .Rows(index).Cells(col)

                                searchPosRow = index + 1
                                Exit Sub
                            End If
                        Next
                    Next
                End With
                ' Leaving the loop here, rather than returning, runs the not-found or wrap-around
                ' prompt below.
                Exit For
            ElseIf TypeOf (cntrl) Is RichTextBox Then
                Dim textBox As RichTextBox = cntrl
                With textBox
                    If searchPosRtf = 0 Then
                        Dim pos As Integer = .Find(searchText)
                        ' Mono's Find returns the match without selecting it.
                        If pos >= 0 Then .Select(pos, searchText.Length)
                        searchPosRtf = .SelectionStart

                        If pos < 0 Then
                            MsgBox("Search term not found!", vbInformation)
                        End If
                    Else
                        ' Starting one past the last match stops Find from returning the same
                        ' match again.
                        Dim pos As Integer = .Find(searchText, searchPosRtf + 1, RichTextBoxFinds.None)
                        If pos >= 0 Then .Select(pos, searchText.Length)
                        ' After a miss the selection is unchanged, so searchPosRtf keeps its old
                        ' value until the user wraps.
                        searchPosRtf = .SelectionStart

                        If pos < 0 Then
                            If MsgBox("The end of the document has been reached." + vbCrLf + "Repeat search?", vbYesNo + vbInformation) = vbYes Then
                                searchPosRtf = 0
                                Search(searchText)
                            End If
                        End If
                    End If
                End With
                ' Returning here keeps the grid-specific end messages below from running for a
                ' text tab.
                Exit Sub
            End If
        Next

        If searchPosRow = 0 Then
            MsgBox("Search term not found!", vbInformation)
        Else
            If MsgBox("The end of the document has been reached." + vbCrLf + "Repeat search?", vbYesNo + vbInformation) = vbYes Then
                searchPosRow = 0
                Search(searchText)
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Works because HandleRequest and Disconnected always rename a list entry and its tab to the
    ''' same text.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedItem Is Nothing Then
            Exit Sub
        End If
        Dim selectedName As String = ListBox1.SelectedItem.ToString
        Dim selectedTabPage As TabPage = TabControl1.TabPages(selectedName)
        If selectedTabPage IsNot Nothing Then
            TabControl1.SelectTab(selectedTabPage)
        End If
    End Sub

    Private Sub ShowConnectedClientsToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles ShowConnectedClientsToolStripMenuItem.Click
        ShowConnectedClients()
    End Sub

    ''' <summary>
    ''' Collapsing the split container's first panel lets the other panel take the freed space.
    ''' </summary>
    Private Sub ShowConnectedClients()
        If ShowConnectedClientsToolStripMenuItem.Checked = True Then
            ListBox1.Visible = True
            SplitContainer1.Panel1Collapsed = False
        Else
            ListBox1.Visible = False
            SplitContainer1.Panel1Collapsed = True
        End If
    End Sub

    Private Sub ToolStripBtnRemoveAllDisconnectedClients_Click(sender As Object, e As EventArgs) Handles ToolStripBtnRemoveAllDisconnectedClients.Click
        Try
            Dim count = ListBox1.Items.Count - 1
            ' Walking backwards means each removal only shifts entries already visited.
            For index = count To 0 Step -1
                Dim stringListbox As String = ListBox1.Items(index).ToString
                Select Case stringListbox.Substring(0, 1)
                    Case "†"
                        ListBox1.Items.Remove(stringListbox)
                End Select
            Next


            TabControl1.Focus()
            ' A copy, since Mono's tab page enumerator skips the page after one removed.
            For Each t As TabPage In TabControl1.TabPages.Cast(Of TabPage).ToList()

                Select Case t.Text.Substring(0, 1)
                    Case "†"
                        TabControl1.TabPages.Remove(t)
                End Select
            Next

        Catch ex As Exception
        End Try
    End Sub


    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged
    End Sub

    Private Sub RichTextBox1_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        ' After confirmation, Process.Start hands the link to the system's default handler.
        Dim result As MsgBoxResult = MsgBox("Open external link?", vbQuestion + vbYesNo)
        If result = vbYes Then
            Diagnostics.Process.Start(e.LinkText)
        End If
    End Sub

    ''' <summary>
    ''' Pretty-prints any JSON found in the clipboard text. If reading or decoding fails, the dialog
    ''' shows whatever txt held at that point.
    ''' </summary>
    Private Sub DecodeJSONStringToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DecodeJSONStringToolStripMenuItem.Click
        Dim txt = ""
        Try
            txt = Clipboard.GetText
            txt = DecodeJsonString(txt)
        Catch ex As Exception
        End Try

        Dim FrmShowJsonString = New FrmShowJsonString
        With FrmShowJsonString
            .Text = "Decode JSON String"
            .RichTextBox1.DetectUrls = True
            .RichTextBox1.Text = txt + vbCrLf
            .ShowDialog()
        End With
    End Sub


    ''' <summary>
    ''' One handler serves all five encoding items, keeping exactly one checked. The item's Text is
    ''' stored and saved at once, and it must match the strings CheckMenuItemEncodings compares
    ''' against.
    ''' </summary>
    Private Sub EncodingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Windows1252ToolStripMenuItem.Click, UTF7ToolStripMenuItem.Click, UTF8ToolStripMenuItem.Click, UTF32ToolStripMenuItem.Click, DefaultToolStripMenuItem.Click
        Dim itm = DirectCast(sender, ToolStripMenuItem)
        UnCheckAllMenuItemEncodings()
        itm.Checked = True
        My.Settings.Encoding = itm.Text
        My.Settings.Save()
    End Sub

    Private Sub UnCheckAllMenuItemEncodings()
        Windows1252ToolStripMenuItem.Checked = False
        UTF7ToolStripMenuItem.Checked = False
        UTF8ToolStripMenuItem.Checked = False
        UTF32ToolStripMenuItem.Checked = False
        DefaultToolStripMenuItem.Checked = False
    End Sub

    ''' <summary>
    ''' Stored text that matches no case leaves every encoding item unchecked.
    ''' </summary>
    Private Sub CheckMenuItemEncodings(ByVal menuItemText As String)
        UnCheckAllMenuItemEncodings()
        Select Case menuItemText
            Case "Windows-1252"
                Windows1252ToolStripMenuItem.Checked = True
            Case "UTF7"
                UTF7ToolStripMenuItem.Checked = True
            Case "UTF8"
                UTF8ToolStripMenuItem.Checked = True
            Case "UTF32"
                UTF32ToolStripMenuItem.Checked = True
            Case "Default"
                DefaultToolStripMenuItem.Checked = True
        End Select
    End Sub

    Private Sub UseVPOSSeparationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UseVPOSSeparationToolStripMenuItem.Click
        ' HandleRequest reads the setting for each message, so the change applies from the next
        ' message on.
        My.Settings.UseVposSeparation = UseVPOSSeparationToolStripMenuItem.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Lists every IPv4 address gathered at load, one per line, not only the one shown in the
    ''' status label.
    ''' </summary>
    Private Sub ToolStripStatusLabelServerIP_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabelServerIP.Click
        Dim txt As String = ""
        For Each ipadress As String In myIpAddresses
            txt += ipadress + vbCrLf
        Next
        MsgBox(txt, vbInformation, "Current ip v4 addresses on this computer")
    End Sub
End Class
