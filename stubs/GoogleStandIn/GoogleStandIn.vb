Imports System.IO
Imports System.Net

' Stand-in for Google Sheets and for a profile's Apps Script web app, which cannot be reached here.
' It serves the sheets of one folder, sheet ID as file name (ID.csv), on 127.0.0.1:
'   GET or HEAD spreadsheets/d/ID/export?format=csv   the sheet as CSV, with its Content-Length
'   GET macros/s/ID/exec?set=row;col;value           writes value into that cell of sheet ID (row 0
'                                                    the header line, columns from 0), growing it
'   GET anything else                                200, for the connection check
' Usage: mono GoogleStandIn.exe <port> <folder>
Module GoogleStandIn

    Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Google stand-in on port " & args(0) & ", sheets in " & args(1))
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context, args(1))
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Sub Answer(context As HttpListenerContext, folder As String)
        Dim parts As String() = context.Request.Url.AbsolutePath.Trim("/"c).Split("/"c)
        Dim answerText As String = "OK"
        If parts.Length = 4 AndAlso parts(0) = "spreadsheets" AndAlso parts(3) = "export" Then
            Dim sheet As String = Path.Combine(folder, parts(2) & ".csv")
            If Not File.Exists(sheet) Then
                context.Response.StatusCode = 404
                Return
            End If
            Dim bytes As Byte() = File.ReadAllBytes(sheet)
            context.Response.ContentType = "text/csv"
            context.Response.ContentLength64 = bytes.Length
            If context.Request.HttpMethod <> "HEAD" Then context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            Return
        ElseIf parts.Length = 4 AndAlso parts(0) = "macros" AndAlso parts(3) = "exec" Then
            Dim sheet As String = Path.Combine(folder, parts(2) & ".csv")
            Dim cell As String() = context.Request.QueryString("set").Split(New Char() {";"c}, 3)
            Dim row As Integer = CInt(cell(0)), column As Integer = CInt(cell(1))
            Dim rows = Csv.Parse(File.ReadAllText(sheet))
            While rows.Count <= row
                rows.Add(New List(Of String))
            End While
            Dim width As Integer = Math.Max(column + 1, rows.Max(Function(r) r.Count))
            For Each r In rows
                While r.Count < width
                    r.Add("")
                End While
            Next
            rows(row)(column) = cell(2)
            File.WriteAllText(sheet, Csv.Format(rows))
            answerText = "Done"
        End If
        Dim answerBytes As Byte() = Text.Encoding.UTF8.GetBytes(answerText)
        context.Response.ContentLength64 = answerBytes.Length
        context.Response.OutputStream.Write(answerBytes, 0, answerBytes.Length)
    End Sub
End Module
