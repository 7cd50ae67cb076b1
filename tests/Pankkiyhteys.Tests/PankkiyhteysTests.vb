Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading
Imports System.Xml

' A client certificate with its private key in Mono's store (CurrentUser\My): made with openssl,
' put there with certmgr (the pfx in the legacy PBE that Mono reads), and removed afterwards.
Public Class TestCertificate
	Implements IDisposable
	Public ReadOnly Serial As String = "5" & Guid.NewGuid().ToString("N").Substring(0, 15)
	Private ReadOnly KeyPairs As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), ".mono", "keypairs")
	Private ReadOnly KeyFiles As String()

	Public Sub New()
		Dim folder As String = Path.Combine(Path.GetTempPath(), "sert_" & Serial)
		Directory.CreateDirectory(folder)
		Directory.CreateDirectory(KeyPairs)
		Dim before As String() = Directory.GetFiles(KeyPairs)
		Run(folder, "openssl", "req -x509 -newkey rsa:2048 -nodes -keyout k.pem -out c.pem -days 2 -subj /CN=Pankkiyhteys -set_serial 0x" & Serial)
		Run(folder, "openssl", "x509 -in c.pem -outform DER -out c.cer")
		Run(folder, "openssl", "pkcs12 -export -in c.pem -inkey k.pem -out c.pfx -passout pass:testi -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1")
		Run(folder, "certmgr", "-add -c My c.cer")
		Run(folder, "certmgr", "-importKey -c -p testi My c.pfx")
		KeyFiles = Directory.GetFiles(KeyPairs).Except(before).ToArray()
	End Sub

	Private Shared Sub Run(ByVal folder As String, ByVal program As String, ByVal args As String)
		Using p As Process = Process.Start(New ProcessStartInfo(program, args) With {.UseShellExecute = False, .WorkingDirectory = folder})
			Assert.True(p.WaitForExit(60000), program & " did not finish")
			Assert.Equal(0, p.ExitCode)
		End Using
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Dim store As New X509Store(StoreName.My)
		store.Open(OpenFlags.ReadWrite)
		For Each cert As X509Certificate2 In store.Certificates.Find(X509FindType.FindBySerialNumber, Serial, False)
			store.Remove(cert)
		Next
		store.Close()
		For Each f As String In KeyFiles
			File.Delete(f)
		Next
	End Sub
End Class

