Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml

''' <summary>
''' Stand-in for the licence web service. It answers the SOAP operation GeneratateLicence on
''' 127.0.0.1 and always refuses: the licence it returns is empty. It never hands out a key.
''' Each request is written to the console and kept in Requests.
''' </summary>
Public Module LicenceService

    Public Const DefaultPrefix As String = "http://127.0.0.1:8731/"
    Private Const ServiceNamespace As String = "http://licence.vendor.example/"

    ''' <summary>
    ''' The licence code and computer name of each request, in the order they came.
    ''' </summary>
    Public ReadOnly Requests As New List(Of String())

    Public Sub Main(ByVal args() As String)
        Dim listener As HttpListener = Start(If(args.Length > 0, args(0), DefaultPrefix))
        Console.WriteLine("Licence service stand-in listening on " & listener.Prefixes.First() & "; Ctrl+C ends it.")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Starts answering on the given prefix in the background and returns the listener.
    ''' </summary>
    Public Function Start(ByVal prefix As String) As HttpListener
        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        Dim worker As New Threading.Thread(Sub() Serve(listener))
        worker.IsBackground = True
        worker.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As HttpListener)
        Do While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As HttpListenerException
                Return
            Catch ex As ObjectDisposedException
                Return
            End Try
            Answer(context)
        Loop
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim request As New XmlDocument()
        request.Load(context.Request.InputStream)
        Dim names As New XmlNamespaceManager(request.NameTable)
        names.AddNamespace("l", ServiceNamespace)
        Dim operation As XmlNode = request.SelectSingleNode("//l:GeneratateLicence", names)
        Dim response As String
        If operation Is Nothing Then
            context.Response.StatusCode = 500
            response = Envelope("<soap:Fault><faultcode>soap:Client</faultcode><faultstring>Unknown operation</faultstring></soap:Fault>")
        Else
            Dim code As String = operation.SelectSingleNode("l:licenceCode", names).InnerText
            Dim computer As String = operation.SelectSingleNode("l:computerName", names).InnerText
            SyncLock Requests
                Requests.Add(New String() {code, computer})
            End SyncLock
            Console.WriteLine("GeneratateLicence(" & code & ", " & computer & "): refused")
            response = Envelope("<GeneratateLicenceResponse xmlns=""" & ServiceNamespace & """><GeneratateLicenceResult /></GeneratateLicenceResponse>")
        End If
        Dim body() As Byte = Encoding.UTF8.GetBytes(response)
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = body.Length
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub

    Private Function Envelope(ByVal content As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?>" & _
            "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" & _
            content & "</soap:Body></soap:Envelope>"
    End Function

End Module
