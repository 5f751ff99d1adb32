Imports System.Net
Imports System.Net.Sockets

' A mail server on loopback for the tests: it takes every message and records its recipients and
' its text.
Public Class SmtpSink
    ''' <summary>
    ''' The listener binds port 0, so the system picks a free port; UseProfile writes it into each
    ''' profile's SEA_Port setting.
    ''' </summary>
    Public ReadOnly Port As Integer
    ''' <summary>
    ''' Filled on the serving thread under a lock on the list itself; UseProfile clears it, so a
    ''' test reads only the mail its own steps sent.
    ''' </summary>
    Public ReadOnly Received As New List(Of (Recipients As List(Of String), Text As String))
    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)

    Public Sub New()
        listener.Start()
        Port = CType(listener.LocalEndpoint, IPEndPoint).Port
        ' A background thread, so the endless accept loop never keeps the test process running.
        Dim serving As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        serving.Start()
    End Sub

    Private Sub Serve()
        Do
            ' One client at a time: the next connection is accepted only after this one sends QUIT
            ' or closes.
            Using client = listener.AcceptTcpClient(), stream = client.GetStream(),
                  reader As New IO.StreamReader(stream), writer As New IO.StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
                writer.WriteLine("220 sink")
                Dim recipients As New List(Of String)
                Do
                    Dim command As String = reader.ReadLine()
                    If command Is Nothing OrElse command.StartsWith("QUIT") Then Exit Do
                    ' Substring(8) skips the command word, and the trim strips angle brackets and
                    ' spaces, so "RCPT TO: <x>" records x.
                    If command.StartsWith("RCPT TO:") Then recipients.Add(command.Substring(8).Trim("<"c, ">"c, " "c))
                    If command.StartsWith("DATA") Then
                        writer.WriteLine("354 go on")
                        Dim text As New Text.StringBuilder()
                        Dim line As String = reader.ReadLine()
                        ' Body lines are kept as sent until the lone dot that ends DATA.
                        While line <> "."
                            text.AppendLine(line)
                            line = reader.ReadLine()
                        End While
                        SyncLock Received
                            Received.Add((recipients, text.ToString()))
                        End SyncLock
                        ' A new list, because the recorded message keeps the old one; a second
                        ' message in the same session starts with no recipients.
                        recipients = New List(Of String)
                    End If
                    ' EHLO, MAIL, RCPT and the end of DATA all get the same 250 reply.
                    writer.WriteLine("250 OK")
                Loop
                writer.WriteLine("221 bye")
            End Using
        Loop
    End Sub
End Class
