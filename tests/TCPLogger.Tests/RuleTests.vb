Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>The rules that the jobs rest on: their branches and error paths, related cases together.</summary>
<Collection("Program")>
Public Class RuleTests
    ''' <summary>
    ''' xUnit makes a new instance for every test, so Defaults() runs before each one; the tests
    ''' share the main form and My.MySettings.Default, so each one starts from the same settings.
    ''' </summary>
    Public Sub New()
        Defaults()
    End Sub

    <Fact>
    Public Sub ReadDecodesEachEncodingSetting()
        Using c As New Peer
            UI(Sub() Main.Windows1252ToolStripMenuItem.PerformClick())
            ' Besides the plain umlauts, the text holds multi-character sequences that the log is
            ' expected to show as the plain characters looked for on the next line.
            c.Send("1252 Grüße ÃƒÂ¼ÃƒÂ¤ÃƒÂ¶ Ã‚Â§ Ã¢â€šÂ¬;;;", Encoding.GetEncoding(1252))
            WaitFor(Function() Log().Contains("1252 Grüße üäö § €;;;"))
            For Each item As ToolStripMenuItem In {Main.UTF7ToolStripMenuItem, Main.UTF8ToolStripMenuItem, Main.UTF32ToolStripMenuItem, Main.DefaultToolStripMenuItem}
                ' The menu text gives the encoding name, so "UTF8" becomes "utf-8" and "UTF32"
                ' becomes "utf-32"; only the Default item maps to Encoding.Default instead.
                Dim encoding As Encoding = If(item Is Main.DefaultToolStripMenuItem, Encoding.Default, Encoding.GetEncoding(item.Text.Replace("UTF", "utf-")))
                UI(Sub() item.PerformClick())
                ' Each line is sent in the encoding just chosen, so it shows intact in the log
                ' only if the reader decodes with that same setting.
                c.Send(item.Text & " Grüße;;;", encoding)
                WaitFor(Function() Log().Contains(item.Text & " Grüße;;;"))
            Next
            ' A setting that no Case knows reads nothing, so the text waits for a known one.
            TCP_Logger.My.MySettings.Default.Encoding = "Latin-9"
            c.Send("kept;;;")
            ' Absence can't be waited for, so a fixed pause gives the reader time before checking
            ' that the text did not arrive.
            Threading.Thread.Sleep(500)
            Assert.DoesNotContain("kept;;;", Log())
            UI(Sub() Main.UTF8ToolStripMenuItem.PerformClick())
            WaitFor(Function() Log().Contains("kept;;;"))
        End Using
    End Sub

    <Fact>
    Public Sub DecodeJsonStringIndentsOnlyTheJsonPart()
        Dim nl As String = Environment.NewLine
        ' Only the JSON part is reindented, with two spaces and Environment.NewLine, while the
        ' text around it stays: "a {""x"":1} b" becomes "a {", "  ""x"": 1" and "} b" on three
        ' lines.
        Assert.Equal("a {" & nl & "  ""x"": 1" & nl & "} b", Main.DecodeJsonString("a {""x"":1} b"))
        Assert.Equal("[" & nl & "  1," & nl & "  2" & nl & "]!", Main.DecodeJsonString("[1,2]!"))
        Assert.Equal("no json here", Main.DecodeJsonString("no json here"))
        ' Braces around text that isn't valid JSON leave the whole string unchanged, just as text
        ' with no braces at all is left unchanged.
        Assert.Equal("x {broken y} z", Main.DecodeJsonString("x {broken y} z"))
    End Sub

    <Fact>
    Public Sub VposSkipsEmptyAndUnnamedSegments()
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, True)
        Using c As New Peer
            ' Split on ";;;" this gives "Cfg::a", "", "nocolon" and "Cfg::b::c"; the empty segment
            ' and the one without "::" are dropped, and from "Cfg::b::c" only "b" becomes a
            ' message.
            c.SendAndWait("Cfg::a;;;;;;nocolon;;;Cfg::b::c;;;")
            Assert.Equal({"a", "b"}, Messages(c.Tab))
            ' The indexes count only the kept messages, 1 and 2, not their positions among all
            ' segments.
            Assert.Equal({1, 2}, UI(Function() CType(GridOf(c.Tab).DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("Index"))).ToArray()))
            ' The part before "::" is added to the tab's title after the peer's name.
            Assert.Equal(c.Name & " - Cfg", UI(Function() c.Tab.Text))
        End Using
        Using c As New Peer
            ' Text without "::" gives no rows, and the tab keeps a title that still appears among
            ' the entries.
            c.SendAndWait("plain;;;")
            Assert.Empty(Messages(c.Tab))
            Assert.Contains(UI(Function() c.Tab.Text), Entries())
        End Using
    End Sub

    <Fact>
    Public Sub FindReportsMissingTermsSearchesTheLogAndIgnoresEmptyText()
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, True)
        Using c As New Peer
            c.SendAndWait("L::kiwi;;;")
            c.Show()
            Modal(Sub() Main.FindToolStripMenuItem.PerformClick(), Typed("zzz"), Pressed("OK"))
            ' A term missing from the selected peer's messages shows this message box, which is
            ' closed with OK.
            Assert.Equal("Search term not found!", LastMessage)
            ' Index 0 is the log tab, where Find selects the match in RichTextBox1 instead of
            ' searching a grid.
            UI(Sub() Main.TabControl1.SelectedIndex = 0)
            Modal(Sub() Main.FindToolStripMenuItem.PerformClick(), Typed(c.Name))
            Assert.Equal(c.Name, UI(Function() Main.RichTextBox1.SelectedText))
            Modal(Sub() Main.FindToolStripMenuItem.PerformClick(), Typed("no such text anywhere"), Pressed("OK"))
            Assert.Equal("Search term not found!", LastMessage)
            ' No OK press is given for empty input, since no message box is expected then.
            Modal(Sub() Main.FindToolStripMenuItem.PerformClick(), Typed(""))
        End Using
    End Sub

    <Fact>
    Public Sub FindInAllTablesSearchesFirstGridsMessagesOnly()
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, True)
        Dim gone As New Peer
        Using c As New Peer
            gone.Dispose()
            c.SendAndWait("L::first pear;;;L::second pear;;;")
            Dim other As New DataTable
            other.Columns.Add("Index")
            other.Columns.Add("Date/time")
            other.Columns.Add("Message")
            other.Rows.Add(1, Now, "third pear")
            ' This second grid on the peer's tab holds a matching message that must not be found,
            ' because only the tab's first grid is searched.
            UI(Sub() c.Tab.Controls.Add(New DataGridView With {.DataSource = other}))
            c.Show()
            Dim found As New List(Of List(Of String))
            Modal(Sub() Main.FindInAllTablesToolStripMenuItem.PerformClick(),
                  Sub(box)
                      Dim find As FrmFindInAllTables = box
                      ' The empty term finds nothing; the current year appears only in the
                      ' Date/time column, so finding nothing shows that only messages are
                      ' searched; "PEAR" finds "pear", so case is ignored.
                      For Each term As String In {"", Now.Year.ToString(), "PEAR"}
                          UI(Sub() find.ToolStripTxtFindText.Text = term)
                          ' Enter (13) runs the search, and Esc (27) below closes the dialog.
                          Press(find, ChrW(13))
                          found.Add(UI(Function() find.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Message").Value)).ToList()))
                      Next
                      ' Clicking a hit selects the peer's tab and moves its grid to that message,
                      ' here row 1, the second pear.
                      ClickCell(find.DataGridView1, 5, 1)
                      Press(find, ChrW(27))
                  End Sub)
            Assert.Empty(found(0))
            Assert.Empty(found(1))
            Assert.Equal({"first pear", "second pear"}, found(2))
            Assert.Same(c.Tab, UI(Function() Main.TabControl1.SelectedTab))
            Assert.Equal(1, CurrentRow(c.Tab))
        End Using
    End Sub

    <Fact>
    Public Sub ExcelExportWritesTheColumnsAskedFor()
        Dim table As New DataTable
        table.Columns.Add("A")
        table.Columns.Add("B")
        table.Columns.Add("C")
        table.Rows.Add("a1", DBNull.Value, "c1")
        Dim export As New UserInterface
        Assert.True(export.ExcelExport(table))
        ' A DBNull cell is written as an empty field between the commas.
        Assert.Equal({"A,B,C", "a1,,c1"}, Csv())
        ' With 1 and 2 only columns B and C are written, for the table and the grid alike.
        Assert.True(export.ExcelExport(table, 1, 2))
        Assert.Equal({"B,C", ",c1"}, Csv())
        ' AllowUserToAddRows is off, so the grid has no blank new-row line to export.
        Dim grid As New DataGridView With {.AllowUserToAddRows = False}
        For Each name As String In {"A", "B", "C"}
            grid.Columns.Add(name, name)
        Next
        grid.Rows.Add("a1", Nothing, "c1")
        Assert.True(export.ExcelExport(grid, 1, 2))
        Assert.Equal({"B,C", ",c1"}, Csv())
        table.Rows.Clear()
        Assert.True(export.ExcelExport(table))
        Assert.Equal({"A,B,C"}, Csv())
        ' A folder where the workbook's file should go: the workbook can't be shown.
        Dim file As String = Path.Combine(Path.GetTempPath(), "TCPLogger.csv")
        ' Deleting first lets CreateDirectory take the name; File.Delete doesn't fail when the
        ' file is missing.
        IO.File.Delete(file)
        Directory.CreateDirectory(file)
        Try
            Assert.False(export.ExcelExport(table))
        Finally
            ' The folder is removed in Finally so that later exports can write the file again.
            Directory.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub BoundsOfAMinimizedWindowAreNotSavedAndResetRestoresFirstStart()
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, True)
        TCP_Logger.My.MySettings.Default.FrmShowTextFirstStart = True
        TCP_Logger.My.MySettings.Default.FrmShowTextLeft = 4321
        Using c As New Peer
            c.SendAndWait("L::small;;;")
            c.Show()
            Modal(Sub() ClickCell(GridOf(c.Tab), 2, 0, True),
                  Sub(box)
                      Minimize(box)
                      UI(Sub() box.Close())
                  End Sub)
        End Using
        ' Opening the window cleared the first-start flag, but its left bound stays 4321 because
        ' the window was minimized when closed.
        Assert.False(TCP_Logger.My.MySettings.Default.FrmShowTextFirstStart)
        Assert.Equal(4321, TCP_Logger.My.MySettings.Default.FrmShowTextLeft)

        ' The argument reset, in a program of its own: the first-start settings become True again.
        Dim home As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        Dim config As Func(Of String) = Function() Directory.GetFiles(home, "user.config", SearchOption.AllDirectories).FirstOrDefault()
        ' Group 1 keeps the setting's name up to its value tag, and group 3 is the True or False
        ' that follows.
        Dim firstStarts As New Regex("(""(AppFirstStart|FrmShowTextFirstStart|FrmFindInAllTablesFirstStart)""[^>]*>\s*<value>)(True|False)")
        For Each run As Integer In {1, 2}
            Dim start As New ProcessStartInfo("mono", "TCPLogger.exe reset") With {.UseShellExecute = False, .WorkingDirectory = Application.StartupPath}
            start.EnvironmentVariables("HOME") = home
            Using program As Process = Process.Start(start)
                ' The config is polled until it exists and all three flags read True, and only
                ' then is the program killed.
                WaitFor(Function() config() IsNot Nothing AndAlso firstStarts.Matches(File.ReadAllText(config())).Cast(Of Match).Count(Function(m) m.Groups(3).Value = "True") = 3, 30)
                program.Kill()
            End Using
            ' Every setting is written with its value, the ones still at their default too.
            Assert.Matches("""Encoding""[^>]*>\s*<value>UTF8<", File.ReadAllText(config()))
            ' All three flags are written back as False, so the second run must turn them True in
            ' an existing config and not only in a fresh one.
            File.WriteAllText(config(), firstStarts.Replace(File.ReadAllText(config()), "$1False"))
        Next
    End Sub

    <Fact>
    Public Sub DisconnectedClientsAreMarkedAndAllRemoved()
        ' With this option, closed peers keep their tabs, marked with "† " in front of the title.
        SetOption(Main.KeepDisconnectedClientsToolStripMenuItem, True)
        SetOption(Main.UseVPOSSeparationToolStripMenuItem, True)
        Using live As New Peer
            Dim named As New Peer
            named.SendAndWait("Named::x;;;")
            named.Dispose()
            Dim plain As New Peer
            plain.Dispose()
            ' The mark goes before the name, and the VPOS prefix stays after it.
            Assert.Equal("† " & named.Name & " - Named", UI(Function() named.Tab.Text))
            Assert.Contains("† " & named.Name & " - Named", Entries())
            Assert.Equal("† " & plain.Name, UI(Function() plain.Tab.Text))
            ' Only marked tabs are removed, so the live peer's tab stays.
            UI(Sub() Main.ToolStripBtnRemoveAllDisconnectedClients.PerformClick())
            Assert.Null(named.Tab)
            Assert.Null(plain.Tab)
            Assert.DoesNotContain(Entries(), Function(e) e.StartsWith("†"))
            Assert.NotNull(live.Tab)
        End Using
    End Sub
End Class
