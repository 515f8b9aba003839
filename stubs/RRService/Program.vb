' Stand-in for the RadioReference soap2 web service, which these machines cannot reach.
' It listens on 127.0.0.1 only and answers, in SOAP 1.1 rpc/encoded form, the one call the
' auto-configure dialog makes (getUserFeedBroadcasts), from a data file of accounts and their feeds.
' A wrong user name or password is answered with a SOAP fault, as the service does.
'
' Usage: mono RRService.exe <users.xml> [port]     (port defaults to 8089)
' The program finds it through the appSettings key RRWebServiceUrl in App.exe.config:
'   <add key="RRWebServiceUrl" value="http://127.0.0.1:8089/soap2/index.php" />

Option Compare Binary

Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml

''' <summary>
''' The stand-in service: loads the accounts, then answers requests until the process is ended.
''' </summary>
Module Program

    Private Const Soap2Ns As String = "http://api.radioreference.com/soap2"
    Private Const EnvNs As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const EncNs As String = "http://schemas.xmlsoap.org/soap/encoding/"
    Private Const XsiNs As String = "http://www.w3.org/2001/XMLSchema-instance"
    Private Const XsdNs As String = "http://www.w3.org/2001/XMLSchema"

    Private _Users As XElement

    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: mono RRService.exe <users.xml> [port]")
            Return 2
        End If
        _Users = XElement.Load(args(0))
        Dim Port As Integer = If(args.Length > 1, CInt(args(1)), 8089)

        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Listener.Start()
        Console.WriteLine("RadioReference service stand-in on http://127.0.0.1:" & Port & "/soap2/index.php")

        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Try
                Answer(Context)
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString)
                Try
                    Context.Response.Abort()
                Catch
                End Try
            End Try
        Loop
    End Function

    ''' <summary>
    ''' Reads one SOAP request and writes the response or the fault.
    ''' </summary>
    Private Sub Answer(Context As HttpListenerContext)
        If Context.Request.HttpMethod <> "POST" Then
            Context.Response.StatusCode = 405
            Context.Response.Close()
            Return
        End If

        Dim Request As New XmlDocument
        Try
            Request.Load(Context.Request.InputStream)
        Catch ex As XmlException
            WriteFault(Context, "SOAP-ENV:Client", "Bad Request")
            Return
        End Try

        Dim Ns As New XmlNamespaceManager(Request.NameTable)
        Ns.AddNamespace("env", EnvNs)
        Dim Body As XmlElement = CType(Request.SelectSingleNode("/env:Envelope/env:Body", Ns), XmlElement)
        Dim Call1 As XmlElement = If(Body Is Nothing, Nothing, Body.ChildNodes.OfType(Of XmlElement)().FirstOrDefault())
        If Call1 Is Nothing Then
            WriteFault(Context, "SOAP-ENV:Client", "Bad Request")
            Return
        End If

        Console.WriteLine(Call1.LocalName)
        Select Case Call1.LocalName
            Case "getUserFeedBroadcasts"
                Dim Auth As XmlElement = Resolve(Body, Call1.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(x) x.LocalName = "authInfo"))
                Dim User As XElement = CheckLogin(Auth)
                If User Is Nothing Then
                    WriteFault(Context, "SOAP-ENV:Client", "Invalid username or password")
                    Return
                End If
                WriteFeeds(Context, User)
            Case Else
                WriteFault(Context, "SOAP-ENV:Server", "Procedure '" & Call1.LocalName & "' not present")
        End Select
    End Sub

    ''' <summary>
    ''' An encoded parameter may be written in place or as href="#id" to a multi-ref element of the body.
    ''' </summary>
    Private Function Resolve(Body As XmlElement, Param As XmlElement) As XmlElement
        If Param Is Nothing Then Return Nothing
        Dim Href As String = Param.GetAttribute("href")
        If Href.StartsWith("#") Then
            Return Body.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(x) x.GetAttribute("id") = Href.Substring(1))
        End If
        Return Param
    End Function

    ''' <summary>
    ''' The account whose user name (any case) and password (exact) match, or Nothing.
    ''' </summary>
    Private Function CheckLogin(Auth As XmlElement) As XElement
        If Auth Is Nothing Then Return Nothing
        Dim Name As String = ChildText(Auth, "username")
        Dim Password As String = ChildText(Auth, "password")
        For Each u As XElement In _Users.Elements("user")
            If String.Equals(CStr(u.Attribute("name")), Name, StringComparison.OrdinalIgnoreCase) AndAlso
               CStr(u.Attribute("password")) = Password Then
                Return u
            End If
        Next
        Return Nothing
    End Function

    Private Function ChildText(Parent As XmlElement, Name As String) As String
        Dim e As XmlElement = Parent.ChildNodes.OfType(Of XmlElement)().FirstOrDefault(Function(x) x.LocalName = Name)
        Return If(e Is Nothing, Nothing, e.InnerText)
    End Function

    ''' <summary>
    ''' getUserFeedBroadcastsResponse: a SOAP-ENC array of userFeedBroadcast items, one per feed of the account.
    ''' </summary>
    Private Sub WriteFeeds(Context As HttpListenerContext, User As XElement)
        Dim Feeds As List(Of XElement) = User.Elements("feed").ToList
        WriteEnvelope(Context, 200,
            Sub(w)
                w.WriteStartElement("ns1", "getUserFeedBroadcastsResponse", Soap2Ns)
                w.WriteStartElement("return")
                w.WriteAttributeString("SOAP-ENC", "arrayType", EncNs, "ns1:userFeedBroadcast[" & Feeds.Count & "]")
                w.WriteAttributeString("xsi", "type", XsiNs, "SOAP-ENC:Array")
                For Each f As XElement In Feeds
                    w.WriteStartElement("item")
                    w.WriteAttributeString("xsi", "type", XsiNs, "ns1:userFeedBroadcast")
                    Value(w, "feedId", "xsd:int", CStr(f.Attribute("id")))
                    Value(w, "descr", "xsd:string", CStr(f.Attribute("descr")))
                    Value(w, "hostname", "xsd:string", CStr(f.Attribute("hostname")))
                    Value(w, "port", "xsd:int", CStr(f.Attribute("port")))
                    Value(w, "mount", "xsd:string", CStr(f.Attribute("mount")))
                    Value(w, "password", "xsd:string", CStr(f.Attribute("password")))
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                w.WriteEndElement()
            End Sub)
    End Sub

    Private Sub Value(w As XmlWriter, Name As String, XsdType As String, Text As String)
        w.WriteStartElement(Name)
        w.WriteAttributeString("xsi", "type", XsiNs, XsdType)
        w.WriteString(If(Text, String.Empty))
        w.WriteEndElement()
    End Sub

    ''' <summary>
    ''' SOAP 1.1 fault, sent with HTTP status 500.
    ''' </summary>
    Private Sub WriteFault(Context As HttpListenerContext, Code As String, Text As String)
        WriteEnvelope(Context, 500,
            Sub(w)
                w.WriteStartElement("SOAP-ENV", "Fault", EnvNs)
                w.WriteElementString("faultcode", Code)
                w.WriteElementString("faultstring", Text)
                w.WriteEndElement()
            End Sub)
    End Sub

    Private Sub WriteEnvelope(Context As HttpListenerContext, Status As Integer, WriteBody As Action(Of XmlWriter))
        Dim ms As New MemoryStream
        Using w As XmlWriter = XmlWriter.Create(ms, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            w.WriteStartDocument()
            w.WriteStartElement("SOAP-ENV", "Envelope", EnvNs)
            w.WriteAttributeString("xmlns", "ns1", Nothing, Soap2Ns)
            w.WriteAttributeString("xmlns", "xsd", Nothing, XsdNs)
            w.WriteAttributeString("xmlns", "xsi", Nothing, XsiNs)
            w.WriteAttributeString("xmlns", "SOAP-ENC", Nothing, EncNs)
            w.WriteAttributeString("SOAP-ENV", "encodingStyle", EnvNs, EncNs)
            w.WriteStartElement("SOAP-ENV", "Body", EnvNs)
            WriteBody(w)
            w.WriteEndElement()
            w.WriteEndElement()
        End Using
        Dim Bytes As Byte() = ms.ToArray
        Context.Response.StatusCode = Status
        Context.Response.ContentType = "text/xml; charset=utf-8"
        Context.Response.ContentLength64 = Bytes.Length
        Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
        Context.Response.Close()
    End Sub

End Module
