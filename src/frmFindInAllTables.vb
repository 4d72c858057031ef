' A search window that looks through the grids on the pages of a tab control handed in by the
' caller and lists every row whose message cell contains the search text, ignoring case. Results
' go into a new DataTable bound to this window's grid, and clicking a result selects the original
' tab and scrolls its grid to the matching row. The tab control reference is the shared state
' between searching and navigating. Window place, size and maximized state are restored from
' settings on load and saved on closing, and Enter starts a search while Escape closes the window.
Imports System.Reflection
Public Class FrmFindInAllTables
    ''' <summary>
    ''' Reference to the caller's tab control; the search reads its pages, and the result click
    ''' changes its selected tab.
    ''' </summary>
    Private myTabControl As TabControl
    Public Sub New(ByRef tabCollection As TabControl)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        myTabControl = tabCollection
    End Sub

    Public Sub EnableDoubleBuffered(dgv As DataGridView)
        'DoubleBuffered is a protected Property of the DataGridView class
        'We can enable it in the inherited class
        'or use reflection to set it to true.
        'If we place this code in the form class, it will enable flicker-reducing, 
        'double-buffering on all datagridviews on the form.
        Dim dgvType As Type = dgv.GetType()
        Dim pi As PropertyInfo = dgvType.GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic)
        pi.SetValue(dgv, True, Nothing)
    End Sub

    Private Sub FrmFindInAllTables_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadOptions()
        EnableDoubleBuffered(DataGridView1)
    End Sub

    Private Sub LoadOptions()
        ' SaveOptions clears the first-start flag, so stored bounds apply only after one close;
        ' before that the designer's placement stands.
        If Not My.Settings.FrmFindInAllTablesFirstStart Then
            Left = My.Settings.FrmFindInAllTablesLeft
            Top = My.Settings.FrmFindInAllTablesTop
            Width = My.Settings.FrmFindInAllTablesWidth
            Height = My.Settings.FrmFindInAllTablesHeight

            If My.Settings.FrmFindInAllTablesMaximized Then
                WindowState = FormWindowState.Maximized
            Else
                WindowState = FormWindowState.Normal
            End If
        End If
    End Sub

    Private Sub SaveOptions()
        With My.Settings
            .FrmFindInAllTablesFirstStart = False
            ' A minimized window keeps the previously stored place, size and maximized flag; only
            ' the cleared first-start flag is written.
            If WindowState = FormWindowState.Minimized Then
                .Save()
                Exit Sub
            End If
            ' When maximized, the last normal place and size are kept so that un-maximizing later
            ' restores a sensible window.
            If WindowState = FormWindowState.Maximized Then
                .FrmFindInAllTablesMaximized = True
            Else
                .FrmFindInAllTablesMaximized = False
                .FrmFindInAllTablesLeft = Left
                .FrmFindInAllTablesTop = Top
                .FrmFindInAllTablesWidth = Width
                .FrmFindInAllTablesHeight = Height
            End If
            .Save()
        End With
    End Sub

    Private Sub FrmFindInAllTables_Resize(sender As Object, e As EventArgs) Handles Me.Resize, ToolStrip1.Resize
        ' Leaves 200 pixels for the other tool strip items, so a 654-wide strip gives a 454-wide
        ' text box. The minimum size holds that width where the strip's layout sizes the text box
        ' to its text (Mono).
        ToolStripTxtFindText.TextBox.MinimumSize = New Size(ToolStrip1.Width - 200, 0)
        ToolStripTxtFindText.Size = New Size(ToolStrip1.Width - 200, ToolStripTxtFindText.Height)
    End Sub

    Private Sub FrmFindInAllTables_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ToolStripTxtFindText.Focus()
    End Sub

    ''' <summary>
    ''' Column order matters because rows are added by position: the tab's Name, its Text, its
    ''' position in TabPages, then the first three cells of the grid row.
    ''' </summary>
    Private Function SearchInAllTables(searchText As String) As DataTable
        Dim searchTable As New DataTable
        With searchTable
            .TableName = "Search Results"
            .Columns.Add("Client Name", GetType(String))
            .Columns.Add("Tab Name", GetType(String))
            .Columns.Add("Table Index", GetType(Integer))
            .Columns.Add("Index", GetType(Integer))
            .Columns.Add("Date/time", GetType(Date))
            .Columns.Add("Message", GetType(String))
        End With

        For Each tab As TabPage In myTabControl.TabPages
            For Each ctrl As Control In tab.Controls
                ' Only the first DataGridView on a tab is searched; the Exit For below leaves the
                ' control loop after it.
                If TypeOf (ctrl) Is DataGridView Then
                    With CType(ctrl, DataGridView)
                        For i As Integer = 0 To .RowCount - 1
                            ' Convert.ToString turns an empty cell into an empty string, so such a
                            ' cell never matches non-empty search text.
                            Dim source As String = Convert.ToString(.Rows(i).Cells(2).Value)
                            source = source.ToLower
                            ' Both sides are lowercased, so "err" matches "Error opened".
                            If source.Contains(searchText.ToLower) Then
                                ' The second cell's value must convert to Date for the "Date/time"
                                ' column.
                                searchTable.Rows.Add(tab.Name, tab.Text, myTabControl.TabPages.IndexOf(tab), .Rows(i).Cells(0).Value, .Rows(i).Cells(1).Value, .Rows(i).Cells(2).Value)
                            End If
                        Next
                    End With
                    Exit For
                End If
            Next
        Next
        Return searchTable
    End Function

    Private Sub ToolStripBtnStart_Click(sender As Object, e As EventArgs) Handles ToolStripBtnStart.Click
        ' Empty text leaves the previous results in place.
        If ToolStripTxtFindText.Text = "" Then Exit Sub
        ' Input is disabled during the search and enabled again only after the results are bound.
        ToolStripBtnStart.Enabled = False
        ToolStripTxtFindText.Enabled = False
        Dim result As DataTable = SearchInAllTables(ToolStripTxtFindText.Text)

        With DataGridView1
            .DataSource = result
            ' The hidden column stays in the bound table because the click handler reads it by
            ' name.
            .Columns("Table Index").Visible = False
            ' The client column is shown only when the main form's connected-clients menu item is
            ' checked.
            If Not FrmMain.ShowConnectedClientsToolStripMenuItem.Checked Then
                .Columns("Client Name").Visible = False
            End If
            .AutoResizeColumns()
        End With
        ToolStripBtnStart.Enabled = True
        ToolStripTxtFindText.Enabled = True
    End Sub

    Private Sub DataGridView1_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseClick
        ' Clicks on the column header row have RowIndex -1 and carry no result.
        If e.RowIndex < 0 Then Exit Sub
        Dim index As Integer = 0
        With DataGridView1
            Try
                ' "Index" holds the first cell of the original row, used below to find that row
                ' again.
                index = .Rows(e.RowIndex).Cells("Index").Value
                ' "Table Index" is the tab's position recorded during the search.
                myTabControl.SelectTab(.Rows(e.RowIndex).Cells("Table Index").Value)
                Dim myTab As TabPage = myTabControl.SelectedTab
                For Each ctrl As Control In myTab.Controls
                    If TypeOf (ctrl) Is DataGridView Then
                        With CType(ctrl, DataGridView)
                            For i As Integer = 0 To .Rows.Count - 1
                                ' Every row whose first cell equals the index is selected in turn,
                                ' so the last match ends up as the current and first displayed
                                ' cell.
                                If .Rows(i).Cells(0).Value = index Then
                                    .CurrentCell = .Rows(i).Cells(0)
                                    .Rows(i).Cells(0).Selected = True
                                    .FirstDisplayedCell = .Rows(i).Cells(0)
                                End If
                            Next
                        End With
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try
        End With
    End Sub

    Private Sub DataGridView1_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        ' A double click runs the same navigation as a single click.
        DataGridView1_CellMouseClick(sender, e)
    End Sub

    Private Sub FrmFindInAllTables_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                ' PerformClick goes through the button handler, so its empty-text check applies to
                ' Enter as well.
                ToolStripBtnStart.PerformClick()
                e.Handled = True
            Case ChrW(Keys.Escape)
                Me.Close()
                e.Handled = True
        End Select
    End Sub

    Private Sub FrmFindInAllTables_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveOptions()
    End Sub

    Private Sub MenuExcelExport_Click(sender As Object, e As EventArgs) Handles MenuExcelExport.Click
        ' With no result rows there is nothing to export.
        If DataGridView1.RowCount < 1 Then Exit Sub
        Dim interf As New UserInterface
        Me.Cursor = Cursors.WaitCursor
        If Not interf.ExcelExport(DataGridView1) Then
            ' The cursor is reset before the message box so the box does not appear under a wait
            ' cursor.
            Me.Cursor = Cursors.Default
            MsgBox("The table could Not be exported To Excel!", vbExclamation, "Error")
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DataGridView1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView1.KeyPress
        ' Space selects the whole row of the current cell; marking it handled stops the grid's own
        ' handling of the key.
        If e.KeyChar = " " AndAlso DataGridView1.CurrentCell IsNot Nothing Then
            With DataGridView1
                Dim currRow As Integer = .CurrentCell.RowIndex
                .Rows(currRow).Selected = True
            End With
            e.Handled = True
        End If
    End Sub
End Class
