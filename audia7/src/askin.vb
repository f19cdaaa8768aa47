' Loads a skin from AppPath\skins\<Skinname>, splits its startup.as script into bracketed
' sections, and runs the [Startup] section line by line through ExecScriptCommand. That
' interpreter handles one command per call: window selection, object creation, property assignment
' and player actions such as PLAY, MUTE or LOADSKIN. Each created control sits in a per-type list,
' whose positions are the indexes scripts write as Type[index], and also in the SkinObjects
' registry, which adds its click script, GUI link and parent window. UpdateGUI later pushes player
' state into the registered objects by their GUI link, and control events route through
' SkinEvent_Click to run the stored click script. LoadSkin clears every list with ResetSkin before
' parsing, so objects never carry over from one skin to the next.
Imports System.Xml

Module askin

    ''' <summary>
    ''' One bracketed section of startup.as, holding its name and its code lines with comments and
    ''' blank lines already dropped.
    ''' </summary>
    Structure sSkinModul
        Dim ModulName As String
        ''' <summary>
        ''' A List is a reference type, so adding lines through a copy of this structure changes the
        ''' same list that the stored entry points to.
        ''' </summary>
        Dim ModulCode As List(Of String)
    End Structure

    ''' <summary>
    ''' Sections in file order; a section's position here is the module ID that RunSkinModul and
    ''' GetSkinModulID_byName use.
    ''' </summary>
    Public SkinModuls As New List(Of sSkinModul)

    ''' <summary>
    ''' Registry of every object created by CREATEOBJECT plus the Player window once
    ''' SETWINDOW(Player) has run. Entries are structures, so every change is made by copying an
    ''' entry out, editing it and writing it back.
    ''' </summary>
    Public SkinObjects As New List(Of sSkinObjectProbs)

    Structure sSkinObjectProbs
        ''' <summary>
        ''' One script command, run by SkinEvent_Click when the object is clicked or changed.
        ''' </summary>
        Dim ClickEvent As String
        ''' <summary>
        ''' The type name exactly as CREATEOBJECT stored it, in upper case (e.g. "SKINLABEL"), or
        ''' "Window" for the registered player window.
        ''' </summary>
        Dim ObjectType As String
        ''' <summary>
        ''' Position in the matching per-type list; the second SkinLabel created gets 1 and is
        ''' addressed in scripts as SkinLabel[1].
        ''' </summary>
        Dim ObjectIndex As Integer
        ''' <summary>
        ''' Stored upper-cased; UpdateGUI selects its refresh action by this value, and an empty
        ''' link means no refresh.
        ''' </summary>
        Dim GUILink As String
        Dim ObjectName As String
        ''' <summary>
        ''' The control or form itself; its members are reached late-bound, e.g. .Text, .Value and
        ''' .Handle.
        ''' </summary>
        Dim ObjectReference As Object
        ''' <summary>
        ''' The window that was current when the object was created; its click script later runs
        ''' with this window.
        ''' </summary>
        Dim ParentWindow As Form
    End Structure

    ''' <summary>
    ''' Per-type control lists; an index into one of these lists is the script-visible object index.
    ''' ResetSkin disposes every entry and replaces each list.
    ''' </summary>
    Public Buttons As New List(Of Button)
    Public SkinButtons As New List(Of SkinButton.SkinButton)
    Public SkinPictures As New List(Of SkinPicture.SkinPicture)
    Public SkinLabels As New List(Of SkinLabel.SkinLabel)
    Public SkinProgressBars As New List(Of SkinProgressBar.SkinProgressBar)

    Public Const DefaultSkin As String = "default"
    ''' <summary>
    ''' Name of the active skin folder; LoadSkin restores the previous value when a requested skin
    ''' cannot be found.
    ''' </summary>
    Public Skinname As String = DefaultSkin
    ''' <summary>
    ''' Skins live in AppPath\skins\&lt;Skinname&gt;, each with a startup.as script.
    ''' </summary>
    Public Const SkinsDir As String = "skins"
    ''' <summary>
    ''' Name of the skin information file that GetSkinInfos reads.
    ''' </summary>
    Public Const DefaultSkinInfoFile As String = "skin.xml"

    ''' <summary>
    ''' Index of the [Startup] section in SkinModuls; -1 means none was found, and RunSkinModul then
    ''' runs nothing.
    ''' </summary>
    Public SkinStartupModulID As Integer = -1

    ''' <summary>
    ''' Raw lines of startup.as, trimmed in place while LoadSkin parses them; ResetSkin sets it to
    ''' Nothing.
    ''' </summary>
    Public SkinCode() As String

    ''' <summary>
    ''' Set by SETWINDOW. CREATEOBJECT adds new controls to CurWindow and WINDOW properties apply to
    ''' it, so a script selects a window first; ResetSkin clears both fields.
    ''' </summary>
    Public CurWindowName As String
    Public CurWindow As Form

    ''' <summary>
    ''' Filled from a skin information XML file by GetSkinInfos; InfoFile records the path that was
    ''' read.
    ''' </summary>
    Structure sSkinInfos
        Dim Title As String
        Dim PreviewPicture As String
        Dim Author As String
        Dim Info As String
        Dim InfoFile As String
    End Structure

    ''' <summary>
    ''' An empty argument keeps the current Skinname. The folder and startup.as are checked before
    ''' anything is reset, so a failed load leaves the running skin untouched and returns False. On
    ''' success the old skin is cleared, the script is parsed into sections, and the Startup section
    ''' runs on frmAudia before True is returned.
    ''' </summary>
    Public Function LoadSkin(Optional ByVal mySkinname As String = "") As Boolean ' Benutzt "Skinname" als Skin
        Dim SkinModul As sSkinModul
        ' Kept so both failure paths below can put the previous skin name back.
        Dim OldSkinname As String = Skinname

        If mySkinname <> "" Then Skinname = mySkinname
        Log("LoadSkin", Loc("Lade Skin. ", -1) & " (" & Skinname & ")", False)

        ' Both checks come before ResetSkin; resetting first would leave an empty player window
        ' when the new skin is missing.
        If My.Computer.FileSystem.DirectoryExists(AppPath & "\" & SkinsDir & "\" & Skinname) = False Then
            Log(Loc("Fehler: Ausgewählter Skin konnte nicht gefunden werden.", -1) & " (" & Skinname & ")", "", False)
            MsgBox(Loc("Fehler: Ausgewählter Skin konnte nicht gefunden werden.", -1))
            Skinname = OldSkinname
            Return False
        End If

        If My.Computer.FileSystem.FileExists(AppPath & "\" & SkinsDir & "\" & Skinname & "\" & "startup.as") = False Then
            Log(Loc("Fehler: Skin-Startdatei konnte nicht gefunden werden.", -1) & " (" & Skinname & ")", "", False)
            MsgBox(Loc("Fehler: Skin-Startdatei konnte nicht gefunden werden.", -1))
            Skinname = OldSkinname
            Return False
        End If

        ' Parsing appends to SkinModuls, so the lists must be empty first or sections from the old
        ' skin would remain.
        ResetSkin()

        SkinCode = IO.File.ReadAllLines(AppPath & "\skins\" & Skinname & "\startup.as")

        Dim Cnt As Integer
        ' Each trimmed line either opens a section or is added to the last one. For example
        ' "[Startup]", "' note", "", "SetWindow(Player)" gives one section STARTUP holding only
        ' "SetWindow(Player)". Lines before the first section are dropped because SkinModuls is
        ' still empty.
        For Cnt = 0 To SkinCode.GetUpperBound(0) ' Skin-Code Zeilen abarbeiten

            SkinCode(Cnt) = Trim(SkinCode(Cnt)) ' Leerzeichen entfernen

            ' The text between the brackets becomes the section name; the section starts with an
            ' empty code list.
            If SkinCode(Cnt).StartsWith("[") Then ' Neuer Modul-Abschnitt?

                SkinModul = New sSkinModul
                SkinModul.ModulName = ParseMid(SkinCode(Cnt), "[", "]") ' Name des Abschnitts einlesen
                SkinModul.ModulCode = New List(Of String)
                SkinModuls.Add(SkinModul) ' Neuen Abschnitt in Modulen registrieren

                ' The name is compared case-insensitively; if several sections are called Startup,
                ' the last one wins because the ID is overwritten.
                If SkinModul.ModulName.ToUpper = "STARTUP" Then SkinStartupModulID = SkinModuls.Count - 1 ' Startup-Modul

            ElseIf Not (SkinCode(Cnt).StartsWith("'") Or SkinModuls.Count = 0 Or SkinCode(Cnt) = "") Then ' Neue Code-Zeile?

                ' Read, add, write back: the structure is copied out of the list, though the Add
                ' already reaches the shared List of lines.
                SkinModul = SkinModuls(SkinModuls.Count - 1)
                SkinModul.ModulCode.Add(SkinCode(Cnt)) ' Code-Zeile in Modul einfügen
                SkinModuls(SkinModuls.Count - 1) = SkinModul

            End If

        Next

        ' The console is refreshed after parsing and before the startup script runs.
        If EnableConsole = True Then frmConsole.UpdateSkript()

        ' With no Startup section the ID is still -1, so nothing runs, yet the load is still
        ' logged and reported as successful.
        RunSkinModul(SkinStartupModulID, frmAudia) ' Startup-Abschnitt aufrufen
        Log("LoadSkin", Loc("Skin wurde geladen.", -1) & " (" & Skinname & ")", False)

        Return True

    End Function

    ''' <summary>
    ''' Disposes every script-created control and the player background, then replaces each list
    ''' with a new empty one and clears the startup ID, the raw script and the current window.
    ''' LoadSkin calls it right before parsing a new script.
    ''' </summary>
    Public Sub ResetSkin() ' Setzt Skin zurück

        ' The image is disposed before the reference is dropped, so its bitmap is released at
        ' once.
        If frmAudia.BackgroundImage IsNot Nothing Then frmAudia.BackgroundImage.Dispose()
        frmAudia.BackgroundImage = Nothing

        ' Disposing a control also removes it from the window it was added to, so the player
        ' window is empty afterwards.
        For Each SkinButton As Button In Buttons ' Alle Fensterobjekte löschen
            SkinButton.Dispose()
        Next
        Buttons = New List(Of Button)

        For Each SkinButton As SkinButton.SkinButton In SkinButtons
            SkinButton.Dispose()
        Next
        SkinButtons = New List(Of SkinButton.SkinButton)

        For Each SkinPicture As SkinPicture.SkinPicture In SkinPictures
            SkinPicture.Dispose()
        Next
        SkinPictures = New List(Of SkinPicture.SkinPicture)

        For Each SkinLabel As SkinLabel.SkinLabel In SkinLabels
            SkinLabel.Dispose()
        Next
        SkinLabels = New List(Of SkinLabel.SkinLabel)

        For Each SkinProgressBar As SkinProgressBar.SkinProgressBar In SkinProgressBars
            SkinProgressBar.Dispose()
        Next
        SkinProgressBars = New List(Of SkinProgressBar.SkinProgressBar)

        ' Back to "no startup section" until the next parse finds one.
        SkinStartupModulID = -1
        SkinCode = Nothing

        CurWindowName = ""
        CurWindow = Nothing

        ' A new list is assigned rather than the old one being cleared; an entry already copied
        ' out, as in SkinEvent_Click, stays usable.
        SkinObjects = New List(Of sSkinObjectProbs)

        SkinModuls = New List(Of sSkinModul)

    End Sub

    ''' <summary>
    ''' Runs the lines of one section in order. A missing section (-1) or one without lines runs
    ''' nothing.
    ''' </summary>
    Public Sub RunSkinModul(ByVal ModulID As Integer, ByVal Window As Form) ' Führt Modul aus

        Dim CurModul As sSkinModul
        Dim CodeLine As String
        Dim LineCnt As Integer = -1

        ' OrElse stops evaluation at -1, so SkinModuls is never indexed with a negative ID.
        If ModulID < 0 OrElse SkinModuls(ModulID).ModulCode.Count = 0 Then Exit Sub

        Do

            LineCnt += 1
            ' The section is read again from SkinModuls on every pass rather than being held once
            ' before the loop.
            CurModul = SkinModuls(ModulID)
            CodeLine = CurModul.ModulCode(LineCnt)

            If ExecScriptCommand(CodeLine, Window) = -1 Then Exit Do ' End()-Befehl

            If LineCnt >= SkinModuls(ModulID).ModulCode.Count - 1 Then Exit Do ' Letzte Zeile

        Loop

    End Sub

    ''' <summary>
    ''' The command name is the text before the first "(", upper-cased, and its arguments are the
    ''' text between the parentheses. Returns -1 only for END; every other path, error paths
    ''' included, returns the Integer default 0, so RunSkinModul goes on with the next line. Window
    ''' is used only for a WINDOW CLICKEVENT lookup.
    ''' </summary>
    Public Function ExecScriptCommand(ByVal ScriptCommand As String, Optional ByVal Window As Form = Nothing) As Integer

        Dim Param1 As String
        Dim Param2 As String

        Dim PropertyScope As String
        Dim PropertyCmd As String

        Dim ObjectID As Integer = -1
        Dim ObjectType As String

        Dim Value As Single

        Dim Arguments As String

        Dim SkinObject As sSkinObjectProbs

        Dim SkinButton As Button
        Dim SkinSkinButton As SkinButton.SkinButton
        Dim SkinSkinPicture As SkinPicture.SkinPicture
        Dim SkinSkinLabel As SkinLabel.SkinLabel
        Dim SkinSkinProgressBar As SkinProgressBar.SkinProgressBar

        Dim ex As Exception

        Dim ArtistName As String

        ' ### Core-Befehle

        IO.Directory.SetCurrentDirectory(AppPath & "\skins\" & Skinname & "\") ' Setzt Pfad auf Skinpfad

        ' For example "SetWindow(Player)" selects the "SETWINDOW" branch; names match
        ' case-insensitively because of the ToUpper.
        Select Case ParseLeft(ScriptCommand, "(").ToUpper

            Case "SETWINDOW" ' Fenster auswählen

                ' The argument is upper-cased, so "player" and "Player" select the same window.
                Arguments = ConvertToRealString(ParseMid(ScriptCommand, "(", ")")).ToUpper

                Select Case Arguments

                    Case "PLAYER"

                        ' Only the Player window is registered, and only once, so a WINDOW
                        ' CLICKEVENT can find it by reference; the Notifier is made current but
                        ' never registered.
                        If GetSkinObjectID_byTypeAndName("Window", "Player") = -1 Then ' Ist Fenster bereits registriert? Nein:
                            SkinObject = New sSkinObjectProbs
                            SkinObject.ObjectType = "Window"
                            SkinObject.ObjectName = "Player"
                            SkinObject.ObjectReference = frmAudia
                            SkinObjects.Add(SkinObject)
                        End If

                        CurWindowName = "Player"
                        CurWindow = frmAudia

                    Case "NOTIFIER"

                        CurWindowName = "Notifier"
                        CurWindow = frmNotifier

                    Case Else

                        Log("ExecScriptCommand", Loc("Fehler: Das Fenster bzw. der Fenstertyp existiert nicht.", -1) & " (" & Arguments & ")", True)
                        ' An unknown window name leaves CurWindow unchanged and returns 0.
                        Exit Function

                End Select

            Case "SETPROPERTY" ' Eigenschaft zuweisen

                ' Parameter 1 is the property path, e.g. "SkinLabel[2].Text", and parameter 2 is
                ' the value text, both split at a comma.
                Arguments = ParseMid(ScriptCommand, "(", ")")

                ' Parameter 1: Eigenschaft
                ' Parameter 2: Skript-Modul

                Param1 = ParseLeft(Arguments, ",")
                Param2 = ParseRight(Arguments, ",")

                ' For "SkinLabel[2].Text" this gives ObjectID 2, PropertyScope "SKINLABEL" and
                ' PropertyCmd "TEXT"; Mid from position 2 skips the dot that follows "]".
                If InStr(Param1, "[") > 0 Then ' Index ist anchegeben: Objekttyp[index].Eigenschaft

                    Try

                        ' The bracket text is converted implicitly to Integer; a non-numeric index
                        ' throws and is logged here.
                        ObjectID = ParseMid(Param1, "[", "]") ' Index von Objekt einlesen
                        PropertyScope = ParseLeft(Param1, "[").ToUpper ' Objekttyp einlesen
                        PropertyCmd = Mid(ParseRight(Param1, "]"), 2).ToUpper  ' Eigenschaft einlesen

                    Catch er As Exception

                        Log("ExecScriptCommand", Loc("Fehler: Fehlende Index-Angabe.", -1), True)

                    End Try

                Else ' Kein Index angegeben: Objekttyp.Eigenschaft

                    ' For "Window.XPos" this gives scope "WINDOW" and command "XPOS"; ObjectID
                    ' stays -1 because windows are not addressed by index.
                    PropertyScope = ParseLeft(Param1, ".").ToUpper ' Objekttyp einlesen
                    PropertyCmd = ParseRight(Param1, ".").ToUpper ' Eigenschaft einlesen

                    ObjectID = -1
                    ' Zuweisung an Fenster

                End If

                ' Any conversion error or bad index in the branches below is logged and ends this
                ' command only; the script section goes on with its next line.
                Try

                    ' Each property checks its own set of scopes; a known property given with a
                    ' scope it does not list does nothing and logs nothing.
                    Select Case PropertyCmd ' Eigenschaft auswerten

                        Case "XPOS"

                            ' Param2 is converted implicitly to Integer; only X changes and the
                            ' window keeps its current Y.
                            If PropertyScope = "WINDOW" Then CurWindow.Location = New Point(Param2, CurWindow.Location.Y) ' X-Position des Fensters zuweisen
                            ' Indexed objects are fetched from their per-type list by
                            ' GetGUIObject_ByName; the location is rebuilt from the new X and the
                            ' object's current Y.
                            If PropertyScope = "BUTTON" Or
                                PropertyScope = "SKINBUTTON" Or
                                PropertyScope = "SKINPICTURE" Or
                                PropertyScope = "SKINLABEL" Or
                                PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).Location = New Point(Param2, GetGUIObject_ByName(PropertyScope, ObjectID).Location.Y) ' X-Position des Objekts zuweisen

                        Case "YPOS"

                            If PropertyScope = "WINDOW" Then CurWindow.Location = New Point(CurWindow.Location.X, Param2) ' Y-Position des Fensters zuweisen
                            If PropertyScope = "BUTTON" Or
                            PropertyScope = "SKINBUTTON" Or
                            PropertyScope = "SKINPICTURE" Or
                            PropertyScope = "SKINLABEL" Or
                            PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).Location = New Point(GetGUIObject_ByName(PropertyScope, ObjectID).Location.X, Param2) ' Y-Position des Objekts zuweisen

                        Case "WIDTH"

                            ' Only windows and plain buttons take WIDTH and HEIGHT; skin controls
                            ' take their size from their picture in the PICTURE branch.
                            If PropertyScope = "WINDOW" Then CurWindow.Width = Param2 ' Breite des Fensters zuweisen
                            If PropertyScope = "BUTTON" Then GetGUIObject_ByName(PropertyScope, ObjectID).Width = CInt(Param2) ' Breite des Buttons

                        Case "HEIGHT"

                            If PropertyScope = "WINDOW" Then CurWindow.Height = Param2 ' Höhe des Fensters zuweisen
                            If PropertyScope = "BUTTON" Then GetGUIObject_ByName(PropertyScope, ObjectID).Height = CInt(Param2) ' Höhe des Buttons

                        Case "CLICKEVENT"

                            If PropertyScope = "WINDOW" Then ' Ereignis anfügen

                                ' The window is looked up by the Window argument, not by
                                ' CurWindow; a window not in SkinObjects, such as the Notifier,
                                ' ends the command silently.
                                ObjectID = GetSkinObjectID_byReference(Window)
                                If ObjectID = -1 Then Exit Function
                                SkinObject = SkinObjects(ObjectID)
                                SkinObject.ClickEvent = ConvertToRealString(Param2)
                                SkinObjects(ObjectID) = SkinObject

                            End If

                            If PropertyScope = "BUTTON" Or
                            PropertyScope = "SKINBUTTON" Or
                            PropertyScope = "SKINPICTURE" Or
                            PropertyScope = "SKINLABEL" Or
                            PropertyScope = "SKINPROGRESSBAR" Then ' Ereignis anfügen

                                ' The per-type list index is turned into a SkinObjects index so
                                ' the click script can be stored in the registry entry.
                                ObjectID = GetSkinObjectID_byObjectIndex(PropertyScope, ObjectID)

                                If ObjectID = -1 Then
                                    Log("ExecScriptCommand", Loc("Fehler: Obekt nicht gefunden.", -1) & " (" & PropertyScope & ")", True)
                                    Exit Function
                                End If

                                SkinObject = SkinObjects(ObjectID)
                                ' The stored text is later run as one command by SkinEvent_Click.
                                SkinObject.ClickEvent = ConvertToRealString(Param2)
                                SkinObjects(ObjectID) = SkinObject

                            End If

                        Case "FONTNAME"

                            If PropertyScope = "BUTTON" Then ' Schriftname des Buttons zuweisen

                                ' The font is replaced as a whole; the new one keeps the old size
                                ' and takes the given family name.
                                SkinButton = Buttons(ObjectID)
                                SkinButton.Font = New Font(ConvertToRealString(Param2), SkinButton.Font.Size)
                                Buttons(ObjectID) = SkinButton
                            End If

                            If PropertyScope = "SKINBUTTON" Then GetGUIObject_ByName(PropertyScope, ObjectID).ButtonTextFontname = ConvertToRealString(Param2) ' Schriftname des SkinButtons zuweisen
                            If PropertyScope = "SKINLABEL" Then GetGUIObject_ByName(PropertyScope, ObjectID).TextFontname = ConvertToRealString(Param2) ' Schriftnamen des SkinLabels zuweisen

                        Case "FONTSIZE"

                            If PropertyScope = "BUTTON" Then ' Schriftgröße des Buttons zuweisen

                                SkinButton = Buttons(ObjectID)
                                ' Val reads the leading number, so "12pt" gives 12; the old font
                                ' family is kept.
                                SkinButton.Font = New Font(SkinButton.Font.FontFamily, CSng(Val(Param2)))
                                Buttons(ObjectID) = SkinButton
                            End If

                            ' Skin buttons and labels take the size as a number; a value without a
                            ' leading number gives 0.
                            If PropertyScope = "SKINBUTTON" Then GetGUIObject_ByName(PropertyScope, ObjectID).ButtonTextFontsize = Val(Param2) ' Schriftgröße des SkinButtons zuweisen
                            If PropertyScope = "SKINLABEL" Then GetGUIObject_ByName(PropertyScope, ObjectID).TextFontsize = Val(Param2) ' Schriftgröße des SkinLabels zuweisen

                        Case "GUILINK"

                            ' Windows only log this; they never receive a GUI link.
                            If PropertyScope = "WINDOW" Then Log("ExecScriptCommand", Loc("Fenster unterstützen die Eigenschaft GUILink nicht.", -1), True)

                            If PropertyScope = "BUTTON" Or
                                PropertyScope = "SKINBUTTON" Or
                                PropertyScope = "SKINPICTURE" Or
                                PropertyScope = "SKINLABEL" Or
                                PropertyScope = "SKINPROGRESSBAR" Then

                                ' The list index becomes the registry index, as for CLICKEVENT,
                                ' because the GUI link lives in the SkinObjects entry.
                                ObjectID = GetSkinObjectID_byObjectIndex(PropertyScope, ObjectID)
                                If ObjectID = -1 Then
                                    Log("ExecScriptCommand", Loc("Fehler: Obekt nicht gefunden.", -1) & " (" & PropertyScope & ")", True)
                                    Exit Function
                                End If

                                ' GUILink-Übergabepunkt

                                SkinObject = SkinObjects(ObjectID)
                                ' Upper-casing the link lets UpdateGUI match it against fixed
                                ' names such as "PLAYPOSITION" whatever case the script used.
                                SkinObject.GUILink = ConvertToRealString(Param2).ToUpper ' GUILink für Objekt einlesen
                                SkinObjects(ObjectID) = SkinObject

                            End If

                        Case "MAXPOSITION"

                            ' The value holds "x,y"; for example "10,5" gives Point(10, 5).
                            If PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).MaxPosition = New Point(ParseLeft(ConvertToRealString(Param2), ","), ParseRight(ConvertToRealString(Param2), ",")) ' Maximale X-Position des SkinProgressBar zuweisen

                        Case "MINPOSITION"

                            If PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).MinPosition = New Point(ParseLeft(ConvertToRealString(Param2), ","), ParseRight(ConvertToRealString(Param2), ",")) ' Mindest X-Position des SkinProgressBar zuweisen

                        Case "MODE"

                            ' CInt rejects non-numeric text with an exception, which the Try
                            ' around this Select logs.
                            If PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).Mode = CInt(Param2) ' Modus-Zuweisung

                        Case "REVERSED"

                            If PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).Reversed = CBool(Param2)

                        Case "PICTURE"

                            ' The file is loaded relative to the skin folder set at the start of
                            ' this method.
                            If PropertyScope = "WINDOW" Then CurWindow.BackgroundImage = New Bitmap(ConvertToRealString(Param2)) ' Hintergrundbild zuweisen

                            If PropertyScope = "SKINBUTTON" Then ' Hintergrundbild zuweisen
                                ' The picture file is assigned first, so the size read afterwards
                                ' is that of the new picture.
                                SkinSkinButton = SkinButtons(ObjectID)
                                SkinSkinButton.SkinPictureFile = ConvertToRealString(Param2)
                                SkinSkinButton.Width = SkinSkinButton.SkinPictureWidth
                                SkinSkinButton.Height = SkinSkinButton.SkinPictureHeight
                                SkinButtons(ObjectID) = SkinSkinButton
                            End If

                            ' Hintergrundbild zuweisen

                            If PropertyScope = "SKINPICTURE" Then
                                ' Same order as for skin buttons: load the picture, then size the
                                ' control to it.
                                SkinSkinPicture = SkinPictures(ObjectID)
                                SkinSkinPicture.SkinPictureFile = ConvertToRealString(Param2)
                                SkinSkinPicture.Width = SkinSkinPicture.SkinPictureWidth
                                SkinSkinPicture.Height = SkinSkinPicture.SkinPictureHeight
                                SkinPictures(ObjectID) = SkinSkinPicture
                            End If

                            If PropertyScope = "SKINLABEL" Then ' Hintergrundbild zuweisen
                                SkinSkinLabel = SkinLabels(ObjectID)
                                ' Labels get a container image only; their size is left unchanged.
                                SkinSkinLabel.ContainerImage = ConvertToRealString(Param2)
                                SkinLabels(ObjectID) = SkinSkinLabel
                            End If

                            ' For a progress bar PICTURE sets the bar picture; background,
                            ' foreground and button pictures have their own properties below.
                            If PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).PictureBar = ConvertToRealString(Param2) ' Hintergrundbild zuweisen

                        Case "PICTUREBACKGROUND"

                            If PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).PictureBackground = ConvertToRealString(Param2)

                        Case "PICTUREFOREGROUND"

                            If PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).PictureForeground = ConvertToRealString(Param2)

                        Case "PICTUREBUTTONNORMAL"

                            If PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).PictureButtonNormal = ConvertToRealString(Param2)

                        Case "TRANSPARENCYCOLOR"

                            ' The number is a packed ARGB value; Val("255") gives 255, which is
                            ' alpha 0, red 0, green 0, blue 255.
                            If PropertyScope = "WINDOW" Then CurWindow.TransparencyKey = Color.FromArgb(Val(Param2)) ' Transparenzfarbe zuweisen

                            ' The same packed ARGB number is used for skin buttons, pictures and
                            ' progress bars.
                            If PropertyScope = "SKINBUTTON" Or PropertyScope = "SKINPICTURE" Or PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).TransparencyColor = Color.FromArgb(Val(Param2))

                        Case "TEXT"

                            If PropertyScope = "WINDOW" Then CurWindow.Text = ConvertToRealString(Param2) ' Fenstertitel zuweisen
                            ' Plain buttons and skin labels take Text, while skin buttons take
                            ' ButtonText below.
                            If PropertyScope = "BUTTON" Or
                            PropertyScope = "SKINLABEL" Then GetGUIObject_ByName(PropertyScope, ObjectID).Text = ConvertToRealString(Param2) ' Text zuweisen

                            If PropertyScope = "SKINBUTTON" Then GetGUIObject_ByName(PropertyScope, ObjectID).ButtonText = ConvertToRealString(Param2)

                        Case "TEXTCOLOR"

                            If PropertyScope = "SKINLABEL" Then ' Textfarbe zuweisen
                                SkinSkinLabel = SkinLabels(ObjectID)
                                ' The colour is the same packed ARGB number as for
                                ' TRANSPARENCYCOLOR.
                                SkinSkinLabel.TextColor = Color.FromArgb(Val(Param2))
                                SkinLabels(ObjectID) = SkinSkinLabel
                            End If

                        Case "USETRANSPARENCYCOLOR"

                            ' For a window only a false value acts, resetting TransparencyKey to
                            ' an empty colour; a true value leaves the key as TRANSPARENCYCOLOR
                            ' set it.
                            If PropertyScope = "WINDOW" And Param2 = False Then CurWindow.TransparencyKey = Nothing ' Transparenzfarbe zuweisen

                            If PropertyScope = "SKINBUTTON" Or
                            PropertyScope = "SKINPICTURE" Or
                            PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).UseTransparencyColor = CBool(Param2)

                        Case "VISIBLE"

                            ' Plain buttons and windows are not listed here, so VISIBLE does
                            ' nothing for them.
                            If PropertyScope = "SKINBUTTON" Or
                            PropertyScope = "SKINPICTURE" Or
                            PropertyScope = "SKINLABEL" Or
                            PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).Visible = CBool(Param2)

                        Case "VISUALSTEP"

                            ' CSng needs a numeric text; anything else throws and is logged by the
                            ' Catch below.
                            If PropertyScope = "SKINPROGRESSBAR" Then GetGUIObject_ByName(PropertyScope, ObjectID).VisualStep = CSng(Param2)

                        Case Else

                            ' An unknown property name is logged with the name that was read.
                            Log("ExecScriptCommand", Loc("Fehler: Eigenschaft existiert nicht.", -1) & " (" & PropertyCmd & ")", True)
                            Exit Function

                    End Select

                Catch ex

                    ' Exit Function returns 0, so the module continues with its next line.
                    Log("ExecScriptCommand", Loc("Fehler bei Wertzuweisung.", -1) & " (" & ex.Message & ")", False)
                    Exit Function

                End Try

            ' The object is created only when there is no second argument; a call with a comma
            ' does nothing.
            Case "CREATEOBJECT"

                Arguments = ParseMid(ScriptCommand, "(", ")")

                Param1 = ParseLeft(Arguments, ",").ToUpper
                Param2 = ParseRight(Arguments, ",").ToUpper

                If Param2 = "" Then

                    SkinObject = New sSkinObjectProbs
                    ObjectType = Param1

                    ' Each branch creates the control, wires its event to a handler that ends in
                    ' SkinEvent_Click, adds it to CurWindow and to its per-type list, and takes
                    ' its new list index as ObjectID.
                    Select Case ObjectType

                        Case "BUTTON"

                            SkinButton = New Button ' New Button for Window
                            AddHandler SkinButton.Click, AddressOf Button_Event_Click
                            CurWindow.Controls.Add(SkinButton)
                            Buttons.Add(SkinButton)
                            ObjectID = Buttons.Count - 1
                            SkinObject.ObjectReference = SkinButton

                        Case "SKINBUTTON"

                            SkinSkinButton = New SkinButton.SkinButton ' New Button for Window
                            AddHandler SkinSkinButton.ButtonClick, AddressOf SkinButton_Event_Click
                            CurWindow.Controls.Add(SkinSkinButton)
                            SkinButtons.Add(SkinSkinButton)
                            ObjectID = SkinButtons.Count - 1
                            SkinObject.ObjectReference = SkinSkinButton

                        Case "SKINPICTURE"

                            SkinSkinPicture = New SkinPicture.SkinPicture ' New Picture for Window
                            AddHandler SkinSkinPicture.PictureClick, AddressOf SkinPicture_Event_Click
                            CurWindow.Controls.Add(SkinSkinPicture)
                            SkinPictures.Add(SkinSkinPicture)
                            ObjectID = SkinPictures.Count - 1
                            SkinObject.ObjectReference = SkinSkinPicture

                        Case "SKINLABEL"

                            SkinSkinLabel = New SkinLabel.SkinLabel ' New Label for Window
                            AddHandler SkinSkinLabel.TextClick, AddressOf SkinLabel_Event_Click
                            AddHandler SkinSkinLabel.Hovering, AddressOf SkinLabel_Event_Hovering
                            CurWindow.Controls.Add(SkinSkinLabel)
                            SkinLabels.Add(SkinSkinLabel)
                            ObjectID = SkinLabels.Count - 1
                            SkinObject.ObjectReference = SkinSkinLabel

                        Case "SKINPROGRESSBAR"

                            SkinSkinProgressBar = New SkinProgressBar.SkinProgressBar
                            ' Smooth movement is enabled for every progress bar created by a
                            ' script.
                            SkinSkinProgressBar.SmoothMoveEnabled = True
                            AddHandler SkinSkinProgressBar.Change, AddressOf SkinProgressBar_Event_Change
                            CurWindow.Controls.Add(SkinSkinProgressBar)
                            SkinProgressBars.Add(SkinSkinProgressBar)
                            ObjectID = SkinProgressBars.Count - 1
                            SkinObject.ObjectReference = SkinSkinProgressBar

                        Case Else

                            Log("ExecScriptCommand", Loc("Fehler: Objekttyp existiert nicht.", -1) & " (" & Param1 & ")", True)

                    End Select

                    ' An unknown type leaves ObjectID at -1, so nothing is registered, though the
                    ' error is logged.
                    SkinObject.ParentWindow = CurWindow
                    ' Param1 is already upper-cased, which is what the scope lookups and the
                    ' "SKINPROGRESSBAR" checks in SkinEvent_Click compare against.
                    SkinObject.ObjectType = Param1
                    SkinObject.ObjectIndex = ObjectID
                    If Not ObjectID = -1 Then SkinObjects.Add(SkinObject)

                End If

            Case "MUTE"

                ' MUTE() toggles muting through Xor True, MUTE(1) turns it on, and any other
                ' argument turns it off.
                Param1 = ParseMid(ScriptCommand, "(", ")")

                If Param1 = "" Then
                    SetMuteMode(GetMuteMode() Xor True)
                ElseIf Param1 = "1" Then
                    SetMuteMode(True)
                Else
                    SetMuteMode(False)
                End If

            Case "SETVOLUME"

                Param1 = ParseMid(ScriptCommand, "(", ")")

                If Param1 = "" Then
                    Log("ExecScriptCommand", Loc("Fehler: Fehlender Wert für Lautstärke.", -1) & " (SetVolume())", True)
                    Exit Function
                End If

                ' Val reads the leading number, so "50%" gives 50; values from 0 to 100 inclusive
                ' are accepted.
                Value = Val(Param1)

                If Value < 0 Or Value > 100 Then
                    Log("ExecScriptCommand", Loc("Fehler: Ungültiger Wert.", -1) & " (" & PropertyCmd & ")", True)
                    Exit Function
                End If

                SetVolume(Value)

            Case "LOADSKIN"

                ' Loading replaces every list and the registry; the result of LoadSkin is not
                ' checked here.
                Arguments = ConvertToRealString(ParseMid(ScriptCommand, "(", ")"))
                LoadSkin(Arguments)

            Case "GOTOWEBLINK"

                Arguments = ConvertToRealString(ParseMid(ScriptCommand, "(", ")"))

                ' Only URLs or .htm files are passed to the shell; Mono's Process.Start no longer hands them to xdg-open.
                If IsURL(Arguments) Or GetFilenameExtension(Arguments).ToLower = "htm" Then
                    ' A "/" directory separator is taken as the sign of a Unix-like system;
                    ' otherwise the path or URL is handed directly to Process.Start.
                    If IO.Path.DirectorySeparatorChar = "/" Then Process.Start("xdg-open", """" & Arguments & """") Else Process.Start(Arguments)
                End If

            Case "SEARCHLIBRARY"

                Arguments = ConvertToRealString(ParseMid(ScriptCommand, "(", ")"))
                SearchLibrary(Arguments)

            Case "SHOWINFOTOCURRENTARTIST"

                ' The artist comes from the tags or else from the file title, and the user may
                ' edit it; cancelling the InputBox gives an empty string and nothing opens.
                If Not Playlist.CurMediumID = IsVoid Then

                    ArtistName = Media(Playlist.CurMediumID).Artist ' aktuellen Interpreten einlesen

                    If ArtistName = "" Then ArtistName = GetArtistFromFileTitle(Media(Playlist.CurMediumID).FileTitle) ' falls nicht in Tags, aus Dateinamen auslesen

                    ArtistName = InputBox(Loc("Informationen zu folgendem Künstler anzeigen:", -1), Loc("Informationen online abrufen", -1), ArtistName) ' Frage, ob Informationen für Interpreten gefunden werden sollen

                    ' Comparing with > "" is true for any non-empty text.
                    If ArtistName > "" Then 'Ja

                        ' Spaces become underscores, e.g. "Foo Bar" becomes "Foo_Bar", and the URL
                        ' then goes through the GOTOWEBLINK branch of this method.
                        ArtistName = Replace(ArtistName, " ", "_")
                        ExecScriptCommand("GOTOWEBLINK(http://de.wikipedia.org/wiki/" & ArtistName & ")") ' Informationen auf Wikipedia abrufen

                    End If

                End If

            Case "SHOWMEDIUMPROPERTIES"

                frmMedium.LoadMediumProperties(IsVoid) ' Eigenschaften für aktuelles Medium laden
                frmMedium.Show() ' Eigenschaftsfenster anzeigen

            Case "SHOWMEDIUMSTORAGEPLACE"

                ShowMediumStoragePlace(IsVoid) ' Datei anzeigen

            Case "END"

                ' The -1 return tells RunSkinModul to stop running further lines.
                acore.Shutdown()
                Return -1

            Case "QUICKPLAY"

                Quickplay()

            Case "QUICKPLAYURL"

                QuickplayURL()

            Case "QUICKPLAYDIR"

                QuickplayDir("", False, False)

            Case "PLAY"

                ' PLAY() replays the current medium: CurMediumIndex is 0-based and playlist
                ' positions are 1-based, hence the +1.
                Arguments = ParseMid(ScriptCommand, "(", ")")

                If Arguments = "" Then
                    If Not Playlist.CurMediumID = IsVoid Then PlayMedium_ByPlaylistPosition(Playlist.CurMediumIndex + 1)
                Else
                    ' PLAY(n) takes a 1-based position; with five items PLAY(3) plays the third,
                    ' and values outside 1 to Count are ignored.
                    ObjectID = Val(Arguments)
                    If Not (ObjectID < 1 Or ObjectID > Playlist.colMediaIDs.Count Or Playlist.colMediaIDs.Count = 0) Then PlayMedium_ByPlaylistPosition(ObjectID)
                End If

            Case "PAUSE"
                PausePlaying()

            Case "STOP"
                StopPlaying()

            Case "MINIMIZE"
                frmAudia.WindowState = FormWindowState.Minimized

            Case "SHOWPLAYER"
                frmAudia.WindowState = FormWindowState.Normal

            Case "SHOWINFO"
                frmInfo.Show()

            Case "SHOWSETTINGS"
                frmSettings.Show()

            Case "SHOWSKINS"
                frmSkins.Show()

            Case "SHOWHELP"
                ' The help path is built with backslashes, which are then swapped for the platform
                ' separator; the .htm extension lets the GOTOWEBLINK check accept it, and the
                ' mixed-case command name still matches because names are upper-cased.
                ExecScriptCommand("GoToWeblink(" & Replace(AppPath & "\localized\" & Language & "\help\index.htm", "\", IO.Path.DirectorySeparatorChar) & ")")

            Case "SHOWCONSOLE"
                frmConsole.Show()

            Case "SHOWSONGTEXT"
                frmSongtext.Show()

            Case "SHOWFAVORITS"
                frmFavorits.Show()

            Case "CLEARPLAYLIST"
                ClearPlaylist()

            Case "SHOWPLAYLISTEDITOR"
                frmPlaylist.Show()

            Case "SAVEPLAYLIST"
                SavePlaylist("")

            Case "LOADPLAYLIST"
                LoadPlaylist("", False)

            Case "PLAYLISTBACK"
                PlaylistBack()

            Case "PLAYLISTFORWARD"
                PlaylistForward()

            Case "INCREASEVOLUME"
                IncreaseVolume()

            Case "DECREASEVOLUME"
                DecreaseVolume()

            Case "STEPBACK"
                StepBack()

            Case "STEPFORWARD"
                StepForward()

            Case "ADDCURTOFAVORITS"
                AddCurToFavorits()

            Case Else

                Log("ExecScriptCommand", Loc("Fehler: Unbekannter Befehl.", -1) & " (" & ScriptCommand & ")", True)
                Exit Function

        End Select

    End Function

    ''' <summary>
    ''' UpdateAll, the default, refreshes everything. UpdatePlaylist rebuilds the jump-to-medium
    ''' menu and the playlist editor. UpdateInterval refreshes menu states and every object that has
    ''' a GUI link. The timestamp is printed only for calls that are not interval updates.
    ''' </summary>
    Public Sub UpdateGUI(Optional ByVal UpdateAll As Boolean = True, Optional ByVal UpdateInterval As Boolean = False, Optional ByVal UpdatePlaylist As Boolean = False) 'Aktualisiert Spielerfenster

        ' ### Playlist

        If UpdateAll = True Or UpdatePlaylist = True Then ' Playlist wenn notwendig aktualisieren

            Dim SkinMenuItem As ToolStripMenuItem
            Dim Cnt As Integer

            ' The submenu is cleared and rebuilt, so each item gets one fresh Click handler.
            frmMenu.menGotoMedium.DropDownItems.Clear() ' Funktionalität: Playlist im Menü anzeigen

            ' The submenu is enabled only for 1 to MaxItemCountInGotoMediumMenu items; longer
            ' playlists leave it disabled and empty.
            frmMenu.menGotoMedium.Enabled = If(Playlist.colMediaIDs.Count > 0 And Playlist.colMediaIDs.Count <= MaxItemCountInGotoMediumMenu, True, False)

            If frmMenu.menGotoMedium.Enabled = True Then

                For Cnt = 0 To Playlist.colMediaIDs.Count - 1
                    SkinMenuItem = New ToolStripMenuItem
                    SkinMenuItem.Text = Media(Playlist.colMediaIDs(Cnt)).GetBestTitle()
                    If Playlist.CurMediumIndex = Cnt Then SkinMenuItem.Checked = True

                    frmMenu.menGotoMedium.DropDownItems.Add(SkinMenuItem)
                    ' Tag holds the item's 0-based position; menGotoMediumSubItem_Click adds 1 to
                    ' get the playlist position.
                    frmMenu.menGotoMedium.DropDownItems(frmMenu.menGotoMedium.DropDownItems.Count - 1).Tag = frmMenu.menGotoMedium.DropDownItems.Count - 1
                    AddHandler frmMenu.menGotoMedium.DropDownItems(frmMenu.menGotoMedium.DropDownItems.Count - 1).Click, AddressOf menGotoMediumSubItem_Click
                Next

            End If

            frmPlaylist.UpdatePlaylist()

        End If

        ' ### Geänderte Einstellungen
        If UpdateAll = True Or UpdateInterval = True Then

            Dim CurGUILink As String
            Dim GUIObjectType As String
            Dim TickerText As String

            With frmMenu

                If Not Playlist.CurMediumID = IsVoid Then
                    ' A network stream turns off repeat, intro and random mode and disables the
                    ' menu items that need a fixed length.
                    If Media(Playlist.CurMediumID).MediumType = eMediumTypes.eNetstream Then
                        RepeatMedium = False
                        IntroMode = False
                        RandomMode = False
                    End If
                    .menRepeatMedium.Enabled = Not Media(Playlist.CurMediumID).MediumType = eMediumTypes.eNetstream
                    .menIntromode.Enabled = Not Media(Playlist.CurMediumID).MediumType = eMediumTypes.eNetstream
                    .menRandomize.Enabled = Not Media(Playlist.CurMediumID).MediumType = eMediumTypes.eNetstream
                    .menStepBack.Enabled = Not Media(Playlist.CurMediumID).MediumType = eMediumTypes.eNetstream
                    .menStepForward.Enabled = Not Media(Playlist.CurMediumID).MediumType = eMediumTypes.eNetstream
                    .menShowArtistInfo.Enabled = Not Media(Playlist.CurMediumID).MediumType = eMediumTypes.eNetstream
                    .menShowMediumStoragePlace.Enabled = Not Media(Playlist.CurMediumID).MediumType = eMediumTypes.eNetstream
                Else
                    .menShowArtistInfo.Enabled = False
                    .menStepBack.Enabled = False
                    .menStepForward.Enabled = False
                    .menShowMediumStoragePlace.Enabled = False
                End If

                .menPlay.Enabled = Not Playlist.CurMediumID = IsVoid
                .menStop.Enabled = Not Playlist.CurMediumID = IsVoid
                .menPause.Enabled = Not Playlist.CurMediumID = IsVoid

                ' Back and forward need at least two items; clearing needs at least one.
                .menBack.Enabled = Playlist.colMediaIDs.Count > 1
                .menForward.Enabled = Playlist.colMediaIDs.Count > 1
                .menClearPlaylist.Enabled = Playlist.colMediaIDs.Count > 0

                .menMenuPortables.Enabled = Portables.Count > 0

                .menRemoveMedium.Enabled = Not Playlist.CurMediumID = IsVoid
                .menMediumProperties.Enabled = Not Playlist.CurMediumID = IsVoid
                .menShowSongtext.Enabled = Not Playlist.CurMediumID = IsVoid

                .menRepeatMedium.Checked = RepeatMedium
                .menIntromode.Checked = IntroMode
                .menRandomize.Checked = RandomMode
                .menRepeatPlaylist.Checked = RepeatPlaylist

            End With

            ' Each registry entry is dispatched on its GUI link; entries with no link, such as the
            ' Player window, match the empty case, and links not listed here are ignored.
            For Each GUIObject As sSkinObjectProbs In SkinObjects

                CurGUILink = GUIObject.GUILink

                Select Case CurGUILink

                    Case "PLAYPOSITION"

                        GUIObjectType = GUIObject.ObjectType.ToUpper

                        Select Case GUIObjectType

                            Case "SKINLABEL"

                                ' GetPlayPos gives seconds; 125 becomes "00:02:05", Mid from
                                ' position 4 drops the hours, and the label shows "[02:05]". A
                                ' position of -1 shows "[00:00]".
                                If Not GetPlayPos() = -1 Then
                                    Dim CurTime = New TimeSpan(0, 0, GetPlayPos())
                                    GUIObject.ObjectReference.Text = "[" & Mid(CurTime.ToString, 4) & "]"
                                Else
                                    GUIObject.ObjectReference.Text = "[" & "00:00" & "]"
                                End If

                            Case "SKINPROGRESSBAR"

                                ' The slider button is shown only while a medium is loaded and not
                                ' in error; for streams it also needs a length that exists and has
                                ' been tested.
                                GUIObject.ObjectReference.ShowButton = Not Playlist.CurMediumID = IsVoid
                                If GUIObject.ObjectReference.ShowButton Then GUIObject.ObjectReference.ShowButton = (Not Media(Playlist.CurMediumID).MediumType = eMediumTypes.eNetstream Or Media(Playlist.CurMediumID).HasPlayLen And Media(Playlist.CurMediumID).IsPlayLenTested) And Not Media(Playlist.CurMediumID).MediumType = eMediumTypes.eError

                                ' The bar works in percent; position 30 of length 120 gives 25.
                                If GetPlayLen() > 0 And Not GetPlayPos() = -1 Then
                                    GUIObject.ObjectReference.Value = (GetPlayPos() / GetPlayLen()) * 100
                                Else
                                    GUIObject.ObjectReference.Value = 0
                                End If

                            Case Else

                                Log("ExecScriptCommand", Loc("Fehler: Der Objekttyp unterstützt diesen GUILink nicht.", -1) & " (" & GUIObject.ObjectType & ")", True)

                        End Select

                    Case "TITLETICKER"

                        GUIObjectType = GUIObject.ObjectType.ToUpper

                        Select Case GUIObjectType

                            Case "SKINLABEL"

                                If Playlist.CurMediumID = IsVoid Then

                                    TickerText = Loc("Kein Medium geladen - Verwenden Sie Quickplay, um eine Datei wiederzugeben!", -1)

                                Else

                                    Dim CurPlayLenString = ""
                                    Dim CurPlayLen = GetMediumPlayLen(Playlist.CurMediumID)

                                    If Not CurPlayLen = -1 Then
                                        ' The play length is taken as minutes here. For example, 4
                                        ' gives "00:04:00", shown as hours and minutes "00:04".
                                        Dim PlayLenSpan = New TimeSpan(0, CurPlayLen, 0)
                                        CurPlayLenString = " [" & Format(Int(PlayLenSpan.TotalHours), "00") & ":" & Format(PlayLenSpan.Minutes, "00") & "]"
                                    End If

                                    ' The entry is its 1-based playlist position, the best title
                                    ' and the optional length, e.g. "3. Title [00:04]".
                                    TickerText = (Playlist.CurMediumIndex + 1).ToString & ". " & Media(Playlist.CurMediumID).GetBestTitle() & CurPlayLenString

                                    ' The same entry is repeated several times, joined by " -- ",
                                    ' so the ticker has a long continuous text.
                                    TickerText = TickerText & " -- " & TickerText & " -- " & TickerText & " -- " & TickerText & " -- " & TickerText & " -- " & TickerText & " -- " & TickerText & " -- " & TickerText & " -- " & TickerText & " -- " & TickerText & " -- " & TickerText

                                End If

                                GUIObject.ObjectReference.Text = TickerText

                                ' AutoTicker is set only when it is off, so a running ticker is
                                ' not set again on every update.
                                If GUIObject.ObjectReference.AutoTicker = False Then GUIObject.ObjectReference.AutoTicker = True

                            Case Else

                                Log("ExecScriptCommand", Loc("Fehler: Der Objekttyp unterstützt diesen GUILink nicht.", -1) & " (" & GUIObject.ObjectType & ")", True)

                        End Select

                    Case "VOLUME"

                        GUIObjectType = GUIObject.ObjectType.ToUpper

                        Select Case GUIObjectType

                            Case "SKINPROGRESSBAR"
                                ' The volume bar shows the current volume directly as its value.
                                GUIObject.ObjectReference.Value = GetVolume()

                            Case Else

                                Log("ExecScriptCommand", Loc("Fehler: Der Objekttyp unterstützt diesen GUILink nicht.", -1) & " (" & GUIObject.ObjectType & ")", True)

                        End Select

                    Case "COMBINEDPPBUTTON:PAUSE"

                        ' Of the two combined play/pause objects, the pause one is visible while
                        ' playing and the play one otherwise.
                        GUIObject.ObjectReference.Visible = IsReallyPlaying()

                    Case "COMBINEDPPBUTTON:PLAY"

                        GUIObject.ObjectReference.Visible = Not IsReallyPlaying()

                        If GUIObject.ObjectType.ToUpper = "SKINBUTTON" Then

                            If GUIObject.ObjectReference.Visible Then
                                ' Disabled is set while no medium is loaded and Standard is restored
                                ' once one is. It is only assigned when it differs.
                                If Playlist.CurMediumID = IsVoid And GUIObject.ObjectReference.State <> SkinButton.SkinButton.eStates.Disabled Then GUIObject.ObjectReference.State = SkinButton.SkinButton.eStates.Disabled
                                If Not Playlist.CurMediumID = IsVoid And GUIObject.ObjectReference.State = SkinButton.SkinButton.eStates.Disabled Then GUIObject.ObjectReference.State = SkinButton.SkinButton.eStates.Standard
                            End If

                        End If

                    Case "STOP"

                        ' The stop button follows the same Disabled/Standard rule as the combined
                        ' play button; other object types only log.
                        If GUIObject.ObjectType.ToUpper = "SKINBUTTON" Then

                            If Playlist.CurMediumID = IsVoid And GUIObject.ObjectReference.State <> SkinButton.SkinButton.eStates.Disabled Then GUIObject.ObjectReference.State = SkinButton.SkinButton.eStates.Disabled
                            If Not Playlist.CurMediumID = IsVoid And GUIObject.ObjectReference.State = SkinButton.SkinButton.eStates.Disabled Then GUIObject.ObjectReference.State = SkinButton.SkinButton.eStates.Standard

                        Else

                            Log("ExecScriptCommand", Loc("Fehler: Der Objekttyp unterstützt diesen GUILink nicht.", -1) & " (" & GUIObject.ObjectType & ")", True)

                        End If

                    Case ""
                End Select

            Next

        End If

        ' The console refreshes its view of the global state after each update.
        If EnableConsole = True Then frmConsole.UpdateGlobalObs()

        If UpdateInterval = False Then Debug.Print("Update @ " & Now.ToString)

    End Sub

    ''' <summary>
    ''' Removes the favourite entries added earlier and adds one entry per favourite. Entries are
    ''' recognised by a non-empty Tag; fixed items without a Tag compare equal to "" in Visual Basic
    ''' and stay.
    ''' </summary>
    Public Sub UpdateFavoritsMenu() ' Aktualisiert Favoriten

        Dim Cnt As Integer

        ' The loop runs backwards so that removing an item does not shift the items still to be
        ' visited.
        For Cnt = frmMenu.menMenuFavorits.DropDownItems.Count - 1 To 0 Step -1
            If Not frmMenu.menMenuFavorits.DropDownItems(Cnt).Tag = "" Then frmMenu.menMenuFavorits.DropDownItems.Remove(frmMenu.menMenuFavorits.DropDownItems(Cnt))
        Next

        If Not Favorits.Count = 0 Then

            frmMenu.menSeparatorFavorits.Visible = True

            For Cnt = 0 To Favorits.Count - 1
                Dim SkinMenuItem As New ToolStripMenuItem
                SkinMenuItem.Text = Favorits(Cnt).Title
                ' Tag holds the favourite's index as text; menFavorit_Click passes it to
                ' PlayFavorit.
                SkinMenuItem.Tag = Cnt.ToString

                frmMenu.menMenuFavorits.DropDownItems.Add(SkinMenuItem)
                AddHandler frmMenu.menMenuFavorits.DropDownItems(frmMenu.menMenuFavorits.DropDownItems.Count - 1).Click, AddressOf menFavorit_Click
            Next

        Else

            ' With no favourites only the separator is hidden.
            frmMenu.menSeparatorFavorits.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Case-insensitive search that returns the first matching section, or -1.
    ''' </summary>
    Public Function GetSkinModulID_byName(ByVal ModulName As String) As Integer

        Dim Cnt As Integer

        For Cnt = 0 To SkinModuls.Count - 1
            If SkinModuls(Cnt).ModulName.ToUpper = ModulName.ToUpper Then Return Cnt
        Next

        Return -1

    End Function

    ''' <summary>
    ''' Compares type and name case-insensitively and returns the first match or -1; only the Player
    ''' window entry is given a name in this module.
    ''' </summary>
    Public Function GetSkinObjectID_byTypeAndName(ByVal ObjectType As String, ByVal ObjectName As String) As Integer

        Dim Cnt As Integer

        For Cnt = 0 To SkinObjects.Count - 1
            If SkinObjects(Cnt).ObjectType.ToUpper = ObjectType.ToUpper Then
                If SkinObjects(Cnt).ObjectName.ToUpper = ObjectName.ToUpper Then Return Cnt
            End If
        Next

        Return -1

    End Function

    ''' <summary>
    ''' Finds an entry by type and per-type list index, e.g. ("SKINLABEL", 2), and returns its
    ''' position in SkinObjects or -1.
    ''' </summary>
    Public Function GetSkinObjectID_byObjectIndex(ByVal ObjectType As String, ByVal ObjectIndex As Integer) As Integer

        Dim Cnt As Integer

        For Cnt = 0 To SkinObjects.Count - 1
            If SkinObjects(Cnt).ObjectType.ToUpper = ObjectType.ToUpper Then
                If SkinObjects(Cnt).ObjectIndex = ObjectIndex Then Return Cnt
            End If
        Next

        Return -1

    End Function

    ''' <summary>
    ''' Matches by the late-bound Handle of the stored object and the argument, so the argument must
    ''' be a control or form; the first match is returned, or -1.
    ''' </summary>
    Public Function GetSkinObjectID_byReference(ByVal ObjectReference As Object) As Integer

        Dim Cnt As Integer

        For Cnt = 0 To SkinObjects.Count - 1
            If SkinObjects(Cnt).ObjectReference.Handle = ObjectReference.Handle Then Return Cnt
        Next

        Return -1

    End Function

    ''' <summary>
    ''' Reads the XML file with XmlReader and remembers the name of the last start element. A text
    ''' node directly inside title, previewpicture, author or info sets that field, e.g.
    ''' &lt;title&gt;X&lt;/title&gt; sets Title to "X". Any other node type clears the remembered
    ''' name, so only text directly after a start tag is matched. On any error the reader is closed,
    ''' the error logged, and Nothing is returned, which gives a structure whose fields are all
    ''' empty.
    ''' </summary>
    Public Function GetSkinInfos(ByVal Filename As String) As sSkinInfos

        Dim SkinInfos As sSkinInfos
        SkinInfos = New sSkinInfos

        Dim Reader As XmlReader = Nothing

        Try

            Dim NodeName As String = ""
            Reader = XmlReader.Create(Filename)

            Do While Reader.Read()

                Select Case Reader.NodeType

                    Case XmlNodeType.Element

                        NodeName = Reader.Name.ToLower()

                    Case XmlNodeType.Text

                        If Reader.NodeType = XmlNodeType.Text Then

                            Select Case NodeName

                                Case "title"

                                    SkinInfos.Title = Reader.Value

                                Case "previewpicture"

                                    SkinInfos.PreviewPicture = Reader.Value

                                Case "author"

                                    SkinInfos.Author = Reader.Value

                                Case "info"

                                    SkinInfos.Info = Reader.Value

                            End Select

                        End If

                    Case Else

                        NodeName = ""

                End Select

            Loop

            ' InfoFile is set only when the whole file was read without an error.
            SkinInfos.InfoFile = Filename
            Reader.Close()

            Return SkinInfos

        Catch ex As Exception

            If Reader IsNot Nothing Then Reader.Close()
            Log("GetSkinInfos()", Loc("Fehler beim Auslesen von Skin-Informationen.", -1) & " (" & Filename & ")", True)
            Return Nothing

        End Try

    End Function

    Private Sub Button_Event_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Button.Click passes plain EventArgs; when they are not MouseEventArgs, a blank one with
        ' no button is used, so SkinEvent_Click handles it as an ordinary click.
        SkinEvent_Click(sender, If(TryCast(e, MouseEventArgs), New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0)))
    End Sub

    Private Sub SkinButton_Event_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Same conversion as for plain buttons, since the skin button event also delivers
        ' EventArgs.
        SkinEvent_Click(sender, If(TryCast(e, MouseEventArgs), New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0)))
    End Sub

    Private Sub SkinPicture_Event_Click(ByVal sender As Object, ByVal e As MouseEventArgs)
        SkinEvent_Click(sender, e)
    End Sub

    Private Sub SkinLabel_Event_Click(ByVal sender As Object, ByVal e As MouseEventArgs)
        SkinEvent_Click(sender, e)
    End Sub

    Private Sub SkinProgressBar_Event_Change(ByVal sender As Object, ByVal e As System.EventArgs, ByVal NewValue As Single)
        ' A value change on a progress bar is handled like a click with no button, so it runs the
        ' click script and the volume or position update.
        SkinEvent_Click(sender, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
    End Sub

    ' ### Reagiert bei Zuweisungsvorgang auf Klick auf Fensterobjekt

    Public Sub SkinEvent_Click(ByVal sender As Object, ByVal e As MouseEventArgs)

        ' A right click opens the main context menu at the click point and runs no script.
        If e.Button = MouseButtons.Right Then

            frmMenu.Menu.Show(sender, New Point(e.X, e.Y))

            Exit Sub

        End If

        ' The sender must be in the registry; unknown senders are logged and ignored.
        Dim ObjectID As Integer = GetSkinObjectID_byReference(sender)
        If ObjectID = -1 Then
            Log("ExecScriptCommand", Loc("Fehler: Nicht verzeichnete Objektreferenz.", -1) & " (" & sender.ToString & ")", False)
            Exit Sub
        End If

        Dim SkinObject As sSkinObjectProbs
        SkinObject = SkinObjects(ObjectID)

        ' The script runs with the object's own parent window, so a WINDOW CLICKEVENT inside it
        ' looks up that window rather than the current one.
        ' The click script may load another skin, which replaces SkinObjects, so only the copy in
        ' SkinObject is used from here on.
        If Not SkinObject.ClickEvent = "" Then ExecScriptCommand(SkinObject.ClickEvent, SkinObject.ParentWindow)

        ' After the script, a volume bar applies its value as the new volume.
        If SkinObject.ObjectType = "SKINPROGRESSBAR" And SkinObject.GUILink = "VOLUME" Then SetVolume(SkinObject.ObjectReference.Value)

        If SkinObject.ObjectType = "SKINPROGRESSBAR" And SkinObject.GUILink = "PLAYPOSITION" Then
            ' A position bar's value is a percentage; 25 with a length of 200 sets position 50.
            ' Nothing happens while the length is 0 or less.
            If GetPlayLen() > 0 Then SetPlayPos((SkinObject.ObjectReference.Value / 100) * GetPlayLen())
        End If

    End Sub

    ''' <summary>
    ''' Acts only when the menu item count equals the playlist length, i.e. the menu matches the
    ''' current playlist; the 0-based Tag plus 1 gives the playlist position.
    ''' </summary>
    Public Sub menGotoMediumSubItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Bei linken Maustastenklick auf Medium im Hauptmenü Medium starten
        If frmMenu.menGotoMedium.DropDownItems.Count = Playlist.colMediaIDs.Count Then PlayMedium_ByPlaylistPosition(sender.Tag + 1)
    End Sub

    Public Sub menUsePortable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Xor True inverts Use; the check mark shows the new value.
        Dim tPortable As sPortable = Portables.Item(sender.tag) ' Tag der Portable besitzt den gleichen Index wie in Portables
        tPortable.Use = tPortable.Use Xor True
        Portables.Item(sender.tag) = tPortable
        sender.Checked = tPortable.Use
    End Sub

    Public Sub menFavorit_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Tag is the index text that UpdateFavoritsMenu stored.
        PlayFavorit(sender.tag) ' Favorit aktivieren
    End Sub

    Public Sub SkinLabel_Event_Hovering(ByVal sender As Object, ByVal e As EventArgs)

        ' Hover events from labels not in the registry are logged and ignored.
        Dim ObjectID As Integer = GetSkinObjectID_byReference(sender)
        If ObjectID = -1 Then
            Log("ExecScriptCommand", Loc("Fehler: Nicht verzeichnete Objektreferenz.", -1) & " (" & sender.ToString & ")", False)
            Exit Sub
        End If

        Dim SkinObject As sSkinObjectProbs
        SkinObject = SkinObjects(ObjectID)

        ' Only ticker labels show a tooltip: the full ticker text for 2000 ms at the cursor
        ' position, turned from screen coordinates into coordinates relative to frmAudia's
        ' location.
        If SkinObject.ObjectType = "SKINLABEL" And SkinObject.GUILink = "TITLETICKER" Then
            Dim Pos = Cursor.Position
            Pos.X -= frmAudia.Location.X
            Pos.Y -= frmAudia.Location.Y
            frmAudia.ToolTip.Show(SkinObject.ObjectReference.Text, frmAudia, Pos, 2000)
        End If

    End Sub

    ''' <summary>
    ''' Maps a type name, compared case-insensitively, to its per-type list and returns the control
    ''' as Object for late-bound use. An index outside the list throws, which SETPROPERTY's Try
    ''' logs; an unknown type is logged and returns Nothing.
    ''' </summary>
    Public Function GetGUIObject_ByName(ByVal ObjectType As String, ByVal Index As Integer)

        Select Case ObjectType.ToUpper

            Case "BUTTON"

                Return Buttons(Index)

            Case "SKINBUTTON"

                Return SkinButtons(Index)

            Case "SKINPICTURE"

                Return SkinPictures(Index)

            Case "SKINLABEL"

                Return SkinLabels(Index)

            Case "SKINPROGRESSBAR"

                Return SkinProgressBars(Index)

            Case Else

                Log("ExecScriptCommand", Loc("Fehler: Objekttyp existiert nicht.", -1) & " (" & ObjectType & ")", True)
                Return Nothing

        End Select

    End Function

    ''' <summary>
    ''' Stores an object into the per-type list chosen by name, compared case-insensitively; an
    ''' unknown type is only logged.
    ''' </summary>
    Public Sub SetGUIObjectProperty_ByName(ByVal ObjectType As String, ByVal Index As Integer, ByVal GUIObject As Object)

        Select Case ObjectType.ToUpper

            Case "BUTTON"

                Buttons(Index) = GUIObject

            Case "SKINBUTTON"

                SkinButtons(Index) = GUIObject

            Case "SKINPICTURE"

                SkinPictures(Index) = GUIObject

            Case "SKINLABEL"

                SkinLabels(Index) = GUIObject

            Case "SKINPROGRESSBAR"

                SkinProgressBars(Index) = GUIObject

            Case Else

                Log("ExecScriptCommand", Loc("Fehler: Objekttyp existiert nicht.", -1) & " (" & ObjectType & ")", True)

        End Select

    End Sub

End Module
