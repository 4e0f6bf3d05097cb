' Stand-in for the activation web service (WebRegister, SOAP 1.1, namespace SeltanorWebRegister)
' that the Activation Wizard calls. It listens on localhost and refuses every request: the purchase
' code is never found, the product never valid, the status is "X", no licences, no key, nothing
' saved. Start: mono ActivationServer.exe [port]   (port 8731 when none is given; app.config and
' rs.ini of the wizard point there).
Public Class ActivationServer

    Public Const ServiceNamespace As String = "SeltanorWebRegister"

    ' The refusal each operation of the service answers with.
    Private Shared ReadOnly Refusals As New Dictionary(Of String, String) From {
        {"LocateCustomer", "false"}, {"IsProductValid", "false"}, {"CheckStatus", "X"},
        {"LicensePurchased", "0"}, {"LicenseRemaining", "0"}, {"HowManyTempDays", "0"},
        {"DaysRemaining", "0"}, {"isExpired", "True"}, {"IsFirstTime", "False"},
        {"GetExpiration", ""}, {"CustomerName", ""}, {"Register", ""}, {"Register_T", ""},
        {"SaveCustomerInfo", "err"}, {"SaveRegistationInfo", "err"}, {"UpdateStatusInfo", "err"}}

    Private ReadOnly listener As New HttpListener()

    Public Sub New(ByVal port As Integer)
        listener.Prefixes.Add("http://localhost:" & port & "/")
    End Sub

    Public Sub Start()
        listener.Start()
        Dim t As New Threading.Thread(AddressOf Serve)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub Serve()
        Do While listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = listener.GetContext()
            Catch ex As Exception
                Exit Do
            End Try
            Try
                Answer(ctx)
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        Loop
    End Sub

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        Dim op As String = ""
        Dim body As String
        Dim status As Integer = 200
        Try
            Dim doc As New XmlDocument()
            doc.Load(ctx.Request.InputStream)
            Dim ns As New XmlNamespaceManager(doc.NameTable)
            ns.AddNamespace("soap", "http://schemas.xmlsoap.org/soap/envelope/")
            Dim req As XmlElement = CType(doc.SelectSingleNode("/soap:Envelope/soap:Body/*", ns), XmlElement)
            If req IsNot Nothing AndAlso req.NamespaceURI = ServiceNamespace Then op = req.LocalName
        Catch ex As XmlException
        End Try
        If Refusals.ContainsKey(op) Then
            body = "<" & op & "Response xmlns=""" & ServiceNamespace & """><" & op & "Result>" &
                   Refusals(op) & "</" & op & "Result></" & op & "Response>"
        Else
            status = 500
            body = "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>Unknown operation</faultstring></soap:Fault>"
        End If
        Console.WriteLine(op & " -> " & If(status = 200, Refusals(op), "fault"))
        Dim bytes() As Byte = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
            body & "</soap:Body></soap:Envelope>")
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8731)
        Dim server As New ActivationServer(port)
        server.Start()
        Console.WriteLine("Activation server stand-in on http://localhost:" & port & "/ (refuses every request)")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Class
