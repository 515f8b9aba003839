Option Compare Text

Imports Certes
Imports Certes.Acme
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.OpenSsl
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Pkcs
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Shared helpers that obtain, build, load and inspect the web server's TLS certificate. The Let's
''' Encrypt path runs NewOrRenewLetsEncryptCertificate or AutoRenewal, then CreateRenewCert, which
''' writes a pfx. The self-signed path builds a local signer plus a leaf and writes a PEM pair.
''' GetCertificate loads whichever source the radio buttons select, and GetCertDetails shows it.
''' Option Compare Text makes the = and &lt;&gt; string comparisons here case-insensitive, but
''' String.Equals, Contains and IndexOf keep their ordinal, case-sensitive behaviour.
''' </summary>
Public Class Certificates

#Region "Variables"

    Private Const STAGING As Boolean = False
    ''' <summary>
    ''' Certes' production ACME v2 directory; every AcmeContext in CreateRenewCert is built against
    ''' this Uri.
    ''' </summary>
    Private Shared LetsEncryptServer As Uri = WellKnownServers.LetsEncryptV2
    ''' <summary>
    ''' Let's Encrypt certificate with its private key, written by CreateRenewCert with an empty
    ''' password, which is why every loader opens it with String.Empty.
    ''' </summary>
    Private Shared PathletsencryptCert As String = ProgramDataFilesPath & "letsencrypt.pfx"
    ''' <summary>
    ''' Holds the ACME account key, not the certificate key; reusing it lets CreateRenewCert log
    ''' into the same account instead of registering a new one each time.
    ''' </summary>
    Private Shared PathletsencryptKey As String = ProgramDataFilesPath & "letsencrypt.key"
    ''' <summary>
    ''' PEM certificate and key pair written by CreateSelfSigningCertRSA and read back through
    ''' GetCertificate1 when RadioButton25 is selected.
    ''' </summary>
    Private Shared PathSelfSignCert As String = ProgramDataFilesPath & "self-signed.crt"
    Private Shared PathSelfSignKey As String = ProgramDataFilesPath & "self-signed.key"
    ''' <summary>
    ''' Temporary port 80 listener, kept in a shared field so a later CreateRenewCert call can
    ''' dispose a leftover instance and InternalError events reach Log.
    ''' </summary>
    Private Shared WithEvents WSB As WebServerBasic = Nothing

