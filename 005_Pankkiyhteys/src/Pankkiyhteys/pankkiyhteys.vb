' Signs an XML application request with a certificate from the user's certificate store, sends it
' to a file web service, and passes the decoded reply to a local TCP listener. Main checks the
' arguments and finds the certificate, storing it in the shared Sertifikaatti field. One Lataa_
' method then builds the XML with a Luo_ function, signs it with Allekirjoita, serializes it,
' calls the service client and stores the reply text in the shared vastaus field. PalautaVastaus
' writes vastaus to localhost on the given port, while every early exit from Main instead opens
' and closes a connection with no data. Errors are appended to a log file rather than raised.
Namespace Pankkiyhteys
Public Class Pankki
    ''' <summary>
    ''' Listener port, replaced by args(0) in Main. Both LaitaSanoma and PalautaVastaus use it, so
    ''' when Main exits before parsing args(0), the failure signal goes to this default of 8888.
    ''' </summary>
    Private Shared tcp_portti As Integer = 8888
    ''' <summary>
    ''' Set only by SertifikaattiHaettu. Allekirjoita reads it without a check, so the certificate
    ''' must be found before any Lataa_ method runs.
    ''' </summary>
    Private Shared Sertifikaatti As System.Security.Cryptography.X509Certificates.X509Certificate2 = Nothing
    ''' <summary>
    ''' Decoded reply text. It stays empty when the service call throws, so PalautaVastaus then
    ''' sends zero bytes, just like the failure signal.
    ''' </summary>
    Private Shared vastaus As String = ""

    <STAThread()> _
    Public Shared Sub Main(ByVal args As String())
        ' Four arguments are checked before args(3) is split, since indexing a shorter array would
        ' throw.
        If (args.Length < 4) Then
            PikaLoki("Ei parametreja.")
            LaitaSanoma()
            Return ' not enough args
        End If
        Dim kayttajaParams As String = args(3)
        Dim kayttaja As String() = kayttajaParams.Split(","c)

        Try
            ' ToInt32 rejects non-numeric text. A number outside the valid port range passes here
            ' and only fails when Connect throws, which the sender method then logs.
            tcp_portti = System.Convert.ToInt32(args(0))
        Catch
            PikaLoki("Virheellinen portti.")
            LaitaSanoma()
            Return ' invalid port
        End Try

        If (Not SertifikaattiHaettu(args(1))) Then
            PikaLoki("Ei sertifikaattia.")
            LaitaSanoma()
            Return ' certificate not found
        End If

        If args(2) = "tilit" Then
            ' "tilit" needs at least six comma-separated fields in args(3), and "tiliote" needs
            ' four. A shorter list gets the empty failure signal.
            If (kayttaja.Length < 6) Then
                PikaLoki("Ei parametreja.")
                LaitaSanoma()
                Return ' not enough args
            End If
            ' Fields map to UserAgent, CustomerId, ReceiverId and FileType. The fifth is written
            ' into the Status element, and the sixth is a "start:end" pair split by
            ' Luo_tilioteXMLsisalto, so this command sends a DownloadFileList request.
            Lataa_tiliote(kayttaja(0), kayttaja(1), kayttaja(2), kayttaja(3), kayttaja(4), kayttaja(5))
            PalautaVastaus()
        ElseIf args(2) = "tiliote" Then
            ' The args.Length check guarantees that args(4) exists before it is read.
            If (args.Length < 5) OrElse (kayttaja.Length < 4) Then
                PikaLoki("Ei parametreja.")
                LaitaSanoma()
                Return ' not enough args
            End If
            Dim tiliote_params As String = args(4)
            ' Each comma-separated entry becomes one FileReference element.
            Dim tiliote As String() = tiliote_params.Split(","c)
            Lataa_tiedostopalvelusta(kayttaja(0), kayttaja(1), kayttaja(2), kayttaja(3), tiliote)
            PalautaVastaus()
        Else
            PikaLoki("Tuntemattomat parametrit.")
            LaitaSanoma()
            Return ' Unknown args
        End If
    End Sub

    ''' <summary>
    ''' Failure signal: connects and closes without writing, so the listener sees a connection with
    ''' zero bytes. If the connection itself fails, the error is only logged.
    ''' </summary>
    Private Shared Sub LaitaSanoma()
        Try
            Dim client As New System.Net.Sockets.TcpClient()
            client.Connect("localhost", tcp_portti)
            client.Close()
        Catch e As Exception
            PikaLoki(e.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes no length prefix, so the listener can only find the end of the reply when the stream
    ''' closes.
    ''' </summary>
    Private Shared Sub PalautaVastaus()
        Try
            Dim client As New System.Net.Sockets.TcpClient()
            client.Connect("localhost", tcp_portti)
            Dim sanoma As Byte() = System.Text.Encoding.UTF8.GetBytes(vastaus)
            Dim stream As System.Net.Sockets.NetworkStream = client.GetStream()
            stream.Write(sanoma, 0, sanoma.Length)
            stream.Close()
            client.Close()
        Catch e As Exception
            PikaLoki(e.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a timestamped line to pankki_log.txt, relative to the current working directory. The
    ''' "s" format gives a sortable local time with no offset. Every exception, such as one from a
    ''' locked file, is swallowed, so logging never interrupts the caller.
    ''' </summary>
    Private Shared Sub PikaLoki(ByVal sanoma As String)
        Try
            Using Log As New System.IO.FileStream("pankki_log.txt", System.IO.FileMode.Append)
                Dim sanoma2 As Byte() = System.Text.Encoding.UTF8.GetBytes(System.DateTime.Now.ToString("s") + ": " + sanoma + vbNewLine)
                Log.Write(sanoma2, 0, sanoma2.Length)
            End Using
        Catch e As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The single-argument X509Store constructor opens the current user's personal store. The
    ''' serial is lowercased but the argument is not, so only a lowercase argument can match. The
    ''' loop does not stop at a match, so the last match wins. Returns False if the store throws,
    ''' and otherwise whether any match was found.
    ''' </summary>
    Private Shared Function SertifikaattiHaettu(ByVal Sarjanumero As String) As Boolean
        Try
            Dim CertStore As New System.Security.Cryptography.X509Certificates.X509Store(System.Security.Cryptography.X509Certificates.StoreName.My)
            CertStore.Open(System.Security.Cryptography.X509Certificates.OpenFlags.ReadOnly)
            For Each cert As System.Security.Cryptography.X509Certificates.X509Certificate2 In CertStore.Certificates
                If cert.SerialNumber.ToLower = Sarjanumero Then
                    Sertifikaatti = cert
                End If
            Next cert
            CertStore.Close()
        Catch e As Exception
            PikaLoki(e.ToString)
            Return False
        End Try
        Return Sertifikaatti IsNot Nothing
    End Function

    ''' <summary>
    ''' Follows the same build, sign, serialize, call and decode sequence as the other Lataa_
    ''' methods, here for GetUserInfo. The header's ReceiverId is fixed, while the ReceiverId
    ''' parameter ends up in the XML TargetId. Any failure is logged and leaves vastaus unchanged.
    ''' </summary>
    Private Shared Sub Lataa_tilitiedot(ByVal UserAgent As String, ByVal CustomerId As String, ByVal ReceiverId As String)
        Try
            Dim tyhja As Xml.XmlDocument = Luo_tilitietoXMLsisalto(UserAgent, CustomerId, ReceiverId)
            Dim signed As Xml.XmlDocument = Allekirjoita(tyhja)
            Dim bytes As Byte() = Serialisoi(signed)

            Dim RequestHeader As New RequestHeader()
            RequestHeader.Language = "FI"
            RequestHeader.ReceiverId = "123456789"
            RequestHeader.SenderId = CustomerId
            RequestHeader.RequestId = "1"
            RequestHeader.UserAgent = UserAgent
            RequestHeader.Timestamp = DateTime.Now

            Dim payload As New GetUserInfoRequest()
            payload.RequestHeader = RequestHeader
            payload.ApplicationRequest = bytes

            Dim instance As New CorporateFileServicePortTypeClient()

            Dim FileServicePortTypeResponse As GetUserInfoResponse = instance.getUserInfo(payload)
            ' The response bytes are decoded as UTF-8 whatever encoding the response declares.
            vastaus = System.Text.Encoding.UTF8.GetString(FileServicePortTypeResponse.ApplicationResponse)

        Catch e As Exception
            PikaLoki(e.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds, signs and sends a DownloadFileList request. Here params is the "start:end" pair, and
    ''' any exception, including a malformed pair, is logged without changing vastaus.
    ''' </summary>
    Private Shared Sub Lataa_tiliote(ByVal UserAgent As String, ByVal CustomerId As String, ByVal ReceiverId As String, ByVal FileType As String, ByVal Certificate As String, ByVal params As String)
        Try
            Dim tyhja As Xml.XmlDocument = Luo_tilioteXMLsisalto(UserAgent, CustomerId, ReceiverId, FileType, Certificate, params)
            Dim signed As Xml.XmlDocument = Allekirjoita(tyhja)
            Dim bytes As Byte() = Serialisoi(signed)

            Dim RequestHeader As New RequestHeader()
            RequestHeader.Language = "FI"
            RequestHeader.ReceiverId = "123456789"
            RequestHeader.SenderId = CustomerId
            RequestHeader.RequestId = "1"
            RequestHeader.UserAgent = UserAgent
            RequestHeader.Timestamp = DateTime.Now

            Dim payload As New DownloadFileListRequest()
            payload.RequestHeader = RequestHeader
            payload.ApplicationRequest = bytes

            Dim instance As New CorporateFileServicePortTypeClient()

            Dim FileServicePortTypeResponse As DownloadFileListResponse = instance.downloadFileList(payload)
            vastaus = System.Text.Encoding.UTF8.GetString(FileServicePortTypeResponse.ApplicationResponse)

        Catch e As Exception
            PikaLoki(e.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds, signs and sends a DownloadFile request that carries one reference per entry in
    ''' tiedostonnimet. Failures are logged and leave vastaus unchanged.
    ''' </summary>
    Private Shared Sub Lataa_tiedostopalvelusta(ByVal UserAgent As String, ByVal CustomerId As String, ByVal ReceiverId As String, ByVal FileType As String, ByVal tiedostonnimet As String())
        Try
            Dim tyhja As Xml.XmlDocument = Luo_tiedostonsisaltoXMLsisalto(UserAgent, CustomerId, ReceiverId, FileType, tiedostonnimet)
            Dim signed As Xml.XmlDocument = Allekirjoita(tyhja)
            Dim bytes As Byte() = Serialisoi(signed)

            Dim RequestHeader As New RequestHeader()
            RequestHeader.Language = "FI"
            RequestHeader.ReceiverId = "123456789"
            RequestHeader.SenderId = CustomerId
            RequestHeader.RequestId = "1"
            RequestHeader.UserAgent = UserAgent
            RequestHeader.Timestamp = DateTime.Now

            Dim payload As New DownloadFileRequest()
            payload.RequestHeader = RequestHeader
            payload.ApplicationRequest = bytes

            Dim instance As New CorporateFileServicePortTypeClient()

            Dim FileServicePortTypeResponse As DownloadFileResponse = instance.downloadFile(payload)
            vastaus = System.Text.Encoding.UTF8.GetString(FileServicePortTypeResponse.ApplicationResponse)

        Catch e As Exception
            PikaLoki(e.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the XML by string concatenation without escaping. A value containing '&lt;' or
    ''' '&amp;' makes LoadXml throw, and the calling Lataa_ method catches and logs that exception.
    ''' </summary>
    Private Shared Function Luo_tilitietoXMLsisalto(ByVal UserAgent As String, ByVal CustomerId As String, ByVal ReceiverId As String) As Xml.XmlDocument
        Dim sisalto As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>"
        sisalto = sisalto + "<ApplicationRequest xmlns=""http://bxd.fi/xmldata/"">"
        sisalto = sisalto + "<CustomerId>" + CustomerId + "</CustomerId>"
        sisalto = sisalto + "<Command>GetUserInfo</Command>"
        ' The custom format yields local time with milliseconds and a UTC offset, shaped like
        ' "yyyy-MM-ddT14:05:09.123+02:00".
        sisalto = sisalto + "<Timestamp>" + DateTime.Now.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fffzzz") + "</Timestamp>"
        sisalto = sisalto + "<Environment>PRODUCTION</Environment>"
        sisalto = sisalto + "<TargetId>" + ReceiverId + "</TargetId>"
        sisalto = sisalto + "<SoftwareId>" + UserAgent + "</SoftwareId>"
        sisalto = sisalto + "</ApplicationRequest>"
        Dim xml As New Xml.XmlDocument()
        xml.LoadXml(sisalto)
        Return xml
    End Function

    Private Shared Function Luo_tilioteXMLsisalto(ByVal UserAgent As String, ByVal CustomerId As String, ByVal ReceiverId As String, ByVal FileType As String, ByVal Certificate As String, ByVal params As String) As Xml.XmlDocument
        ' For example, "A:B" gives StartDate A and EndDate B, and any parts after the second are
        ' ignored. Text without a colon makes jakaja(1) throw IndexOutOfRangeException, which
        ' Lataa_tiliote logs.
        Dim jakaja As String() = params.Split(":"c)
        Dim sisalto As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>"
        sisalto = sisalto + "<ApplicationRequest xmlns=""http://bxd.fi/xmldata/"">"
        sisalto = sisalto + "<CustomerId>" + CustomerId + "</CustomerId>"
        sisalto = sisalto + "<Command>DownloadFileList</Command>"
        sisalto = sisalto + "<Timestamp>" + DateTime.Now.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fffzzz") + "</Timestamp>"
        sisalto = sisalto + "<StartDate>" + jakaja(0) + "</StartDate>"
        sisalto = sisalto + "<EndDate>" + jakaja(1) + "</EndDate>"
        ' Status receives the parameter named Certificate, which is the fifth user field.
        sisalto = sisalto + "<Status>" + Certificate + "</Status>"
        sisalto = sisalto + "<Environment>PRODUCTION</Environment>"
        sisalto = sisalto + "<TargetId>" + ReceiverId + "</TargetId>"
        sisalto = sisalto + "<SoftwareId>" + UserAgent + "</SoftwareId>"
        sisalto = sisalto + "<FileType>" + FileType + "</FileType>"
        sisalto = sisalto + "</ApplicationRequest>"
        Dim xml As New Xml.XmlDocument()
        xml.LoadXml(sisalto)
        Return xml
    End Function

    Private Shared Function Luo_tiedostonsisaltoXMLsisalto(ByVal UserAgent As String, ByVal CustomerId As String, ByVal ReceiverId As String, ByVal FileType As String, ByVal tiedostonnimet As String()) As Xml.XmlDocument
        Dim sisalto As String = "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>"
        sisalto = sisalto + "<ApplicationRequest xmlns=""http://bxd.fi/xmldata/"">"
        sisalto = sisalto + "<CustomerId>" + CustomerId + "</CustomerId>"
        sisalto = sisalto + "<Command>DownloadFile</Command>"
        sisalto = sisalto + "<Timestamp>" + DateTime.Now.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fffzzz") + "</Timestamp>"
        sisalto = sisalto + "<Environment>PRODUCTION</Environment>"
        sisalto = sisalto + "<FileReferences>"
        ' An empty args(4) splits into one empty string, which produces a single empty
        ' FileReference.
        For Each tiedosto As String In tiedostonnimet
            sisalto = sisalto + "<FileReference>" + tiedosto + "</FileReference>"
        Next tiedosto
        sisalto = sisalto + "</FileReferences>"
        sisalto = sisalto + "<TargetId>" + ReceiverId + "</TargetId>"
        sisalto = sisalto + "<SoftwareId>" + UserAgent + "</SoftwareId>"
        sisalto = sisalto + "<FileType>" + FileType + "</FileType>"
        sisalto = sisalto + "</ApplicationRequest>"
        Dim xml As New Xml.XmlDocument()
        xml.LoadXml(sisalto)
        Return xml
    End Function

    ''' <summary>
    ''' Writes the document through an XmlTextWriter into a StringWriter, then encodes the text as
    ''' UTF-8. The writer's default formatting adds no indentation.
    ''' </summary>
    Private Shared Function Serialisoi(ByVal xml As Xml.XmlDocument) As Byte()
        Dim stringWriter As New IO.StringWriter()
        Dim xmlTextWriter As New Xml.XmlTextWriter(stringWriter)
        xml.WriteTo(xmlTextWriter)
        Dim stringData As String = stringWriter.ToString()
        xmlTextWriter.Close()
        stringWriter.Close()
        Return System.Text.Encoding.UTF8.GetBytes(stringData)
    End Function

    ''' <summary>
    ''' Returns the base64 text of the same bytes that Serialisoi produces.
    ''' </summary>
    Private Shared Function Salaa(ByVal xml As Xml.XmlDocument) As String
        Return System.Convert.ToBase64String(Serialisoi(xml))
    End Function

    ''' <summary>
    ''' Creates an enveloped signature. The empty Uri references the whole document, and the
    ''' enveloped transform leaves the Signature element out of the digest, so appending it
    ''' afterwards keeps the digest valid. This needs Sertifikaatti with an accessible private key.
    ''' The input document is changed and returned as the same instance.
    ''' </summary>
    Private Shared Function Allekirjoita(ByVal xml As Xml.XmlDocument) As Xml.XmlDocument
        Dim SignedXml As New System.Security.Cryptography.Xml.SignedXml(xml)
        SignedXml.SigningKey = Sertifikaatti.PrivateKey
        Dim reference As New System.Security.Cryptography.Xml.Reference()
        reference.Uri = ""
        Dim env As New System.Security.Cryptography.Xml.XmlDsigEnvelopedSignatureTransform()
        reference.AddTransform(env)
        SignedXml.AddReference(reference)
        Dim keyInfo As New System.Security.Cryptography.Xml.KeyInfo()
        ' DirectCast throws unless the public key is an RSACryptoServiceProvider. KeyInfo carries
        ' the RSA key value plus X509 data holding the certificate, its issuer and serial, and its
        ' subject.
        keyInfo.AddClause(New System.Security.Cryptography.Xml.RSAKeyValue(DirectCast(Sertifikaatti.PublicKey.Key, System.Security.Cryptography.RSACryptoServiceProvider)))
        Dim KeyInfoX509 As System.Security.Cryptography.Xml.KeyInfoX509Data = New System.Security.Cryptography.Xml.KeyInfoX509Data(Sertifikaatti)
        KeyInfoX509.AddIssuerSerial(Sertifikaatti.Issuer, Sertifikaatti.SerialNumber)
        KeyInfoX509.AddSubjectName(Sertifikaatti.Subject)
        keyInfo.AddClause(KeyInfoX509)
        SignedXml.KeyInfo = keyInfo
        SignedXml.ComputeSignature()
        Dim xmlDigitalSignature As Xml.XmlElement = SignedXml.GetXml()
        ' GetXml returns an element owned by another document, so it must be imported before
        ' AppendChild will accept it.
        xml.DocumentElement.AppendChild(xml.ImportNode(xmlDigitalSignature, True))
        Return xml
    End Function

End Class

''' <summary>
''' Service contract for five operations. ProtectionLevel.Sign requires the binding to sign
''' messages, and XmlSerializerFormat switches serialization to XmlSerializer. An empty Action with
''' a ReplyAction of "*" accepts any reply action, and each operation may return a
''' FileServiceFaultDetail fault named FileServiceFaultElement.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"), _
 System.ServiceModel.ServiceContractAttribute(Namespace:="http://bxd.fi/CorporateFileService", ConfigurationName:="CorporateFileServicePortType", ProtectionLevel:=System.Net.Security.ProtectionLevel.Sign)> _
Public Interface CorporateFileServicePortType

    <System.ServiceModel.OperationContractAttribute(ReplyAction:="*", Action:=""), _
     System.ServiceModel.FaultContractAttribute(GetType(model.bxd.fi.FileServiceFaultDetail), Action:="", Name:="FileServiceFaultElement"), _
     System.ServiceModel.XmlSerializerFormatAttribute()> _
    Function uploadFile(ByVal request As uploadFileRequest1) As uploadFileResponse1

    <System.ServiceModel.OperationContractAttribute(ReplyAction:="*", Action:=""), _
     System.ServiceModel.FaultContractAttribute(GetType(model.bxd.fi.FileServiceFaultDetail), Action:="", Name:="FileServiceFaultElement"), _
     System.ServiceModel.XmlSerializerFormatAttribute()> _
    Function downloadFileList(ByVal request As downloadFileListRequest1) As downloadFileListResponse1

    <System.ServiceModel.OperationContractAttribute(ReplyAction:="*", Action:=""), _
     System.ServiceModel.FaultContractAttribute(GetType(model.bxd.fi.FileServiceFaultDetail), Action:="", Name:="FileServiceFaultElement"), _
     System.ServiceModel.XmlSerializerFormatAttribute()> _
    Function downloadFile(ByVal request As downloadFileRequest1) As downloadFileResponse1

    <System.ServiceModel.OperationContractAttribute(ReplyAction:="*", Action:=""), _
     System.ServiceModel.FaultContractAttribute(GetType(model.bxd.fi.FileServiceFaultDetail), Action:="", Name:="FileServiceFaultElement"), _
     System.ServiceModel.XmlSerializerFormatAttribute()> _
    Function deleteFile(ByVal request As deleteFileRequest1) As deleteFileResponse1

    <System.ServiceModel.OperationContractAttribute(ReplyAction:="*", Action:=""), _
     System.ServiceModel.FaultContractAttribute(GetType(model.bxd.fi.FileServiceFaultDetail), Action:="", Name:="FileServiceFaultElement"), _
     System.ServiceModel.XmlSerializerFormatAttribute()> _
    Function getUserInfo(ByVal request As getUserInfoRequest1) As getUserInfoResponse1
End Interface
End Namespace

''' <summary>
''' Holds one setting, which the constructor sets to Setting1.
''' </summary>
Public Class AppSettingsData
    Public MySetting As AppSetting
    Public Sub New()
        MySetting = AppSetting.Setting1
    End Sub
End Class

''' <summary>
''' The module's shared constructor runs before AppSettings is first used and assigns Setting1
''' again, the same value the AppSettingsData constructor already set.
''' </summary>
Friend Module AppSettingsModule
    Public AppSettings As AppSettingsData

    Sub New()
        AppSettings = New AppSettingsData()
        AppSettings.MySetting = AppSetting.Setting1
    End Sub
End Module

''' <summary>
''' Setting1 is the only member, and its value 0 equals the default of an unassigned field.
''' </summary>
Public Enum AppSetting As Integer
    Setting1 = 0
End Enum
