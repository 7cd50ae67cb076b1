''' <summary>
''' Keeps the server host, user name and password as space-separated number triples and decodes each
''' one once, when the class is first used. Decode walks the triples (a b c), and ParityFactor gives
''' 2 when b is even and 1 when it is odd. CInt(3.1415) is 3 and the Year and Month factors divide
''' out, so the test is whether c/3 equals 33. For c = 99 the character is ChrW((a+255)*factor); for
''' any other c it is Chr(a*factor). For example, the made-up triple 40 2 10 gives Chr(80).
''' </summary>
Public Class ResourceStrings
	Public Shared EncodedHost As String = "117 3 111 56 4 68 50 6 68 97 1 95 58 2 64 101 3 95 23 4 35 97 5 112 53 2 59 97 3 91 115 5 130 23 2 29 51 4 63 105 5 120"
	Public Shared Host As String = Decode(EncodedHost)
	Public Shared EncodedUser As String = "99 3 93 54 4 66 105 5 120 101 1 101 55 2 61 58 4 70 49 5 64 32 2 38 117 3 111 56 4 68 50 6 68 97 1 95 58 2 64 101 3 95 23 4 35 97 5 112 53 2 59 97 3 91 115 5 130 23 2 29 51 4 63 105 5 120"
	Public Shared User As String = Decode(EncodedUser)
	Public Shared EncodedPassword As String = "77 3 71 25 4 37 55 5 70 22 2 28 83 3 77 57 5 72 75 1 73 36 2 42 61 4 73 71 5 86 40 2 46 53 3 47"
	Public Shared Password As String = Decode(EncodedPassword)
	
	Public Shared Function Decode(ByVal vic As String) As String
		Dim ad As Integer
		Dim za As Double
		Decode = String.Empty
		za = 3.1415
		Dim osat As String() = vic.Split(" "c)
		For ad = 0 To osat.GetUpperBound(0) Step 3
			If CInt(osat(ad + 2)) / CInt(za) / Year(Now) * Year(Now) = 11 * CInt(za) * Month(Now) / Month(Now) Then
				Decode = Decode & ChrW(CInt(CDbl(osat(ad)) + 255) * ParityFactor(CInt(osat(ad + 1))))
			Else
				Decode = Decode & Chr(CInt(osat(ad)) * ParityFactor(CInt(osat(ad + 1))))
			End If
		Next
	End Function
	
	Public Shared Function ParityFactor(ByVal vic As Integer) As Integer
		ParityFactor = IIf(vic / 2 = CInt(vic / 2), 2, 1)
	End Function
End Class
