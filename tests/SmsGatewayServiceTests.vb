Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports AllDataObjects.com.belleren.soap
Imports Xunit

' The SMS gateway's SOAP client, pointed at a listener on this machine that answers as the gateway does.
Public Class SmsGatewayServiceTests

    Private Shared requestBody As String

    Private Shared Function Serve(ByVal reply As String) As String
        Dim port As Integer = New Random().Next(20000, 60000)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim worker As New Thread(Sub()
                                     Dim ctx = listener.GetContext()
                                     Using r As New StreamReader(ctx.Request.InputStream)
                                         requestBody = r.ReadToEnd()
                                     End Using
                                     Dim bytes = Encoding.UTF8.GetBytes(reply)
                                     ctx.Response.ContentType = "text/xml; charset=utf-8"
                                     ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                     ctx.Response.Close()
                                 End Sub)
        worker.Start()
        Return "http://127.0.0.1:" & port & "/"
    End Function

    <Fact>
    Public Sub SendSmsFromPostsTheMessageAndReturnsTheGatewaysCode()
        Dim reply = "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">" &
            "<soapenv:Body><ns1:SendSmsFromResponse soapenv:encodingStyle=""http://schemas.xmlsoap.org/soap/encoding/"" xmlns:ns1=""http://soap.belleren.com/soap/services/SmsGateway"">" &
            "<SendSmsFromReturn xsi:type=""xsd:int"">7</SendSmsFromReturn></ns1:SendSmsFromResponse></soapenv:Body></soapenv:Envelope>"
        Dim svc As New SmsGatewayService()
        svc.Url = Serve(reply)
        Dim result = svc.SendSmsFrom("0400000000", "clinic", "Your appointment is at 10:00", "user", "pwd")
        Assert.Equal(7, result)
        Assert.Contains("Your appointment is at 10:00", requestBody)
        Assert.Contains("SendSmsFrom", requestBody)
    End Sub

End Class
