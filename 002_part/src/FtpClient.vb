Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Class FtpClient
	Private Shared ftp_osoite As String = If(System.Configuration.ConfigurationManager.AppSettings("ftp_osoite"), ResourceStrings.Host)
	Private Shared kayttajatunnus As String = ResourceStrings.User
	Private Shared salasana As String = ResourceStrings.Password
	Private Shared sockControl As Socket
	Private Shared response As String = ""
	Private Shared nBytes As Integer = 0
	Private Shared buffer As Byte() = New Byte(512 - 1) {}
	Private Shared jaljella As String = ""
	Protected Shared tiedostojen_koko As Long = 0
	Protected Shared logined As Boolean = False
	
	''' <summary> 
	''' Kirjaudu sisään palvelimelle
	''' </summary> 
	Protected Sub login(ByVal hakemisto As String)
		'''''''''''''''''''''''''''''''''''''''''''''''''
		'IPEndPoint on nimetyn asiakkaan tai palvelimen
		' yhteyspiste, jonka avulla kääntää
		'globaalin ja paikallisen osoitteen ja portin
		'järjestelmiä. Endpoint osoite määrittää 
		'valittu palvelu kuljetus, joka on valitulla 
		' isännällä.
		'''''''''''''''''''''''''''''''''''''''''''''''''
		sockControl = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
		Dim remoteEndPoint As New IPEndPoint(Dns.GetHostAddresses(ftp_osoite)(0), 21)
		
		'-------------------------------------------------
		'Sokettiserveri voi kuunnella määrättyä porttia. 
		'Sokettiasiakas voi määritellä paikallisen
		'päätepisteen ainoastaan määrättäessä yhteyden
		'palvelimeen.
		'-------------------------------------------------
		Try
			sockControl.Connect(remoteEndPoint) 'kutsutaan yhteyttä
		Catch
			Throw New IOException("Ei kyetä muodostamaan yhteyttä FTP serveriin.")
		End Try
		
		'-------------------------------------------------
		'tarkastetaan, että saadaan palvelimelta ok
		'-------------------------------------------------
		Dim controlResult As Integer = Me.get_reply()
		If controlResult <> 220 Then '220 - Service ready for new user.
			Me.Quit()
			Throw New IOException("FTP virhe !220")
		End If
		
		'-------------------------------------------------
		' Lähetetään FTP käyttäjänimi
		'-------------------------------------------------
		controlResult = send_reply("USER " + kayttajatunnus) ' 331 - User name OK, need password
		
		If controlResult <> 331 AndAlso controlResult <> 230 Then ' 230-User logged in, proceed. 
			Me.force_logout()
			Throw New IOException(response.Substring(4))
		End If
		
		If controlResult <> 230 Then 'kirjautunut
			'-------------------------------------------------
			'Lähetetään FTP:n salasana
			'-------------------------------------------------
			controlResult = send_reply("PASS " + salasana)
			If controlResult <> 230 AndAlso controlResult <> 202 Then
				'elleivät ole 230-User logged in, proceed. 
				' 202-Command not implemented 
				Me.force_logout()
				Throw New IOException(response.Substring(4))
			End If
		End If
		
		'-------------------------------------------------
		' Vaihdetaan hakemistoon (CWD - change working directory)
		'-------------------------------------------------
		If hakemisto <> Nothing AndAlso hakemisto.Length > 0 Then
			controlResult = send_reply("CWD " + hakemisto)
			If controlResult <> 250 Then
				' 250-Requested file action okay, completed.
				Me.force_logout()
				Throw New IOException("Ei hakemistoa " + hakemisto + " palvelimella")
			End If
		End If
		FtpClient.logined = True
	End Sub
	
	''' <summary> 
	''' Return the next reply code and text from the server.
	''' </summary>
	Private Function get_reply() As Integer
		response = read_reply()
		Return Integer.Parse(response.Substring(0, 3))
	End Function
	
	''' <summary>
	''' Get the next single- or multi-line reply from the server.
	''' </summary>
	Private Function read_reply() As String
		Dim rta As String = jaljella 'rta = vastaus
		
		While rta.IndexOf(Chr(10)) < 0
			nBytes = sockControl.Receive(buffer, buffer.Length, SocketFlags.None) 'vastaanotto socketeille
			rta = rta + Encoding.ASCII.GetString(buffer, 0, nBytes) 'tekstin muuntaminen ja yhdistely
			'Lakkaa lukemasta, kun rivi on kokonainen tai yhteys katkesi.
			If nBytes = 0 Then Exit While
		End While
		
		'Yhdessä luennassa voi tulla useampi vastaus (esim. 150 ja 226):
		'otetaan ensimmäinen rivi ja jätetään loput seuraavalle kerralle
		Dim Reply As String() = rta.Split(New Char() {Chr(10)}, 2)
		rta = Reply(0)
		jaljella = If(Reply.Length > 1, Reply(1), "")
		
		' Sinisilmäisesti oletetaan, että tämä on monirivinen vastaus, edellisten vastausten uusia rivejä
		If (Not rta.Substring(3, 1).Equals(" ")) Then
			Return read_reply()
		Else
			Return rta
		End If
	End Function
	
	''' <summary>
	''' Lähetetään komento palvelimelle ja palautetaan palvelimen
	''' antama vastaus-koodi.
	''' </summary>
	Private Function send_reply(ByVal ControlEntry As String) As Integer
		Dim command As Byte() = Encoding.ASCII.GetBytes((ControlEntry + vbCr + vbLf).ToCharArray())
		
		sockControl.Send(command, command.Length, SocketFlags.None) 'Lähetys
		
		Return get_reply() 'Vastaanotto
	End Function
	
	''' <summary>
	''' Kirjaudutaan ulos FTP palvelimesta
	''' </summary>
	Public Sub Quit()
		If sockControl IsNot Nothing Then
			send_reply("QUIT")
		End If
		force_logout()
	End Sub
	
	''' <summary>
	''' Pakolla ulos FTP palvelimesta. 
	''' </summary>
	Private Sub force_logout()
		If sockControl IsNot Nothing Then
			sockControl.Close()
			sockControl = Nothing
		End If
		FtpClient.logined = False
	End Sub
	
	''' <summary>
	''' Ladataan tiedosto palvelimelta
	''' </summary>
	Protected Sub download(ByVal tiedosto_nimi As String)
		'-------------------------------------------------
		' sanotaan palvelimelle, että tässä tuodaan jotain
		' FTP käskyn muodossa image (tyyppi I)
		'-------------------------------------------------
		send_reply("TYPE I")
		Dim dataSocket As Socket = create_datasocket()
		
		Dim result As Integer = send_reply("RETR " + tiedosto_nimi)
		If result <> 150 AndAlso result <> 125 Then
			Throw New IOException(response.Substring(4))
		Else
			'- - - - - - - - - - - - - - - - - - - - - - - 
			'sanotaan palvelimelle, että otetaan tämä 
			'tiedosto ja vastaanotetaan tiedosto
			'- - - - - - - - - - - - - - - - - - - - - - - 
			If tiedosto_nimi = "asiakashallinta.exe" AndAlso File.Exists(tiedosto_nimi) Then
				If File.Exists("asiakashallinta.exe.old") Then
					File.Delete("asiakashallinta.exe.old")
				End If
				File.Move("asiakashallinta.exe", "asiakashallinta.exe.old")
			End If
			Dim nime As String = tiedosto_nimi
			If nime = "AutoUpdate.exe" Then
				nime += ".new"
			ElseIf nime.EndsWith(".xml") Then
				nime = Path.Combine("lang", nime)
				If File.Exists(nime) Then
					Dim aikaleima As String = DateTime.Now.ToString("yyyyMMdd")
					Try
						File.Move(nime, nime & aikaleima)
					Catch
					End Try
				End If
			End If
			Dim output As FileStream = New FileStream(nime, FileMode.Create)
			Do
				nBytes = dataSocket.Receive(buffer, buffer.Length, SocketFlags.None) 'tietojen vastaanottaminen
				FtpClient.tiedostojen_koko -= nBytes
				If FtpClient.tiedostojen_koko < 1 Then
					FtpClient.tiedostojen_koko = 1
				End If
				If UpdateForm.Instance IsNot Nothing Then UpdateForm.Instance.UpdateProgress(FtpClient.tiedostojen_koko)
				output.Write(buffer, 0, nBytes)
			Loop While nBytes > 0
			output.Close()
			
			If dataSocket.Connected Then
				dataSocket.Close()
			End If
			
			result = get_reply()
			'Jos tila ei ole "file transfer completed"
			'tai "file actioned ok", heitetään virhe.
			If result <> 226 AndAlso result <> 250 Then
				Throw New IOException(response.Substring(4))
			End If
		End If
	End Sub
	
	''' <summary> 
	''' Creates a new socket
	''' </summary>
	Private Function create_datasocket() As Socket
		Dim result As Integer = send_reply("PASV")
		If result <> 227 Then
			'ei lähetetty PASV käskyä
			Throw New IOException(response.Substring(4))
		End If
		Dim opening_bracket As Integer = response.IndexOf("("c)
		Dim closing_bracket As Integer = response.IndexOf(")"c)
		Dim pasv_info As String = response.Substring(opening_bracket + 1, closing_bracket - opening_bracket - 1)
		Dim parts() As Integer = New Integer(5) {}
		
		Dim pituus As Integer = pasv_info.Length
		Dim part As Integer = 0
		
		Dim data As String = ""
		
		For i As Integer = 0 To pituus - 1
			If part > 6 Then
				Exit For
			End If
			Dim c As Char = Char.Parse(pasv_info.Substring(i, 1))
			
			If Char.IsDigit(c) Then
				data &= c
			ElseIf c <> ","c Then
				Throw New IOException("Malformed PASV reply: " + response)
			End If
			
			If c = ","c OrElse i + 1 = pituus Then
				Try
					part += 1
					parts(part - 1) = Integer.Parse(data)
					data = ""
				Catch
					Throw New IOException("Malformed PASV reply: " + response)
				End Try
			End If
		Next
		
		' Rakennetaan FTP palvelimen IP osoite
		Dim serverAddress As String = parts(0) & "." & parts(1) & "." & parts(2) & "." & parts(3)
		Dim port As Integer = (parts(4) << 8) + parts(5)
		
		Dim dataSocket As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
		Dim remoteEndPoint As New IPEndPoint(IPAddress.Parse(serverAddress), port)
		
		Try
			dataSocket.Connect(remoteEndPoint)
		Catch
			Throw New IOException("Ei saada yhteyttä serveriin.")
		End Try
		
		Return dataSocket
	End Function
	
End Class
