' Obtains, renews, builds and loads the TLS certificate for the program's web server, driven by
' fields on the main form. Let's Encrypt certificates come through CreateCert or RenewCert, which
' check input and expiry and then hand off to CreateRenewCert. CreateRenewCert runs an ACME
' HTTP-01 challenge, using a temporary port 80 listener held in WSB when needed, and writes a PFX.
' CreateSelfSigningCert reuses or creates a signing root in the CurrentUser Root store, issues a
' server certificate from it, and writes that certificate and its key as PEM files. GetCertificate
' picks the source from the form's radio buttons, GetCertificate1 loads a PFX or pairs a PEM
' certificate with an RSA or EC PEM key, and GetCertDetails shows the result on form labels;
' SetPaths must run first because every path field and the ACME directory start empty or Nothing.
' Option Compare Text makes the = and <> string comparisons in this class case-insensitive.
Option Compare Text

Imports System.Threading
Imports Certes
Imports Certes.Acme
Imports Certes.Acme.Resource
Imports Certes.Pkcs
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.OpenSsl
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509

''' <summary>
''' Every member is Shared, so the paths, the ACME directory and the listener are process-wide state
''' shared by all callers.
''' </summary>
Public Class Certificates

    Private Const SANDBOX As Boolean = False
    ''' <summary>
    ''' Friendly name given to the certificate inside the Let's Encrypt PFX that CreateRenewCert
    ''' builds.
    ''' </summary>
    Private Const CERT_FRIENDLYNAME As String = "Web Server"

    ''' <summary>
    ''' ACME directory used by CreateRenewCert; it stays Nothing until SetPaths chooses between the
    ''' production and staging Let's Encrypt V2 endpoints.
    ''' </summary>
    Private Shared LetsEncryptServer As Uri = Nothing
    ''' <summary>
    ''' PFX holding the Let's Encrypt certificate and its private key, written and read with an
    ''' empty password.
    ''' </summary>
    Public Shared PathletsencryptCert As String = String.Empty
    ''' <summary>
    ''' PEM of the ACME account key; when this file exists, CreateRenewCert reuses that account
    ''' instead of registering a new one, and RenewCert refuses to run without it.
    ''' </summary>
    Private Shared PathletsencryptKey As String = String.Empty
    ''' <summary>
    ''' This PEM certificate and the PEM RSA key below are written by CreateSelfSigningCertRSA and
    ''' read back through GetCertificate1.
    ''' </summary>
    Public Shared PathSelfSignCert As String = String.Empty
    Public Shared PathSelfSignKey As String = String.Empty

    ''' <summary>
    ''' Temporary port 80 listener that serves the HTTP-01 challenge file; CreateRenewCert creates
    ''' it only when the main web server is not already on port 80, and it is torn down there or by
    ''' WSB_InternalError.
    ''' </summary>
    Private Shared WSB As WebServerBasic = Nothing

    ''' <summary>
    ''' Must run before any other member. It builds each path by appending a fixed file name to
    ''' Main.ProgramDataFilesPath, so that folder path must end with a separator for the files to
    ''' land inside it.
    ''' </summary>
    Public Shared Sub SetPaths()

        Dim _Cert As Boolean = True

        'CREATE LETS ENCRYPT WEBSERVER CERTIFICATE AND KEY

        LetsEncryptServer = If(_Cert, WellKnownServers.LetsEncryptV2, WellKnownServers.LetsEncryptStagingV2)

        PathLetsEncryptCert = Main.ProgramDataFilesPath & "letsencrypt.pfx"
        PathLetsEncryptKey = Main.ProgramDataFilesPath & "letsencrypt.key"

        PathSelfSignCert = Main.ProgramDataFilesPath & "self-signed.crt"
        PathSelfSignKey = Main.ProgramDataFilesPath & "self-signed.key"

        Main.fMain.MyTextBox3DBorder1.Text = Main.ProgramDataFilesPath
        Main.fMain.MyTextBox3DBorder6.Text = Main.ProgramDataFilesPath

    End Sub

    ''' <summary>
    ''' Reads the email and domain from the form and strips any scheme. If a Let's Encrypt PFX
    ''' already exists, it asks before overwriting it; an error while reading that file is reported
    ''' but still falls through to CreateRenewCert.
    ''' </summary>
    Public Shared Sub CreateCert()

        Dim Email As String = Main.fMain.TextBox26.Text.Trim
        Dim DomainName As String = Main.fMain.TextBox27.Text.Trim

        'Replace any https:// or http:// in DomainName
        DomainName = Replace(DomainName, "https://", String.Empty, , , CompareMethod.Text)
        DomainName = Replace(DomainName, "http://", String.Empty, , , CompareMethod.Text)

        If Email = String.Empty OrElse DomainName = String.Empty Then
            Common_PS_RF.Message(Main.fMain, "Email Address and Domain must not be blank")
            Exit Sub
        End If

        If System.IO.File.Exists(PathletsencryptCert) Then

            Try
                ' The empty password matches the one CreateRenewCert passes to PfxBuilder.Build
                ' when it writes this file.
                Dim Cert As New X509Certificate2(PathletsencryptCert, String.Empty)

                If Cert IsNot Nothing Then
                    ' Remaining lifetime in days, measured against local time; a negative value
                    ' means expired. Positive values are rounded for display, so 12.6 days shows
                    ' as 'Expires in 13 days'.
                    Dim Days As Double = Cert.NotAfter.Subtract(Now).TotalDays
                    Dim DaysStr As String
                    If Days < 0 Then DaysStr = "Expired" Else DaysStr = "Expires in " & Math.Round(Days) & " days"
                    ' Button2 (No) is the default, so pressing Enter keeps the existing
                    ' certificate.
                    If MyMessageBox.Show(Main.fMain,
                        "Certificate file '" & Cert.Subject.Replace("CN=", String.Empty) & "' already exist" & vbCr &
                        vbCr & DaysStr & vbCr &
                        vbCr & "Do you want to continue and overwrite with domain " & DomainName,
                        Main.ProgramName, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                        MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        ' The certificate is disposed on both branches because it was only needed
                        ' for the question.
                        Cert.Dispose()
                        Cert = Nothing
                        Exit Sub
                    Else
                        Cert.Dispose()
                        Cert = Nothing
                    End If
                End If

            Catch ex As Exception
                Message(Main.fMain, ex.Message & vbCr & vbCr & "CreateCert")

            End Try

        End If

        ' CreateRenewCert is Async and its Task is not awaited, so CreateCert returns at the first
        ' Await inside it and the rest completes later.
        CreateRenewCert(Email, DomainName)

    End Sub

    ''' <summary>
    ''' Applies the same input checks as CreateCert, then requires both the PFX and the account key.
    ''' It renews only when the certificate has at least 0 and fewer than 30 days left: 45 days left
    ''' is refused and 12 days proceeds.
    ''' </summary>
    Public Shared Sub RenewCert()

        Dim Email As String = Main.fMain.TextBox26.Text.Trim
        Dim DomainName As String = Main.fMain.TextBox27.Text.Trim

        'Replace any https:// or http:// in DomainName
        DomainName = Replace(DomainName, "https://", String.Empty, , , CompareMethod.Text)
        DomainName = Replace(DomainName, "http://", String.Empty, , , CompareMethod.Text)

        If Email = String.Empty OrElse DomainName = String.Empty Then
            Common_PS_RF.Message(Main.fMain, "Email Address and Domain must not be blank")
            Exit Sub
        End If

        If Not System.IO.File.Exists(PathletsencryptCert) Then
            Common_PS_RF.Message(Main.fMain, "Certificate file '" & System.IO.Path.GetFileName(PathletsencryptCert) &
                "' not found or an account with Let's Encrypt has not been created" & vbCr & vbCr &
                "Go get a Let's Encrypt certificate before renewing")
            Exit Sub
        End If

        ' The account key must exist so that renewal goes through the same ACME account that
        ' issued the certificate.
        If Not System.IO.File.Exists(PathletsencryptKey) Then
            Common_PS_RF.Message(Main.fMain, "Account key file '" & System.IO.Path.GetFileName(PathletsencryptKey) &
                "' not found or an account with Let's Encrypt has not been created" & vbCr & vbCr &
                "Go get a Let's Encrypt certificate before renewing")
            Exit Sub
        End If

        Dim _Renew As Boolean = True

        Try
            Dim Cert As New X509Certificate2(PathletsencryptCert, String.Empty)

            If Cert IsNot Nothing Then
                Dim Days As Double = Cert.NotAfter.Subtract(Now).TotalDays
                If Days < 0 Then
                    Common_PS_RF.Message(Main.fMain, "Certificate '" & Cert.Subject.Replace("CN=", String.Empty) &
                         "' expired" & vbCr & vbCr & "Go get a new Let's Encrypt certificate")
                    Exit Sub
                ElseIf Days >= 30 Then
                    Common_PS_RF.Message(Main.fMain, "Certificate '" & Cert.Subject.Replace("CN=", String.Empty) &
                         "' not ready to be renewed" & vbCr & vbCr & "Expires in " & Math.Round(Days) & " days" & vbCr & vbCr &
                         "Renew within 30 days of expiration date")
                    Exit Sub
                Else
                    Cert.Dispose()
                    Cert = Nothing
                End If
            End If

        Catch ex As Exception
            ' An exception while reading the PFX is reported, and control still reaches the
            ' renewal call below.
            Message(Main.fMain, ex.Message & vbCr & vbCr & "RenewCert")

        End Try

        CreateRenewCert(Email, DomainName)

    End Sub

    ''' <summary>
    ''' Clears six form labels, loads whatever certificate GetCertificate selects, and fills in the
    ''' issuer, the name, the chain check, the validity dates and the days left. Returns the chain
    ''' check result, or False on any failure or when no source is selected.
    ''' </summary>
    Public Shared Function GetCertDetails(SuppressMessage As Boolean) As Boolean

        Main.fMain.Label158.Text = String.Empty
        Main.fMain.Label157.Text = String.Empty
        Main.fMain.Label168.Text = String.Empty

        Main.fMain.Label159.Text = String.Empty
        Main.fMain.Label160.Text = String.Empty
        Main.fMain.Label149.Text = String.Empty

        Dim Verify As Boolean = False

        Dim Cert As X509Certificate2 = Nothing

        Try

            Cert = GetCertificate()

            If Cert IsNot Nothing Then
                Main.fMain.Label158.Text = Cert.Issuer

                ' The subject is split on commas, and the first CN= or OU= part found wins; for
                ' example, 'CN=host.example, O=Org' shows 'host.example'.
                Dim Strs() As String = Cert.Subject.Split(",")
                For Each Str As String In Strs
                    Str = Str.Trim
                    If Str.StartsWith("CN=") Then
                        Main.fMain.Label157.Text = Str.Replace("CN=", String.Empty)
                        Exit For
                    ElseIf Str.StartsWith("OU=") Then
                        Main.fMain.Label157.Text = Str.Replace("OU=", String.Empty)
                        Exit For
                    End If
                Next

                ' X509Certificate2.Verify runs a chain check with the basic validation policy, so
                ' the result depends on the machine's trusted roots as well as on the certificate
                ' itself.
                Verify = Cert.Verify
                Main.fMain.Label168.Text = Verify.ToString

                ' NotBefore and NotAfter are local times, rendered with the program's
                ' month/day/year pattern plus GetTimeFormat.
                Main.fMain.Label159.Text = Cert.NotBefore.ToString(Main.MonthDayYearFormat & " " & GetTimeFormat)
                Main.fMain.Label160.Text = Cert.NotAfter.ToString(Main.MonthDayYearFormat & " " & GetTimeFormat)

                Dim Days As Double = Cert.NotAfter.Subtract(Now).TotalDays

                If Days < 0 Then
                    Main.fMain.Label149.Text = "Expired"
                Else
                    Main.fMain.Label149.Text = Math.Round(Days) & " days"
                End If

                Cert.Dispose()
                Cert = Nothing

            End If

        Catch ex As Exception
            ' The full exception text goes to the debug log even when the message box is
            ' suppressed.
            Test.d(ex.ToString)
            'SuppressMessage is usually set to True when run at startup and Certificate files and/or directories don't exist
            If SuppressMessage = False Then Message(Main.fMain, ex.Message & vbCr & vbCr & "GetCertDetails")

        End Try

        Return Verify

    End Function

    ''' <summary>
    ''' Handler for the listener's InternalError event. It unhooks and disposes the shared listener,
    ''' so the startup wait in CreateRenewCert sees WSB as Nothing and treats the listener as
    ''' failed, then shows the message unless it is empty.
    ''' </summary>
    Private Shared Sub WSB_InternalError(MessageStr As String)
        If WSB IsNot Nothing Then
            RemoveHandler WSB.InternalError, AddressOf WSB_InternalError
            WSB.Dispose()
            WSB = Nothing
        End If
        If MessageStr <> String.Empty Then Common_PS_RF.Message(Main.fMain, MessageStr)
    End Sub

    ''' <summary>
    ''' Returns the certificate for whichever of three radio buttons is checked: the Let's Encrypt
    ''' PFX, a certificate and key chosen in two text boxes, or the self-signed PEM pair. Returns
    ''' Nothing when none is checked. Missing files raise FileNotFoundException for callers such as
    ''' GetCertDetails to catch, and the caller disposes the result.
    ''' </summary>
    Public Shared Function GetCertificate() As X509Certificate2

        GetCertificate = Nothing

        If Main.fMain.RadioButton23.Checked = True Then

            If Not System.IO.File.Exists(PathletsencryptCert) Then _
            Throw New System.IO.FileNotFoundException("Could not find file '" & PathletsencryptCert & "'")

            Return New X509Certificate2(PathletsencryptCert, String.Empty)

        ElseIf Main.fMain.RadioButton24.Checked = True Then
            Return GetCertificate1(Main.fMain.MyTextBox3DBorder4.Text, Main.fMain.MyTextBox3DBorder5.Text)
        ElseIf Main.fMain.RadioButton25.Checked = True Then
            Return GetCertificate1(PathSelfSignCert, PathSelfSignKey)
        End If

    End Function

    ''' <summary>
    ''' Builds a certificate with its private key from a file pair. A .pfx file is loaded on its own
    ''' with no password and the key file is ignored; otherwise the key file's PEM text selects an
    ''' RSA or EC path.
    ''' </summary>
    Private Shared Function GetCertificate1(CertFileName As String, KeyFileName As String) As X509Certificate2

        If Not System.IO.File.Exists(CertFileName) Then _
            Throw New System.IO.FileNotFoundException("Could not find file '" & CertFileName & "'")

        'Test for certificate and private key both genarated together and exported using the Export method
        Dim Cert As X509Certificate2 = Nothing

        Dim Ext As String = System.IO.Path.GetExtension(CertFileName)
        ' The extension is lowercased first, so 'cert.PFX' also takes this path and needs no key
        ' file.
        If Ext.ToLower = ".pfx" Then
            Cert = New X509Certificate2(CertFileName)
            If Cert IsNot Nothing Then Return Cert
        End If

        'Existing PEM certificate file and PEM private key file

        If Not System.IO.File.Exists(KeyFileName) Then _
            Throw New System.IO.FileNotFoundException("Could not find file '" & KeyFileName & "'")

        Dim PrivateKey As String = System.IO.File.ReadAllText(KeyFileName)

        ' A key file that is empty or holds only whitespace yields Nothing rather than an
        ' exception.
        If String.IsNullOrEmpty(PrivateKey.Trim) Then Return Nothing

        Dim PassWord As PasswordFinder = Nothing
        ' Any PEM text containing 'ENCRYPTED', such as a 'BEGIN ENCRYPTED PRIVATE KEY' line, gets
        ' the password typed in TextBox123. Otherwise PassWord stays Nothing and PemReader is
        ' given no password.
        If PrivateKey.Contains("ENCRYPTED") = True Then _
            PassWord = New PasswordFinder(Main.fMain.TextBox123.Text.Trim)

        ' The choice is made by text alone: only a PEM containing 'BEGIN EC ' goes down the EC
        ' path, and every other key is tried as RSA.
        If Not PrivateKey.Contains("BEGIN EC ") Then

            'RSA

            'https://stackoverflow.com/questions/10306690/rsa-pem-base64-key-to-xml-string

            Dim rsaKey As RSA = Nothing

            ' Up to three parse attempts run in turn, each with a fresh PemReader: first as an RSA
            ' private key, then as a key pair whose private half is taken, then as a private key
            ' rebuilt into a pair. A failed parse or cast falls through to the next attempt; if
            ' all three fail, rsaKey stays Nothing and an error is thrown below.
            Try

                'Encrypted or Decrypted RSA PEM Key

                rsaKey = DotNetUtilities.ToRSA(DirectCast(New PemReader(New System.IO.StringReader(PrivateKey), PassWord).ReadObject(), Parameters.RsaPrivateCrtKeyParameters))

            Catch

                Try

                    'Encrypted or Decrypted RSA PEM Key Pair

                    Dim AsymmCipherKeyPair As AsymmetricCipherKeyPair = Nothing
                    AsymmCipherKeyPair = DirectCast(New PemReader(New System.IO.StringReader(PrivateKey), PassWord).ReadObject(), AsymmetricCipherKeyPair)
                    rsaKey = DotNetUtilities.ToRSA(DirectCast(AsymmCipherKeyPair.Private, Parameters.RsaPrivateCrtKeyParameters))

                Catch
                    Try

                        'Encrypted or Decrypted RSA PEM Key

                        Dim privateKey2 = DirectCast(New PemReader(New System.IO.StringReader(PrivateKey), PassWord).ReadObject(), Parameters.RsaPrivateCrtKeyParameters)
                        Dim publicKey As Parameters.RsaKeyParameters = New Parameters.RsaKeyParameters(False, privateKey2.Modulus, privateKey2.PublicExponent)
                        Dim kp As New AsymmetricCipherKeyPair(publicKey, privateKey2)
                        rsaKey = DotNetUtilities.ToRSA(DirectCast(kp.Private, Parameters.RsaPrivateCrtKeyParameters))

                    Catch

                    End Try
                End Try
            End Try

            ' The certificate file is imported and its first certificate is combined with the RSA
            ' key. CopyWithPrivateKey throws if the key does not match that certificate's public
            ' key, and an empty collection falls out of the function as Nothing.
            If rsaKey IsNot Nothing Then
                Dim pfxCerts1 = New X509Certificate2Collection()
                pfxCerts1.Import(CertFileName)
                If pfxCerts1.Count > 0 Then
                    Return (pfxCerts1(0).CopyWithPrivateKey(rsaKey))
                End If
            Else
                ' The error text depends on whether the key looked encrypted, pointing the user at
                ' the password or at the file itself.
                If PrivateKey.Contains("ENCRYPTED") = True Then
                    Throw New Exception("Check private key password and private key file valid ")
                Else
                    Throw New Exception("Check private key file valid ")
                End If
            End If

        Else

            'EC

            Dim pfx As X509Certificate2 = Nothing

            ' Parses the certificate with BouncyCastle and compares its public key with the key
            ' pair's public key by rendering both as PEM text. It then packs the key and
            ' certificate into an in-memory PKCS#12 with an empty password and loads that as the
            ' result; any failure leaves pfx as Nothing.
            Try
                'https://stackoverflow.com/questions/17018649/convert-x509certificate2-to-pkcs12-in-c-sharp/17090308

                Dim certBytes As Byte() = System.IO.File.ReadAllBytes(CertFileName)

                Dim certParser As X509CertificateParser = New X509CertificateParser
                Dim cert1 As Org.BouncyCastle.X509.X509Certificate = CType(certParser.ReadCertificate(certBytes), Org.BouncyCastle.X509.X509Certificate)
                Dim cert1PubKey As AsymmetricKeyParameter = cert1.GetPublicKey
                Dim cert1PubKeyStr = BouncyCastleObjectToString(cert1PubKey)

                Dim keyReader = New Org.BouncyCastle.OpenSsl.PemReader(New System.IO.StringReader(PrivateKey), PassWord)
                ' The EC key PEM must parse as a key pair; any other object type makes the CType
                ' throw, which the Catch below turns into a Nothing pfx.
                Dim keyPair As AsymmetricCipherKeyPair = CType(keyReader.ReadObject, AsymmetricCipherKeyPair)
                Dim keyPairPubKeyStr = BouncyCastleObjectToString(keyPair.Public)

                ' On a mismatch, the key text is overwritten with a sentinel message and control
                ' jumps past the PKCS#12 build, so the check at ec1 can raise that exact message.
                If cert1PubKeyStr <> keyPairPubKeyStr Then
                    PrivateKey = "The private key does not match the certificate"
                    GoTo ec1
                End If

                Dim store As New Pkcs12Store
                ' The certificate is read a second time here, through PemReader over the file
                ' bytes as ASCII text, so this path needs the certificate file in PEM form.
                store.SetKeyEntry(String.Empty, New AsymmetricKeyEntry(keyPair.Private),
                    {New X509CertificateEntry(DirectCast(New PemReader(New System.IO.StringReader(System.Text.Encoding.ASCII.GetString(certBytes))).ReadObject, Org.BouncyCastle.X509.X509Certificate))})

                Dim MSPkcs12 As New System.IO.MemoryStream
                ' Saved with an empty password, which matches the password-less X509Certificate2
                ' load on the next step.
                store.Save(MSPkcs12, Array.Empty(Of Char)(), New SecureRandom)

                pfx = New X509Certificate2(MSPkcs12.ToArray)

                MSPkcs12.Dispose()

            Catch ex As Exception
            End Try

' Reached both normally and through the GoTo. A Nothing pfx becomes an exception whose text comes
' from the sentinel or from whether the key was encrypted.
ec1:        If pfx IsNot Nothing Then
                Return pfx
            Else
                If PrivateKey.Equals("The private key does not match the certificate") Then
                    Throw New Exception(PrivateKey)
                ElseIf PrivateKey.Contains("ENCRYPTED") = True Then
                    Throw New Exception("Check the private key password and the private key file are valid")
                Else
                    Throw New Exception("Check the private key file is valid")
                End If
            End If

        End If

    End Function

    ''' <summary>
    ''' Renders a BouncyCastle object as PEM text; in this class it is used only to compare two
    ''' public keys as strings.
    ''' </summary>
    Private Shared Function BouncyCastleObjectToString(Obj As Object) As String
        Dim sw As System.IO.TextWriter = New System.IO.StringWriter()
        Dim pw As PemWriter = New Org.BouncyCastle.OpenSsl.PemWriter(sw)
        pw.WriteObject(Obj)
        pw.Writer.Flush()
        Return sw.ToString()
    End Function

    ''' <summary>
    ''' Only the three RSA sizes are handled; any other value does nothing.
    ''' </summary>
    Public Shared Sub CreateSelfSigningCert(Type1 As Type)

        Select Case Type1
            Case Type.RSA_2048, Type.RSA_3072, Type.RSA_4096
                CreateSelfSigningCertRSA(Type1)
        End Select

    End Sub

    ''' <summary>
    ''' Ensures a signing root exists, then issues a server certificate for the domain in TextBox50
    ''' signed by that root, stores it, and writes its PEM certificate and key to the self-signed
    ''' paths. Any exception is swallowed, and GetCertDetails(True) refreshes the form in either
    ''' case.
    ''' </summary>
    Private Shared Sub CreateSelfSigningCertRSA(Type1 As Type)

        Dim DomainName As String = Main.fMain.TextBox50.Text.Trim

        'Replace any https:// or http:// in DomainName
        DomainName = Replace(DomainName, "https://", String.Empty, , , CompareMethod.Text)
        DomainName = Replace(DomainName, "http://", String.Empty, , , CompareMethod.Text)

        If DomainName = String.Empty Then
            Common_PS_RF.Message(Main.fMain, "Domain must not be blank")
            Exit Sub
        End If

        Dim RootCA As X509Certificate2 = Nothing

        Try

            RootCA = GetStoreSignerCert()

            ' A new root is made when none is found, when it lacks a private key, or when its
            ' chain does not verify.
            If RootCA Is Nothing OrElse Not RootCA.HasPrivateKey OrElse Not RootCA.Verify Then

                ' RSA.Create takes the enum's numeric value as the key size, so RSA_3072 gives a
                ' 3072-bit key.
                Using RSA As RSA = RSA.Create(Type1)

                    Dim CReq As New CertificateRequest("CN=ProScan Certificate Signer",
                               RSA, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)

                    CReq.CertificateExtensions.Add(New X509SubjectKeyIdentifierExtension(CReq.PublicKey, critical:=False))
                    ' Marks the root as a CA with no path length limit, which lets it sign the
                    ' server certificate below.
                    CReq.CertificateExtensions.Add(New X509BasicConstraintsExtension(certificateAuthority:=True, hasPathLengthConstraint:=False,
                        pathLengthConstraint:=0, critical:=True))
                    CReq.CertificateExtensions.Add(New X509KeyUsageExtension(X509KeyUsageFlags.KeyCertSign Or X509KeyUsageFlags.DigitalSignature, critical:=False))
                    Dim OIDs As New System.Security.Cryptography.OidCollection()
                    OIDs.Add(New System.Security.Cryptography.Oid("1.3.6.1.5.5.7.3.1"))
                    OIDs.Add(New System.Security.Cryptography.Oid("1.3.6.1.5.5.7.3.2"))
                    CReq.CertificateExtensions.Add(New X509EnhancedKeyUsageExtension(OIDs, critical:=False))

                    ' The root is valid for 20 years from now (UTC). Exporting to PFX and
                    ' re-importing with PersistKeySet and UserKeySet persists the private key in
                    ' the user key set, so it stays usable after the certificate is added to the
                    ' store.
                    Using Generated As X509Certificate2 = CReq.CreateSelfSigned(DateTimeOffset.UtcNow, DateTimeOffset.UtcNow.AddYears(20))
                        RootCA = New X509Certificate2(Generated.Export(X509ContentType.Pfx, String.Empty), String.Empty,
                            X509KeyStorageFlags.PersistKeySet Or X509KeyStorageFlags.UserKeySet)
                    End Using
                    RootCA.FriendlyName = "ProScan Certificate Signer"

                    ' On Windows, adding to the CurrentUser Root store can prompt the user to
                    ' confirm trust. AddCertStore first removes any other root with the same
                    ' subject.
                    AddCertStore(RootCA, StoreName.Root, DomainName)

                End Using

            End If

            ' A server certificate is issued only when a root with a private key is at hand.
            If RootCA IsNot Nothing AndAlso RootCA.HasPrivateKey Then

                Using RSA As RSA = RSA.Create(Type1)

                    Dim CReq As New CertificateRequest("CN=" & DomainName,
                            RSA, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)

                    CReq.CertificateExtensions.Add(
                        New X509BasicConstraintsExtension(False, False, 0, True))
                    CReq.CertificateExtensions.Add(
                        New X509KeyUsageExtension(X509KeyUsageFlags.DigitalSignature Or X509KeyUsageFlags.KeyEncipherment, False))
                    ' The subject alternative names cover the domain, localhost, each address from
                    ' GetLocalIP and 127.0.0.1. IPAddress.Parse throws on a malformed entry, and
                    ' the outer Catch then abandons the whole issue.
                    Dim SanB As New SubjectAlternativeNameBuilder
                    SanB.AddDnsName(DomainName)
                    SanB.AddDnsName("localhost")

                    For Each LocalIP As String In GetLocalIP()
                        SanB.AddIpAddress(System.Net.IPAddress.Parse(LocalIP))
                    Next
                    SanB.AddIpAddress(System.Net.IPAddress.Parse("127.0.0.1"))

                    CReq.CertificateExtensions.Add(SanB.Build(False))
                    CReq.CertificateExtensions.Add(
                        New X509SubjectKeyIdentifierExtension(CReq.PublicKey, False))

                    Dim OIDs As New System.Security.Cryptography.OidCollection()
                    OIDs.Add(New System.Security.Cryptography.Oid("1.3.6.1.5.5.7.3.1"))
                    OIDs.Add(New System.Security.Cryptography.Oid("1.3.6.1.5.5.7.3.2"))

                    CReq.CertificateExtensions.Add(New X509EnhancedKeyUsageExtension(OIDs, False))

                    ' CReq.Create signs with the root's key for 3 years under a fixed serial
                    ' number. The result carries no private key, so CopyWithPrivateKey attaches
                    ' the RSA key generated here.
                    Using SelfSigned As X509Certificate2 =
                            X509Certificates.RSACertificateExtensions.CopyWithPrivateKey(
                                CReq.Create(RootCA, DateTimeOffset.UtcNow, DateTimeOffset.UtcNow.AddYears(3), {1, 2, 3, 4}), RSA)

                        SelfSigned.FriendlyName = "ProScan Web Server Certificate"

                        ' Replaces any older server certificate for the same domain in the
                        ' TrustedPeople store.
                        AddCertStore(SelfSigned, StoreName.TrustedPeople, DomainName)

                        ' The certificate is written as PEM from its DER bytes and the key through
                        ' KeysToPEM_RSA; this is the pair GetCertificate1 reads back when the
                        ' self-signed option is selected.
                        ConvertCertToPEMFile(SelfSigned.Export(X509ContentType.Cert), PathSelfSignCert)

                        System.IO.File.WriteAllText(PathSelfSignKey, KeysToPEM.KeysToPEM_RSA(RSA))

                    End Using

                End Using

            End If

        Catch ex As Exception

        End Try

        ' Reset releases this object's handle; the copy already added to the store is not
        ' affected.
        If RootCA IsNot Nothing Then
            RootCA.Reset()
            RootCA = Nothing
        End If

        GetCertDetails(True)

    End Sub

    ''' <summary>
    ''' Wraps DER bytes in BEGIN and END CERTIFICATE lines; InsertLineBreaks breaks the Base64 text
    ''' every 76 characters.
    ''' </summary>
    Private Shared Sub ConvertCertToPEMFile(Bytes As Byte(), Filename As String)

        Dim Str As New System.Text.StringBuilder()

        Str.AppendLine("-----BEGIN CERTIFICATE-----")

        Str.AppendLine(System.Convert.ToBase64String(Bytes, Base64FormattingOptions.InsertLineBreaks))

        Str.AppendLine("-----END CERTIFICATE-----")

        System.IO.File.WriteAllText(Filename, Str.ToString)

    End Sub

    ''' <summary>
    ''' Opens CurrentUser Root read-only and returns the first certificate whose issuer contains the
    ''' signer name and which has a private key, or Nothing if there is none.
    ''' </summary>
    Private Shared Function GetStoreSignerCert() As X509Certificate2

        Dim RootCert As X509Certificate2 = Nothing

        Dim X509Store As New X509Store(StoreName.Root, StoreLocation.CurrentUser)

        X509Store.Open(OpenFlags.ReadOnly)

        Dim Certificates As X509Certificate2Collection = X509Store.Certificates

        For Each Cert As X509Certificate2 In Certificates
            If Cert.Issuer.Contains("ProScan Certificate Signer") AndAlso Cert.HasPrivateKey Then
                RootCert = Cert
                Exit For
            End If
        Next

        X509Store.Close()

        Return RootCert

    End Function

    ''' <summary>
    ''' Adds a certificate to a CurrentUser store after clearing older ones. In TrustedPeople it
    ''' removes earlier server certificates from the signer with the same CN; for example, a new
    ''' certificate for 'host.example' removes the old 'CN=host.example' one but keeps
    ''' 'CN=other.example'. In Root it removes every signer root with a different thumbprint, so the
    ''' new root is left as the only one.
    ''' </summary>
    Private Shared Sub AddCertStore(Cert As X509Certificate2, StoreName As StoreName, DomainName As String)

        Dim X509Store As New X509Store(StoreName, StoreLocation.CurrentUser)

        X509Store.Open(OpenFlags.ReadWrite)

        If StoreName = StoreName.TrustedPeople Then

            Dim Certificates As X509Certificate2Collection = X509Store.Certificates

            For Each StoreCert As X509Certificate2 In Certificates
                If StoreCert.Issuer.Contains("ProScan Certificate Signer") AndAlso
                    StoreCert.FriendlyName = "ProScan Web Server Certificate" Then

                    ' String.Equals is an ordinal, case-sensitive comparison and is not affected
                    ' by Option Compare Text.
                    If StoreCert.Subject.Equals("CN=" & DomainName) Then
                        Try
                            X509Store.Remove(StoreCert)
                        Catch ex As Exception
                        End Try
                    End If

                End If
            Next

        ElseIf StoreName = StoreName.Root Then

            Dim Certificates As X509Certificate2Collection = X509Store.Certificates

            For Each StoreCert As X509Certificate2 In Certificates
                If StoreCert.Subject.Equals("CN=ProScan Certificate Signer") AndAlso
                    Not StoreCert.Thumbprint.Equals(Cert.Thumbprint) Then
                    ' Removal errors are ignored so that the Add below still happens.
                    Try
                        X509Store.Remove(StoreCert)
                    Catch ex As Exception
                    End Try
                End If
            Next

        End If

        X509Store.Add(Cert)

        X509Store.Close()

    End Sub

    ''' <summary>
    ''' Walks four store names in both CurrentUser and LocalMachine. It logs each certificate whose
    ''' lowercased issuer contains the fixed lowercase text tested below, and removes those
    ''' certificates when Remove is True. Opening LocalMachine stores with ReadWrite needs
    ''' administrator rights, otherwise Open throws.
    ''' </summary>
    Public Shared Sub GetStoreCerts(Remove As Boolean)

        Dim X509Store As X509Store = Nothing

        For Each Zone As StoreLocation In {StoreLocation.CurrentUser, StoreLocation.LocalMachine}

            For Each StoreName As StoreName In {StoreName.Root, StoreName.AuthRoot, StoreName.My, StoreName.TrustedPeople}

                Test.d(Zone.ToString.ToUpper & " - " & StoreName.ToString.ToUpper)

                X509Store = New X509Store(StoreName, Zone)

                X509Store.Open(OpenFlags.ReadWrite)

                Dim Certificates As X509Certificate2Collection = X509Store.Certificates

                For Each Cert As X509Certificate2 In Certificates

                    If Cert.Issuer.ToLower.Contains("proscan") Then

                        Test.d(String.Empty)
                        Test.d("FriendlyName: " & Cert.FriendlyName)
                        Test.d("Issuer: " & Cert.Issuer)
                        Test.d("Subject: " & Cert.Subject)
                        Test.d("Verify: " & Cert.Verify)
                        Test.d(String.Empty)

                        Try
                            If Remove = True Then X509Store.Remove(Cert)
                        Catch ex As Exception
                        End Try

                    End If
                Next
            Next
        Next

        X509Store.Close()

    End Sub

    ''' <summary>
    ''' Reads a PEM key pair, re-encodes the private key as PKCS#8 encrypted with PBE SHA-1/3DES at
    ''' 10000 iterations, and writes it as PEM; the input must parse as a key pair or the CType
    ''' throws. The output contains 'ENCRYPTED', which GetCertificate1 uses to decide when to supply
    ''' the form's password.
    ''' </summary>
    Public Shared Sub MakeEncryptedPrivateKey(OriginalKeyFileName As String, EncryptedKeyFileName As String, password As String)
        Using sr = System.IO.File.OpenText(OriginalKeyFileName)
            Dim pr = New PemReader(sr)
            Dim key = CType(pr.ReadObject(), AsymmetricCipherKeyPair)

            Dim pkcs8 = New Pkcs8Generator(key.Private, Pkcs8Generator.PbeSha1_3DES)
            pkcs8.IterationCount = 10000
            pkcs8.Password = password.ToCharArray()

            Dim pem As Org.BouncyCastle.Utilities.IO.Pem.PemObject = pkcs8.Generate()

            Dim tw As System.IO.TextWriter = New System.IO.StringWriter()
            Dim pw As New PemWriter(tw)
            pw.WriteObject(pem)
            pw.Writer.Flush()

            System.IO.File.WriteAllText(EncryptedKeyFileName, tw.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Hands a fixed password to PemReader when it meets an encrypted key, returning a new
    ''' character array on each call.
    ''' </summary>
    Private Class PasswordFinder
        Implements IPasswordFinder
        Private Password As String
        Public Sub New(password As String)
            Me.Password = password
        End Sub
        Function GetPassword() As Char() Implements IPasswordFinder.GetPassword
            Return Password.ToCharArray()
        End Function
    End Class

    ''' <summary>
    ''' The values are RSA key sizes in bits, passed straight to RSA.Create.
    ''' </summary>
    Public Enum Type As Integer
        RSA_2048 = 2048
        RSA_3072 = 3072
        RSA_4096 = 4096
    End Enum

    ''' <summary>
    ''' Runs one ACME order for DomainName. It ensures something listens on port 80, loads or
    ''' creates the account, places the HTTP-01 token file under .well-known\acme-challenge in the
    ''' program data folder, and polls the challenge. Then it generates an ES256 key and saves the
    ''' issued chain as a PFX, reporting through message boxes; both exits return Nothing.
    ''' </summary>
    Private Shared Async Function CreateRenewCert(Email As String, DomainName As String) As Threading.Tasks.Task(Of String)

        Dim PortListenerActive As Boolean = False

        ' When the main web server already uses port 80, it is left to answer the challenge and no
        ' temporary listener is started.
        If Main.fMain.WebServer1 IsNot Nothing AndAlso Main.fMain.WebServer1._ServerPort = 80 Then
            PortListenerActive = True
        Else

            If WSB IsNot Nothing Then
                RemoveHandler WSB.InternalError, AddressOf WSB_InternalError
                WSB.Dispose()
                WSB = Nothing
            End If

            WSB = New WebServerBasic(80, "Port 80 Listener", String.Empty)
            If WSB IsNot Nothing Then AddHandler WSB.InternalError, AddressOf WSB_InternalError

            ' Waits for the listener to report running, up to 21 sleeps of 100 ms (about 2.1
            ' seconds) on the calling thread; WSB turning Nothing means WSB_InternalError has
            ' fired.
            Dim WaitCount As Integer = 0
            Do
                If WSB Is Nothing Then
                    Exit Do
                ElseIf WSB._ServerRunning Then
                    Exit Do
                ElseIf WaitCount > 20 Then
                    Exit Do
                Else
                    Thread.Sleep(100)
                    WaitCount += 1
                End If
            Loop

            ' A listener that still exists counts as active whether or not _ServerRunning became
            ' True within the wait.
            If WSB IsNot Nothing Then
                PortListenerActive = True
            End If

        End If

        If PortListenerActive = False Then
            Common_PS_RF.Message(Main.fMain, "Port 80 listener didn't start" & vbCr & vbCr &
                "Ensure another application is not using port 80")
            Return Nothing
        End If

        Main.fMain.Cursor = Cursors.WaitCursor

        Try

            Dim Keys As String = String.Empty

            If System.IO.File.Exists(PathletsencryptKey) Then Keys = System.IO.File.ReadAllText(PathletsencryptKey)

            Dim Ctx As AcmeContext

            ' With no saved key, a new account is registered with the email, the terms are
            ' accepted, and its key is saved for later renewals; otherwise the saved key reopens
            ' the existing account.
            If String.IsNullOrEmpty(Keys) Then
                Ctx = New AcmeContext(LetsEncryptServer)
                Await Ctx.NewAccount(Email, True)
                System.IO.File.WriteAllText(PathletsencryptKey, Ctx.AccountKey.ToPem)
            Else
                Dim AccountKey As IKey = KeyFactory.FromPem(Keys)
                Ctx = New AcmeContext(LetsEncryptServer, AccountKey)
                Await Ctx.Account()
            End If

            Dim CertHost As New Uri("http://" + DomainName)

            Dim Order As Acme.IOrderContext =
                Await Ctx.NewOrder(New String() {CertHost.Host})

            ' Only the first authorization is used, because the order names a single host.
            Dim OrderContext As IAuthorizationContext = (Await Order.Authorizations()).First()

            Dim ChallengeCtx As IChallengeContext = Await OrderContext.Http()

            Dim KeyAuthz As String = ChallengeCtx.KeyAuthz
            Dim Token As String = ChallengeCtx.Token

            If Not System.IO.Directory.Exists(Main.ProgramDataFilesPath & ".well-known\acme-challenge\") Then _
                System.IO.Directory.CreateDirectory(Main.ProgramDataFilesPath & ".well-known\acme-challenge\")

            ' The file name is the part of KeyAuthz before its last dot, which is the token, and
            ' the content is the full key authorization; ACME fetches it from
            ' /.well-known/acme-challenge/ followed by the token.
            System.IO.File.WriteAllText(Main.ProgramDataFilesPath & ".well-known\acme-challenge\" &
                System.IO.Path.GetFileNameWithoutExtension(KeyAuthz), KeyAuthz)

            Dim ChallengeRes As Challenge = Await ChallengeCtx.Validate()

            ' Polls once a second until the status leaves Pending. A fetch error is reported and
            ' ends polling, leaving the last known status in place.
            Do
                Try
                    ChallengeRes = Await ChallengeCtx.Resource()
                Catch ex As Exception
                    Message(Main.fMain, "Failed Acquiring Certificate" & vbCr & vbCr & ex.Message & vbCr & vbCr & "CreateRenewCert1")
                    Exit Do
                End Try

                Dim Progress As Boolean? = ChallengeRes.Status <> ChallengeStatus.Pending
                If Progress = True Then
                    Exit Do
                Else
                    Await Task.Delay(1000)
                End If
            Loop

            ' The whole .well-known folder is deleted after polling whether or not the challenge
            ' passed, and deletion errors are ignored.
            Try
                If System.IO.Directory.Exists(Main.ProgramDataFilesPath & ".well-known\acme-challenge\") Then _
                    System.IO.Directory.Delete(Main.ProgramDataFilesPath & ".well-known\", True)
            Catch ex As Exception
            End Try

            Dim Process As Boolean? = ChallengeRes.Status = ChallengeStatus.Valid

            If Process = True Then
                ' The certificate key is a fresh ES256 key, separate from the account key, and it
                ' is kept only inside the PFX written below.
                Dim Key As IKey = KeyFactory.NewKey(KeyAlgorithm.ES256)
                Dim CertChainReq = Await Order.Generate(New CsrInfo With {.Organization = "ProScan", .CommonName = CertHost.Host}, Key)
                Dim PfxBuilder = CertChainReq.ToPfx(Key)

                Dim CertSuccess As Boolean = True
                ' The PFX gets an empty password, which is what CreateCert, RenewCert and
                ' GetCertificate use to open it.
                Dim CertRaw As Byte() = PfxBuilder.Build(CERT_FRIENDLYNAME, String.Empty)
                System.IO.File.WriteAllBytes(PathletsencryptCert, CertRaw)
                ' GetCertDetails reloads through GetCertificate, which reads this new file only
                ' when the Let's Encrypt option is selected on the form.
                If GetCertDetails(True) = True Then
                    Common_PS_RF.Message(Main.fMain, "Successfully Acquired Certificate")
                Else
                    CertSuccess = True
                    Common_PS_RF.Message(Main.fMain, "Failed Acquiring Certificate-2")
                End If

            Else
                Common_PS_RF.Message(Main.fMain, "HTTP-01 challenge fail" & vbCr & vbCr &
                    "Check port 80 not blocked and the Router Port Forwarding setup")
            End If

        Catch ex As AcmeException
            Message(Main.fMain, "Failed Acquiring Certificate" & vbCr & vbCr & ex.Message & vbCr & vbCr & "CreateRenewCert2")

        Catch ex As Exception
            Message(Main.fMain, "Failed Acquiring Certificate" & vbCr & vbCr & ex.Message & vbCr & vbCr & "CreateRenewCert3")

        End Try

        ' The temporary listener is shut down after the ACME work, whether that work succeeded or
        ' ended in a caught error.
        If WSB IsNot Nothing Then
            RemoveHandler WSB.InternalError, AddressOf WSB_InternalError
            WSB.Dispose()
            WSB = Nothing
        End If

        Main.fMain.Cursor = Cursors.Arrow

        Return Nothing

    End Function

End Class
