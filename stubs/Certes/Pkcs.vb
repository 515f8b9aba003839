' A stand-in for the Certes ACME client library: the certificate signing request and the PKCS#12
' (pfx) file.

Imports System.IO
Imports Org.BouncyCastle.Asn1
Imports Org.BouncyCastle.Asn1.Pkcs
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Operators
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security

Namespace Certes.Pkcs

    ''' <summary>
    ''' Builds a PKCS#10 request signed with the certificate key. The subject's CN is also put in
    ''' the subject alternative names, ahead of those added to SubjectAlternativeNames.
    ''' </summary>
    Public Class CertificationRequestBuilder

        Private ReadOnly Key As EcKey
        Private Subject As String = String.Empty

        Public ReadOnly Property SubjectAlternativeNames As IList(Of String) = New List(Of String)

        Public Sub New(key As IKey)
            Me.Key = CType(key, EcKey)
        End Sub

        ''' <summary>
        ''' Adds distinguished name parts, e.g. "O=Org, CN=host.example".
        ''' </summary>
        Public Sub AddName(distinguishedName As String)
            Subject = If(Subject = String.Empty, distinguishedName, Subject & ", " & distinguishedName)
        End Sub

        ''' <summary>
        ''' The request in DER form.
        ''' </summary>
        Public Function Generate() As Byte()
            Dim Name As New X509Name(Subject)
            Dim Names = Name.GetValueList(X509Name.CN).Cast(Of String).Concat(SubjectAlternativeNames).Distinct().
                Select(Function(n) New GeneralName(GeneralName.DnsName, n)).ToArray()
            Dim Extensions As New X509ExtensionsGenerator
            Extensions.AddExtension(X509Extensions.SubjectAlternativeName, False, New GeneralNames(Names))
            Dim Attribute As New AttributePkcs(PkcsObjectIdentifiers.Pkcs9AtExtensionRequest, New DerSet(Extensions.Generate()))
            Dim Request As New Pkcs10CertificationRequest(New Asn1SignatureFactory("SHA256WITHECDSA", Key.KeyPair.Private),
                Name, Key.KeyPair.Public, New DerSet(Attribute))
            Return Request.GetDerEncoded()
        End Function

    End Class

    ''' <summary>
    ''' Writes the certificate, its issuers and the private key as a PKCS#12 file.
    ''' </summary>
    Public Class PfxBuilder

        Private ReadOnly Certificates As List(Of Org.BouncyCastle.X509.X509Certificate)
        Private ReadOnly PrivateKey As AsymmetricKeyParameter

        Friend Sub New(Certificates As List(Of Org.BouncyCastle.X509.X509Certificate), PrivateKey As AsymmetricKeyParameter)
            Me.Certificates = Certificates
            Me.PrivateKey = PrivateKey
        End Sub

        ''' <summary>
        ''' The friendly name labels the key entry; password protects the file (may be empty).
        ''' </summary>
        Public Function Build(friendlyName As String, password As String) As Byte()
            Dim Store As New Pkcs12Store
            Store.SetKeyEntry(friendlyName, New AsymmetricKeyEntry(PrivateKey), Certificates.Select(Function(c) New X509CertificateEntry(c)).ToArray())
            Using Stream As New MemoryStream
                Store.Save(Stream, password.ToCharArray(), New SecureRandom)
                Return Stream.ToArray()
            End Using
        End Function

    End Class

End Namespace
