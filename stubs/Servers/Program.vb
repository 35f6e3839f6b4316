' Stands in for the outside web services that RalmeVio reaches through its own SOAP proxies,
' none of which can be had here. One HttpListener on 127.0.0.1 answers each service under the path
' of its address in RalmeVio's My.Settings:
'   /MerchantWARE/ws/RetailTransaction/TXRetail.asmx  card payments (MerchantWARE TXRetail): a
'                                                     billing service, so a plain stand-in that
'                                                     declines every transaction
'   /axis/cciCheck.jws                                claim scrubbing (ClaimScrubbing.cciCheckService)
'   /rxws/rx.asmx                                     e-prescribing (MDToolbox.rx)
' Usage: mono Servers.exe [port]   (default 8790). It runs until it is stopped.

Imports System.IO
Imports System.Net
Imports System.Text

Public Module Program

    Public Const DefaultPort As Integer = 8790

    Public Sub Main(args As String())
        Dim port As Integer = DefaultPort
        If args.Length > 0 Then port = CInt(args(0))
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("Servers listening on http://127.0.0.1:" & port & "/")
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Handle(ctx)
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
                Try
                    ctx.Response.Abort()
                Catch
                End Try
            End Try
        Loop
    End Sub

    Private Sub Handle(ctx As HttpListenerContext)
        Dim path As String = ctx.Request.Url.AbsolutePath.ToLowerInvariant()
        Dim body As String
        Using rd As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
            body = rd.ReadToEnd()
        End Using
        Dim reply As Soap.Reply
        Select Case path
            Case "/merchantware/ws/retailtransaction/txretail.asmx"
                reply = MerchantWare.Answer(body)
            Case "/axis/ccicheck.jws"
                reply = ClaimScrub.Answer(body)
            Case "/rxws/rx.asmx"
                reply = MDToolboxRx.Answer(body)
            Case Else
                reply = New Soap.Reply With {.Status = 404, .Xml = ""}
        End Select
        Console.WriteLine(ctx.Request.HttpMethod & " " & ctx.Request.Url.AbsolutePath & " -> " & reply.Status)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(reply.Xml)
        ctx.Response.StatusCode = reply.Status
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.OutputStream.Close()
    End Sub

End Module
