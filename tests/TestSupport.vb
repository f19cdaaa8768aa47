Imports System.Linq
Imports System.IO
Imports System.Text

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared set-up for the tests: acore's state as acore.Start builds it (with an empty default skin folder), without timers or forms,
''' and small WAV files (8 kHz, mono, 8 bit) with INAM/IART tags.
''' </summary>
Friend Module TestSupport

    ''' <summary>
    ''' Resets acore's static state into a new temp folder for each test, writes small PCM WAV files
    ''' with optional title and artist tags, answers modal dialogs from a timer, and runs one tick
    ''' of acore's private timer handler. Because this state is static and shared, the assembly
    ''' attribute turns off parallel test runs.
    ''' </summary>
    Public Function NewCore() As String
        Dim tDir As String = Path.Combine(Path.GetTempPath(), "audia7test_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(tDir)
        acore.AppPath = tDir
        'askin.ExecScriptCommand wechselt in den Ordner des Skins
        Directory.CreateDirectory(Path.Combine(tDir, "skins", askin.DefaultSkin))
        askin.Skinname = askin.DefaultSkin
        afi.Start()
        acore.Media = New List(Of acore.sMedium)
        acore.Portables = New List(Of acore.sPortable)
        acore.Favorits = New List(Of acore.sFavorit)
        ' Assigning Nothing resets every field of Playlist to its default before the two indexes
        ' are set to -1 instead of 0.
        acore.Playlist = Nothing
        acore.Playlist.CurMediumIndex = -1
        acore.Playlist.CurMediumID = -1
        acore.Playlist.colMediaIDs = New List(Of Integer)
        ' A fixed seed makes random playback order repeatable across runs.
        acore.Rnd = New Random(1)
        acore.RepeatPlaylist = False
        acore.RepeatMedium = False
        acore.RandomMode = False
        acore.IntroMode = False
        Return tDir
    End Function

    Public Function MakeWav(ByVal FileName As String, ByVal LengthMs As Integer, Optional ByVal Title As String = "", Optional ByVal Artist As String = "") As String
        Dim tInfo As New MemoryStream()
        ' Each tag becomes an INFO subchunk: ID, length including the trailing NUL, text, then a
        ' pad byte if the length is odd. "Eins" gives 5 text bytes padded to 6, 14 bytes in all.
        ' Empty tags are skipped.
        For Each tChunk In {New String() {"INAM", Title}, New String() {"IART", Artist}}
            If tChunk(1) = "" Then Continue For
            Dim tText() As Byte = Encoding.ASCII.GetBytes(tChunk(1) & Chr(0))
            tInfo.Write(Encoding.ASCII.GetBytes(tChunk(0)), 0, 4)
            tInfo.Write(BitConverter.GetBytes(tText.Length), 0, 4)
            tInfo.Write(tText, 0, tText.Length)
            If tText.Length Mod 2 = 1 Then tInfo.WriteByte(0)
        Next
        Using w As New BinaryWriter(File.Create(FileName))
            ' At 8000 one-byte mono samples per second, each millisecond is 8 bytes, so 10 ms
            ' gives 80 data bytes.
            Dim tData As Integer = LengthMs * 8
            ' The RIFF size counts everything after its own 8-byte header: 4 for "WAVE", 24 for
            ' fmt, 8 for the data header, and 12 for the LIST header and "INFO". An untagged 10 ms
            ' file gives 128.
            w.Write(Encoding.ASCII.GetBytes("RIFF")) : w.Write(CInt(36 + tData + 12 + tInfo.Length)) : w.Write(Encoding.ASCII.GetBytes("WAVE"))
            w.Write(Encoding.ASCII.GetBytes("fmt ")) : w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write(Encoding.ASCII.GetBytes("LIST")) : w.Write(CInt(4 + tInfo.Length)) : w.Write(Encoding.ASCII.GetBytes("INFO")) : w.Write(tInfo.ToArray())
            w.Write(Encoding.ASCII.GetBytes("data")) : w.Write(tData) : w.Write(New Byte(tData - 1) {})
        End Using
        Return FileName
    End Function

    ' Jede nächste modale Frage bekommt den nächsten Text ins Textfeld und wird mit ihrem Standardknopf (OK, Ja) beendet.
    Public Sub Answer(ByVal ParamArray Texts() As String)
        Dim tQueue As New Queue(Of String)(Texts)
        Dim T As New Timer With {.Interval = 100}
        AddHandler T.Tick, Sub()
                               ' Each tick looks at the topmost visible modal form. The Tag marks
                               ' a form this timer has already answered, so a closing dialog is
                               ' not answered twice.
                               Dim F As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(X) X.Modal AndAlso X.Visible)
                               If F Is Nothing OrElse F.Tag Is T Then Return
                               F.Tag = T
                               Dim tText As String = tQueue.Dequeue()
                               If tQueue.Count = 0 Then T.Stop()
                               Dim tAll As New List(Of Control)({F}), i As Integer = 0
                               ' Walks the control tree breadth first, appending children as it
                               ' goes, so that nested text boxes are reached.
                               Do While i < tAll.Count : tAll.AddRange(tAll(i).Controls.Cast(Of Control)()) : i += 1 : Loop
                               For Each C In tAll.OfType(Of TextBox)() : C.Text = tText : Next
                               For Each V In tAll.OfType(Of TreeView)() : V.SelectedNode = V.Nodes(0) : Next
                               F.AcceptButton.PerformClick()
                           End Sub
        T.Start()
    End Sub

    ''' <summary>One tick of acore's MainTimer, as the timer would run it.</summary>
    Public Sub MainTimerTick()
        ' The handler is private and Shared, so it is looked up by name with the NonPublic and
        ' Static flags and invoked with no target and a Nothing sender.
        GetType(acore).GetMethod("MainTimer_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {Nothing, EventArgs.Empty})
    End Sub

End Module
