<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindNextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindInAllTablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuExcelExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.CalculatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DecodeJSONStringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowDetailsInHtmlViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowConnectedClientsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeepDisconnectedClientsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.UseVPOSSeparationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EncodingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Windows1252ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UTF7ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UTF8ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UTF32ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabelServerIP = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelSep1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripBtnStartComm = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabelPortNo = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTxtPortNo = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripBtnStart = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripBtnStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripBtnCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripBtnDeleteCurrentTab = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripBtnDeleteLogging = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripBtnRemoveAllDisconnectedClients = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripBtnResize = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripBtnFind = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripBtnChangeFont = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.TimerCheckConnections = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem, Me.TestToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(868, 24)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindToolStripMenuItem, Me.FindNextToolStripMenuItem, Me.ToolStripMenuItem2, Me.FindInAllTablesToolStripMenuItem, Me.ToolStripMenuItem1, Me.MenuExcelExport, Me.ToolStripMenuItem10, Me.CalculatorToolStripMenuItem, Me.DecodeJSONStringToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'FindToolStripMenuItem
        '
        Me.FindToolStripMenuItem.Image = Global.TCP_Logger.My.Resources.Resources.search_16
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FindToolStripMenuItem.Size = New System.Drawing.Size(294, 22)
        Me.FindToolStripMenuItem.Text = "Find..."
        '
        'FindNextToolStripMenuItem
        '
        Me.FindNextToolStripMenuItem.Name = "FindNextToolStripMenuItem"
        Me.FindNextToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.FindNextToolStripMenuItem.Size = New System.Drawing.Size(294, 22)
        Me.FindNextToolStripMenuItem.Text = "Find next"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(291, 6)
        '
        'FindInAllTablesToolStripMenuItem
        '
        Me.FindInAllTablesToolStripMenuItem.Name = "FindInAllTablesToolStripMenuItem"
        Me.FindInAllTablesToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.FindInAllTablesToolStripMenuItem.Size = New System.Drawing.Size(294, 22)
        Me.FindInAllTablesToolStripMenuItem.Text = "Find in all Tables..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(291, 6)
        '
        'MenuExcelExport
        '
        Me.MenuExcelExport.Image = CType(resources.GetObject("MenuExcelExport.Image"), System.Drawing.Image)
        Me.MenuExcelExport.Name = "MenuExcelExport"
        Me.MenuExcelExport.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.MenuExcelExport.Size = New System.Drawing.Size(294, 22)
        Me.MenuExcelExport.Text = "Excel Export"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(291, 6)
        '
        'CalculatorToolStripMenuItem
        '
        Me.CalculatorToolStripMenuItem.Name = "CalculatorToolStripMenuItem"
        Me.CalculatorToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CalculatorToolStripMenuItem.Size = New System.Drawing.Size(294, 22)
        Me.CalculatorToolStripMenuItem.Text = "Calculator"
        '
        'DecodeJSONStringToolStripMenuItem
        '
        Me.DecodeJSONStringToolStripMenuItem.Name = "DecodeJSONStringToolStripMenuItem"
        Me.DecodeJSONStringToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.DecodeJSONStringToolStripMenuItem.Size = New System.Drawing.Size(294, 22)
        Me.DecodeJSONStringToolStripMenuItem.Text = "Decode JSON String..."
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowDetailsInHtmlViewToolStripMenuItem, Me.ToolStripMenuItem4, Me.ShowConnectedClientsToolStripMenuItem, Me.KeepDisconnectedClientsToolStripMenuItem, Me.ToolStripMenuItem3, Me.UseVPOSSeparationToolStripMenuItem, Me.EncodingToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.ToolsToolStripMenuItem.Text = "Options"
        '
        'ShowDetailsInHtmlViewToolStripMenuItem
        '
        Me.ShowDetailsInHtmlViewToolStripMenuItem.CheckOnClick = True
        Me.ShowDetailsInHtmlViewToolStripMenuItem.Name = "ShowDetailsInHtmlViewToolStripMenuItem"
        Me.ShowDetailsInHtmlViewToolStripMenuItem.Size = New System.Drawing.Size(330, 22)
        Me.ShowDetailsInHtmlViewToolStripMenuItem.Text = "Show details in html view"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(327, 6)
        '
        'ShowConnectedClientsToolStripMenuItem
        '
        Me.ShowConnectedClientsToolStripMenuItem.CheckOnClick = True
        Me.ShowConnectedClientsToolStripMenuItem.Name = "ShowConnectedClientsToolStripMenuItem"
        Me.ShowConnectedClientsToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.ShowConnectedClientsToolStripMenuItem.Size = New System.Drawing.Size(330, 22)
        Me.ShowConnectedClientsToolStripMenuItem.Text = "Show connected clients"
        '
        'KeepDisconnectedClientsToolStripMenuItem
        '
        Me.KeepDisconnectedClientsToolStripMenuItem.CheckOnClick = True
        Me.KeepDisconnectedClientsToolStripMenuItem.Name = "KeepDisconnectedClientsToolStripMenuItem"
        Me.KeepDisconnectedClientsToolStripMenuItem.Size = New System.Drawing.Size(330, 22)
        Me.KeepDisconnectedClientsToolStripMenuItem.Text = "Keep disconnected clients"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(327, 6)
        '
        'UseVPOSSeparationToolStripMenuItem
        '
        Me.UseVPOSSeparationToolStripMenuItem.CheckOnClick = True
        Me.UseVPOSSeparationToolStripMenuItem.Name = "UseVPOSSeparationToolStripMenuItem"
        Me.UseVPOSSeparationToolStripMenuItem.Size = New System.Drawing.Size(330, 22)
        Me.UseVPOSSeparationToolStripMenuItem.Text = "Use VPOS separation"
        '
        'EncodingToolStripMenuItem
        '
        Me.EncodingToolStripMenuItem.CheckOnClick = True
        Me.EncodingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Windows1252ToolStripMenuItem, Me.UTF7ToolStripMenuItem, Me.UTF8ToolStripMenuItem, Me.UTF32ToolStripMenuItem, Me.DefaultToolStripMenuItem})
        Me.EncodingToolStripMenuItem.Name = "EncodingToolStripMenuItem"
        Me.EncodingToolStripMenuItem.Size = New System.Drawing.Size(330, 22)
        Me.EncodingToolStripMenuItem.Text = "Encoding"
        '
        'Windows1252ToolStripMenuItem
        '
        Me.Windows1252ToolStripMenuItem.Name = "Windows1252ToolStripMenuItem"
        Me.Windows1252ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.Windows1252ToolStripMenuItem.Text = "Windows-1252"
        '
        'UTF7ToolStripMenuItem
        '
        Me.UTF7ToolStripMenuItem.Name = "UTF7ToolStripMenuItem"
        Me.UTF7ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.UTF7ToolStripMenuItem.Text = "UTF7"
        '
        'UTF8ToolStripMenuItem
        '
        Me.UTF8ToolStripMenuItem.Name = "UTF8ToolStripMenuItem"
        Me.UTF8ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.UTF8ToolStripMenuItem.Text = "UTF8"
        '
        'UTF32ToolStripMenuItem
        '
        Me.UTF32ToolStripMenuItem.Name = "UTF32ToolStripMenuItem"
        Me.UTF32ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.UTF32ToolStripMenuItem.Text = "UTF32"
        '
        'DefaultToolStripMenuItem
        '
        Me.DefaultToolStripMenuItem.Name = "DefaultToolStripMenuItem"
        Me.DefaultToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DefaultToolStripMenuItem.Text = "Default"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.TestToolStripMenuItem.Text = "Test"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabelServerIP, Me.ToolStripStatusLabelSep1, Me.ToolStripStatusLabelStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 486)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(868, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabelServerIP
        '
        Me.ToolStripStatusLabelServerIP.Name = "ToolStripStatusLabelServerIP"
        Me.ToolStripStatusLabelServerIP.Size = New System.Drawing.Size(91, 17)
        Me.ToolStripStatusLabelServerIP.Text = "Server IP: 0.0.0.0"
        '
        'ToolStripStatusLabelSep1
        '
        Me.ToolStripStatusLabelSep1.Name = "ToolStripStatusLabelSep1"
        Me.ToolStripStatusLabelSep1.Size = New System.Drawing.Size(12, 17)
        Me.ToolStripStatusLabelSep1.Text = "-"
        '
        'ToolStripStatusLabelStatus
        '
        Me.ToolStripStatusLabelStatus.Name = "ToolStripStatusLabelStatus"
        Me.ToolStripStatusLabelStatus.Size = New System.Drawing.Size(43, 17)
        Me.ToolStripStatusLabelStatus.Text = "Offline"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ListBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(868, 462)
        Me.SplitContainer1.SplitterDistance = 147
        Me.SplitContainer1.TabIndex = 6
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(0, 0)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(147, 462)
        Me.ListBox1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(717, 462)
        Me.TableLayoutPanel1.TabIndex = 19
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripBtnStartComm, Me.ToolStripLabelPortNo, Me.ToolStripTxtPortNo, Me.ToolStripSeparator1, Me.ToolStripBtnStart, Me.ToolStripBtnStop, Me.ToolStripSeparator2, Me.ToolStripBtnCopy, Me.ToolStripSeparator5, Me.ToolStripBtnDeleteCurrentTab, Me.ToolStripBtnDeleteLogging, Me.ToolStripSeparator6, Me.ToolStripBtnRemoveAllDisconnectedClients, Me.ToolStripSeparator4, Me.ToolStripBtnResize, Me.ToolStripBtnFind, Me.ToolStripSeparator3, Me.ToolStripBtnChangeFont})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip1.Size = New System.Drawing.Size(868, 25)
        Me.ToolStrip1.TabIndex = 31
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripBtnStartComm
        '
        Me.ToolStripBtnStartComm.AutoToolTip = False
        Me.ToolStripBtnStartComm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnStartComm.Enabled = False
        Me.ToolStripBtnStartComm.Image = CType(resources.GetObject("ToolStripBtnStartComm.Image"), System.Drawing.Image)
        Me.ToolStripBtnStartComm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnStartComm.Name = "ToolStripBtnStartComm"
        Me.ToolStripBtnStartComm.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnStartComm.Text = "Start / Stop Communication"
        '
        'ToolStripLabelPortNo
        '
        Me.ToolStripLabelPortNo.Name = "ToolStripLabelPortNo"
        Me.ToolStripLabelPortNo.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripLabelPortNo.Text = "Port:"
        '
        'ToolStripTxtPortNo
        '
        Me.ToolStripTxtPortNo.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTxtPortNo.MaxLength = 5
        Me.ToolStripTxtPortNo.Name = "ToolStripTxtPortNo"
        Me.ToolStripTxtPortNo.Size = New System.Drawing.Size(100, 25)
        Me.ToolStripTxtPortNo.Text = "9998"
        Me.ToolStripTxtPortNo.ToolTipText = "TCP Port No."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripBtnStart
        '
        Me.ToolStripBtnStart.Image = CType(resources.GetObject("ToolStripBtnStart.Image"), System.Drawing.Image)
        Me.ToolStripBtnStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnStart.Name = "ToolStripBtnStart"
        Me.ToolStripBtnStart.Size = New System.Drawing.Size(51, 22)
        Me.ToolStripBtnStart.Text = "Start"
        Me.ToolStripBtnStart.ToolTipText = "Start Server"
        '
        'ToolStripBtnStop
        '
        Me.ToolStripBtnStop.Enabled = False
        Me.ToolStripBtnStop.Image = CType(resources.GetObject("ToolStripBtnStop.Image"), System.Drawing.Image)
        Me.ToolStripBtnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnStop.Name = "ToolStripBtnStop"
        Me.ToolStripBtnStop.Size = New System.Drawing.Size(51, 22)
        Me.ToolStripBtnStop.Text = "Stop"
        Me.ToolStripBtnStop.ToolTipText = "Stop Server"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripBtnCopy
        '
        Me.ToolStripBtnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnCopy.Image = CType(resources.GetObject("ToolStripBtnCopy.Image"), System.Drawing.Image)
        Me.ToolStripBtnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnCopy.Name = "ToolStripBtnCopy"
        Me.ToolStripBtnCopy.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnCopy.Text = "Copy communication"
        Me.ToolStripBtnCopy.ToolTipText = "Copy communication"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripBtnDeleteCurrentTab
        '
        Me.ToolStripBtnDeleteCurrentTab.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnDeleteCurrentTab.Image = CType(resources.GetObject("ToolStripBtnDeleteCurrentTab.Image"), System.Drawing.Image)
        Me.ToolStripBtnDeleteCurrentTab.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnDeleteCurrentTab.Name = "ToolStripBtnDeleteCurrentTab"
        Me.ToolStripBtnDeleteCurrentTab.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnDeleteCurrentTab.Text = "Delete current tab"
        '
        'ToolStripBtnDeleteLogging
        '
        Me.ToolStripBtnDeleteLogging.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnDeleteLogging.Image = CType(resources.GetObject("ToolStripBtnDeleteLogging.Image"), System.Drawing.Image)
        Me.ToolStripBtnDeleteLogging.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnDeleteLogging.Name = "ToolStripBtnDeleteLogging"
        Me.ToolStripBtnDeleteLogging.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnDeleteLogging.Text = "Delete logging"
        Me.ToolStripBtnDeleteLogging.ToolTipText = "Delete Logging (Strg + UMSCHALT + D)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripBtnRemoveAllDisconnectedClients
        '
        Me.ToolStripBtnRemoveAllDisconnectedClients.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnRemoveAllDisconnectedClients.Image = CType(resources.GetObject("ToolStripBtnRemoveAllDisconnectedClients.Image"), System.Drawing.Image)
        Me.ToolStripBtnRemoveAllDisconnectedClients.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnRemoveAllDisconnectedClients.Name = "ToolStripBtnRemoveAllDisconnectedClients"
        Me.ToolStripBtnRemoveAllDisconnectedClients.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnRemoveAllDisconnectedClients.Text = "Remove all disconnected clients"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripBtnResize
        '
        Me.ToolStripBtnResize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnResize.Image = CType(resources.GetObject("ToolStripBtnResize.Image"), System.Drawing.Image)
        Me.ToolStripBtnResize.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnResize.Name = "ToolStripBtnResize"
        Me.ToolStripBtnResize.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnResize.Text = "Resize Form "
        Me.ToolStripBtnResize.ToolTipText = "Resize Form"
        '
        'ToolStripBtnFind
        '
        Me.ToolStripBtnFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnFind.Image = CType(resources.GetObject("ToolStripBtnFind.Image"), System.Drawing.Image)
        Me.ToolStripBtnFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnFind.Name = "ToolStripBtnFind"
        Me.ToolStripBtnFind.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnFind.Text = "Find in all tables..."
        Me.ToolStripBtnFind.ToolTipText = "Find in all tables..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripBtnChangeFont
        '
        Me.ToolStripBtnChangeFont.CheckOnClick = True
        Me.ToolStripBtnChangeFont.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnChangeFont.Image = CType(resources.GetObject("ToolStripBtnChangeFont.Image"), System.Drawing.Image)
        Me.ToolStripBtnChangeFont.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnChangeFont.Name = "ToolStripBtnChangeFont"
        Me.ToolStripBtnChangeFont.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBtnChangeFont.Text = "Change font"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 33)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(862, 406)
        Me.TabControl1.TabIndex = 32
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.RichTextBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(854, 380)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Location = New System.Drawing.Point(3, 3)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(848, 374)
        Me.RichTextBox1.TabIndex = 33
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.WordWrap = False
        '
        'TimerCheckConnections
        '
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(868, 508)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MenuExcelExport As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As ToolStripSeparator
    Friend WithEvents CalculatorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabelServerIP As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabelSep1 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabelStatus As ToolStripStatusLabel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripBtnStartComm As ToolStripButton
    Friend WithEvents ToolStripLabelPortNo As ToolStripLabel
    Friend WithEvents ToolStripTxtPortNo As ToolStripTextBox
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripBtnStart As ToolStripButton
    Friend WithEvents ToolStripBtnStop As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripBtnCopy As ToolStripButton
    Friend WithEvents ToolStripBtnDeleteLogging As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripBtnResize As ToolStripButton
    Friend WithEvents ToolStripBtnFind As ToolStripButton
    Friend WithEvents TimerCheckConnections As Timer
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents ToolStripBtnChangeFont As ToolStripButton
    Friend WithEvents ToolStripBtnDeleteCurrentTab As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ShowDetailsInHtmlViewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TestToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FindToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FindInAllTablesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents FindNextToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents ShowConnectedClientsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents KeepDisconnectedClientsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripBtnRemoveAllDisconnectedClients As ToolStripButton
    Friend WithEvents DecodeJSONStringToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UseVPOSSeparationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EncodingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Windows1252ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UTF7ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UTF8ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UTF32ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DefaultToolStripMenuItem As ToolStripMenuItem
End Class
