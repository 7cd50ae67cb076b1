''' <summary>
''' One file to fetch, with its remote timestamp, name and byte size.
''' </summary>
Public Structure FileEntry
	Public LastModified As DateTime
	Public Name As String
	Public Size As Long
End Structure