' Pankkiyhteys.exe as asiakashallinta.exe runs it: in a working folder with its client config
' (stubs/Pankkiyhteys.exe.config, pointing at the bank file service's stand-in on 127.0.0.1:8891),
' delivering the reply to a listener on the port it is given. When it can't do the job it connects
' and closes without a byte (the empty signal), and pankki_log.txt says why.
Public Class PankkiyhteysTests
	Implements IClassFixture(Of TestCertificate)
	Private Shared ReadOnly BinDir As String = AppDomain.CurrentDomain.BaseDirectory
	Private Shared ReadOnly Tiliote As String = "T00322100123456000012340000000001260101" & vbCrLf & "T10188000001260101260101A710Tilisiirto      +000000000012500" & vbCrLf
	Private ReadOnly Serial As String

	Public Sub New(ByVal certificate As TestCertificate)
		Serial = certificate.Serial
	End Sub

	Private Shared Function StubsDir() As String
		Dim root As New DirectoryInfo(BinDir)
		While Not Directory.Exists(Path.Combine(root.FullName, "stubs"))
			root = root.Parent
		End While
		Return Path.Combine(root.FullName, "stubs")
	End Function

	' Runs the helper, with the bank's stand-in serving one TITO statement unless withService is False.
	Private Shared Function RunAndReceive(ByVal args As String, ByVal withService As Boolean, ByRef log As String) As Byte()
		Dim work As String = Path.Combine(Path.GetTempPath(), "pankki_" & Guid.NewGuid().ToString("N"))
		Directory.CreateDirectory(Path.Combine(work, "pankki", "TITO"))
		File.WriteAllText(Path.Combine(work, "pankki", "TITO", "tiliote_2026_01.txt"), Tiliote)
		File.Copy(Path.Combine(BinDir, "Pankkiyhteys.exe"), Path.Combine(work, "Pankkiyhteys.exe"))
		File.Copy(Path.Combine(StubsDir(), "Pankkiyhteys.exe.config"), Path.Combine(work, "Pankkiyhteys.exe.config"))
		Dim service As Process = Nothing
		If withService Then
			service = Process.Start(New ProcessStartInfo("/usr/bin/python3", """" & Path.Combine(StubsDir(), "bank_file_service.py") & """ """ & Path.Combine(work, "pankki") & """") With {.UseShellExecute = False})
		End If
		Dim listener As New TcpListener(IPAddress.Loopback, 0)
		Try
			For i As Integer = 1 To 100
				If service Is Nothing Then Exit For
				Try
					Using probe As New TcpClient("127.0.0.1", 8891)
					End Using
					Exit For
				Catch ex As SocketException
					Assert.False(service.HasExited, "the bank's stand-in stopped")
					Thread.Sleep(200)
				End Try
			Next
			listener.Start()
			Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
			Dim psi As New ProcessStartInfo("mono", "Pankkiyhteys.exe " & port & " " & args)
			psi.UseShellExecute = False
			psi.WorkingDirectory = work
			Using p As Process = Process.Start(psi)
				Dim accept = listener.AcceptTcpClientAsync()
				Assert.True(accept.Wait(60000), "no connection from Pankkiyhteys.exe")
				Dim received As New MemoryStream()
				Using client As TcpClient = accept.Result
					client.GetStream().CopyTo(received)
				End Using
				Assert.True(p.WaitForExit(60000))
				Dim logFile As String = Path.Combine(work, "pankki_log.txt")
				log = If(File.Exists(logFile), File.ReadAllText(logFile), "")
				Return received.ToArray()
			End Using
		Finally
			listener.Stop()
			If service IsNot Nothing Then
				service.Kill()
				service.WaitForExit()
			End If
		End Try
	End Function

	Private Shared Function ReplyXml(ByVal reply As Byte()) As XmlDocument
		Dim xdoc As New XmlDocument()
		xdoc.LoadXml(Text.Encoding.UTF8.GetString(reply))
		Return xdoc
	End Function

	<Fact>
	Public Sub AccountsAreListed()
		Dim log As String = Nothing
		Dim reply = ReplyXml(RunAndReceive(Serial & " tilit Brivavik_1.0.19.10,asiakas,pankki,TITO,ALL,2000-01-01:2100-12-31", True, log))
		Assert.Equal("", log)
		Dim descriptor = reply.GetElementsByTagName("c2b:FileDescriptor").Cast(Of XmlElement)().Single()
		Assert.Equal("tiliote_2026_01.txt", descriptor("c2b:FileReference").InnerText)
		Assert.Equal("12345600001234", descriptor("c2b:ServiceId").InnerText)
	End Sub

	<Fact>
	Public Sub StatementIsFetched()
		Dim log As String = Nothing
		Dim reply = ReplyXml(RunAndReceive(Serial & " tiliote Brivavik_1.0.19.10,asiakas,pankki,TITO tiliote_2026_01.txt", True, log))
		Assert.Equal("", log)
		Dim content = reply.GetElementsByTagName("c2b:Content").Cast(Of XmlElement)().Single()
		Assert.Equal(Tiliote, Text.Encoding.ASCII.GetString(Convert.FromBase64String(content.InnerText)))
	End Sub

	<Fact>
	Public Sub ServiceDownSendsTheEmptySignal()
		Dim log As String = Nothing
		Dim reply As Byte() = RunAndReceive(Serial & " tiliote Brivavik_1.0.19.10,asiakas,pankki,TITO tiliote_2026_01.txt", False, log)
		Assert.Empty(reply)
		Assert.Contains("EndpointNotFoundException", log)
	End Sub

	<Fact>
	Public Sub TooFewUserFieldsSendTheEmptySignal()
		For Each args As String In {" tilit ua,asiakas,pankki,TITO,ALL", " tiliote ua,asiakas,pankki tiliote_2026_01.txt"}
			Dim log As String = Nothing
			Assert.Empty(RunAndReceive(Serial & args, False, log))
			Assert.Contains("Ei parametreja.", log)
		Next
	End Sub

	<Fact>
	Public Sub UnknownCertificateSendsTheEmptySignal()
		Dim log As String = Nothing
		Dim reply As Byte() = RunAndReceive("00ff00ff tilit ua,asiakas,pankki,TITO,ALL,2026-01-01:2026-01-31", False, log)
		Assert.Empty(reply)
		Assert.Contains("Ei sertifikaattia.", log)
	End Sub
End Class
