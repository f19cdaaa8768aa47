'-------------------------------------------------------------------------------------
'   Stand-in for the FMOD Ex sound engine (namespace FMOD), as afi.vb and acore.vb call it.
'   The native engine can't be had here. This stand-in outputs no sound: it opens local
'   WAV files (length, format and INAM/IART tags from the header), opens http:// names
'   with a real HTTP GET, and runs a channel's position with real time.
'-------------------------------------------------------------------------------------
Imports System.Runtime.InteropServices

Namespace FMOD

    Public Enum RESULT
        OK
        ERR_FILE_NOTFOUND
        ERR_FORMAT
        ERR_INVALID_HANDLE
        ERR_NET_CONNECT
        ERR_NOTREADY
    End Enum

    Public Enum OUTPUTTYPE
        AUTODETECT
    End Enum

    Public Enum INITFLAG
        NORMAL = 0
    End Enum

    Public Enum TIMEUNIT
        MS = 1
    End Enum

    <Global.System.Flags()> Public Enum MODE As UInteger
        CREATESTREAM = &H80
        OPENONLY = &H800
        ACCURATETIME = &H4000
        NONBLOCKING = &H10000
    End Enum

    Public Enum CHANNELINDEX
        FREE = -1
    End Enum

    Public Enum OPENSTATE
        READY
        LOADING
        [ERROR]
        CONNECTING
    End Enum

    Public Enum TAGDATATYPE
        BINARY
        [STRING]
    End Enum

    Public Enum SOUND_TYPE
        UNKNOWN
        WAV
    End Enum

    Public Enum SOUND_FORMAT
        NONE
        PCM8
        PCM16
        PCM24
        PCM32
    End Enum

    Public Structure TAG
        Public name As String
        Public datatype As TAGDATATYPE
        Public data As IntPtr
        Public datalen As UInteger
    End Structure

    Public Class [Error]
        Public Shared Function [String](ByVal errcode As RESULT) As String
            Select Case errcode
                Case RESULT.OK : Return "No errors."
                Case RESULT.ERR_FILE_NOTFOUND : Return "File not found."
                Case RESULT.ERR_FORMAT : Return "Unsupported file or audio format."
                Case RESULT.ERR_INVALID_HANDLE : Return "An invalid object handle was used."
                Case RESULT.ERR_NET_CONNECT : Return "Couldn't connect to the specified host."
                ' Every code not listed, ERR_NOTREADY included, gets the not-ready text here,
                ' whereas FMOD Ex gives each code its own message.
                Case Else : Return "Operation could not be performed because the sound is not ready."
            End Select
        End Function
    End Class

    Public Class Factory
        Public Shared Function System_Create(ByRef system As System) As RESULT
            system = New System()
            Return RESULT.OK
        End Function
    End Class

    Public Class System
        Public Function setOutput(ByVal output As OUTPUTTYPE) As RESULT
            Return RESULT.OK
        End Function

        ''' <summary>
        ''' The arguments are ignored and no output device is opened, so this always returns OK;
        ''' FMOD Ex can fail here.
        ''' </summary>
        Public Function init(ByVal maxchannels As Integer, ByVal flags As INITFLAG, ByVal extradriverdata As IntPtr) As RESULT
            Return RESULT.OK
        End Function

        Public Function setStreamBufferSize(ByVal filebuffersize As UInteger, ByVal filebuffersizetype As TIMEUNIT) As RESULT
            Return RESULT.OK
        End Function

        Public Function close() As RESULT
            Return RESULT.OK
        End Function

        Public Function createStream(ByVal name As String, ByVal mode As MODE, ByRef sound As Sound) As RESULT
            Dim tSound As New Sound()
            Dim tResult As RESULT
            If name.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then
                tResult = tSound.OpenNet(name, (mode And MODE.NONBLOCKING) = MODE.NONBLOCKING)
            Else
                tResult = tSound.OpenWav(name)
            End If
            If tResult = RESULT.OK Then sound = tSound
            Return tResult
        End Function

        Public Function playSound(ByVal channelid As CHANNELINDEX, ByVal sound As Sound, ByVal paused As Boolean, ByRef channel As Channel) As RESULT
            If sound.Opening Then Return RESULT.ERR_NOTREADY 'ein NONBLOCKING geöffneter Netstream, der noch verbindet
            channel = New Channel(sound, paused)
            Return RESULT.OK
        End Function
    End Class

    Public Class Sound
        Friend LengthMs As Long = -1
        Private myOpenState As OPENSTATE = OPENSTATE.READY
        Private myChannels As Integer, myBits As Integer
        Private myTags As New Global.System.Collections.Generic.List(Of TAG)
        Private myTagsRead As Integer = 0

        Friend ReadOnly Property Failed As Boolean
            Get
                Return myOpenState = OPENSTATE.ERROR
            End Get
        End Property

        Friend ReadOnly Property Opening As Boolean
            Get
                Return myOpenState = OPENSTATE.CONNECTING
            End Get
        End Property

        'Der Stand-in hält nach dem Öffnen keine Verbindung und keinen Puffer, es bleibt nichts freizugeben.
        Public Function release() As RESULT
            Return RESULT.OK
        End Function

        Friend Function OpenWav(ByVal name As String) As RESULT
            If Not Global.System.IO.File.Exists(name) Then Return RESULT.ERR_FILE_NOTFOUND
            Using r As New Global.System.IO.BinaryReader(Global.System.IO.File.OpenRead(name))
                If r.BaseStream.Length < 12 Then Return RESULT.ERR_FORMAT
                If New String(r.ReadChars(4)) <> "RIFF" Then Return RESULT.ERR_FORMAT
                r.ReadInt32()
                If New String(r.ReadChars(4)) <> "WAVE" Then Return RESULT.ERR_FORMAT
                Dim tByteRate As Integer = 0, tDataBytes As Long = -1
                Do While r.BaseStream.Position + 8 <= r.BaseStream.Length
                    Dim tId As String = New String(r.ReadChars(4))
                    Dim tSize As Long = r.ReadUInt32()
                    Dim tNext As Long = r.BaseStream.Position + tSize + (tSize Mod 2)
                    Select Case tId
                        Case "fmt "
                            If r.ReadInt16() <> 1 Then Return RESULT.ERR_FORMAT 'nur PCM
                            myChannels = r.ReadInt16()
                            r.ReadInt32()
                            tByteRate = r.ReadInt32()
                            r.ReadInt16()
                            myBits = r.ReadInt16()
                        Case "data"
                            tDataBytes = tSize
                        Case "LIST"
                            If New String(r.ReadChars(4)) = "INFO" Then ReadInfo(r, r.BaseStream.Position + tSize - 4)
                    End Select
                    r.BaseStream.Position = tNext
                Loop
                If tByteRate <= 0 Or tDataBytes < 0 Then Return RESULT.ERR_FORMAT
                LengthMs = tDataBytes * 1000 \ tByteRate
            End Using
            Return RESULT.OK
        End Function

        Private Sub ReadInfo(ByVal r As Global.System.IO.BinaryReader, ByVal ListEnd As Long)
            Do While r.BaseStream.Position + 8 <= ListEnd
                Dim tId As String = New String(r.ReadChars(4))
                Dim tSize As Integer = r.ReadInt32()
                Dim tData() As Byte = r.ReadBytes(tSize)
                If tSize Mod 2 = 1 Then r.ReadByte()
                Dim tName As String = If(tId = "INAM", "TITLE", If(tId = "IART", "ARTIST", ""))
                If tName <> "" Then
                    Dim tTag As New TAG
                    tTag.name = tName
                    tTag.datatype = TAGDATATYPE.STRING
                    tTag.data = Marshal.AllocHGlobal(tSize)
                    Marshal.Copy(tData, 0, tTag.data, tSize)
                    tTag.datalen = tSize
                    myTags.Add(tTag)
                End If
            Loop
        End Sub

        Friend Function OpenNet(ByVal name As String, ByVal NonBlocking As Boolean) As RESULT
            myOpenState = OPENSTATE.CONNECTING
            If Not NonBlocking Then
                Connect(name)
                Return If(myOpenState = OPENSTATE.READY, RESULT.OK, RESULT.ERR_NET_CONNECT)
            End If
            Dim tThread As New Global.System.Threading.Thread(Sub() Connect(name))
            tThread.IsBackground = True
            tThread.Start()
            Return RESULT.OK
        End Function

        Private Sub Connect(ByVal name As String)
            Try
                Global.System.Net.WebRequest.Create(name).GetResponse().Close()
                myOpenState = OPENSTATE.READY
            Catch
                myOpenState = OPENSTATE.ERROR
            End Try
        End Sub

        Public Function getLength(ByRef length As UInteger, ByVal lengthtype As TIMEUNIT) As RESULT
            If LengthMs < 0 Then Return RESULT.ERR_NOTREADY
            length = LengthMs
            Return RESULT.OK
        End Function

        Public Function getOpenState(ByRef openstate As OPENSTATE, ByRef percentbuffered As UInteger, ByRef starving As Boolean) As RESULT
            openstate = myOpenState
            ' Buffering reads 100 once ready and 0 before, and starving is always False, whereas
            ' FMOD Ex reports a net stream's real buffer fill.
            percentbuffered = If(myOpenState = OPENSTATE.READY, 100, 0)
            starving = False
            Return RESULT.OK
        End Function

        Public Function getNumTags(ByRef numtags As Integer, ByRef numtagsupdated As Integer) As RESULT
            numtags = myTags.Count
            numtagsupdated = myTags.Count - myTagsRead
            Return RESULT.OK
        End Function

        ''' <summary>
        ''' name and index are ignored, so each call hands out the next unread tag, whereas FMOD Ex
        ''' can fetch a tag by name or index.
        ''' </summary>
        Public Function getTag(ByVal name As String, ByVal index As Integer, ByRef tag As TAG) As RESULT
            If myTagsRead >= myTags.Count Then Return RESULT.ERR_NOTREADY
            tag = myTags(myTagsRead)
            myTagsRead += 1
            Return RESULT.OK
        End Function

        Public Function getFormat(ByRef type As SOUND_TYPE, ByRef format As SOUND_FORMAT, ByRef channels As Integer, ByRef bits As Integer) As RESULT
            type = If(myBits > 0, SOUND_TYPE.WAV, SOUND_TYPE.UNKNOWN)
            ' The format comes only from the bit depth: 16 bits gives 2, which is PCM16 here. A
            ' net stream has no bits and reports UNKNOWN and NONE, whereas FMOD Ex reports its
            ' decoded type.
            format = myBits \ 8
            channels = myChannels
            bits = myBits
            Return RESULT.OK
        End Function
    End Class

    Public Class Channel
        Private mySound As Sound
        Private myBasePos As Long = 0
        Private myClock As New Global.System.Diagnostics.Stopwatch()
        Private myPaused As Boolean, myStopped As Boolean, myMute As Boolean
        Private myVolume As Single = 1.0F

        Friend Sub New(ByVal sound As Sound, ByVal paused As Boolean)
            mySound = sound
            setPaused(paused)
        End Sub

        'Position in ms: läuft mit der Zeit, solange der Kanal nicht pausiert ist; bleibt am Ende stehen.
        Private Function Position() As Long
            Dim tPos As Long = myBasePos + myClock.ElapsedMilliseconds
            If mySound.LengthMs >= 0 AndAlso tPos > mySound.LengthMs Then tPos = mySound.LengthMs
            Return tPos
        End Function

        Public Function [stop]() As RESULT
            If myStopped Then Return RESULT.ERR_INVALID_HANDLE
            myStopped = True
            myClock.Stop()
            Return RESULT.OK
        End Function

        Public Function isPlaying(ByRef isplayingvalue As Boolean) As RESULT
            If myStopped Then Return RESULT.ERR_INVALID_HANDLE
            'Ein Netstream, der nicht geöffnet werden konnte, spielt nicht.
            isplayingvalue = Not (mySound.Failed OrElse (mySound.LengthMs >= 0 AndAlso Position() >= mySound.LengthMs))
            Return RESULT.OK
        End Function

        Public Function setPosition(ByVal position As UInteger, ByVal postype As TIMEUNIT) As RESULT
            If myStopped Then Return RESULT.ERR_INVALID_HANDLE
            myBasePos = position
            If mySound.LengthMs >= 0 AndAlso myBasePos > mySound.LengthMs Then myBasePos = mySound.LengthMs
            If myClock.IsRunning Then myClock.Restart() Else myClock.Reset()
            Return RESULT.OK
        End Function

        Public Function getPosition(ByRef position As UInteger, ByVal postype As TIMEUNIT) As RESULT
            If myStopped Then Return RESULT.ERR_INVALID_HANDLE
            position = Me.Position()
            Return RESULT.OK
        End Function

        Public Function setPaused(ByVal paused As Boolean) As RESULT
            If myStopped Then Return RESULT.ERR_INVALID_HANDLE
            myBasePos = Position()
            myClock.Reset()
            If Not paused Then myClock.Start()
            myPaused = paused
            Return RESULT.OK
        End Function

        Public Function getPaused(ByRef paused As Boolean) As RESULT
            If myStopped Then Return RESULT.ERR_INVALID_HANDLE
            paused = myPaused
            Return RESULT.OK
        End Function

        ''' <summary>
        ''' Volume and mute are only stored and read back, and nothing is heard, whereas in FMOD Ex
        ''' they change the output.
        ''' </summary>
        Public Function setVolume(ByVal volume As Single) As RESULT
            If myStopped Then Return RESULT.ERR_INVALID_HANDLE
            myVolume = volume
            Return RESULT.OK
        End Function

        Public Function getVolume(ByRef volume As Single) As RESULT
            If myStopped Then Return RESULT.ERR_INVALID_HANDLE
            volume = myVolume
            Return RESULT.OK
        End Function

        Public Function setMute(ByVal mute As Boolean) As RESULT
            If myStopped Then Return RESULT.ERR_INVALID_HANDLE
            myMute = mute
            Return RESULT.OK
        End Function

        Public Function getMute(ByRef mute As Boolean) As RESULT
            If myStopped Then Return RESULT.ERR_INVALID_HANDLE
            mute = myMute
            Return RESULT.OK
        End Function
    End Class

End Namespace
