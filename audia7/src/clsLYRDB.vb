' Queries the lyrdb web services over HTTP. LyrdbLookup sends a search and parses the plain-text
' reply into an array of ID, track name and artist entries held in the class. Count and the
' indexed properties read that array back until the next lookup replaces it. GetLyrdbItem then
' fetches the lyric text for one of those IDs. Every request goes through GetHTTPFile, which
' collects the response line by line, and replies are cleaned up with CrLfTrim.
Imports System.IO
Imports System.Net

Public Class clsLYRDB
	Private Const FLAG_ICC_FORCE_CONNECTION As Integer = &H1

	Private Const LYRDB_HELLO As String = "www.lyrdb.com"
	Private Const LYRDB_LOOKUP As String = "http://webservices.lyrdb.com/lookup.php"
	'q=bob+marley&for=video&agent=myagent
	Private Const LYRDB_GETLYR As String = "http://www.lyrdb.com/getlyr.php"
	'q=id_to_fetch

	Private Declare Function InternetCheckConnection Lib "wininet.dll" Alias "InternetCheckConnectionA" ( _
	ByVal lpszUrl As String, ByVal dwFlags As Long, ByVal dwReserved As Long) As Long

	Private Structure sLyrdbItem
		Dim sID As String
		Dim sTrackname As String
		Dim sArtist As String
	End Structure

	''' <summary>
	''' Filled by LyrdbLookup with one element per reply line. It is set to Nothing when a lookup
	''' returns an error or an empty reply, and Count reports that as 0.
	''' </summary>
	Private lItem() As sLyrdbItem

	Private mAgent As String

	Public Sub New()
		mAgent = Nothing
	End Sub

	Public ReadOnly Property ServiceAvailable() As Boolean
		Get
			Try
				' Sends a ping with a 500 ms timeout. Any exception, for example from a host name
				' that cannot be resolved, is reported as False.
				Return My.Computer.Network.Ping(LYRDB_HELLO, 500)
			Catch e As Exception
				Return False
			End Try
		End Get
	End Property

	Public Function GetLyrdbHello() As String
		Dim sHello As String

		sHello = ""
		GetHTTPFile("http://" & LYRDB_HELLO, sHello)
		GetLyrdbHello = Trim(sHello)
	End Function

	Public Function LyrdbLookup(ByVal sField As String, ByVal sSearchStr As String, ByRef LastError As String) As Integer
		Dim sData As String
		Dim i As Integer
		Dim sItemEndPos As Integer
		Dim sOutput() As String, sSubOutput() As String

		sData = ""
		' Only the search text is encoded; sField and the agent value go into the URL as they are,
		' and an agent of Nothing adds an empty value.
		sSearchStr = UrlEncode(sSearchStr)
		GetHTTPFile(LYRDB_LOOKUP & "?q=" & sSearchStr & "&for=" & sField & "&agent=" & mAgent, sData)

		' Everything from the first HTML comment marker onward is dropped before the reply is
		' parsed.
		sItemEndPos = InStr(sData, "<!--")
		If sItemEndPos > 0 Then sData = Left(sData, sItemEndPos - 1)

		sData = CrLfTrim(sData)

		' A reply starting with "error:" goes back through LastError and counts as zero hits. The
		' list is cleared, so Count then returns 0.
		If Left(sData, 6) = "error:" Then
			LastError = sData
			lItem = Nothing
			Return 0
		End If

		sOutput = Split(sData, vbCrLf)

		If sOutput(0) = "" Then
			lItem = Nothing
			Return 0
		End If

		ReDim lItem(UBound(sOutput))

		For i = 0 To UBound(sOutput)
			' Each line has the form ID\trackname\artist, for example 12\Song\Artist. Missing
			' trailing fields leave those strings of the entry at Nothing.
			sSubOutput = Split(sOutput(i), "\")

			lItem(i).sID = sSubOutput(0)
			If UBound(sSubOutput) >= 1 Then
				lItem(i).sTrackname = sSubOutput(1)
			End If
			If UBound(sSubOutput) >= 2 Then
				lItem(i).sArtist = sSubOutput(2)
			End If
		Next i

		' Returns the number of lines parsed, so three CRLF-separated lines give 3.
		Return UBound(sOutput) + 1
	End Function

	Public Function GetLyrdbItem(ByVal sID As String) As String
		Dim sLyric As String

		sLyric = ""
		GetHTTPFile(LYRDB_GETLYR & "?q=" & sID, sLyric)
		sLyric = CrLfTrim(sLyric)

		' A reply with no line break left after trimming counts as no lyric and gives an empty
		' string, so a one-line reply is never returned.
		If StringCount(sLyric, vbCrLf) = 0 Then Return ""

		Return sLyric
	End Function

	Private Function StringCount(ByVal Expression As String, ByVal item As String) As Integer
		Dim n As Integer
		Dim curpos As Integer

		Do
			' Each search starts one position after the previous hit's start, so every occurrence
			' is counted.
			curpos = InStr(curpos + 1, Expression, item)
			If curpos > 0 Then n += 1
		Loop While curpos > 0
		Return n
	End Function

	Private Function CrLfTrim(ByVal StringToTrim As String) As String
		Dim cnt2 As Byte
		Dim CharCheck As String

		'trim crap from the left
		For cnt2 = 1 To 2
			CharCheck = Mid(StringToTrim, 1, 1)
			' Strips CR, LF, tab and space from the front. The string is then reversed so the
			' second pass trims what was its end, and the second reversal restores the order, so a
			' leading space and CRLF plus a trailing CRLF around abc leave just abc.
			Do Until CharCheck <> vbCr And CharCheck <> vbLf And CharCheck <> vbTab And CharCheck <> " "
				StringToTrim = Mid(StringToTrim, 2)
				CharCheck = Mid(StringToTrim, 1, 1)
			Loop

			'Reversing the string
			StringToTrim = StrReverse(StringToTrim)
		Next
		Return StringToTrim
	End Function

	Public ReadOnly Property Count() As Integer
		Get
			Dim LNum As Integer

			Try
				' UBound on a Nothing array raises an exception, which the empty Catch swallows,
				' leaving LNum at 0.
				LNum = UBound(lItem) + 1
				If Err.Number <> 0 Then LNum = 0
			Catch ex As Exception

			End Try
			Return LNum
		End Get
	End Property

	Default Public ReadOnly Property LyrdbID(ByVal Index As Integer) As String
		Get
			' Index is zero-based and runs from 0 to Count - 1.
			Return lItem(Index).sID
		End Get
	End Property

	Public ReadOnly Property LyrdbTrackname(ByVal Index As Integer) As String
		Get
			Return lItem(Index).sTrackname
		End Get
	End Property

	Public ReadOnly Property LyrdbArtist(ByVal Index As Integer) As String
		Get
			Return lItem(Index).sArtist
		End Get
	End Property

	Public Property Agent() As String
		Get
			Return mAgent
		End Get
		Set(ByVal Value As String)
			mAgent = Value
		End Set
	End Property

	Public Function GetHTTPFile(ByVal URL As String, ByRef sBuffer As String) As Boolean
		Dim oReq As HttpWebRequest
		Dim oResp As HttpWebResponse
		Dim oStream As StreamReader

		If URL = "" Then Return False

		Try
			oReq = WebRequest.Create(URL)
			oResp = oReq.GetResponse()
			oStream = New StreamReader(oResp.GetResponseStream())

			' A reply with a Content-Length of zero is reported as a failure and leaves sBuffer
			' unchanged.
			If oReq.HaveResponse = False Or oResp.ContentLength = 0 Then
				Return False
			End If

			Do While oStream.EndOfStream = False
				' Each line is appended with CRLF to whatever the caller passed in, so callers
				' start with an empty buffer.
				sBuffer = sBuffer & oStream.ReadLine & vbCrLf
			Loop

			' Removes only the last character, the LF of the final CRLF, which leaves a trailing
			' CR that the callers strip with CrLfTrim.
			sBuffer = Left(sBuffer, sBuffer.Length - 1)

		Catch ex As Exception
			Return False
		Finally
			' The response is closed on every exit from the Try block, including the early Return
			' False.
			If oResp IsNot Nothing Then oResp.Close()
		End Try

		Return True
	End Function

	Private Function UrlEncode(ByVal strBefore As String) As String
		Dim strResult As String
		Dim L As Integer
		Dim lChar As Integer

		strResult = ""
		' Straight apostrophes are swapped for the typographic one first, so they are sent as that
		' encoded character instead of a quote.
		strBefore = Replace(strBefore, "'", "’")

		If Len(strBefore) > 0 Then
			For L = 1 To Len(strBefore)
				lChar = Asc(Mid$(strBefore, L, 1))
				Select Case lChar
					Case 48 To 57, 65 To 90, 97 To 122, 46, 45, 95, 42 ' Diese Zeichen werden unverändert übernommen.
						strResult = strResult & Mid$(strBefore, L, 1)
					Case 32
						strResult = strResult & "+" ' Leerzeichen werden zu +.
					Case Else ' Alle anderen Zeichen in %hh (h=Hex-Ziffer) umwandeln.
						' Keeps the last two hex digits of the character code, so ! (33) becomes
						' %21.
						strResult = strResult & "%" & Right$("0" & Hex(Asc(Mid$(strBefore, L, 1))), 2)
				End Select
			Next L
		End If

		' The whole result is lowercased, letters and escape digits alike, so "AB C/" becomes
		' "ab+c%2f".
		Return strResult.ToLower
	End Function
End Class
