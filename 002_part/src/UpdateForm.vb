Imports System.Threading

Partial Public Class UpdateForm
	''' <summary>
	''' Set from GetTotalSize before the download thread starts; while it is 0, progress updates are
	''' ignored.
	''' </summary>
	Public Shared TotalBytes As Long
	Public Shared Instance As UpdateForm
	Public Shared Downloader As UpdateDownloader
	
	Public Sub New()
		Instance = Me
		InitializeComponent()
	End Sub
	
	Public Sub UpdateProgress(ByVal luettavaa_jaljella As Long)
		' Lataus on omassa threadissaan: ikkunaa muutetaan sen omassa threadissa.
		If Me.InvokeRequired Then
			' The same method is run again on the UI thread with the same argument, because the
			' controls belong to that thread.
			Me.Invoke(New Action(Of Long)(AddressOf UpdateProgress), luettavaa_jaljella)
			Return
		End If
		If TotalBytes = Nothing Then
			Return
		End If
		
		' Päivitetään progress bar
		Dim luettu As Long = TotalBytes - luettavaa_jaljella
		' With TotalBytes 200 and 50 bytes left, 150 bytes have been read, and 150/200*100 sets
		' the bar to 75.
		Dim edistys As Integer = Convert.ToInt32((Convert.ToDouble(luettu) / Convert.ToDouble(TotalBytes)) * 100)
		progressBar1.Value = edistys
		
	End Sub
	
	''' <summary>
	''' Runs on its own thread. yht drops before each download, so a file that fails is logged and
	''' skipped, not retried.
	''' </summary>
	Private Sub AjoLlaen()
		Program.WriteLog("Haettavia tiedostoja " & Downloader.GetRemainingCount() & " kpl.")
		While (Downloader.GetRemainingCount() > 0)
			' The label is set through Invoke because this loop runs outside the UI thread.
			Me.Invoke(New MethodInvoker(Sub() tiedostonimi.Text = Downloader.GetCurrentFileName()))
			Program.WriteLog("Haetaan tiedostoa " & Downloader.GetCurrentFileName())
			Try
				Downloader.DownloadNext()
			Catch ex As Exception
				Program.WriteLog("Virhe ladattaessa tiedostoa: " & ex.ToString())
				If (ex.[GetType]() Is GetType(UnauthorizedAccessException)) Then
					MessageBox.Show("AutoUpdate-ohjelmalla ei ole tarvittavia kirjoitusoikeuksia. Suorita ohjelma järjestelmänvalvojana tai aseta tarvittavat oikeudet.", "Ei kirjoitusoikeutta", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				End If
			End Try
		End While
		
		Try
			Program.WriteLog("Käynnistetään asiakashallinta.exe.")
			' asiakashallinta.exe is started after the loop whether or not any file failed.
			Process.Start("asiakashallinta.exe")
		Catch ex As Exception
			Program.WriteLog("Virhe käynnistettäessä asiakashallinta.exeä: " & ex.ToString())
		End Try
		
		' Close has to run on the UI thread, so it is invoked there.
		Me.Invoke(New MethodInvoker(AddressOf Me.Close))
	End Sub
	
	Private Sub MainFormShown(ByVal sender As Object, ByVal e As EventArgs)
		
		Me.Refresh()
		Dim files As Boolean = False
		Try
			' The downloader logs in inside its constructor, so connection errors land in the
			' catch below.
			Downloader = New UpdateDownloader()
			files = Downloader.CheckForUpdates()
			
			If files Then
				TotalBytes = Downloader.GetTotalSize()
				
				' Lataus omassa threadissa.
				Dim persuus As New Thread(AddressOf Me.AjoLlaen)
				persuus.Start()
			End If
		Catch ex As Exception
			Program.WriteLog("Virhe alussa: " & ex.ToString())
			If (ex.[GetType]() Is GetType(UnauthorizedAccessException)) Then
				MessageBox.Show("AutoUpdate-ohjelmalla ei ole tarvittavia kirjoitusoikeuksia. Suorita ohjelma järjestelmänvalvojana tai aseta tarvittavat oikeudet.", "Ei kirjoitusoikeutta", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
		
		' files stays False both when nothing is new and when start-up failed, so in either case
		' the main program starts and the form closes.
		If Not files Then
			Program.WriteLog("Ei uusia päivityksiä ladattavissa.")
			
			Try
				Program.WriteLog("Käynnistetään asiakashallinta.exe.")
				Process.Start("asiakashallinta.exe")
			Catch ex As Exception
				Program.WriteLog("Virhe käynnistettäessä asiakashallinta.exeä: " & ex.ToString())
			End Try
			
			Me.Close()
		End If
	End Sub
End Class
