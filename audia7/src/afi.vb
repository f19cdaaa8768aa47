' Plays media entries from Media through the FMOD sound engine, using one module-wide FMOD system
' and one current channel. Start must run before any other routine, because it creates and
' initialises the system, and Shutdown closes it. PlaySound opens a stream for an entry when it
' has none, stores the sound handle and type back into Media, reads string tags into it, and then
' either starts the sound on a new channel or resumes the paused one. The position, volume, mute
' and pause routines all act on that single channel and return neutral values when there is none.
' Every FMOD result goes into the shared FRESULT, and failures are logged by CheckFModError.
Imports audia7.acore
Imports audia7.ahelp
Imports System.Runtime.InteropServices
Imports FMOD

Module afi
    ''' <summary>
    ''' Holds the result of whichever FMOD call ran last in any routine, so it is only meaningful
    ''' straight after the call that set it.
    ''' </summary>
    Private FRESULT As RESULT = Nothing
    Private FSystem As FMOD.System = New FMOD.System()
    ''' <summary>
    ''' The only channel this module plays on. Nothing means no title was started or StopSound
    ''' cleared it, and every channel routine checks for that first.
    ''' </summary>
    Private Channel As Channel

    ''' <summary>
    ''' Passed with TIMEUNIT.MS, so the stream buffer holds 65536 ms, about 65.5 seconds of audio.
    ''' </summary>
    Public Const StreamBufferSize = 65536

    Public Declare Function lstrcpy Lib "kernel32" Alias "lstrcpyA" (ByVal lpString1 As String, ByVal lpString2 As Long) As Long
    Public Declare Function lstrlen Lib "kernel32" Alias "lstrlenA" (ByVal lpString As Long) As Long

    ''' <summary>
    ''' Each step is checked and logged, but a failing step does not stop the later ones. The value
    ''' 100 is the maximum channel count passed to init.
    ''' </summary>
    Public Sub Start()
        FRESULT = Factory.System_Create(FSystem)
        CheckFModError(FRESULT)

        FRESULT = FSystem.setOutput(OUTPUTTYPE.AUTODETECT)
        CheckFModError(FRESULT)

        FRESULT = FSystem.init(100, INITFLAG.NORMAL, Nothing)
        CheckFModError(FRESULT)

        FRESULT = FSystem.setStreamBufferSize(StreamBufferSize, TIMEUNIT.MS)
        CheckFModError(FRESULT)
    End Sub

    Public Sub Shutdown()
        FRESULT = FSystem.close()
        CheckFModError(FRESULT)
    End Sub

    ''' <summary>
    ''' Returns an empty string for OK, and otherwise the FMOD error text after logging it. Callers
    ''' in this module ignore the return value.
    ''' </summary>
    Private Function CheckFModError(ByVal myFresult As FMOD.RESULT) As String
        If Not (myFresult = FMOD.RESULT.OK) Then
            Log("FMod Engine", "FMod error: " + myFresult.ToString + " - " + FMOD.Error.String(myFresult), False)
            Debug.Print("FMOD error: " + myFresult.ToString + " - " + FMOD.Error.String(myFresult))
            Return FMOD.Error.String(myFresult)
        End If

        Return ""
    End Function

    Public Function AddEqualizer() As Boolean
        Static IsFirstCall As Boolean = True

        If IsFirstCall Then IsFirstCall = True
    End Function

    ''' <summary>
    ''' An invalid index raises error 514. A netstream is reopened on every call unless a paused one
    ''' is being resumed, while other media reuse the sound they already hold.
    ''' </summary>
    Public Function PlaySound(ByVal MediumID As Long, Optional ByVal ForceNew As Boolean = False) As Boolean
        If (MediumID < 0) Or (MediumID >= Media.Count) Or (Media.Count = 0) Then
            Err.Raise(514, , "Invalid MediumID: " + MediumID.ToString)
            Return False
        End If
        Dim MyMedia As sMedium = Media(MediumID)

        If IsNothing(MyMedia.FModSound) Or ((MyMedia.MediumType = eMediumTypes.eNetstream) And (IsSoundPaused() = False)) Then 'Create the sound
            ' The stream that a new one replaces is released.
            If Not IsNothing(MyMedia.FModSound) Then MyMedia.FModSound.release()
            Dim FSound As New FMOD.Sound()
            ' Entries whose type is not yet known get the notice too, since any of them may turn
            ' out to be a slow remote open.
            If (MyMedia.MediumType = eMediumTypes.eNetstream) Or (MyMedia.MediumType = eMediumTypes.eUndefined) Then
                ShowNotify(Loc("Buffering..."), 5)
            End If
            ' NONBLOCKING opens the stream in the background.
            FRESULT = FSystem.createStream(MyMedia.Filename, MODE.OPENONLY Or MODE.NONBLOCKING Or MODE.ACCURATETIME, FSound)
            If Not (FRESULT = FMOD.RESULT.OK) Then
                ' Marking the entry eError makes GetSoundPlayLen return -1 for it from then on.
                MyMedia.MediumType = eMediumTypes.eError
                Media(MediumID) = MyMedia
                CheckFModError(FRESULT)
                Return False
            End If

            ' playSound fails on a stream that is still opening, so this waits until it is open or
            ' has failed.
            Dim tOpenState As OPENSTATE, tPercentBuffered As UInteger, tStarving As Boolean
            ' Polls every 10 ms. The loop also ends if getOpenState itself fails, and playSound
            ' then reports the error.
            Do While FSound.getOpenState(tOpenState, tPercentBuffered, tStarving) = FMOD.RESULT.OK AndAlso (tOpenState = OPENSTATE.CONNECTING Or tOpenState = OPENSTATE.LOADING)
                Threading.Thread.Sleep(10)
            Loop

            MyMedia.FModSound = FSound
            ' An entry of undefined type counts as a sound file once it opens.
            If MyMedia.MediumType = eMediumTypes.eUndefined Then MyMedia.MediumType = eMediumTypes.eSoundfile
            Media(MediumID) = MyMedia
        End If

        'Tags 
        GetSoundTags(MediumID)

        ' IsSoundPaused returns False when there is no channel, so with no channel this branch
        ' always starts new playback rather than resuming.
        If (ForceNew = True) Or (IsSoundPaused() = False) Then 'New sound must be played
            StopSound()

            ' CHANNELINDEX.FREE lets FMOD pick a free channel, and the handle it returns replaces
            ' the one StopSound just cleared.
            FRESULT = FSystem.playSound(CHANNELINDEX.FREE, MyMedia.FModSound, False, Channel)
            If Not (FRESULT = FMOD.RESULT.OK) Then
                CheckFModError(FRESULT)
                Return False
            End If
        Else 'Sound is paused, no new sound is selected
            PauseSound(False)
        End If

        ' A new channel starts at FMOD's default volume, so the user's setting is applied again on
        ' every play or resume.
        SetSoundVolume(UserVolume)

        Return True
    End Function
    ''' <summary>
    ''' Stops a channel that still plays. A channel that has ended is released too, so its end
    ''' position is not read as the position of the next title.
    ''' </summary>
    Public Sub StopSound()
        If IsSoundPlaying() Then
            Channel.stop()
        End If
        Channel = Nothing
    End Sub

    Public Function IsSoundPlaying() As Boolean
        Dim MyState As Boolean

        If IsNothing(Channel) Then Return False
        ' If isPlaying fails, MyState keeps its default of False and the channel is treated as not
        ' playing.
        Channel.isPlaying(MyState)

        Return MyState
    End Function

    ''' <summary>
    ''' Returns the length in seconds, -1 on an error and 0 for a netstream already found to have no
    ''' length. For example, 215000 ms from getLength gives 215.
    ''' </summary>
    Public Function GetSoundPlayLen(ByVal MediumID As Long) As Single
        If (MediumID < 0) Or (MediumID >= Media.Count) Or (Media.Count = 0) Then
            Err.Raise(514, , "Invalid MediumID: " + MediumID.ToString)
            Return Nothing
        End If
        Dim MyMedia As sMedium = Media(MediumID)

        'Return error
        If MyMedia.MediumType = eMediumTypes.eError Then Return -1

        'PlayLen of Netstreams is unknown
        If (MyMedia.MediumType = eMediumTypes.eNetstream) And (MyMedia.HasPlayLen = False) And (MyMedia.IsPlayLenTested = True) Then Return 0

        'Sound isn't in FMOD buffer (new Song). Add it to the FMOD buffer
        If IsNothing(MyMedia.FModSound) Then
            ' Netstreams are opened only by PlaySound, so a netstream without a sound yet reports
            ' -1 here.
            If MyMedia.MediumType = eMediumTypes.eNetstream Then Return -1
            Dim FSound As New FMOD.Sound()
            ' NONBLOCKING is left out, so the stream is fully open when createStream returns and
            ' getLength can be read at once.
            FRESULT = FSystem.createStream(MyMedia.Filename, MODE.OPENONLY Or MODE.ACCURATETIME Or MODE.CREATESTREAM, FSound)
            If Not (FRESULT = FMOD.RESULT.OK) Then
                CheckFModError(FRESULT)
                MyMedia.MediumType = eMediumTypes.eError
                Media(MediumID) = MyMedia
                Return -1
            End If

            MyMedia.FModSound = FSound
            If MyMedia.MediumType = eMediumTypes.eUndefined Then MyMedia.MediumType = eMediumTypes.eSoundfile
            Media(MediumID) = MyMedia
        End If

        'Read the PlayLen from FMOD
        Dim myPlayLen As Integer
        Try
            FRESULT = MyMedia.FModSound.getLength(myPlayLen, TIMEUNIT.MS)
            If (FRESULT = FMOD.RESULT.OK) Then
                ' Recording a successful length read for a netstream keeps the early return of 0
                ' above from applying to it.
                If MyMedia.MediumType = eMediumTypes.eNetstream Then
                    MyMedia.HasPlayLen = True
                    MyMedia.IsPlayLenTested = True
                    Media(MediumID) = MyMedia
                End If

                Return myPlayLen / 1000
            Else
                Return -1
            End If
        Catch ex As Exception
            ' Marks the netstream as tested and without a length, so later calls return 0 early
            ' instead of retrying.
            If MyMedia.MediumType = eMediumTypes.eNetstream Then
                MyMedia.HasPlayLen = False
                MyMedia.IsPlayLenTested = True
                Media(MediumID) = MyMedia
            End If
            Return -1
        End Try
    End Function

    Public Function SetSoundPlayPos(ByVal Position As Single) As Boolean
        If IsNothing(Channel) Then Return False

        ' Seconds are converted to milliseconds, so 12.5 becomes 12500.
        FRESULT = Channel.setPosition(Position * 1000, TIMEUNIT.MS)
        Return (FRESULT = FMOD.RESULT.OK)
    End Function

    Public Function GetSoundPlayPos() As Single
        Dim myCurrentPosition As Long
        If IsNothing(Channel) Then Return 0

        FRESULT = Channel.getPosition(myCurrentPosition, TIMEUNIT.MS)
        CheckFModError(FRESULT)
        ' Milliseconds are converted back to seconds, so 90500 becomes 90.5.
        Return myCurrentPosition / 1000
    End Function

    Public Function SetSoundVolume(ByVal Volume As Single) As Boolean
        If IsNothing(Channel) Then Return False

        ' Maps the 0 to 100 user scale onto FMOD's 0.0 to 1.0 range, so 75 becomes 0.75.
        FRESULT = Channel.setVolume(Volume / 100)
        Return (FRESULT = FMOD.RESULT.OK)
    End Function
    Public Function GetSoundVolume() As Single
        Dim Volume As Single

        If IsNothing(Channel) Then Return 0

        FRESULT = Channel.getVolume(Volume)
        ' Scales back to 0 to 100, and returns 0 when there is no channel.
        Return Volume * 100
    End Function
    Public Function SetSoundMuteMode(ByVal Mute As Boolean) As Boolean
        If IsNothing(Channel) Then Return False

        FRESULT = Channel.setMute(Mute)
        Return (FRESULT = FMOD.RESULT.OK)
    End Function
    Public Function GetSoundMuteMode() As Boolean
        Dim Mute As Boolean

        If IsNothing(Channel) Then Return False

        FRESULT = Channel.getMute(Mute)
        Return Mute
    End Function

    Public Sub PauseSound(Optional ByVal Pause As Boolean = True)
        If IsNothing(Channel) Then Exit Sub
        FRESULT = Channel.setPaused(Pause)
        ' Invalid-handle results are not logged, because a channel handle stops being valid once
        ' its sound has ended.
        If Not (FRESULT = FMOD.RESULT.ERR_INVALID_HANDLE) Then CheckFModError(FRESULT) 'Error occurs if Fresult=FMod.RESULT.ERR_INVALID_HANDLE
    End Sub
    ''' <summary>
    ''' Reports False both for an unpaused channel and for no channel at all, and PlaySound relies
    ''' on that to decide between resuming and starting anew.
    ''' </summary>
    Public Function IsSoundPaused()
        Dim MyState As Boolean = False

        If IsNothing(Channel) Then Return False

        FRESULT = Channel.getPaused(MyState)
        If Not (FRESULT = FMOD.RESULT.ERR_INVALID_HANDLE) Then CheckFModError(FRESULT) 'Error occurs if Fresult=FMod.RESULT.ERR_INVALID_HANDLE
        Return MyState
    End Function

    ''' <summary>
    ''' Returns False only when the entry has no sound yet. Artist and Title are overwritten only
    ''' when a matching tag arrives.
    ''' </summary>
    Public Function GetSoundTags(ByVal MediumID As Integer) As Boolean
        Dim myMedium As sMedium
        myMedium = Media(MediumID)
        Dim EditedMedium = False

        Dim numtags As Long, numtagsupdated As Long
        Dim soundtagfield As String
        Dim soundtagvalue As String
        Dim i As Integer
        Dim tag As FMOD.TAG
        Dim frequency As Integer, channels As Integer
        Dim format As SOUND_FORMAT, [type] As SOUND_TYPE

        If IsNothing(myMedium.FModSound) Then
            Return False
        End If

        'Get the Tags
        FRESULT = myMedium.FModSound.getNumTags(numtags, numtagsupdated)
        CheckFModError(FRESULT)
        If numtagsupdated > 0 Then

            ' Runs once per updated tag. Index -1 asks FMOD for the next updated tag, so the loop
            ' index itself is never used as a tag index.
            For i = numtagsupdated To 1 Step -1
                FRESULT = myMedium.FModSound.getTag(Nothing, -1, tag)
                If Not (FRESULT = FMOD.RESULT.OK) Then Exit For
                If tag.datatype = TAGDATATYPE.STRING Then

                    FRESULT = myMedium.FModSound.getFormat([type], format, channels, frequency)
                    CheckFModError(FRESULT)

                    'Only copy the tags that are of type string
                    soundtagfield = Space(Len(tag.name))
                    soundtagfield = tag.name.ToUpper

                    soundtagvalue = ReadTagString(tag)

                    ' Names are compared in upper case and cover plain names, ID3v2 frame ids and
                    ' ICY stream headers. The remaining cases accept a name without storing
                    ' anything.
                    Select Case soundtagfield
                        Case "ARTIST", "TPE1"
                            soundtagvalue = ReadTagString(tag)
                            ' Removes one trailing NUL and the surrounding whitespace before
                            ' storing the value.
                            If soundtagvalue.EndsWith(Chr(0)) Then soundtagvalue = Left(soundtagvalue, soundtagvalue.Length - 1)
                            soundtagvalue = soundtagvalue.Trim

                            myMedium.Artist = soundtagvalue
                            EditedMedium = True 'Notice that newly added media was changed (tagging)
                        Case "TITLE", "TIT2", "ICY-NAME"
                            soundtagvalue = ReadTagString(tag)
                            If soundtagvalue.EndsWith(Chr(0)) Then soundtagvalue = Left(soundtagvalue, soundtagvalue.Length - 1)
                            soundtagvalue = soundtagvalue.Trim

                            myMedium.Title = soundtagvalue
                            EditedMedium = True 'Notice that newly added media was changed (tagging)
                        Case "ALBUM"
                        Case "GENRE", "ICY-GENRE"
                        Case "TYER"
                        Case "TRCK"
                        Case "ICY-URL"
                    End Select
                Else
                    ' Reading stops at the first tag that is not a string, so updated tags after
                    ' it are not processed in this call.
                    Exit For
                End If
            Next

        End If

        ' The entry is written back to Media only when an artist or title was set.
        If EditedMedium Then
            Media(MediumID) = myMedium
        End If

        Return True
    End Function

    ''' <summary>
    ''' Decodes datalen bytes as ANSI and cuts the text at the first NUL. For example, five bytes
    ''' "Abc" followed by two NULs give "Abc", and a null pointer or zero length gives an empty
    ''' string.
    ''' </summary>
    Private Function ReadTagString(ByVal tag As FMOD.TAG) As String
        If tag.data = IntPtr.Zero OrElse tag.datalen = 0 Then Return ""

        Dim myString As String = Marshal.PtrToStringAnsi(tag.data, CInt(tag.datalen))
        Dim pos As Integer = myString.IndexOf(Chr(0))
        If pos >= 0 Then myString = myString.Substring(0, pos)
        Return myString
    End Function

End Module
