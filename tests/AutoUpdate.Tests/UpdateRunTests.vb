Imports System.CodeDom.Compiler
Imports System.Diagnostics
Imports System.Net.Sockets
Imports System.Linq
Imports System.Threading

' AutoUpdate.exe against the update server's stand-in (stubs/ftp_update_server.py) on 127.0.0.1:21,
' where the setting ftp_osoite of the built AutoUpdate.exe.config points the updater.
Public Class UpdateRunTests
	Private Shared ReadOnly BinDir As String = AppDomain.CurrentDomain.BaseDirectory

	Private Shared Function NewFolder(ByVal name As String) As String
		Dim folder As String = Path.Combine(Path.GetTempPath(), name & "_" & Guid.NewGuid().ToString("N"))
		Directory.CreateDirectory(folder)
		Return folder
	End Function

	' A small asiakashallinta.exe that leaves kaynnistetty.txt in its working folder when started;
	' with ballast, a resource of that many bytes makes it large.
	Private Shared Sub WriteClientProgram(ByVal exe As String, ByVal mark As String, Optional ByVal ballast As Integer = 0)
		Dim options As New CompilerParameters() With {.GenerateExecutable = True, .OutputAssembly = exe}
		If ballast > 0 Then
			Dim resource As String = exe & ".bin"
			Dim bytes(ballast - 1) As Byte
			Call New Random(1).NextBytes(bytes)
			File.WriteAllBytes(resource, bytes)
			options.EmbeddedResources.Add(resource)
		End If
		Dim result = New Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(options,
			"class K { static void Main() { System.IO.File.WriteAllText(""kaynnistetty.txt"", """ & mark & """); } }")
		Assert.Empty(result.Errors)
	End Sub

	' Serves the folder (at rate bytes a second, when given), runs the updater in the install folder and returns its log.
	Private Shared Function RunUpdater(ByVal served As String, ByVal install As String, Optional ByVal rate As String = "") As String
		Dim root As New DirectoryInfo(BinDir)
		While Not Directory.Exists(Path.Combine(root.FullName, "stubs"))
			root = root.Parent
		End While
		Dim server As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", """" & Path.Combine(root.FullName, "stubs", "ftp_update_server.py") & """ """ & served & """ " & rate) With {.UseShellExecute = False})
		Try
			Dim ready As Boolean = False
			For i As Integer = 1 To 100
				Try
					Using probe As New TcpClient("127.0.0.1", 21)
					End Using
					ready = True
					Exit For
				Catch ex As SocketException
					Assert.False(server.HasExited, "the FTP stand-in stopped")
					Thread.Sleep(200)
				End Try
			Next
			Assert.True(ready, "the FTP stand-in did not start")

			Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(BinDir, "AutoUpdate.exe") & """") With {.UseShellExecute = False, .WorkingDirectory = install}
			Using updater As Process = Process.Start(psi)
				If Not updater.WaitForExit(60000) Then
					updater.Kill()
					Assert.True(False, "AutoUpdate.exe did not finish")
				End If
			End Using
		Finally
			server.Kill()
			server.WaitForExit()
		End Try
		Return File.ReadAllText(Path.Combine(install, "update_log.txt"))
	End Function

	Private Shared Function StartedMark(ByVal install As String) As String
		Dim mark As String = Path.Combine(install, "kaynnistetty.txt")
		For i As Integer = 1 To 150
			If File.Exists(mark) Then
				Thread.Sleep(200)
				Return File.ReadAllText(mark)
			End If
			Thread.Sleep(200)
		Next
		Return Nothing
	End Function

	<Fact>
	Public Sub NewerFilesAreDownloadedAndTheProgramStarted()
		Dim served As String = NewFolder("palvelin")
		' Large enough for thousands of progress steps.
		WriteClientProgram(Path.Combine(served, "asiakashallinta.exe"), "uusi", 2000000)
		File.Delete(Path.Combine(served, "asiakashallinta.exe.bin"))
		File.WriteAllText(Path.Combine(served, "fi.xml"), "<kieli>uusi</kieli>")
		File.WriteAllText(Path.Combine(served, "ohje.txt"), "ohje")
		File.WriteAllText(Path.Combine(served, "ajantasainen.dll"), "palvelimen")
		File.WriteAllText(Path.Combine(served, "files.txt"), String.Join(vbLf, {
			"4",
			"2030-01-01 12:00:00", "asiakashallinta.exe", New FileInfo(Path.Combine(served, "asiakashallinta.exe")).Length.ToString(),
			"2030-01-01 12:00:00", "fi.xml", "19",
			"2030-01-01 12:00:00", "ohje.txt", "4",
			"2000-01-01 12:00:00", "ajantasainen.dll", "10",
			"1",
			"2030-01-01 12:00:00", "Korjattu tulostus",
			""}))
		Dim install As String = NewFolder("asennus")
		Directory.CreateDirectory(Path.Combine(install, "lang"))
		File.WriteAllText(Path.Combine(install, "asiakashallinta.exe"), "vanha")
		File.WriteAllText(Path.Combine(install, "lang", "fi.xml"), "<kieli>vanha</kieli>")
		File.WriteAllText(Path.Combine(install, "ajantasainen.dll"), "paikallinen")

		' A slow line: the window shows the progress while the download goes on.
		Dim log As String = RunUpdater(served, install, "250000")

		Assert.Contains("Haettavia tiedostoja 3 kpl.", log)
		Assert.DoesNotContain("Virhe", log)
		Assert.Equal("vanha", File.ReadAllText(Path.Combine(install, "asiakashallinta.exe.old")))
		Assert.Equal(File.ReadAllBytes(Path.Combine(served, "asiakashallinta.exe")), File.ReadAllBytes(Path.Combine(install, "asiakashallinta.exe")))
		Assert.Equal("<kieli>uusi</kieli>", File.ReadAllText(Path.Combine(install, "lang", "fi.xml")))
		Assert.Equal("<kieli>vanha</kieli>", File.ReadAllText(Directory.GetFiles(Path.Combine(install, "lang"), "fi.xml2*").Single()))
		Assert.Equal("ohje", File.ReadAllText(Path.Combine(install, "ohje.txt")))
		Assert.Equal("paikallinen", File.ReadAllText(Path.Combine(install, "ajantasainen.dll")))
		Assert.Equal("uusi", StartedMark(install))
	End Sub

	<Fact>
	Public Sub LanguageFilesAreLeftAloneWithNoupdate()
		Dim served As String = NewFolder("palvelin")
		File.WriteAllText(Path.Combine(served, "fi.xml"), "<kieli>uusi</kieli>")
		File.WriteAllText(Path.Combine(served, "files.txt"), String.Join(vbLf, {
			"1", "2030-01-01 12:00:00", "fi.xml", "19", "0", ""}))
		Dim install As String = NewFolder("asennus")
		Directory.CreateDirectory(Path.Combine(install, "lang"))
		File.WriteAllText(Path.Combine(install, "lang", "noupdate"), "")
		WriteClientProgram(Path.Combine(install, "asiakashallinta.exe"), "paikallinen")

		Dim log As String = RunUpdater(served, install)

		Assert.Contains("Ei uusia päivityksiä ladattavissa.", log)
		Assert.False(File.Exists(Path.Combine(install, "lang", "fi.xml")))
		Assert.Equal("paikallinen", StartedMark(install))
	End Sub
End Class
