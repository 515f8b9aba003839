Imports System.IO
Imports System.Security.Cryptography
Imports Org.BouncyCastle.OpenSsl
Imports Org.BouncyCastle.Security

''' <summary>
''' Writes keys as PEM text.
''' </summary>
Public Class KeysToPEM

    ''' <summary>
    ''' PEM text ("-----BEGIN RSA PRIVATE KEY-----", PKCS#1, unencrypted) of the private key of
    ''' rsa, as Certificates.GetCertificate1's PemReader reads it back. The key must be exportable.
    ''' </summary>
    Public Shared Function KeysToPEM_RSA(ByVal rsa As RSA) As String
        Dim KeyPair As Org.BouncyCastle.Crypto.AsymmetricCipherKeyPair = DotNetUtilities.GetRsaKeyPair(rsa.ExportParameters(True))
        Using Writer As New StringWriter
            Dim Pem As New PemWriter(Writer)
            Pem.WriteObject(KeyPair.Private)
            Pem.Writer.Flush()
            Return Writer.ToString()
        End Using
    End Function

End Class
