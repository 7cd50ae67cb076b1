Imports System.IO
Imports Microsoft.Win32

Public Class UpdateDownloader
	Inherits FtpClient
	''' <summary>
	''' Holds the last write time of the local list before it is downloaded again, and changelog
	''' entries dated after this day are kept. It stays DateTime.MinValue when no local list exists,
	''' so then every entry is kept.
	''' </summary>
	Private paivitys_pvm As DateTime
	Private korjauksien_lista As List(Of String)
	''' <summary>
	''' Shared by all instances. It first holds the entry count from the list header, then the
	''' number of files still to fetch; DownloadNext counts it down and uses it as the index into
	''' files.
	''' </summary>
	Private Shared yht As Integer
	Private Shared files As FileEntry()
	Private files_filename As String
	
	Public Sub New()
		Dim beta As String = ""
		' The beta list needs both .NET 4 and beta mode; .NET 4 alone picks files4.txt, and
		' everything else falls back to files.txt with an empty tag.
		If (IsNetFramework4Installed()) AndAlso Program.BetaMode Then
			Me.files_filename = "filesbeta.txt"
			beta = "BETA"
		ElseIf (IsNetFramework4Installed()) Then
			Me.files_filename = "files4.txt"
			beta = "FW4"
		Else
			Me.files_filename = "files.txt"
		End If
		Program.WriteLog("Käytettävä files-tiedosto: " & Me.files_filename & ".")
		
		Program.WriteLog("Kirjaudutaan sisään palvelimelle.")
		
		' An exception thrown here leaves the constructor, so UpdateForm treats it as a start-up
		' error.
		Me.login(beta)
		
		Me.korjauksien_lista = New List(Of String)
	End Sub
	
	Public Function GetChangeLog() As String
		If Me.korjauksien_lista.Count = 0 Then
			Return ""
		End If
		
		Dim palautus As String = "Korjauksia on tullut seuraaviin epäkohtiin:" + vbLf
		Dim counter As Integer = 1
		For Each rivi As String In Me.korjauksien_lista
			palautus += counter.ToString() + " - " + rivi + vbLf
			counter += 1
			' After the 25th line counter is 26, so the note is added only when more entries
			' remain; exactly 25 entries print in full.
			If (counter > 25) AndAlso (counter <= Me.korjauksien_lista.Count) Then
				palautus += "(luettelo katkaistu pituuden vuoksi)"
				Exit For
			End If
		Next
		
		Return palautus
	End Function
	
	Public Function CheckForUpdates() As Boolean
		Try
			Program.WriteLog("Haetaan palvelimelta files.txt.")
			If File.Exists(Me.files_filename) Then
				Me.paivitys_pvm = File.GetLastWriteTime(Me.files_filename)
			End If
			' The list is downloaded over the local copy after its old timestamp has been saved,
			' because parseFiles reads it from the same path.
			Me.download(Me.files_filename)
			UpdateDownloader.files = Me.parseFiles()
		Catch ex As Exception
			Me.Quit()
			Throw (ex)
		End Try
		
		' For an Integer, Nothing equals 0, so this returns True only when parseFiles left at
		' least one file to fetch.
		If UpdateDownloader.yht = Nothing OrElse UpdateDownloader.yht = 0 Then
			Return False
		Else
			Return True
		End If
	End Function
	
	Public Function GetCurrentFileName() As String
		If UpdateDownloader.yht = Nothing OrElse UpdateDownloader.yht = 0 Then
			Return ""
		End If
		' Guards against a count larger than the array, for example right after the header was
		' read.
		If UpdateDownloader.yht > UpdateDownloader.files.Length Then
			Return ""
		End If
		
		' DownloadNext decrements before it indexes, so yht - 1 is the name it will fetch next,
		' and files are fetched from last to first.
		Return UpdateDownloader.files(UpdateDownloader.yht - 1).Name
	End Function
	
	Public Function GetRemainingCount() As Integer
		Return UpdateDownloader.yht
	End Function
	
	Public Function GetTotalSize() As Long
		Return FtpClient.tiedostojen_koko
	End Function
	
	Public Sub DownloadNext()
		If Not FtpClient.logined Then
			Return
		End If
		
		If UpdateDownloader.yht > 0 Then
			UpdateDownloader.yht -= 1
			Me.download(UpdateDownloader.files(UpdateDownloader.yht).Name)
		End If
	End Sub
	
	Private Function parseFiles() As FileEntry()
		Program.WriteLog("Käydään files.txt läpi ja etsitään tiedostonimet.")
		
		Dim tiedostot As FileEntry() = Nothing
		
		' luetaan files.txt tiedoston sisältö
		Dim luennat As StreamReader = Nothing
		Try
			'File read
			luennat = New StreamReader(File.Open(Me.files_filename, FileMode.Open))
			Dim rivi As String
			' The list format is a count line followed by date, name and size lines for each file,
			' then a count line followed by date and text lines for each fix.
			UpdateDownloader.yht = Convert.ToInt32(luennat.ReadLine())
			' This sizing is temporary; CheckForUpdates replaces files with the array returned
			' below.
			UpdateDownloader.files = New FileEntry(UpdateDownloader.yht - 1) {}
			Dim uudetTiedostot As New List(Of FileEntry)
			
			' Mitä uusista tiedostoista pitää hakea
			For i As Integer = 0 To UpdateDownloader.yht - 1
				Dim pvm As DateTime = Convert.ToDateTime(luennat.ReadLine())
				Dim filename As String = luennat.ReadLine()
				Dim koko As Long = Convert.ToInt64(luennat.ReadLine())
				' Onko tiedostoa jo olemassa?
				Dim nimi = filename
				If nimi.EndsWith(".xml") Then
					' Language .xml files are checked and compared under the lang folder, but the
					' entry keeps the bare name for the download.
					nimi = Path.Combine("lang", nimi)
				End If
				' A file is needed when it is missing locally or older than the listed date.
				If (Not File.Exists(nimi)) OrElse (File.GetLastWriteTime(nimi) < pvm) Then
					' If lang\noupdate exists, .xml files are never queued, while all other files
					' still are.
					If Not nimi.EndsWith(".xml") OrElse Not File.Exists(Path.Combine("lang", "noupdate")) Then
						Dim uusi As FileEntry = New FileEntry()
						uusi.LastModified = pvm
						uusi.Name = filename
						uusi.Size = koko
						uudetTiedostot.Add(uusi)
					End If
				End If
			Next
			
			' Luetaan korjaukset asiakashallintaan
			rivi = luennat.ReadLine()
			Dim korj As Integer = Convert.ToInt32(rivi)
			For i As Integer = 0 To korj - 1
				rivi = luennat.ReadLine()
				Dim paivays As DateTime = Convert.ToDateTime(rivi.ToString())
				rivi = luennat.ReadLine()
				' Only the calendar days are compared, so a fix dated on the same day as the old
				' list is not shown.
				If paivays.Date > paivitys_pvm.Date Then
					Me.korjauksien_lista.Add(rivi.ToString())
				End If
			Next
			luennat.Close()
			
			' From here on, yht counts only the files that need fetching; with none, Nothing is
			' returned and CheckForUpdates returns False.
			UpdateDownloader.yht = uudetTiedostot.Count
			If UpdateDownloader.yht = 0 Then
				Return Nothing
			End If
			tiedostot = New FileEntry(UpdateDownloader.yht - 1) {}
			Dim count As Integer = 0
			For Each info As FileEntry In uudetTiedostot
				tiedostot(count) = info
				' Sizes are added to the shared total that GetTotalSize reports, which sets the
				' progress range.
				FtpClient.tiedostojen_koko += info.Size
				count += 1
			Next
		Catch ex As Exception
			' Zeroing the count makes CheckForUpdates and the download loop see no work if the
			' list is malformed.
			UpdateDownloader.yht = 0
			If luennat IsNot Nothing Then luennat.Close()
			Throw (ex)
		End Try
		
		Return tiedostot
	End Function
	
	Public Shared Function IsNetFramework4Installed() As Boolean
		Dim RegPath As String = "SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full"
		Dim ndp As RegistryKey = Registry.LocalMachine.OpenSubKey(RegPath)
		If (ndp Is Nothing) Then
			Return False
		End If
		' A missing Install value reads as 0, so only a value of 1 counts as installed.
		Dim value As Int32 = CInt(ndp.GetValue("Install", 0))
		ndp.Close()
		If value = 1 Then
			Return True
		End If
		
		Return False
	End Function
End Class
