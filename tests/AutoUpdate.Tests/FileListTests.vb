Imports System.Reflection
Imports System.Runtime.Serialization

' Which entries of the update server's file list the updater fetches: a file that is missing
' here or older than the listed date.
Public Class FileListTests
	Private Shared Function Fetched(ByVal folder As String) As String()
		Dim old As String = Directory.GetCurrentDirectory()
		Directory.SetCurrentDirectory(folder)
		Try
			Dim d = FormatterServices.GetUninitializedObject(GetType(UpdateDownloader))
			Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
			GetType(UpdateDownloader).GetField("files_filename", flags).SetValue(d, "files.txt")
			GetType(UpdateDownloader).GetField("korjauksien_lista", flags).SetValue(d, New List(Of String))
			Dim entries = CType(GetType(UpdateDownloader).GetMethod("parseFiles", flags).Invoke(d, Nothing), Array)
			Dim names As New List(Of String)
			If entries IsNot Nothing Then
				For Each e In entries
					names.Add(e.Name)
				Next
			End If
			Return names.ToArray()
		Finally
			Directory.SetCurrentDirectory(old)
		End Try
	End Function

	<Fact>
	Public Sub MissingAndOlderFilesAreFetched()
		Dim folder As String = Path.Combine(Path.GetTempPath(), "upd_" & Guid.NewGuid().ToString("N"))
		Directory.CreateDirectory(folder)
		File.WriteAllText(Path.Combine(folder, "files.txt"), String.Join(vbLf, {
			"3",
			"2030-01-01 12:00:00", "asiakashallinta.exe", "100",
			"2000-01-01 12:00:00", "ajantasainen.dll", "10",
			"2030-01-01 12:00:00", "vanha.dll", "10",
			"0", ""}))
		File.WriteAllText(Path.Combine(folder, "ajantasainen.dll"), "")
		File.WriteAllText(Path.Combine(folder, "vanha.dll"), "")
		Assert.Equal({"asiakashallinta.exe", "vanha.dll"}, Fetched(folder))
	End Sub
End Class
