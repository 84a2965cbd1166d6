' Stand-in for the Lengow service, which can't be reached here: a small HTTP server on 127.0.0.1
' that serves the orders of a period from an orders file and takes the actions sent on an order,
' changing that order's status in the file.
'   GET /{start yyyy-MM-dd}/{end yyyy-MM-dd}/{idFlux}/orders/commands/
'   GET /{idFlux}/{marketplace}/{order id}/{accept|refuse|ship|cancel|refund}/[?tracking=...]

Public Class cLengowServer
    Private Shared ReadOnly actionStatus As New Dictionary(Of String, String) From {
        {"accept", "accepted"}, {"refuse", "refused"}, {"ship", "shipped"}, {"cancel", "canceled"}, {"refund", "refunded"}}

    Private ReadOnly ordersFile As String
    Private ReadOnly listener As New HttpListener()

    ''' <summary>
    ''' Usage: LengowServer.exe ordersFile [port]; the default port is 8765.
    ''' </summary>
    Public Shared Sub Main(ByVal args As String())
        Dim server As New cLengowServer(args(0), If(args.Length > 1, CInt(args(1)), 8765))
        Console.WriteLine("Lengow stand-in on {0}, orders from {1}", server.listener.Prefixes.First(), args(0))
        server.Serve()
    End Sub

    Public Sub New(ByVal ordersFile As String, ByVal port As Integer)
        Me.ordersFile = ordersFile
        listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", port))
        listener.Start()
    End Sub

    ''' <summary>
    ''' Answers requests until Stop is called.
    ''' </summary>
    Public Sub Serve()
        While listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = listener.GetContext()
            Catch ex As HttpListenerException
                Exit While
            Catch ex As ObjectDisposedException
                Exit While
            End Try
            Dim code As Integer = 200
            Dim answer As String
            SyncLock Me
                answer = Handle(ctx.Request.Url.AbsolutePath.Trim("/"c).Split("/"c), ctx.Request.QueryString("tracking"), code)
            End SyncLock
            Dim body As Byte() = Text.Encoding.UTF8.GetBytes(answer)
            ctx.Response.StatusCode = code
            ctx.Response.ContentType = If(answer.StartsWith("<"), "text/xml; charset=utf-8", "text/plain; charset=utf-8")
            ctx.Response.OutputStream.Write(body, 0, body.Length)
            ctx.Response.Close()
        End While
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Function Handle(ByVal parts As String(), ByVal tracking As String, ByRef code As Integer) As String
        Dim doc As XDocument = XDocument.Load(ordersFile)
        Dim orders = doc.Descendants("commande").ToList()

        If parts.Length = 5 AndAlso parts(3) = "orders" AndAlso parts(4) = "commands" Then
            Dim first As Date = Date.ParseExact(parts(0), "yyyy-MM-dd", Nothing)
            Dim last As Date = Date.ParseExact(parts(1), "yyyy-MM-dd", Nothing)
            Dim inPeriod = orders.Where(Function(o) CDate(o.Element("com_purchase_date").Value).Date >= first AndAlso
                                                   CDate(o.Element("com_purchase_date").Value).Date <= last).ToList()
            Return New XElement("lengow", New XElement("countCommandes", inPeriod.Count), New XElement("commandes", inPeriod)).ToString()
        End If

        If parts.Length = 4 AndAlso actionStatus.ContainsKey(parts(3)) Then
            Dim order = orders.FirstOrDefault(Function(o) o.Element("com_refid").Value = parts(2) AndAlso
                                                         String.Equals(o.Element("marketplace").Value, parts(1), StringComparison.OrdinalIgnoreCase))
            If order Is Nothing Then
                code = 404
                Return "Commande inconnue: " & parts(2)
            End If
            order.SetElementValue("status", actionStatus(parts(3)))
            If tracking IsNot Nothing Then order.SetElementValue("tracking", tracking)
            doc.Save(ordersFile)
            Return String.Format("{0} {1}: {2}", parts(3), parts(2), actionStatus(parts(3)))
        End If

        code = 404
        Return "Adresse inconnue"
    End Function
End Class
