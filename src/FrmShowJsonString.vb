''' <summary>
''' Shows text in a monospaced rich text box. One menu item replaces the text with the result of
''' FrmMain.DecodeJsonString, and another clears it. Clicked links open only after a yes or no
''' confirmation, and Escape closes the form.
''' </summary>
Public Class FrmShowJsonString
    Private Sub FrmShowJsonString_Load(sender As Object, e As EventArgs) Handles Me.Load
        RichTextBox1.Font = New System.Drawing.Font("Courier New", 8, FontStyle.Regular)
        RichTextBox1.DetectUrls = True
    End Sub

    Private Sub DecodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DecodeToolStripMenuItem.Click
        Dim strText As String
        strText = RichTextBox1.Text
        ' The whole box content goes through the decoder, and the result replaces it.
        strText = FrmMain.DecodeJsonString(strText)
        RichTextBox1.Text = strText
    End Sub

    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged
    End Sub

    Private Sub RichTextBox1_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        Dim Result As MsgBoxResult = MsgBox("Open external link?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If Result = MsgBoxResult.Yes Then
            ' Hands the link text to the shell, so it opens in the system's default handler for
            ' that kind of link.
            System.Diagnostics.Process.Start(e.LinkText)

        End If
    End Sub

    Private Sub ClearTextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearTextToolStripMenuItem.Click
        RichTextBox1.Text = ""
    End Sub

    Private Sub FrmShowJsonString_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
            e.Handled = True ' Tastendruck wurde bearbeitet, kein Signalton
        End If
    End Sub

    ''' <summary>
    ''' Assigning the same text again makes the box check any text set before the form appeared for
    ''' links.
    ''' </summary>
    Private Sub FrmShowJsonString_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim strText As String
        strText = RichTextBox1.Text
        RichTextBox1.DetectUrls = True
        RichTextBox1.Text = strText
    End Sub

End Class