#End Region

    ''' <summary>
    ''' Each member's value is the RSA key size in bits, passed through CInt straight to RSA.Create.
    ''' </summary>
    Public Enum Type
        RSA_2048 = 2048
        RSA_3072 = 3072
        RSA_4096 = 4096
    End Enum

#Region "GetCertificate"

    Public Shared Sub NewOrRenewLetsEncryptCertificate()

        ' Pasted URLs are reduced to a bare host by removing the scheme, case-insensitively; a
        ' trailing path or slash is left in place.
        Dim Domain As String = Main.fMain.TextBox27.Text.Trim
        Domain = Regex.Replace(Domain, "https://", String.Empty, RegexOptions.IgnoreCase)
        Domain = Regex.Replace(Domain, "http://", String.Empty, RegexOptions.IgnoreCase)
        Log("Started New or Renewal Let's Encrypt Certificate with domain '" & Domain & "'", False)

        If Domain = String.Empty Then
            Log("Domain Name must not be blank", True)
            Log("Canceled", False)
            Exit Sub
        End If

        Dim Request As Task

        Dim DoRequest As Boolean = True
        ' Without an existing pfx, nothing is asked and the request goes straight to
        ' CreateRenewCert.
        If System.IO.File.Exists(PathletsencryptCert) Then
            Dim Cert As X509Certificate2
            Try

                Cert = New X509Certificate2(PathletsencryptCert, String.Empty)

                If Cert IsNot Nothing Then

                    Dim Subject As String = Cert.Subject.Replace("CN=", String.Empty)

                    ' Under Option Compare Text this comparison ignores case, so "Example.org"
                    ' matches "example.org" and no prompt appears.
                    If Subject <> Domain Then
                        If MyMessageBox.Show(Main.fMain, "Certificate domain '" & Subject & "' doesn't match " & Domain & vbCr & vbCr & "Do you want to continue and create a new cert. with domain '" & Domain & "'", Main.ProgramName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            Log("Certificate domain '" & Subject & "' doesn't match " & Domain, False)
                            Log("Canceled", False)
                            Cert.Dispose()
                            Cert = Nothing
                            Exit Sub
                        End If
                    Else
                        ' Picks the warning: an expired certificate or one with more than 30 days
                        ' left asks for confirmation. Between 0 and 30 days Exp stays Nothing and
                        ' renewal proceeds without a prompt. For example, 12.4 days left proceeds
                        ' silently, while 45.2 days shows "Expires in 45 days".
                        Dim Num As Double = Cert.NotAfter.Subtract(Now).TotalDays
                        Dim Exp As String = Nothing
                        If Num < 0 Then
                            Exp = "Expired"
                        ElseIf Num > 30 Then
                            Exp = "Expires in " & Math.Round(Num) & " days"
                        Else
                        End If

                        If Not String.IsNullOrEmpty(Exp) Then
                            If MyMessageBox.Show(Main.fMain, "Certificate domain '" & Subject & "' already exist" & vbCr & vbCr & Exp & vbCr & vbCr & "Do you want to continue and create a new cert. with domain '" & Domain & "'", Main.ProgramName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                Log("Certificate domain '" & Subject & "' already exist" & vbCr & vbCr & Exp, False)
                                Log("Canceled", False)
                                Cert.Dispose()
                                Cert = Nothing
                                Exit Sub
                            End If
                        End If
                    End If

                    Cert.Dispose()
                    Cert = Nothing

                End If

            Catch ex As Exception
                ' A pfx that cannot be read is only logged, and a new certificate is still
                ' requested below.
                Log(ex.Message, True)
            End Try
        End If
        ' The task is not awaited. CreateRenewCert runs synchronously up to its first Await,
        ' including the port 80 start-up wait, and the rest completes on the UI context later.
        Request = CreateRenewCert(Domain, True)

    End Sub

    ''' <summary>
    ''' Unattended variant of NewOrRenewLetsEncryptCertificate: it never prompts and passes
    ''' ShowMessage False, so failures reach only the log. ForcedRenewal skips all checks on the
    ''' existing certificate.
    ''' </summary>
    Public Shared Sub AutoRenewal(ForcedRenewal As Boolean)

        Dim Domain As String = Main.fMain.TextBox27.Text.Trim
        Domain = Regex.Replace(Domain, "https://", String.Empty, RegexOptions.IgnoreCase)
        Domain = Regex.Replace(Domain, "http://", String.Empty, RegexOptions.IgnoreCase)
        Log("Started Auto Renewal Let's Encrypt Certificate with domain '" & Domain & "'", False)

        If Domain = String.Empty Then
            Log("Domain Name must not be blank", False)
            Log("Canceled", False)
            Exit Sub
        End If

        Dim Request As Task

        If ForcedRenewal = False Then
            Try
                ' If the pfx is missing or unreadable, the constructor throws, the Catch below
                ' logs the message, and renewal still goes ahead.
                Dim Cert As X509Certificate2 = New X509Certificate2(PathletsencryptCert, String.Empty)
                If Cert IsNot Nothing Then
                    Dim Subject As String = Cert.Subject.Replace("CN=", String.Empty)

                    If Subject <> Domain Then
                        Log("Certificate Domain '" & Subject & "' doesn't match " & Domain & vbCr & vbCr & "Correct before renewal", False)
                        Cert.Dispose()
                        Cert = Nothing
                        Exit Sub
                    End If

                    Dim Num As Double = Cert.NotAfter.Subtract(Now).TotalDays
                    ' Renews only inside the last five days. With 4.6 days left it renews; with
                    ' 5.0 or more it logs the rounded figure and stops.
                    If Num >= 5 Then
                        Log("Auto Renewal Let's Encrypt Certificate '" & Subject & "' not ready to be renewed. Expires in " & Math.Round(Num) & " days", False)
                        Cert.Dispose()
                        Cert = Nothing
                        Exit Sub
                    End If

                    Cert.Dispose()
                    Cert = Nothing

                End If
            Catch ex As Exception
                Log(ex.Message, False)
            End Try
        End If

        Request = CreateRenewCert(Domain, False)

    End Sub

    ''' <summary>
    ''' Formats the most recent progress step with one decimal for failure messages; a list ending
    ''' in 6.3 gives "6.3", and one ending in 7 gives "7.0". CreateRenewCert adds step 0 first, so
    ''' the list is never empty when this is called.
    ''' </summary>
    Private Shared Function GetlastStep(list As List(Of Double)) As String
        Return list.Item(list.Count - 1).ToString("0.0")
    End Function

    ''' <summary>
    ''' Clears the six detail labels, then fills them from the certificate GetCertificate returns.
    ''' It returns True only when the chain builds. Any exception, such as a missing file or a wrong
    ''' key password, is swallowed, leaving the labels blank and the result False. CreateRenewCert
    ''' uses the result to decide its success message.
    ''' </summary>
    Public Shared Function GetCertDetails() As Boolean
        Main.fMain.Label158.Text = String.Empty
        Main.fMain.Label157.Text = String.Empty
        Main.fMain.Label168.Text = String.Empty
        Main.fMain.Label159.Text = String.Empty
        Main.fMain.Label160.Text = String.Empty
        Main.fMain.Label149.Text = String.Empty

        Dim Result As Boolean = False
        Dim Cert As X509Certificate2 = Nothing

        Try

            Cert = GetCertificate()

            If Cert IsNot Nothing Then

                Main.fMain.Label158.Text = Cert.Issuer

                ' Takes the first RDN that is CN or OU. "CN=host.example, O=Org" shows
                ' "host.example", and a subject with neither leaves the label empty.
                Dim SubjectNames As String() = Cert.Subject.Split(","c)

                For Each Subject As String In SubjectNames

                    Subject = Subject.Trim

                    If Subject.StartsWith("CN=") Then
                        Main.fMain.Label157.Text = Subject.Replace("CN=", String.Empty)
                        Exit For
                    ElseIf Subject.StartsWith("OU=") Then
                        Main.fMain.Label157.Text = Subject.Replace("OU=", String.Empty)
                        Exit For
                    End If

                Next

                Dim Err As String = String.Empty
                ' Err starts empty so that Verify's appended text holds only this call's chain
                ' errors.
                Result = Verify(Cert, Err)
                If Err <> String.Empty Then d(Err)
                Main.fMain.Label168.Text = Result.ToString

                Main.fMain.Label159.Text = Cert.NotBefore.ToString(Main.MonthDayYearFormat & " " & GetTimeFormat())
                Main.fMain.Label160.Text = Cert.NotAfter.ToString(Main.MonthDayYearFormat & " " & GetTimeFormat())

                ' Same day arithmetic as the renewal checks; a negative span shows "Expired"
                ' rather than a negative count.
                Dim Num As Double = Cert.NotAfter.Subtract(Now).TotalDays
                If Num < 0 Then
                    Main.fMain.Label149.Text = "Expired"
                Else
                    Main.fMain.Label149.Text = Math.Round(Num) & " days"
                End If

                Cert.Dispose()
                Cert = Nothing
            End If

        Catch ex As Exception
        End Try

        Return Result

    End Function

    ''' <summary>
    ''' Selects the source from three radio buttons: the Let's Encrypt pfx, a user-chosen
    ''' certificate and key pair, or the generated self-signed pair. It returns Nothing when none is
    ''' checked; callers must handle that, as well as FileNotFoundException and key errors.
    ''' </summary>
    Public Shared Function GetCertificate() As X509Certificate2

        Dim Cert As X509Certificate2 = Nothing

        If Main.fMain.RadioButton23.Checked Then
            If Not System.IO.File.Exists(PathletsencryptCert) Then Throw New FileNotFoundException("Could not find file '" & PathletsencryptCert & "'")
            Cert = New X509Certificate2(PathletsencryptCert, String.Empty)
        ElseIf Main.fMain.RadioButton24.Checked Then
            Cert = GetCertificate1(Main.fMain.MyTextBox3DBorder4.Text, Main.fMain.MyTextBox3DBorder5.Text)
        ElseIf Main.fMain.RadioButton25.Checked Then
            Cert = GetCertificate1(PathSelfSignCert, PathSelfSignKey)
        End If

        Return Cert

    End Function

    ''' <summary>
    ''' Builds a chain with the machine's trust stores but skips revocation, so no CRL or OCSP
    ''' access is needed. Status texts, and any exception text, are appended to the caller's Error
    ''' string with CRLF reduced to CR. The return value stays False if Build throws.
    ''' </summary>
    Public Shared Function Verify(Cert As X509Certificate2, ByRef [Error] As String) As Boolean

        Dim Chain As New X509Chain
        Dim valid As Boolean
        Try

            Chain.ChainPolicy.RevocationMode = X509RevocationMode.NoCheck
            valid = Chain.Build(Cert)

            If Not valid Then
                For Each chainStatus As X509ChainStatus In Chain.ChainStatus
                    [Error] = [Error] & chainStatus.StatusInformation.Replace(vbCrLf, vbCr)
                Next
            End If

        Catch ex As Exception
            [Error] = [Error] & ex.ToString
        End Try

        Return valid

    End Function

    ''' <summary>
    ''' Produces a certificate carrying its private key. A .pfx in any letter case is loaded
    ''' directly with no password. Otherwise the PEM key file is parsed as RSA, or as EC when its
    ''' text contains "BEGIN EC ", and attached to the certificate. A blank key file returns
    ''' Nothing, and unusable keys raise exceptions with a hint for the user.
    ''' </summary>
    Private Shared Function GetCertificate1(CertFileName As String, KeyFileName As String) As X509Certificate2

        If Not System.IO.File.Exists(CertFileName) Then Throw New FileNotFoundException("Could not find file '" & CertFileName & "'")

        Dim Cert As X509Certificate2 = Nothing
        Dim Extension As String = Path.GetExtension(CertFileName)

        If Extension.ToLower = ".pfx" Then
            Cert = New X509Certificate2(CertFileName)
            If Cert IsNot Nothing Then Return Cert
        End If

        If Not System.IO.File.Exists(KeyFileName) Then Throw New FileNotFoundException("Could not find file '" & KeyFileName & "'")

        Dim KeyText As String = System.IO.File.ReadAllText(KeyFileName)

        If String.IsNullOrEmpty(KeyText.Trim) Then
            Return Nothing
        Else

            Dim Finder As PasswordFinder = Nothing
            ' The password from TextBox123 is supplied only when the key text contains
            ' "ENCRYPTED", for example a PKCS#8 "ENCRYPTED PRIVATE KEY" block such as
            ' MakeEncryptedPrivateKey writes.
            If KeyText.Contains("ENCRYPTED") Then Finder = New PasswordFinder(Main.fMain.TextBox123.Text.Trim)

            If Not KeyText.Contains("BEGIN EC ") Then

                Dim RsaKey As RSA = Nothing

                ' A PEM file may read back either as bare RSA key parameters or as a key pair, so
                ' successive casts are tried. Each attempt builds a new PemReader because a failed
                ' ReadObject has already consumed the previous reader.
                Try
                    RsaKey = DotNetUtilities.ToRSA(CType(New PemReader(New StringReader(KeyText), Finder).ReadObject(), RsaPrivateCrtKeyParameters))
                Catch ex As Exception
                    Try
                        Dim KeyPair As AsymmetricCipherKeyPair = CType(New PemReader(New StringReader(KeyText), Finder).ReadObject(), AsymmetricCipherKeyPair)
                        RsaKey = DotNetUtilities.ToRSA(CType(KeyPair.Private, RsaPrivateCrtKeyParameters))
                    Catch ex1 As Exception
                        Try
                            Dim PrivateKey As RsaPrivateCrtKeyParameters = CType(New PemReader(New StringReader(KeyText), Finder).ReadObject(), RsaPrivateCrtKeyParameters)
                            Dim PublicKey As New RsaKeyParameters(False, PrivateKey.Modulus, PrivateKey.PublicExponent)
                            Dim KeyPair2 As New AsymmetricCipherKeyPair(PublicKey, PrivateKey)
                            RsaKey = DotNetUtilities.ToRSA(CType(KeyPair2.Private, RsaPrivateCrtKeyParameters))
                        Catch ex2 As Exception
                        End Try
                    End Try
                End Try

                If RsaKey IsNot Nothing Then
                    Dim Collection As New X509Certificate2Collection
                    Dim CertText As String = System.IO.File.ReadAllText(CertFileName)
                    ' Only the first certificate block is used, so in a chain file the leaf must
                    ' come first. The + 25 is the length of "-----END CERTIFICATE-----", so the
                    ' end marker is included; for example, markers at 0 and 1200 give a
                    ' 1225-character slice. A file without these markers makes the Substring call
                    ' throw to the caller.
                    Dim StartIndex As Integer = CertText.IndexOf("-----BEGIN CERTIFICATE-----")
                    Dim EndIndex As Integer = CertText.IndexOf("-----END CERTIFICATE-----")
                    Dim Bytes As Byte() = Encoding.ASCII.GetBytes(CertText.Substring(StartIndex, EndIndex - StartIndex + 25))
                    Collection.Import(Bytes)
                    ' CopyWithPrivateKey returns a new certificate bound to the key. If the import
                    ' yields no certificate, control falls through to Return Nothing.
                    If Collection.Count > 0 Then Return RSACertificateExtensions.CopyWithPrivateKey(Collection(0), RsaKey)
                Else
                    If KeyText.Contains("ENCRYPTED") Then Throw New Exception("Check private key password and private key file valid ")
                    Throw New Exception("Check private key file valid ")
                End If

            Else

                Dim EcCert As X509Certificate2 = Nothing

                Try
                    ' X509CertificateParser reads the bytes only to get the public key. The key
                    ' file's public half is then compared with it as PEM text, so a key from
                    ' another certificate is rejected before the store is built.
                    Dim CertBytes As Byte() = System.IO.File.ReadAllBytes(CertFileName)
                    Dim Parser As New X509CertificateParser
                    Dim BcCert As Org.BouncyCastle.X509.X509Certificate = Parser.ReadCertificate(CertBytes)
                    Dim CertPublicKey As AsymmetricKeyParameter = BcCert.GetPublicKey()
                    Dim CertPublicKeyText As String = BouncyCastleObjectToString(CertPublicKey)
                    Dim Reader As New PemReader(New StringReader(KeyText), Finder)
                    Dim KeyPair As AsymmetricCipherKeyPair = CType(Reader.ReadObject(), AsymmetricCipherKeyPair)
                    Dim KeyPublicText As String = BouncyCastleObjectToString(KeyPair.Public)

                    If CertPublicKeyText <> KeyPublicText Then
                        ' KeyText is reused as a flag, so after the Try the mismatch message is
                        ' raised instead of the generic hints.
                        KeyText = "The private key does not match the certificate"
                        Exit Try
                    End If

                    ' A PKCS#12 store is built in memory with an empty alias and an empty
                    ' password, then reloaded as an X509Certificate2 so the EC key travels with
                    ' the certificate. The store entry is read from the file again as PEM text.
                    Dim P12Store As New Pkcs12Store
                    P12Store.SetKeyEntry(String.Empty, New AsymmetricKeyEntry(KeyPair.Private), New X509CertificateEntry() {New X509CertificateEntry(CType(New PemReader(New StringReader(Encoding.ASCII.GetString(CertBytes))).ReadObject(), Org.BouncyCastle.X509.X509Certificate))})
                    Dim MemStream As New MemoryStream
                    P12Store.Save(MemStream, Array.Empty(Of Char)(), New SecureRandom)
                    EcCert = New X509Certificate2(MemStream.ToArray)
                    MemStream.Dispose()
                Catch ex As Exception
                End Try

                If EcCert IsNot Nothing Then Return EcCert
                If KeyText.Equals("The private key does not match the certificate") Then Throw New Exception(KeyText)
                If KeyText.Contains("ENCRYPTED") Then Throw New Exception("Check the private key password and the private key file are valid")
                Throw New Exception("Check the private key file is valid")

            End If

            Return Nothing

        End If

    End Function

    ''' <summary>
    ''' Serialises a BouncyCastle key or object to PEM text; GetCertificate1 uses it to compare two
    ''' public keys by their text.
    ''' </summary>
    Private Shared Function BouncyCastleObjectToString(Obj As Object) As String
        Dim textWriter As TextWriter = New StringWriter()
        Dim pemWriter As New PemWriter(textWriter)
        pemWriter.WriteObject(Obj)
        pemWriter.Writer.Flush()
        Return textWriter.ToString()
    End Function

#End Region

#Region "CreateSelfSigningCert RSA"

    ''' <summary>
    ''' Only the three RSA sizes are handled; any other Type value returns after logging the start
    ''' and does nothing else.
    ''' </summary>
    Public Shared Sub CreateSelfSigningCert(Type1 As Type)

        Log("Started Self-Signed Certificate", False)

        Select Case Type1
            Case Type.RSA_2048, Type.RSA_3072, Type.RSA_4096
                ' Mono has no CertificateRequest, so CreateSelfSigningCertRSA fails to compile at
                ' this call, before its own Try; the failure is reported as that Try does.
                Try
                    CreateSelfSigningCertRSA(Type1)
                Catch ex As TypeLoadException
                    Log("Failed Acquiring Certificate 7-0", True)
                    GetCertDetails()
                End Try
        End Select

    End Sub

    ''' <summary>
    ''' Builds a two-level chain. A signer certificate, taken from the CurrentUser Root store or
    ''' created there, signs a leaf for the entered name. The leaf goes to TrustedPeople and is also
    ''' written as a PEM certificate and key pair for GetCertificate1. Any exception ends in one
    ''' generic failure log, and the detail labels are always refreshed at the end.
    ''' </summary>
    Private Shared Sub CreateSelfSigningCertRSA(Type1 As Type)

        Dim DomainName As String = Main.fMain.TextBox50.Text.Trim
        DomainName = Regex.Replace(DomainName, "https://", String.Empty, RegexOptions.IgnoreCase)
        DomainName = Regex.Replace(DomainName, "http://", String.Empty, RegexOptions.IgnoreCase)

        If DomainName = String.Empty Then
            Log("Domain Name or IP Address must not be blank", True)
            Exit Sub
        End If

        Dim Cert As X509Certificate2 = Nothing

        Try

            ' Reuses the first Root certificate whose issuer holds the signer name; a missing
            ' signer, or one whose chain no longer verifies, is recreated.
            Cert = GetStoreSignerCert()
            If Cert Is Nothing OrElse Not Cert.Verify() Then

                Using RSA As RSA = System.Security.Cryptography.RSA.Create(CInt(Type1))
                    ' FromXmlString replaces the freshly generated key, so the signer's key comes
                    ' from this XML text whatever size Type1 asks for.
                    RSA.FromXmlString("YOUR_SIGNER_RSA_KEY_XML")
                    ' Create a self issued certificate and sign it
                    ' with a self-signed certificate.
                    Dim req As System.Security.Cryptography.X509Certificates.CertificateRequest = New System.Security.Cryptography.X509Certificates.CertificateRequest("CN=ProScan Certificate Signer", RSA, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)

                    req.CertificateExtensions.Add(New X509SubjectKeyIdentifierExtension(req.PublicKey, False))
                    ' Marks the signer as a CA with no path length limit, as a critical extension,
                    ' so certificates it signs can chain to it.
                    req.CertificateExtensions.Add(New X509BasicConstraintsExtension(True, False, 0, True))
                    req.CertificateExtensions.Add(New X509KeyUsageExtension(X509KeyUsageFlags.KeyCertSign Or X509KeyUsageFlags.DigitalSignature, False))

                    Dim oid As OidCollection = New OidCollection
                    ' The signer is also given TLS server and client authentication usages, the
                    ' same two as the leaf below.
                    oid.Add(New Oid("1.3.6.1.5.5.7.3.1"))
                    oid.Add(New Oid("1.3.6.1.5.5.7.3.2"))
                    req.CertificateExtensions.Add(New X509EnhancedKeyUsageExtension(oid, False))

                    ' CreateSelfSigned keeps the private key with the result, which request.Create
                    ' needs later to sign the leaf.
                    Cert = req.CreateSelfSigned(DateTimeOffset.UtcNow, DateTimeOffset.UtcNow.AddYears(20))

                    Cert.FriendlyName = "ProScan Certificate Signer"

                    ' Putting the signer in Root is what lets Verify, and local clients, build a
                    ' trusted chain for the leaf.
                    AddCertStore(Cert, StoreName.Root, DomainName)

                End Using

            End If

            If Cert IsNot Nothing Then

                ' A signer read back from the store may come without its private key. The same XML
                ' key is attached again, which only works while that key matches the stored
                ' certificate.
                If Not Cert.HasPrivateKey Then
                    Dim CSP As New System.Security.Cryptography.RSACryptoServiceProvider
                    CSP.FromXmlString("YOUR_SIGNER_RSA_KEY_XML")
                    Cert = RSACertificateExtensions.CopyWithPrivateKey(Cert, CSP)
                End If

            End If

            If Cert IsNot Nothing Then

                Using RSA As RSA = System.Security.Cryptography.RSA.Create(CInt(Type1))

                    ' The leaf's key size follows Type1, and its subject is exactly "CN=" plus the
                    ' entered text, which is the form AddCertStore matches when removing older
                    ' leaves.
                    Dim request As CertificateRequest = New CertificateRequest("CN=" & DomainName, RSA, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
                    ' Not a CA; the usages allow TLS key exchange and signatures only.
                    request.CertificateExtensions.Add(New X509BasicConstraintsExtension(False, False, 0, True))
                    request.CertificateExtensions.Add(New X509KeyUsageExtension(X509KeyUsageFlags.DigitalSignature Or X509KeyUsageFlags.KeyEncipherment, False))

                    ' Covers the entered name plus localhost, every address GetLocalIP returns,
                    ' and 127.0.0.1. An IP typed as the name still goes in as a DNS entry, and a
                    ' returned address that IPAddress.Parse rejects aborts the whole creation
                    ' through the outer Catch.
                    Dim SAN As SubjectAlternativeNameBuilder = New SubjectAlternativeNameBuilder
                    SAN.AddDnsName(DomainName)
                    SAN.AddDnsName("localhost")

                    For Each Add As String In GetLocalIP()
                        SAN.AddIpAddress(System.Net.IPAddress.Parse(Add))
                    Next
                    SAN.AddIpAddress(System.Net.IPAddress.Parse("127.0.0.1"))

                    request.CertificateExtensions.Add(SAN.Build(False))

                    request.CertificateExtensions.Add(New X509SubjectKeyIdentifierExtension(request.PublicKey, False))

                    Dim oidCollectionNew = New OidCollection
                    oidCollectionNew.Add(New Oid("1.3.6.1.5.5.7.3.1")) 'TLS Web Server Authentication
                    oidCollectionNew.Add(New Oid("1.3.6.1.5.5.7.3.2")) 'TLS Web Client Authentication
                    request.CertificateExtensions.Add(New X509EnhancedKeyUsageExtension(oidCollectionNew, False))

                    ' Signed by the signer and valid for three years from now. CopyWithPrivateKey
                    ' binds the leaf's own RSA key, which Export then leaves out, so the key is
                    ' written separately below.
                    Using cert1 As X509Certificate2 = RSACertificateExtensions.CopyWithPrivateKey(request.Create(Cert, DateTimeOffset.UtcNow, DateTimeOffset.UtcNow.AddYears(3), New Byte() {1, 2, 3, 4}), RSA)

                        cert1.FriendlyName = "ProScan Web Server Certificate"

                        ' Replaces any earlier leaf issued by the signer for the same name before
                        ' adding this one.
                        AddCertStore(cert1, StoreName.TrustedPeople, DomainName)

                        ConvertCertToPEMFile(cert1.Export(X509ContentType.Cert), PathSelfSignCert)
                        ' The PEM text from KeysToPEM_RSA must be readable by GetCertificate1's
                        ' PemReader, because that is how this pair is loaded again.
                        System.IO.File.WriteAllText(PathSelfSignKey, KeysToPEM.KeysToPEM_RSA(RSA))

                        Log("Successfully Acquired Certificate", True)

                    End Using

                End Using

            End If

        Catch ex As Exception
            Log("Failed Acquiring Certificate 7-0", True)
        End Try

        ' Reset frees the handle held by the signer certificate, whether it came from the store or
        ' was created above.
        If Cert IsNot Nothing Then
            Cert.Reset()
            Cert = Nothing
        End If

        ' Refreshing here shows the new pair only when RadioButton25 is the selected source.
        GetCertDetails()

    End Sub

    ''' <summary>
    ''' Wraps DER bytes in PEM markers; InsertLineBreaks breaks the Base64 every 76 characters, and
    ''' GetCertificate1 finds the block again by searching for these markers.
    ''' </summary>
    Private Shared Sub ConvertCertToPEMFile(Bytes As Byte(), Filename As String)
        ' Create appropriately formatted PEM string
        Dim sb As StringBuilder = New StringBuilder
        sb.AppendLine("-----BEGIN CERTIFICATE-----")
        sb.AppendLine(Convert.ToBase64String(Bytes, Base64FormattingOptions.InsertLineBreaks))
        sb.AppendLine("-----END CERTIFICATE-----")

        ' Save
        System.IO.File.WriteAllText(Filename, sb.ToString())
    End Sub

    ''' <summary>
    ''' The first match wins. The signer is self-issued, so its issuer holds the signer name.
    ''' Contains is ordinal here, so the match is case-sensitive despite Option Compare Text.
    ''' </summary>
    Private Shared Function GetStoreSignerCert() As X509Certificate2

        Dim Cert As X509Certificate2 = Nothing

        Dim store As X509Store = New X509Store(StoreName.Root, StoreLocation.CurrentUser)
        store.Open(OpenFlags.ReadOnly)
        For Each item As X509Certificate2 In store.Certificates
            If item.Issuer.Contains("ProScan Certificate Signer") Then
                Cert = item
                Exit For
            End If
        Next

        store.Close()

        Return Cert

    End Function

    ''' <summary>
    ''' Opens the chosen CurrentUser store for writing and adds Cert. Only for TrustedPeople, any
    ''' earlier leaf from the same signer with the web server friendly name and the same "CN="
    ''' subject is removed first, so repeated runs for one name keep a single leaf.
    ''' </summary>
    Private Shared Sub AddCertStore(Cert As X509Certificate2, StoreName As StoreName, Domain As String)

        Dim dstore As X509Store = New X509Store(StoreName, StoreLocation.CurrentUser)
        dstore.Open(OpenFlags.ReadWrite)

        If StoreName = StoreName.TrustedPeople Then

            For Each item As X509Certificate2 In dstore.Certificates

                ' The friendly name is compared with =, which ignores case under Option Compare
                ' Text, while the subject uses String.Equals and must match exactly.
                If item.Issuer.Contains("ProScan Certificate Signer") AndAlso item.FriendlyName = "ProScan Web Server Certificate" Then

                    If item.Subject.Equals("CN=" & Domain) Then
                        Try
                            dstore.Remove(item)
                        Catch ex As Exception
                        End Try
                    End If

                End If

            Next

        End If

        dstore.Add(Cert)
        dstore.Close()

    End Sub

    ''' <summary>
    ''' Writes every certificate whose issuer contains the name, in any case, across both locations
    ''' and four stores (eight in all), and removes each one when Remove is True. Stores are opened
    ''' for writing even when only listing, and that Open is outside any Try, so a store that
    ''' refuses write access ends the sub with its exception.
    ''' </summary>
    Public Shared Sub GetStoreCerts(Remove As Boolean)

        Dim store As X509Store = Nothing
        For Each StoreLocation As StoreLocation In {StoreLocation.CurrentUser, StoreLocation.LocalMachine}
            For Each StoreName As StoreName In {StoreName.Root, StoreName.AuthRoot, StoreName.My, StoreName.TrustedPeople}
                d(StoreLocation.ToString.ToUpper & " - " & StoreName.ToString.ToUpper)
                store = New X509Store(StoreName, StoreLocation)
                store.Open(OpenFlags.ReadWrite)
                For Each item As X509Certificate2 In store.Certificates
                    If item.Issuer.ToLower.Contains("proscan") Then
                        d(String.Empty)
                        d("FriendlyName: " & item.FriendlyName)
                        d("Issuer: " & item.Issuer)
                        d("Subject: " & item.Subject)
                        d("Verify: " & item.Verify())
                        d(String.Empty)
                        Try
                            ' Removal failures, such as lacking rights on a machine store, are
                            ' ignored, so the listing goes on.
                            If Remove Then store.Remove(item)
                        Catch ex As Exception
                        End Try
                    End If
                Next
            Next
        Next

        store.Close()

    End Sub

    ''' <summary>
    ''' Rewrites a PEM key pair as an encrypted PKCS#8 PEM block using PBE with SHA-1 and 3DES and
    ''' four iterations. The source must read back as an AsymmetricCipherKeyPair. The "ENCRYPTED"
    ''' text in the output is what makes GetCertificate1 ask TextBox123 for the password.
    ''' </summary>
    Public Shared Sub MakeEncryptedPrivateKey(OriginalKeyFileName As String, EncryptedKeyFileName As String, password As String)
        Using reader As StreamReader = System.IO.File.OpenText(OriginalKeyFileName)
            Dim pemReader As New PemReader(reader)
            Dim rsaparams As AsymmetricCipherKeyPair = pemReader.ReadObject
            Dim pkcs8 = New Pkcs8Generator(rsaparams.Private, Pkcs8Generator.PbeSha1_3DES)
            pkcs8.IterationCount = 4
            pkcs8.Password = password.ToCharArray
            Dim pemObj As Org.BouncyCastle.Utilities.IO.Pem.PemObject = pkcs8.Generate()
            Dim textWriter As TextWriter = New StringWriter()
            Dim pemWriter As New PemWriter(textWriter)
            pemWriter.WriteObject(pemObj)
            pemWriter.Writer.Flush()
            System.IO.File.WriteAllText(EncryptedKeyFileName, textWriter.ToString())
        End Using
    End Sub

#End Region

#Region "Logging"

    ''' <summary>
    ''' Errors raised by the temporary port 80 listener are logged like this class's own messages.
    ''' </summary>
    Private Shared Sub WSB_InternalError(MessageStr As String, ShowMessage As Boolean) Handles WSB.InternalError
        Log(MessageStr, ShowMessage)
    End Sub

    ''' <summary>
    ''' Pairs of CRs split a message into paragraphs for the message box; the status grid and the
    ''' second output get one line, joined by " - ".
    ''' </summary>
    Private Shared Sub Log(Str As String, ShowMessage As Boolean)
        Main.fMain.WriteStatusGrids_Logging_Common("WSC", Str.Replace(vbCr & vbCr, " - "))
        d("LOG: " & Str.Replace(vbCr & vbCr, " - "))
        If ShowMessage Then Message(Main.fMain, Str, False)
    End Sub

