Imports System.IO
Imports System.Net

' Stand-in for the vendor's licence web service, which cannot be reached here. It answers the SOAP
' Check_Key call of My_Test_Service/Reference.vb and knows no licence: every answer is empty, which
' the program takes as a refusal.
' Usage: mono LicenceStandIn.exe <port>
Module LicenceStandIn

    Const EmptyAnswer As String = "<?xml version=""1.0"" encoding=""utf-8""?>" &
        "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:tns=""urn:Testing_Service"">" &
        "<soap:Body soap:encodingStyle=""http://schemas.xmlsoap.org/soap/encoding/"">" &
        "<tns:Check_KeyResponse><return xsi:type=""xsd:string""></return></tns:Check_KeyResponse>" &
        "</soap:Body></soap:Envelope>"

    Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://localhost:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Licence stand-in on port " & args(0))
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Using reader As New StreamReader(context.Request.InputStream)
                Console.WriteLine(reader.ReadToEnd())
            End Using
            Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(EmptyAnswer)
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.ContentLength64 = bytes.Length
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub
End Module
