' Stand-in for the registration web services (RegAuth and RegAuthV2) that the add-in's SOAP clients
' call. It listens on 127.0.0.1 and answers every call with a refusal: registration and login calls
' say "not registered" (an empty registration, status 0, -100 for a key query), an update query says
' there is no update, log and delete calls answer False. It grants nothing.
Imports System.Net
Imports System.Text
Imports System.Xml


Public Module Program
    Private ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly Service As XNamespace = "http://authws.prideto.example/"

    ''' <summary>LicenceServer [port]: serves http://127.0.0.1:port/ until stopped.</summary>
    Public Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8731)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("licence server stand-in on http://127.0.0.1:" & port & "/ (refuses every call)")
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Dim body As String = New IO.StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd()
                Dim operation As String = XDocument.Parse(body).Descendants(Soap + "Body").Elements().First().Name.LocalName
                Dim reply As Byte() = Encoding.UTF8.GetBytes(Answer(operation).ToString())
                ctx.Response.ContentType = "text/xml; charset=utf-8"
                ctx.Response.OutputStream.Write(reply, 0, reply.Length)
                Console.WriteLine(operation & ": refused")
            Catch ex As Exception
                ctx.Response.StatusCode = 400
                Console.WriteLine("bad request: " & ex.Message)
            End Try
            ctx.Response.Close()
        Loop
    End Sub

    ''' <summary>The refusal for one operation, as a SOAP 1.1 response.</summary>
    Public Function Answer(ByVal operation As String) As XDocument
        Dim result As New XElement(Service + (operation & "Result"))
        Select Case operation
            Case "RegAuth", "RegAuthV3"
                result.Value = "0"
            Case "RegQuery"
                result.Value = "-100"
            Case "SetUpdateLog", "SetUpdateLogV2", "SetUpdateLogV3", "DeleteUserLicense", "GetBBSLogState"
                result.Value = "false"
            Case "GetServiceDate"
                result.Value = XmlConvert.ToString(Date.Now, XmlDateTimeSerializationMode.Local)
            Case "GetUserInfo", "GetUpdateState"
                result = Nothing
        End Select
        Dim response As New XElement(Service + (operation & "Response"), result)
        If operation.StartsWith("RegAuth") Then response.Add(New XElement(Service + "RtnString", ""))
        Return New XDocument(New XDeclaration("1.0", "utf-8", Nothing), New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", Soap.NamespaceName), New XElement(Soap + "Body", response)))
    End Function
End Module
