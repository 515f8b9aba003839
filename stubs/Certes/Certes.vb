' A stand-in for the Certes ACME client library: only the members the program calls, written from
' its callers. It talks real ACME (RFC 8555) with ES256-signed JWS requests over HTTPS.

Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Web.Script.Serialization
Imports Certes.Acme
Imports Org.BouncyCastle.Asn1.Sec
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Digests
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Crypto.Signers
Imports Org.BouncyCastle.OpenSsl
Imports Org.BouncyCastle.Security

Namespace Certes

    ''' <summary>
    ''' Key algorithms KeyFactory.NewKey can create; ES256 is ECDSA on P-256 with SHA-256.
    ''' </summary>
    Public Enum KeyAlgorithm
        ES256
    End Enum

    ''' <summary>
    ''' A private key used for the ACME account or for a certificate.
    ''' </summary>
    Public Interface IKey
        ''' <summary>
        ''' The private key as PEM text, which KeyFactory.FromPem reads back.
        ''' </summary>
        Function ToPem() As String
    End Interface

    ''' <summary>
    ''' Creates keys and reads them from PEM text.
    ''' </summary>
    Public NotInheritable Class KeyFactory

        Private Sub New()
        End Sub

        Public Shared Function NewKey(algorithm As KeyAlgorithm) As IKey
            Dim Generator As New ECKeyPairGenerator("EC")
            Generator.Init(New ECKeyGenerationParameters(SecObjectIdentifiers.SecP256r1, New SecureRandom))
            Return New EcKey(Generator.GenerateKeyPair())
        End Function

        ''' <summary>
        ''' Reads an EC private key in SEC1 ("EC PRIVATE KEY") or PKCS#8 ("PRIVATE KEY") form.
        ''' </summary>
        Public Shared Function FromPem(pem As String) As IKey
            Dim Obj As Object = New PemReader(New StringReader(pem)).ReadObject()
            If TypeOf Obj Is AsymmetricCipherKeyPair Then Return New EcKey(CType(Obj, AsymmetricCipherKeyPair))
            Dim PrivateKey As ECPrivateKeyParameters = CType(Obj, ECPrivateKeyParameters)
            Dim PublicKey As New ECPublicKeyParameters(PrivateKey.Parameters.G.Multiply(PrivateKey.D).Normalize(), PrivateKey.Parameters)
            Return New EcKey(New AsymmetricCipherKeyPair(PublicKey, PrivateKey))
        End Function

    End Class

    ''' <summary>
    ''' A P-256 key pair: signs JWS requests and CSRs and gives its JWK and thumbprint.
    ''' </summary>
    Friend Class EcKey
        Implements IKey

        Friend ReadOnly KeyPair As AsymmetricCipherKeyPair

        Friend Sub New(KeyPair As AsymmetricCipherKeyPair)
            Me.KeyPair = KeyPair
        End Sub

        Public Function ToPem() As String Implements IKey.ToPem
            Dim Writer As New StringWriter
            Dim Pem As New PemWriter(Writer)
            Pem.WriteObject(KeyPair.Private)
            Pem.Writer.Flush()
            Return Writer.ToString
        End Function

        ''' <summary>
        ''' The public JWK with its members in the lexicographic order RFC 7638 needs for the
        ''' thumbprint.
        ''' </summary>
        Friend Function Jwk() As String
            Dim Q = CType(KeyPair.Public, ECPublicKeyParameters).Q.Normalize()
            Return "{""crv"":""P-256"",""kty"":""EC"",""x"":""" & Base64Url(Q.AffineXCoord.GetEncoded()) & """,""y"":""" & Base64Url(Q.AffineYCoord.GetEncoded()) & """}"
        End Function

        Friend Function Thumbprint() As String
            Return Base64Url(Sha256(Encoding.UTF8.GetBytes(Jwk())))
        End Function

        ''' <summary>
        ''' ES256 signature in the JWS form: r and s as 32 bytes each.
        ''' </summary>
        Friend Function Sign(Data As Byte()) As Byte()
            Dim Signer As New ECDsaSigner(New HMacDsaKCalculator(New Sha256Digest))
            Signer.Init(True, KeyPair.Private)
            Dim RS = Signer.GenerateSignature(Sha256(Data))
            Dim Result(63) As Byte
            For i As Integer = 0 To 1
                Dim Bytes = RS(i).ToByteArrayUnsigned()
                Array.Copy(Bytes, 0, Result, 32 * i + 32 - Bytes.Length, Bytes.Length)
            Next
            Return Result
        End Function

        Friend Shared Function Sha256(Data As Byte()) As Byte()
            Return DigestUtilities.CalculateDigest("SHA-256", Data)
        End Function

        Friend Shared Function Base64Url(Data As Byte()) As String
            Return Convert.ToBase64String(Data).TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
        End Function

    End Class

    ''' <summary>
    ''' An ACME failure that is not a server error response, e.g. an order that became invalid.
    ''' </summary>
    Public Class AcmeException
        Inherits Exception
        Public Sub New(Message As String)
            MyBase.New(Message)
        End Sub
    End Class

    ''' <summary>
    ''' The server answered with an error (problem document); the message holds its type and
    ''' detail, e.g. a rate limit's "retry after" time.
    ''' </summary>
    Public Class AcmeRequestException
        Inherits AcmeException
        Public Sub New(Message As String)
            MyBase.New(Message)
        End Sub
    End Class

    ''' <summary>
    ''' Entry point: the ACME directory plus the account key. NewAccount or Account must come
    ''' before NewOrder, as requests after them are signed with the account's URL. Requests run on
    ''' pool threads.
    ''' </summary>
    Public Class AcmeContext

        Private ReadOnly DirectoryUri As Uri
        Private Directory As Dictionary(Of String, Object)
        Private Nonce As String
        Private AccountUrl As String
        Private ReadOnly Json As New JavaScriptSerializer

        Public ReadOnly Property AccountKey As IKey

        ''' <summary>
        ''' Without a key a new ES256 account key is made (read it back through AccountKey).
        ''' </summary>
        Public Sub New(directoryUri As Uri, Optional accountKey As IKey = Nothing)
            Me.DirectoryUri = directoryUri
            Me.AccountKey = If(accountKey, KeyFactory.NewKey(KeyAlgorithm.ES256))
        End Sub

        Public Function NewAccount(email As String, termsOfServiceAgreed As Boolean) As Task(Of IAccountContext)
            Return Task.Run(Function()
                                Dim Payload As New Dictionary(Of String, Object) From {{"termsOfServiceAgreed", termsOfServiceAgreed}}
                                If Not String.IsNullOrEmpty(email) Then Payload("contact") = New String() {"mailto:" & email}
                                Return SetAccount(Post(GetDirectoryUrl("newAccount"), Payload, True))
                            End Function)
        End Function

        ''' <summary>
        ''' Finds the existing account of AccountKey; an unknown key is an AcmeRequestException.
        ''' </summary>
        Public Function Account() As Task(Of IAccountContext)
            Return Task.Run(Function() SetAccount(Post(GetDirectoryUrl("newAccount"), New Dictionary(Of String, Object) From {{"onlyReturnExisting", True}}, True)))
        End Function

        Public Function NewOrder(identifiers As IList(Of String)) As Task(Of IOrderContext)
            Return Task.Run(Function()
                                Dim Ids = identifiers.Select(Function(Id) New Dictionary(Of String, Object) From {{"type", "dns"}, {"value", Id}}).ToArray()
                                Dim Response = Post(GetDirectoryUrl("newOrder"), New Dictionary(Of String, Object) From {{"identifiers", Ids}}, False)
                                Return CType(New OrderContext(Me, Response.Location), IOrderContext)
                            End Function)
        End Function

        Private Function SetAccount(Response As AcmeResponse) As IAccountContext
            AccountUrl = Response.Location
            Return New AccountContext(AccountUrl)
        End Function

        Private Function GetDirectoryUrl(Name As String) As String
            If Directory Is Nothing Then Directory = Send("GET", DirectoryUri.AbsoluteUri, Nothing, Nothing).Json
            Return CStr(Directory(Name))
        End Function

        ''' <summary>
        ''' Signed POST; a Nothing payload is a POST-as-GET. A rejected nonce is retried with the
        ''' fresh one the error carries; any other error status throws AcmeRequestException.
        ''' </summary>
        Friend Function Post(Url As String, Payload As Object, UseJwk As Boolean, Optional Accept As String = Nothing) As AcmeResponse
            Dim Key = CType(AccountKey, EcKey)
            Dim Response As AcmeResponse = Nothing
            For Attempt As Integer = 1 To 5
                If Nonce Is Nothing Then Send("HEAD", GetDirectoryUrl("newNonce"), Nothing, Nothing)
                Dim Header As String = "{""alg"":""ES256"",""nonce"":" & Json.Serialize(Nonce) & ",""url"":" & Json.Serialize(Url) &
                    If(UseJwk, ",""jwk"":" & Key.Jwk(), ",""kid"":" & Json.Serialize(AccountUrl)) & "}"
                Nonce = Nothing
                Dim Protected64 = EcKey.Base64Url(Encoding.UTF8.GetBytes(Header))
                Dim Payload64 = If(Payload Is Nothing, String.Empty, EcKey.Base64Url(Encoding.UTF8.GetBytes(Json.Serialize(Payload))))
                Dim Signature64 = EcKey.Base64Url(Key.Sign(Encoding.ASCII.GetBytes(Protected64 & "." & Payload64)))
                Response = Send("POST", Url, "{""protected"":""" & Protected64 & """,""payload"":""" & Payload64 & """,""signature"":""" & Signature64 & """}", Accept)
                If Response.Status < 400 Then Return Response
                If Not Response.Text.Contains("urn:ietf:params:acme:error:badNonce") Then Exit For
            Next
            Dim Problem = Response.Json
            Throw New AcmeRequestException("Fail to load resource from '" & Url & "'." & vbLf &
                If(Problem IsNot Nothing AndAlso Problem.ContainsKey("type"), Problem("type") & ": " & Problem("detail"), Response.Status & " " & Response.Text))
        End Function

        Private Function Send(Method As String, Url As String, Body As String, Accept As String) As AcmeResponse
            Dim Request = CType(WebRequest.Create(Url), HttpWebRequest)
            Request.Method = Method
            Request.UserAgent = "Certes"
            Request.ServerCertificateValidationCallback = AddressOf CheckServerCertificate
            If Accept IsNot Nothing Then Request.Accept = Accept
            If Body IsNot Nothing Then
                Request.ContentType = "application/jose+json"
                Dim Bytes = Encoding.UTF8.GetBytes(Body)
                Using Stream = Request.GetRequestStream()
                    Stream.Write(Bytes, 0, Bytes.Length)
                End Using
            End If
            Dim Response As HttpWebResponse
            Try
                Response = CType(Request.GetResponse(), HttpWebResponse)
            Catch ex As WebException When ex.Response IsNot Nothing
                Response = CType(ex.Response, HttpWebResponse)
            End Try
            Using Response
                Dim Result As New AcmeResponse With {.Status = CInt(Response.StatusCode), .Location = Response.Headers("Location")}
                If Response.Headers("Replay-Nonce") IsNot Nothing Then Nonce = Response.Headers("Replay-Nonce")
                Using Reader As New StreamReader(Response.GetResponseStream())
                    Result.Text = Reader.ReadToEnd()
                End Using
                If Result.Text.TrimStart().StartsWith("{") Then Result.Json = Json.Deserialize(Of Dictionary(Of String, Object))(Result.Text)
                Return Result
            End Using
        End Function

        ''' <summary>
        ''' Normal certificate checks, except that a server certificate issued by the CA in the PEM
        ''' file named by the appSettings key CertesAcmeCA (relative to the program folder) is
        ''' accepted too: the TLS certificate of a local test ACME server such as pebble.
        ''' </summary>
        Private Shared Function CheckServerCertificate(sender As Object, Certificate As X509Certificate, Chain As X509Chain, Errors As SslPolicyErrors) As Boolean
            If Errors = SslPolicyErrors.None Then Return True
            Dim CaFile = WellKnownServers.AcmeCA
            If CaFile Is Nothing OrElse (Errors And SslPolicyErrors.RemoteCertificateNameMismatch) <> 0 Then Return False
            Try
                Dim Parser As New Org.BouncyCastle.X509.X509CertificateParser
                Dim Ca = Parser.ReadCertificate(File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, CaFile)))
                Dim Server = Parser.ReadCertificate(Certificate.GetRawCertData())
                Server.CheckValidity()
                Server.Verify(Ca.GetPublicKey())
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

    ''' <summary>
    ''' One HTTP answer of the ACME server.
    ''' </summary>
    Friend Class AcmeResponse
        Friend Status As Integer
        Friend Location As String
        Friend Text As String
        Friend Json As Dictionary(Of String, Object)
    End Class

    Public Module CertificateChainExtensions

        ''' <summary>
        ''' Pairs the downloaded chain with the certificate's private key for a PKCS#12 file.
        ''' </summary>
        <Extension>
        Public Function ToPfx(chain As CertificateChain, certKey As IKey) As Pkcs.PfxBuilder
            Return New Pkcs.PfxBuilder(chain.Certificates, CType(certKey, EcKey).KeyPair.Private)
        End Function

    End Module

End Namespace
