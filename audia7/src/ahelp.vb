' String, file name and drive helpers shared by the other modules. They pull text between
' delimiters, pick the n-th part of a separated list, test membership in "|"-separated lists,
' split paths into folder, file title and extension, guess artist and song title from file names
' such as "01 - Artist - Title", and query free space and drive type through DriveInfo. A public
' list of key codes with their press times is also kept here.
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Math

Module ahelp
    Public Structure sKeyState
        Public KeyCode As Long
        Public TimeWhenPressed As DateTime
    End Structure

    Public Const StandardSeparator = "|"

    Public KeyStates As New List(Of sKeyState)

    ''' <summary>
    ''' Returns the text after the first StartChar up to the last EndChar. Only one character is
    ''' skipped after StartChar, so it is treated as a single character. For example,
    ''' ParseMid("a[b]c]d", "[", "]") gives "b]c".
    ''' </summary>
    Public Function ParseMid(ByVal ParseString As String, ByVal StartChar As String, Optional ByVal EndChar As String = "") As String
        Dim pos1 As Integer
        Dim pos2 As Integer

        If EndChar = "" Then EndChar = StartChar
        If StartChar = "" Then Return ParseString

        pos1 = InStr(ParseString, StartChar)
        If (pos1 > 0) Then
            ParseMid = Mid(ParseString, pos1 + 1)
        Else
            ParseMid = ""
            Exit Function
        End If

        pos2 = InStrRev(ParseMid, EndChar)

        If pos2 = 0 Then Return ""
        ParseMid = Left(ParseMid, pos2 - 1)

    End Function
    ''' <summary>
    ''' Returns the whole string when EndChar does not occur.
    ''' </summary>
    Public Function ParseLeft(ByVal ParseString As String, ByVal EndChar As String) As String
        Dim pos1 = InStr(ParseString, EndChar)
        If (pos1 > 0) Then Return Left(ParseString, pos1 - 1)
        Return ParseString
    End Function
    ''' <summary>
    ''' Returns an empty string when StartChar does not occur, and skips only one character after
    ''' it.
    ''' </summary>
    Public Function ParseRight(ByVal ParseString As String, ByVal StartChar As String) As String
        Dim pos1 = InStr(ParseString, StartChar)
        If (pos1 > 0) Then Return Mid(ParseString, pos1 + 1)
        Return ""
    End Function
    ''' <summary>
    ''' Number is 1-based, so ParsePart("a,b,c", 2) gives "b". Any number outside 1 to the part
    ''' count gives "".
    ''' </summary>
    Public Function ParsePart(ByVal ParseString As String, ByVal Number As Integer, Optional ByVal Separator As String = ",") As String
        Dim sa() As String = Split(ParseString, Separator)

        If (Number < 1) Or (Number > sa.GetUpperBound(0) + 1) Then Return "" Else Return sa(Number - 1)
    End Function

    ''' <summary>
    ''' Wraps the list in separators so the first and last entries match too. For example, "mp3|wav"
    ''' becomes "|mp3|wav|" and is searched for "|wav|". Text comparison ignores case.
    ''' </summary>
    Public Function IsInStringList(ByVal StringList As String, ByVal SearchString As String, Optional ByVal Separator As String = StandardSeparator, Optional ByVal CompareMethod As CompareMethod = CompareMethod.Text) As Boolean
        If Not (StringList.StartsWith(Separator)) Then StringList = Separator + StringList
        If Not (StringList.EndsWith(Separator)) Then StringList = StringList + Separator

        Return (InStr(StringList, Separator + SearchString + Separator, CompareMethod) > 0)
    End Function

    Public Function GetFilenameExtension(ByVal Filename As String) As String

        If Filename = "" Then Return ""

        Dim pos As Integer = InStrRev(Filename, ".")
        If pos = 0 Then Return ""
        ' A dot that lies in a folder name does not count. In "C:\a.b\file" the dot is at 5 and
        ' the last backslash at 7, so the result is "".
        If pos < InStrRev(Filename, "\") Then Return ""

        Return Mid(Filename, pos + 1)
    End Function

    Public Function GetFileTitle(ByVal Filename As String) As String
        If IsURL(Filename) Then Return Filename

        Return Path.GetFileNameWithoutExtension(Filename)
    End Function

    Public Function IsURL(ByVal URL As String) As Boolean
        URL = URL.ToUpper
        Return URL.StartsWith("HTTP://")
    End Function

    Public Function IsPlaylist(ByVal Filename As String) As Boolean
        Filename = Filename.ToUpper

        Return IsInStringList(PlaylistFilenameExtensions, GetFilenameExtension(Filename))
    End Function

    Public Function strContains(ByVal SourceString As String, ByVal SearchString As String, Optional ByVal CompareMethod As CompareMethod = CompareMethod.Text) As Boolean
        Return (InStr(SourceString, SearchString, CompareMethod) > 0)
    End Function

    ''' <summary>
    ''' Splits at the last backslash or platform separator. "C:\m\x.mp3" gives "C:\m\", or "x.mp3"
    ''' when ReturnFilePart is True, and a name without a separator gives "".
    ''' </summary>
    Public Function GetPath(ByVal Filename As String, Optional ByVal ReturnFilePart As Boolean = False) As String
        If Filename = "" Then Return ""

        Dim pos As Integer = Max(InStrRev(Filename, "\"), InStrRev(Filename, IO.Path.DirectorySeparatorChar))
        If pos > 0 Then
            If ReturnFilePart = False Then
                Return Left(Filename, pos)
            Else
                Return Mid(Filename, pos + 1)
            End If
        End If

        Return ""
    End Function

    Public Function GetAbsolutFilename(ByVal Path As String, ByVal Filename As String) As String
        If IsURL(Filename) Then Return Filename

        If Filename.StartsWith("\") Then Filename = Mid(Filename, 2)

        ' Changes the process's current directory as a side effect, so relative names are resolved
        ' against Path. With Path "C:\music" and "\a\b.mp3" the result is "C:\music\a\b.mp3".
        Directory.SetCurrentDirectory(Path)
        Return System.IO.Path.GetFullPath(Filename)
    End Function

    ''' <summary>
    ''' Separators are searched from the second character, so a leading hyphen is never one. With
    ''' "01 - Artist - Title" the numeric prefix "01 " leads to " Artist " and then "Artist". With
    ''' "Artist - Title" the text before the hyphen is used, and two separators without a numeric
    ''' prefix keep the whole name.
    ''' </summary>
    Public Function GetArtistFromFileTitle(ByVal FileTitle As String) As String
        Dim myString As String

        If FileTitle = "" Then Return ""

        myString = FileTitle

        'Trennzeichen finden
        Dim pos As Integer = InStr(2, myString, "-")  'Erstes Trennzeichen
        If pos = 0 Then pos = InStr(2, myString, Chr(150))

        If pos > 0 Then 'Erstes Trennzeichen vorhanden
            If (InStr(pos + 1, myString, "-") > 0) Then 'Zweites Trennzeichen vorhanden
                If IsNumeric(Mid(myString, 1, pos - 1)) Then 'Format ist: "01 - Artist - Title"
                    myString = Mid(myString, pos + 1, InStr(pos + 1, myString, "-") - pos - 1)
                End If
            Else
                myString = Mid(myString, 1, pos - 1)
            End If
        Else
            If InStr(1, myString, ".") > 0 Then
                myString = Mid(myString, 1, InStr(1, myString, ".") - 1)
            End If
        End If


        myString = Replace(myString, "_", " ")

        Return Trim(myString)
    End Function

    ''' <summary>
    ''' With "01 - Artist - Title", the text after the first hyphen is " Artist - Title". Because
    ''' "01 " is numeric, it is cut again after its hyphen, leaving "Title".
    ''' </summary>
    Public Function GetSongtitleFromFileTitle(ByVal FileTitle As String) As String
        Dim myString As String
        Dim pos As Integer

        If FileTitle = "" Then Return ""

        myString = FileTitle


        pos = InStr(2, myString, "-")  'Erstes Trennzeichen
        If pos = 0 Then pos = InStr(2, myString, Chr(150))
        If pos > 0 Then myString = Mid(myString, pos + 1)

        ' A second separator counts only after a track number, so "Artist - Title-x" keeps "Title-x".
        If pos = 0 OrElse IsNumeric(Left(FileTitle, pos - 1)) Then pos = InStr(1, myString, "-") Else pos = 0 'Zweites Trennzeichen
        If pos > 0 Then myString = Mid(myString, pos + 1)

        myString = Replace(myString, "_", " ")

        Return Trim(myString)
    End Function


    ''' <summary>
    ''' Removes at most one leading and one trailing double quote, so "abc" in quotes becomes abc.
    ''' </summary>
    Public Function ConvertToRealString(ByVal Value As String) As String
        If Value.StartsWith("""") Then Value = Mid(Value, 2)
        If Value.EndsWith("""") Then Value = Left(Value, Value.Length - 1)
        Return Value
    End Function


    Public Function GetFreeDriveSpace(ByVal Drive As String) As Long
        If Drive = "" Then
            Err.Raise(513, "GetFreeDriveSpace()", "Invalid Drive: " + Drive)
            Return -1
        End If
        ' Normalises a bare letter so "c" becomes "C:\", which is the form DriveInfo.Name uses. An
        ' unknown drive returns -1, and an empty one raises error 513.
        If (Drive.Length = 1) Then Drive += ":"
        If (Drive.Length = 2) Then Drive += "\"
        Drive = Drive.ToUpper

        For Each MyDrive As DriveInfo In DriveInfo.GetDrives()
            If MyDrive.Name.ToUpper = Drive Then
                Return MyDrive.AvailableFreeSpace
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' True only for fixed drives. Paths shorter than three characters, and roots that match no
    ''' drive, give False.
    ''' </summary>
    Public Function IsPermanent(ByVal Path As String) As Boolean
        If Len(Path) < 3 Then Return False

        Dim Drive = IO.Path.GetPathRoot(Path).ToUpper
        For Each MyDrive As DriveInfo In DriveInfo.GetDrives()
            If MyDrive.Name.ToUpper = Drive Then
                Return (MyDrive.DriveType = DriveType.Fixed)
            End If
        Next
        Return False
    End Function
End Module
