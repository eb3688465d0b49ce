Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Xml.Linq

''' <summary>
''' Stand-in for the licence server behind RegService1, for runs and tests on this machine only.
''' It listens on 127.0.0.1 (port from the first argument, default 8642) and answers the two SOAP 1.1
''' operations that CadenzoDLL calls, SetCSM and SendRCsToEmail, and nothing else. Like any
''' licence server's stand-in it always refuses: it unlocks nothing and knows no code or address.
''' </summary>
Module Program
    ReadOnly soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    ReadOnly ns As XNamespace = "RegService1"

    Sub Main(ByVal args() As String)
        Dim port As String = If(args.Length > 0, args(0), "8642")
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("RegService stand-in on http://127.0.0.1:" & port & "/RegService1.asmx")
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Answer(ctx)
            Catch ex As Exception
                ctx.Response.StatusCode = 500
            End Try
            ctx.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        Dim request As XElement = XDocument.Load(ctx.Request.InputStream).Root.Element(soap + "Body").Elements.First
        Dim result As New XElement(ns + (request.Name.LocalName & "Response"))
        Select Case request.Name.LocalName
            Case "SetCSM"
                ' -2: not a code of seven letters or digits; -3: a code this server does not know.
                Dim code As String = CStr(request.Element(ns + "sRC"))
                result.Add(New XElement(ns + "SetCSMResult", If(Regex.IsMatch(If(code, ""), "^[A-Za-z0-9]{7}$"), -3, -2)))
                result.Add(New XElement(ns + "sOut", Enumerable.Range(0, 16).Select(Function(i) New XElement(ns + "string", ""))))
            Case "SendRCsToEmail"
                ' -2: not an e-mail address; -1: an address this server does not know.
                Dim mail As String = CStr(request.Element(ns + "sEmail"))
                result.Add(New XElement(ns + "SendRCsToEmailResult", If(Regex.IsMatch(If(mail, ""), "^[^@\s]+@[^@\s]+\.[^@\s]+$"), -1, -2)))
            Case Else
                ctx.Response.StatusCode = 404
                Return
        End Select
        Dim body As Byte() = Text.Encoding.UTF8.GetBytes(New XDocument(New XElement(soap + "Envelope", New XElement(soap + "Body", result))).ToString)
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.OutputStream.Write(body, 0, body.Length)
    End Sub
End Module
