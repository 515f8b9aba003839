' A stand-in for the Certes ACME client library: account, order, authorization and challenge
' contexts over RFC 8555, and the downloaded certificate chain.

Imports System.Configuration
Imports System.IO
Imports System.Threading
Imports Org.BouncyCastle.OpenSsl

Namespace Certes.Acme

    ''' <summary>
    ''' ACME directory addresses. The appSettings key CertesAcmeDirectory of the program's .config
    ''' file, when present, points LetsEncryptV2 at another ACME server such as a local pebble
    ''' (e.g. https://localhost:14000/dir).
    ''' </summary>
    Public NotInheritable Class WellKnownServers

        Private Sub New()
        End Sub

        Public Shared ReadOnly LetsEncryptV2 As Uri = New Uri(If(ConfigurationManager.AppSettings("CertesAcmeDirectory"), "https://acme-v02.api.letsencrypt.org/directory"))

        ''' <summary>
        ''' The CertesAcmeCA setting, read with the address: once a web service client is built, Mono
        ''' may no longer read the program's .config file.
        ''' </summary>
        Friend Shared ReadOnly AcmeCA As String = ConfigurationManager.AppSettings("CertesAcmeCA")

    End Class

    Public Interface IAccountContext
    End Interface

    Public Interface IOrderContext
        Function Authorizations() As Task(Of IEnumerable(Of IAuthorizationContext))
        ''' <summary>
        ''' Sends the CSR (DER) to the order's finalize URL.
        ''' </summary>
        Function Finalize(csr As Byte()) As Task(Of Resource.Order)
        ''' <summary>
        ''' Waits while the order is processing, then fetches its PEM certificate chain.
        ''' </summary>
        Function Download() As Task(Of CertificateChain)
    End Interface

    Public Interface IAuthorizationContext
        ''' <summary>
        ''' The authorization's http-01 challenge, or Nothing if it offers none.
        ''' </summary>
        Function Http() As Task(Of IChallengeContext)
    End Interface

    Public Interface IChallengeContext
        ''' <summary>
        ''' Token plus "." plus the account key's JWK thumbprint: the text served at
        ''' /.well-known/acme-challenge/{Token}.
        ''' </summary>
        ReadOnly Property KeyAuthz As String
        ReadOnly Property Token As String
        ''' <summary>
        ''' Tells the server the challenge is ready to be checked.
        ''' </summary>
        Function Validate() As Task(Of Resource.Challenge)
        ''' <summary>
        ''' Reads the challenge's current state.
        ''' </summary>
        Function Resource() As Task(Of Resource.Challenge)
    End Interface

    Friend Class AccountContext
        Implements IAccountContext
        Friend ReadOnly Location As String
        Friend Sub New(Location As String)
            Me.Location = Location
        End Sub
    End Class

    Friend Class OrderContext
        Implements IOrderContext

        Private ReadOnly Context As AcmeContext
        Private ReadOnly Location As String

        Friend Sub New(Context As AcmeContext, Location As String)
            Me.Context = Context
            Me.Location = Location
        End Sub

        Public Function Authorizations() As Task(Of IEnumerable(Of IAuthorizationContext)) Implements IOrderContext.Authorizations
            Return Task.Run(Function()
                                Dim Urls = CType(Context.Post(Location, Nothing, False).Json("authorizations"), IEnumerable)
                                Return CType(Urls.Cast(Of String).Select(Function(Url) CType(New AuthorizationContext(Context, Url), IAuthorizationContext)).ToList(), IEnumerable(Of IAuthorizationContext))
                            End Function)
        End Function

        Public Function FinalizeOrder(csr As Byte()) As Task(Of Resource.Order) Implements IOrderContext.Finalize
            Return Task.Run(Function()
                                Dim FinalizeUrl = CStr(Context.Post(Location, Nothing, False).Json("finalize"))
                                Context.Post(FinalizeUrl, New Dictionary(Of String, Object) From {{"csr", EcKey.Base64Url(csr)}}, False)
                                Return New Resource.Order
                            End Function)
        End Function

        Public Function Download() As Task(Of CertificateChain) Implements IOrderContext.Download
            Return Task.Run(Function()
                                Dim Order = Context.Post(Location, Nothing, False).Json
                                For i As Integer = 1 To 30
                                    If CStr(Order("status")) <> "processing" Then Exit For
                                    Thread.Sleep(1000)
                                    Order = Context.Post(Location, Nothing, False).Json
                                Next
                                If CStr(Order("status")) <> "valid" Then Throw New AcmeException("Order '" & Location & "' is " & CStr(Order("status")) & ", no certificate to download")
                                Dim Pem = Context.Post(CStr(Order("certificate")), Nothing, False, "application/pem-certificate-chain").Text
                                Return New CertificateChain(Pem)
                            End Function)
        End Function

    End Class

    Friend Class AuthorizationContext
        Implements IAuthorizationContext

        Private ReadOnly Context As AcmeContext
        Private ReadOnly Location As String

        Friend Sub New(Context As AcmeContext, Location As String)
            Me.Context = Context
            Me.Location = Location
        End Sub

        Public Function Http() As Task(Of IChallengeContext) Implements IAuthorizationContext.Http
            Return Task.Run(Function()
                                For Each Challenge As Dictionary(Of String, Object) In CType(Context.Post(Location, Nothing, False).Json("challenges"), IEnumerable)
                                    If CStr(Challenge("type")) = "http-01" Then Return CType(New ChallengeContext(Context, CStr(Challenge("url")), CStr(Challenge("token"))), IChallengeContext)
                                Next
                                Return Nothing
                            End Function)
        End Function

    End Class

    Friend Class ChallengeContext
        Implements IChallengeContext

        Private ReadOnly Context As AcmeContext
        Private ReadOnly Location As String

        Friend Sub New(Context As AcmeContext, Location As String, Token As String)
            Me.Context = Context
            Me.Location = Location
            Me.Token = Token
        End Sub

        Public ReadOnly Property Token As String Implements IChallengeContext.Token

        Public ReadOnly Property KeyAuthz As String Implements IChallengeContext.KeyAuthz
            Get
                Return Token & "." & CType(Context.AccountKey, EcKey).Thumbprint()
            End Get
        End Property

        ''' <summary>
        ''' Answers the challenge while it is pending; a challenge already past pending (validated,
        ''' or an authorization reused by the server) is returned as it stands. Let's Encrypt does
        ''' the same on its side, while pebble refuses a second answer.
        ''' </summary>
        Public Function Validate() As Task(Of Resource.Challenge) Implements IChallengeContext.Validate
            Return Task.Run(Function()
                                Dim Current = Context.Post(Location, Nothing, False).Json
                                If CStr(Current("status")) <> "pending" Then Return Acme.Resource.Challenge.FromJson(Current)
                                Return Acme.Resource.Challenge.FromJson(Context.Post(Location, New Dictionary(Of String, Object), False).Json)
                            End Function)
        End Function

        Public Function Resource() As Task(Of Resource.Challenge) Implements IChallengeContext.Resource
            Return Task.Run(Function() Acme.Resource.Challenge.FromJson(Context.Post(Location, Nothing, False).Json))
        End Function

    End Class

    ''' <summary>
    ''' The issued certificate followed by its issuers, as the server sent them.
    ''' </summary>
    Public Class CertificateChain

        Friend ReadOnly Certificates As New List(Of Org.BouncyCastle.X509.X509Certificate)

        Friend Sub New(Pem As String)
            Dim Reader As New PemReader(New StringReader(Pem))
            Dim Obj As Object = Reader.ReadObject()
            Do While Obj IsNot Nothing
                Certificates.Add(CType(Obj, Org.BouncyCastle.X509.X509Certificate))
                Obj = Reader.ReadObject()
            Loop
        End Sub

    End Class

End Namespace

Namespace Certes.Acme.Resource

    Public Enum ChallengeStatus
        Pending
        Processing
        Valid
        Invalid
    End Enum

    Public Class Challenge

        Public Property Status As ChallengeStatus?

        Friend Shared Function FromJson(Json As Dictionary(Of String, Object)) As Challenge
            Return New Challenge With {.Status = CType([Enum].Parse(GetType(ChallengeStatus), CStr(Json("status")), True), ChallengeStatus)}
        End Function

    End Class

    ''' <summary>
    ''' The order as Finalize left it; the caller reads nothing from it.
    ''' </summary>
    Public Class Order
    End Class

End Namespace
