Imports System.IO

Friend NotInheritable Class Program
	
	''' <summary>
	''' Set by Main when any command-line argument is exactly "beta"; UpdateDownloader uses the beta
	''' file list only if .NET 4 is also found.
	''' </summary>
	Public Shared BetaMode As Boolean
	
	<STAThread> _
	Public Shared Sub Main(ByVal args As String())
		WriteLog("Käynnistetään AutoUpdate.")
		
		For Each arg As String In args
			If arg.CompareTo("beta") = 0 Then
				Program.BetaMode = True
			End If
		Next
		
		Application.EnableVisualStyles()
		Application.SetCompatibleTextRenderingDefault(False)
		Application.Run(New UpdateForm())
		
	End Sub
	
	Public Shared Sub WriteLog(ByVal txt As String)
		Try
			' Any failure opening or writing the log is swallowed, so logging cannot stop the
			' update; Append creates the file in the working directory if it is missing.
			Using aFile As FileStream = New FileStream("update_log.txt", FileMode.Append)
				Using sw As TextWriter = New StreamWriter(aFile)
					sw.WriteLine(DateTime.Now.ToString("dd.MM.yyyy HH:mm:ss.fff") + " " + txt)
				End Using
			End Using
		Catch
		End Try
	End Sub
End Class
