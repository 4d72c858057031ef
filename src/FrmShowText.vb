''' <summary>
''' Shows text in a RichTextBox with clickable links and keeps the window's place, size and
''' maximized state in the application settings between runs. Load applies the saved layout once a
''' first start has been recorded, and FormClosing writes it back. Escape closes the window, and
''' clicking a link opens it only after the user confirms.
''' </summary>
Public Class FrmShowText

    Private Sub FrmShowText_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RichTextBox1.Font = New System.Drawing.Font("Courier New", 8, FontStyle.Regular)
        RichTextBox1.DetectUrls = True
        LoadOptions()
    End Sub

    Private Sub LoadOptions()
        ' On the very first start nothing is stored yet, so the designer's layout stays.
        If My.Settings.FrmShowTextFirstStart = False Then
            Me.Left = My.Settings.FrmShowTextLeft
            Me.Top = My.Settings.FrmShowTextTop
            Me.Width = My.Settings.FrmShowTextWidth
            Me.Height = My.Settings.FrmShowTextHeight
            ' The bounds hold the last normal place and size, so a maximized window still restores
            ' to them.
            If My.Settings.FrmShowTextMaximized = True Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
        End If
    End Sub

    Private Sub SaveOptions()
        My.Settings.FrmShowTextFirstStart = False
        ' A minimized window has no useful bounds, so only the first-start flag is stored.
        If Me.WindowState = FormWindowState.Minimized Then
            My.Settings.Save()
            Exit Sub
        End If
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

    Private Sub FrmShowText_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True
        End If
    End Sub

    Private Sub FrmShowText_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        SaveOptions()
    End Sub

    Private Sub FrmShowText_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim oldtext As String
        oldtext = RichTextBox1.Text
        ' Assigning the text again after turning on DetectUrls makes the control look for links in
        ' text that was set before the form was shown.
        RichTextBox1.DetectUrls = True
        RichTextBox1.Text = oldtext
    End Sub

    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged

    End Sub

    Private Sub RichTextBox1_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        Dim RetVal As MsgBoxResult
        RetVal = MsgBox("Open external link?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If RetVal = MsgBoxResult.Yes Then
            ' Hands the clicked text to the shell, which opens it with whatever program is
            ' registered for it.
            Process.Start(e.LinkText)
        End If
    End Sub
End Class
