Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets

' What Pankkiyhteys.exe sends back to its caller when it can't do the job: it connects to the
' caller's loopback port and closes without a byte (the empty signal), and the log says why.
Public Class FailureSignalTests
	Private Shared ReadOnly BinDir As String = AppDomain.CurrentDomain.BaseDirectory

	Private Shared Function RunAndReceive(ByVal serial As String, ByRef log As String) As Byte()
		Dim listener As New TcpListener(IPAddress.Loopback, 0)
		listener.Start()
		Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
		Dim work As String = Path.Combine(Path.GetTempPath(), "pankki_" & Guid.NewGuid().ToString("N"))
		Directory.CreateDirectory(work)
		Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(BinDir, "Pankkiyhteys.exe") & """ " & port & " " & serial & " tilit ua,asiakas,pankki,TITO,ALL,2026-01-01:2026-01-31")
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
			listener.Stop()
			log = File.ReadAllText(Path.Combine(work, "pankki_log.txt"))
			Return received.ToArray()
		End Using
	End Function

	<Fact>
	Public Sub UnknownCertificateSendsTheEmptySignal()
		Dim log As String = Nothing
		Dim reply As Byte() = RunAndReceive("00ff00ff", log)
		Assert.Empty(reply)
		Assert.Contains("Ei sertifikaattia.", log)
	End Sub
End Class
