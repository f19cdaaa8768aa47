'-------------------------------------------------------------------------------------
'   Stand-in for the servers audia7 talks to: the lyrics web service
'   (webservices.lyrdb.com/lookup.php, www.lyrdb.com/getlyr.php, used by clsLYRDB)
'   and the update server (updates.example/data/audia/update.auf, used by acore.AppUpdateCheck).
'   HttpListener on port 80; lyrics come from the folder "lyrics", any other path from "www".
'-------------------------------------------------------------------------------------
Module modWebServer

    Private Structure sLyric
        Dim ID As String
        Dim Artist As String
        Dim Trackname As String
        Dim Text As String
    End Structure

    Private ReadOnly BaseDir As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly Lyrics As New List(Of sLyric)

    Sub Main()
        ' Liedtext-Dateien: Zeile 1 "Artist: ...", Zeile 2 "Trackname: ...", Leerzeile, Text; ID = Dateiname
        For Each f As String In Directory.GetFiles(Path.Combine(BaseDir, "lyrics"), "*.txt")
            Dim Lines() As String = File.ReadAllLines(f)
            Lyrics.Add(New sLyric With {.ID = Path.GetFileNameWithoutExtension(f), .Artist = Value(Lines(0)), _
                .Trackname = Value(Lines(1)), .Text = String.Join(vbCrLf, Lines, 3, Lines.Length - 3)})
        Next

        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://+:80/")
        Listener.Start()
        Console.WriteLine("WebServer: port 80, " & Lyrics.Count & " lyrics")

        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Try
                Serve(Context)
            Catch ex As Exception
                Console.WriteLine("WebServer: " & ex.Message)
            End Try
        Loop
    End Sub

    Private Function Value(ByVal Line As String) As String
        Return Line.Substring(Line.IndexOf(":"c) + 1).Trim
    End Function

    Private Sub Serve(ByVal Context As HttpListenerContext)
        ' clsLYRDB.UrlEncode schreibt Zeichen ab 128 als %hh im ANSI-Zeichensatz (Windows-1252)
        Dim Query As Specialized.NameValueCollection = Web.HttpUtility.ParseQueryString(Context.Request.Url.Query, Encoding.GetEncoding(1252))
        Dim UrlPath As String = Uri.UnescapeDataString(Context.Request.Url.AbsolutePath)
        Console.WriteLine("WebServer: " & Context.Request.Url.ToString)

        Select Case UrlPath.ToLower
            Case "/lookup.php"
                Reply(Context, 200, Encoding.UTF8.GetBytes(Lookup(Query("q"), Query("for"))))
            Case "/getlyr.php"
                Dim Text As String = ""
                For Each l As sLyric In Lyrics
                    If l.ID = Query("q") Then Text = l.Text
                Next
                Reply(Context, 200, Encoding.UTF8.GetBytes(Text))
            Case Else
                Dim FileName As String = Path.Combine(BaseDir, "www", UrlPath.TrimStart("/"c))
                If File.Exists(FileName) Then
                    Reply(Context, 200, File.ReadAllBytes(FileName))
                Else
                    Reply(Context, 404, Encoding.UTF8.GetBytes("404 Not Found"))
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Eine Zeile "id\trackname\artist" je Treffer, getrennt durch CRLF; ohne Treffer leer.
    ''' trackname, artist und fullt suchen einen Teil des Feldes, match braucht "artist|trackname".
    ''' </summary>
    Private Function Lookup(ByVal SearchStr As String, ByVal SearchFor As String) As String
        If SearchStr Is Nothing Then Return "error: no query (q)"
        If Array.IndexOf({"trackname", "artist", "match", "fullt"}, SearchFor) < 0 Then Return "error: unknown search type (for=" & SearchFor & ")"

        Dim Parts() As String = SearchStr.Split("|"c)
        Dim Hits As New List(Of String)
        For Each l As sLyric In Lyrics
            Dim Hit As Boolean
            Select Case SearchFor
                Case "trackname" : Hit = Has(l.Trackname, SearchStr)
                Case "artist" : Hit = Has(l.Artist, SearchStr)
                Case "match" : Hit = Parts.Length = 2 AndAlso Has(l.Artist, Parts(0)) AndAlso Has(l.Trackname, Parts(1))
                Case "fullt" : Hit = Has(l.Text, SearchStr)
            End Select
            If Hit Then Hits.Add(l.ID & "\" & l.Trackname & "\" & l.Artist)
        Next
        Return String.Join(vbCrLf, Hits)
    End Function

    Private Function Has(ByVal Field As String, ByVal Part As String) As Boolean
        Return Field.IndexOf(Part, StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    Private Sub Reply(ByVal Context As HttpListenerContext, ByVal Status As Integer, ByVal Body() As Byte)
        Context.Response.StatusCode = Status
        Context.Response.ContentType = "text/plain; charset=utf-8"
        Context.Response.ContentLength64 = Body.Length
        Context.Response.OutputStream.Write(Body, 0, Body.Length)
        Context.Response.Close()
    End Sub

End Module
