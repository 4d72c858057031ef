''' <summary>
''' Shows a web page in a window whose position, size and maximized state are restored when it loads
''' and saved to application settings when it closes. Pressing Escape closes the window in two ways.
''' The form's own key press handles it when the form has focus. A handler attached to the page body
''' after each page finishes loading handles it when the page has focus.
''' </summary>
Public Class FrmShowHtml
    Private Sub FrmShowHtml_Load(sender As Object, e As EventArgs) Handles Me.Load
        WebBrowser1.Font = New System.Drawing.Font("Courier New", 8, FontStyle.Regular)
        LoadOptions()
    End Sub

    Private Sub LoadOptions()
        ' On the first run the designer's default position and size are kept, because nothing has
        ' been saved yet. SaveOptions clears this flag on the first close.
        If My.Settings.FrmShowTextFirstStart = False Then
            Me.Left = My.Settings.FrmShowTextLeft
            Me.Top = My.Settings.FrmShowTextTop
            Me.Width = My.Settings.FrmShowTextWidth
            Me.Height = My.Settings.FrmShowTextHeight
            If My.Settings.FrmShowTextMaximized = True Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
        End If
    End Sub
    Private Sub SaveOptions()
        My.Settings.FrmShowTextFirstStart = False
        ' When minimized, only the first-start flag is written. The last saved position, size and
        ' maximized flag stay as they were.
        If Me.WindowState = FormWindowState.Minimized Then
            My.Settings.Save()
            Exit Sub
        End If
        ' While maximized the stored place and size are left alone, so restoring returns to the
        ' last normal ones.
        If Me.WindowState = FormWindowState.Maximized Then
            My.Settings.FrmShowTextMaximized = True
        Else
            My.Settings.FrmShowTextMaximized = False
            My.Settings.FrmShowTextLeft = Me.Left
            My.Settings.FrmShowTextTop = Me.Top
            My.Settings.FrmShowTextWidth = Me.Width
            My.Settings.FrmShowTextHeight = Me.Height
        End If
        My.Settings.Save()
    End Sub
    Private Sub FrmShowHtml_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Saving here covers every way the form can close, including Escape from either key handler.
    ''' </summary>
    Private Sub FrmShowHtml_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveOptions()
    End Sub

    ''' <summary>
    ''' The page body exists only after loading completes, so the handler is attached here and not
    ''' in Load.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        ' Wait for the page fully loads before
        ' invoking any method

        ' Register the KeyDown event handler
        ' On the document's body
        AddHandler WebBrowser1.Document.Body.KeyDown, _
            AddressOf WebBrowser1_KeyDown

    End Sub

    ''' <summary>
    ''' Raised by the HTML body, not the form. Keys typed while the page has focus go to the
    ''' document.
    ''' </summary>
    Private Sub WebBrowser1_KeyDown(sender As Object, e As System.Windows.Forms.HtmlElementEventArgs)

        ' Check if thePressed Key is Escape
        If e.KeyPressedCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
