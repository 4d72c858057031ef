' Wraps one accepted TcpClient, gives it a display name and turns incoming data into events. The
' constructor starts a zero-byte asynchronous read, and each completion runs Read, which decodes
' everything waiting in the text encoding chosen in the settings, raises GotMessage, then starts
' the next read. SendData writes text and then probes the socket, so a closed peer is reported
' through Disconnected from the sending side as well. The infoText argument tells which check
' found the disconnect.
Imports System.Net.Sockets
Imports System.IO

Public Class ConnectedClient
    Private cli As TcpClient
    Private uniqueid As String
    Private myTabName As String

    Public Property Name
        Get
            Return uniqueid
        End Get
        Set(value)
            uniqueid = value
        End Set
    End Property

    Public Property TabName
        Get
            Return myTabName
        End Get
        Set(value)
            myTabName = value
        End Set
    End Property

    ''' <summary>
    ''' Gives out the wrapped client so callers can reach its socket and stream directly.
    ''' </summary>
    Public ReadOnly Property TCPClient As TcpClient
        Get
            Return cli
        End Get
    End Property

    Public Sub New(client As TcpClient)
        Dim random As New Random()
        Dim Randomstring As String = String.Empty
        ' Random.Next(65, 89) yields 65 to 88, so each of the eight characters is a capital letter
        ' from A to X.
        For i As Integer = 0 To 7
            Randomstring &= Chr(random.Next(65, 89))
        Next

        ' Cuts the endpoint text at its last colon to drop the port, so "host:port" becomes "host
        ' - " followed by the eight letters.
        Name = client.Client.RemoteEndPoint.ToString.Remove(client.Client.RemoteEndPoint.ToString.LastIndexOf(":")) & " - " & Randomstring
        cli = client
        ' A zero-length buffer makes the read only a signal that data has arrived or the
        ' connection ended; Read then pulls the actual text through a StreamReader.
        cli.GetStream().BeginRead(New Byte(0) {}, 0, 0, AddressOf Read, Nothing)
    End Sub
    Public Event GotMessage(message As String, client As ConnectedClient)
    Public Event Disconnected(client As ConnectedClient, infoText As String)

    Public Sub Read(ar As IAsyncResult)
        Try
            cli.GetStream().EndRead(ar)
            ' The zero-byte read also completes when the peer closes the connection; no data
            ' waits then.
            If cli.Available = 0 Then
                cli.Close()
                RaiseEvent Disconnected(Me, " - Read")
                Exit Sub
            End If
            Dim fulldata As String = ""
            ' If the setting matches none of these cases, fulldata stays empty and GotMessage is
            ' still raised with an empty string.
            Select Case My.Settings.Encoding
                Case "Windows-1252"
                    Dim sr As New StreamReader(cli.GetStream(), Text.Encoding.GetEncoding("Windows-1252"))
                    ' Each case gathers characters one by one until Peek reports -1, so a single
                    ' event carries all text read in this pass.
                    Do While sr.Peek() > -1
                        fulldata &= Convert.ToChar(sr.Read()).ToString()
                    Loop
                    fulldata = fulldata.Replace("Ã‚Â§", "§")
                    fulldata = fulldata.Replace("ÃƒÂ¼", "ü")
                    fulldata = fulldata.Replace("ÃƒÂ¤", "ä")
                    fulldata = fulldata.Replace("ÃƒÂ¶", "ö")
                    fulldata = fulldata.Replace("ÃƒÅ" & Chr(147), "Ü")
                    fulldata = fulldata.Replace("Ãƒâ€ž", "Ä")
                    fulldata = fulldata.Replace("Ãƒâ€" & Chr(147), "Ö")
                    fulldata = fulldata.Replace("Ã¢â€šÂ¬", "€")
                Case "UTF7"
                    Dim sr As New StreamReader(cli.GetStream(), Text.Encoding.UTF7)
                    Do While sr.Peek() > -1
                        fulldata &= Convert.ToChar(sr.Read()).ToString()
                    Loop
                Case "UTF8"
                    Dim sr As New StreamReader(cli.GetStream(), Text.Encoding.UTF8)
                    Do While sr.Peek() > -1
                        fulldata &= Convert.ToChar(sr.Read()).ToString()
                    Loop
                Case "UTF32"
                    Dim sr As New StreamReader(cli.GetStream(), Text.Encoding.UTF32)
                    Do While sr.Peek() > -1
                        fulldata &= Convert.ToChar(sr.Read()).ToString()
                    Loop
                Case "Default"
                    Dim sr As New StreamReader(cli.GetStream(), Text.Encoding.Default)
                    Do While sr.Peek() > -1
                        fulldata &= Convert.ToChar(sr.Read()).ToString()
                    Loop
            End Select
            RaiseEvent GotMessage(fulldata, Me)

            ' Re-arming the read here keeps the receive loop going; without it no later message
            ' would be seen.
            cli.GetStream().BeginRead(New Byte(0) {}, 0, 0, AddressOf Read, Nothing)
        Catch oEx As Exception
            ' Falls back to reading one line with the reader's default encoding; if that also
            ' throws, the connection is reported as lost.
            Try
                Dim sr As New StreamReader(cli.GetStream())
                Dim sMessage As String
                sMessage = sr.ReadLine()
                RaiseEvent GotMessage(sMessage, Me)

                cli.GetStream().BeginRead(New Byte(0) {}, 0, 0, AddressOf Read, Nothing)
            Catch
                RaiseEvent Disconnected(Me, " - Read")
            End Try
        End Try
    End Sub

    Public Sub SendData(message As String)
        ' Always writes in code page 1252, whatever encoding the settings choose for reading.
        Dim sw As New StreamWriter(cli.GetStream(), System.Text.Encoding.GetEncoding(1252))
        sw.Write(message)
        sw.Flush()

        If cli.Client.Poll(0, SelectMode.SelectRead) Then
            Dim buff As Byte() = New Byte(0) {}
            ' Peek leaves any waiting bytes in place for Read; a readable socket that returns 0
            ' bytes means the peer has closed.
            If cli.Client.Receive(buff, SocketFlags.Peek) = 0 Then
                RaiseEvent Disconnected(Me, " - Send c1")
            End If
        End If
        If Not cli.Client.Connected Then
            RaiseEvent Disconnected(Me, " - Send c2")
        End If
    End Sub

    ''' <summary>
    ''' Only closes the client and raises no Disconnected event.
    ''' </summary>
    Public Sub Close()
        cli.Close()
    End Sub
End Class