#End Region

    ''' <summary>
    ''' Gives PemReader the password text when it meets an encrypted key; it is created only for key
    ''' text containing "ENCRYPTED".
    ''' </summary>
    Private Class PasswordFinder
        Implements IPasswordFinder
        Private Password As String
        Sub New(passwordText As String)
            Me.Password = passwordText
        End Sub
        Private Function GetPassword() As Char() Implements IPasswordFinder.GetPassword
            Return Password.ToCharArray
        End Function
    End Class

    ''' <summary>
    ''' Runs one ACME order over HTTP-01. It ensures something listens on port 80, writes challenge
    ''' tokens under ProgramDataFilesPath, validates them, polls the result, then finalises with a
    ''' new ES256 key and saves the pfx. StatusList records the last step reached so failure logs
    ''' read like "6-6.3". The returned task's value is always Nothing, and the temporary listener
    ''' is disposed on every path that started it.
    ''' </summary>
    Private Shared Async Function CreateRenewCert(Domain As String, ShowMessage As Boolean) As Task(Of String)

        Log("Processing Let's Encrypt Certificate", False)

        Dim StartPort80TempListener As Boolean

        ' If the main web server already uses port 80 it must answer the challenges itself, so no
        ' temporary listener is started.
        If Main.fMain.WebServer1 IsNot Nothing AndAlso Main.fMain.WebServer1._ServerPort = 80 Then
            StartPort80TempListener = True
        Else

            If WSB IsNot Nothing Then
                WSB.Dispose()
                WSB = Nothing
            End If

            Log("Starting port 80 listener", False)
            WSB = New WebServerBasic(80, "Port 80 Listener", ShowMessage)
            Dim Count As Integer = 0

            ' Polls every 100 ms until the listener reports running, at most 21 times (about 2.1
            ' seconds). This blocks the calling thread, since no Await has run yet.
            Do Until WSB Is Nothing OrElse WSB.IsServerRunning OrElse Count > 20
                Threading.Thread.Sleep(100)
                Count = Count + 1
            Loop

            If WSB IsNot Nothing AndAlso WSB.IsServerRunning Then
                StartPort80TempListener = True
            End If

        End If

        If StartPort80TempListener = False Then
            Log("Port 80 listener failed to start", False)
            Log("Canceled", False)
        Else

            Main.fMain.Cursor = Cursors.WaitCursor
            Dim s As Boolean = False
            Dim StatusList As List(Of Double) = New List(Of Double)

            Try

                StatusList.Add(0)

                If Not Directory.Exists(ProgramDataFilesPath & ".well-known\acme-challenge\") Then
                    Directory.CreateDirectory(ProgramDataFilesPath & ".well-known\acme-challenge\")
                End If

                StatusList.Add(1)

                Dim PemKey As String = String.Empty
                If File.Exists(PathletsencryptKey) Then
                    PemKey = File.ReadAllText(PathletsencryptKey)
                End If

                Dim ctx As AcmeContext
                Dim key As IKey
                ' With no stored account key, a new account is registered with no contact and the
                ' terms accepted, and its key is saved. Later runs log back into that same
                ' account.
                If String.IsNullOrEmpty(PemKey) Then
                    StatusList.Add(2)
                    ctx = New AcmeContext(LetsEncryptServer)
                    StatusList.Add(3)
                    Await ctx.NewAccount(String.Empty, True)
                    File.WriteAllText(PathletsencryptKey, ctx.AccountKey.ToPem)
                Else
                    key = KeyFactory.FromPem(PemKey)
                    StatusList.Add(3.1)
                    ctx = New AcmeContext(LetsEncryptServer, key)
                    StatusList.Add(3.2)
                    Await ctx.Account()
                End If
                StatusList.Add(4)


                Dim challenge As IChallengeContext = Nothing


                StatusList.Add(5)
                Dim orderctx As IOrderContext = Await ctx.NewOrder(New String() {Domain, "www." & Domain})

                StatusList.Add(6)
                For Each auth As IAuthorizationContext In Await orderctx.Authorizations()

                    StatusList.Add(6.1)
                    challenge = Await auth.Http()

                    StatusList.Add(6.2)
                    Dim keyAuthz As String = challenge.KeyAuthz
                    StatusList.Add(6.3)
                    ' The token file holds the key authorization that the CA fetches over HTTP,
                    ' under .well-known/acme-challenge, when Validate is called.
                    File.WriteAllText(ProgramDataFilesPath & ".well-known\acme-challenge\" & challenge.Token, keyAuthz)

                    Await challenge.Validate()

                    StatusList.Add(6.4)
                    Await Task.Delay(1000)

                Next

                StatusList.Add(7)
                ' Validates again and then polls only the challenge from the last authorization in
                ' the loop; the loop exits once its status leaves Pending.
                Dim result As Resource.Challenge = Await challenge.Validate()
                d("Status 1: " & result.Status.ToString)
                StatusList.Add(8)

                Do

                    Try
                        result = Await challenge.Resource()
                        StatusList.Add(8.1)
                    Catch ex As Exception
                        Log("Failed Acquiring Certificate 1-" & GetlastStep(StatusList) & vbCr & vbCr & ex.Message, ShowMessage)
                        ' A polling error is logged and skips ahead to cleanup with result holding
                        ' the last status read, which then counts as a failed challenge.
                        GoTo Exit1
                    End Try

                    If result.Status <> Resource.ChallengeStatus.Pending Then Exit Do

                    Await Task.Delay(1000)

                Loop

Exit1:
                d("Status 2: " & result.Status.ToString)

                StatusList.Add(9)

                Try
                    If Directory.Exists(ProgramDataFilesPath & ".well-known\acme-challenge\") Then
                        ' Challenge files are removed whether or not validation passed; a failed
                        ' delete is ignored.
                        Directory.Delete(ProgramDataFilesPath & ".well-known\acme-challenge\", True)
                    End If
                Catch ex As Exception
                End Try

                StatusList.Add(10)

                If result.Status = Resource.ChallengeStatus.Valid Then

                    If orderctx Is Nothing Then
                        Log("Failed Acquiring Certificate 2-" & GetlastStep(StatusList) & vbCr & vbCr & "order Is Nothing", ShowMessage)
                        If WSB IsNot Nothing Then
                            WSB.Dispose()
                            WSB = Nothing
                        End If
                        Return Nothing
                    End If

                    ' The certificate's key is created fresh each time and goes only into the pfx;
                    ' the account key is never used for the certificate.
                    Dim privateKey As IKey = KeyFactory.NewKey(KeyAlgorithm.ES256)
                    Dim certificateChain As Acme.CertificateChain = Nothing
                    StatusList.Add(11)
                    Dim csrInfo = New Certes.Pkcs.CertificationRequestBuilder(privateKey)
                    csrInfo.AddName("O=ProScan, CN=" & Domain)
                    csrInfo.SubjectAlternativeNames.Add("www." & Domain)

                    Await orderctx.Finalize(csrInfo.Generate())

                    StatusList.Add(12)
                    certificateChain = Await orderctx.Download()

                    StatusList.Add(13)

                    If certificateChain Is Nothing Then
                        Log("Failed Acquiring Certificate 3-" & GetlastStep(StatusList) & vbCr & vbCr & "certificateChain Is Nothing", ShowMessage)
                        If WSB IsNot Nothing Then
                            WSB.Dispose()
                            WSB = Nothing
                        End If
                        Return Nothing
                    End If

                    s = True
                    Dim pfxBuilder = certificateChain.ToPfx(privateKey)
                    ' "Web Server" is the friendly name and the password is empty, matching the
                    ' String.Empty used when the pfx is opened again.
                    Dim pfx() As Byte = pfxBuilder.Build("Web Server", String.Empty)
                    System.IO.File.WriteAllBytes(PathletsencryptCert, pfx)
                    ' Reloading through GetCertDetails confirms the saved pfx opens and its chain
                    ' builds; this only checks the new file when RadioButton23 is the selected
                    ' source.
                    If GetCertDetails() Then
                        Log("Successfully Acquired Certificate", ShowMessage)
                    Else
                        Log("Failed Acquiring Certificate 7-0", ShowMessage)
                    End If

                Else

                    Log("HTTP-01 challenge fail - Check port 80 is not blocked and the Router Port Forwarding is setup correctly", ShowMessage)

                End If

            Catch ex As AcmeRequestException

                Dim e1 As String = String.Empty

                Try

                    ' Rate-limit errors include "retry after <time> UTC". The + 12 skips "retry
                    ' after " with its trailing space, and the text up to "UTC" is parsed. For a
                    ' time 2 days 3 hours and 10 minutes ahead, the hint reads "Try again in 2
                    ' Days, 3 Hours, and 10 Minutes". Any parse failure just leaves e1 empty.
                    Dim i As Integer = ex.Message.IndexOf("retry after")

                    If i > -1 Then

                        Dim e As String = ex.Message.Substring(i + 12, ex.Message.Length - i - 12)
                        i = e.IndexOf("UTC")

                        If i > -1 Then

                            e = e.Substring(0, i).Trim

                            Dim d1 As DateTime = DateTime.Parse(e)

                            ' The parsed time has no kind, so subtracting the current UTC time
                            ' treats it as UTC.
                            Dim d3 As TimeSpan = TimeSpan.FromSeconds(d1.Subtract(Now.ToUniversalTime).TotalSeconds)
                            e1 = "Try again in " & d3.Days.ToString & " Days, " & d3.Hours.ToString & " Hours, and " & d3.Minutes.ToString & " Minutes"
                        End If

                    End If

                Catch ex2 As Exception
                End Try

                If e1 = String.Empty Then
                    Log("Failed Acquiring Certificate 4-" & GetlastStep(StatusList) & vbCr & vbCr & ex.Message, ShowMessage)
                Else
                    Log("Failed Acquiring Certificate 4-" & GetlastStep(StatusList) & vbCr & vbCr & ex.Message & vbCrLf & e1, ShowMessage)
                End If

            Catch ex As AcmeException

                Log("Failed Acquiring Certificate 5-" & GetlastStep(StatusList) & vbCr & vbCr & ex.Message, ShowMessage)

            Catch ex As Exception

                Log("Failed Acquiring Certificate 6-" & GetlastStep(StatusList) & vbCr & vbCr & ex.Message, ShowMessage)

            End Try

            ' Disposing here covers the success, failure and exception paths alike. When the main
            ' web server served port 80, WSB is normally already Nothing.
            If WSB IsNot Nothing Then
                WSB.Dispose()
                WSB = Nothing
            End If

            Main.fMain.Cursor = Cursors.Arrow

        End If

        Return Nothing

    End Function

End Class
