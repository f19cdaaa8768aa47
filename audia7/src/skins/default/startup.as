' Standard-Skin von audia7: einfarbige Platzhalterbilder, jede Objektart einmal.
' Werte stehen ohne Leerzeichen direkt nach dem Komma.

[Startup]

' ### Spielerfenster
SetWindow(Player)
SetProperty(Window.Picture,"bg.png")
SetProperty(Window.Width,430)
SetProperty(Window.Height,163)

' ### Titelanzeige und Position
CreateObject(SkinLabel)
SetProperty(SkinLabel[0].Picture,"ticker.png")
SetProperty(SkinLabel[0].XPos,10)
SetProperty(SkinLabel[0].YPos,10)
SetProperty(SkinLabel[0].GUILink,"TITLETICKER")

CreateObject(SkinLabel)
SetProperty(SkinLabel[1].Picture,"time.png")
SetProperty(SkinLabel[1].FontSize,10)
SetProperty(SkinLabel[1].XPos,350)
SetProperty(SkinLabel[1].YPos,40)
SetProperty(SkinLabel[1].GUILink,"PLAYPOSITION")

CreateObject(SkinProgressBar)
SetProperty(SkinProgressBar[0].Mode,1)
SetProperty(SkinProgressBar[0].PictureBackground,"pos_bg.png")
SetProperty(SkinProgressBar[0].Picture,"pos_bar.png")
SetProperty(SkinProgressBar[0].PictureButtonNormal,"knob.png")
SetProperty(SkinProgressBar[0].MinPosition,"4,6")
SetProperty(SkinProgressBar[0].MaxPosition,"326,6")
SetProperty(SkinProgressBar[0].XPos,10)
SetProperty(SkinProgressBar[0].YPos,46)
SetProperty(SkinProgressBar[0].GUILink,"PLAYPOSITION")

' ### Knöpfe
CreateObject(SkinButton)
SetProperty(SkinButton[0].Picture,"back.png")
SetProperty(SkinButton[0].Text,"<<")
SetProperty(SkinButton[0].XPos,10)
SetProperty(SkinButton[0].YPos,75)
SetProperty(SkinButton[0].ClickEvent,"PlaylistBack()")

CreateObject(SkinButton)
SetProperty(SkinButton[1].Picture,"play.png")
SetProperty(SkinButton[1].Text,"Play")
SetProperty(SkinButton[1].XPos,60)
SetProperty(SkinButton[1].YPos,75)
SetProperty(SkinButton[1].ClickEvent,"Play()")
SetProperty(SkinButton[1].GUILink,"COMBINEDPPBUTTON:PLAY")

CreateObject(SkinButton)
SetProperty(SkinButton[2].Picture,"pause.png")
SetProperty(SkinButton[2].Text,"Pause")
SetProperty(SkinButton[2].XPos,60)
SetProperty(SkinButton[2].YPos,75)
SetProperty(SkinButton[2].ClickEvent,"Pause()")
SetProperty(SkinButton[2].GUILink,"COMBINEDPPBUTTON:PAUSE")

CreateObject(SkinButton)
SetProperty(SkinButton[3].Picture,"stop.png")
SetProperty(SkinButton[3].Text,"Stop")
SetProperty(SkinButton[3].XPos,110)
SetProperty(SkinButton[3].YPos,75)
SetProperty(SkinButton[3].ClickEvent,"Stop()")
SetProperty(SkinButton[3].GUILink,"STOP")

CreateObject(SkinButton)
SetProperty(SkinButton[4].Picture,"forward.png")
SetProperty(SkinButton[4].Text,">>")
SetProperty(SkinButton[4].XPos,160)
SetProperty(SkinButton[4].YPos,75)
SetProperty(SkinButton[4].ClickEvent,"PlaylistForward()")

CreateObject(SkinButton)
SetProperty(SkinButton[5].Picture,"quickplay.png")
SetProperty(SkinButton[5].Text,"Quickplay")
SetProperty(SkinButton[5].XPos,215)
SetProperty(SkinButton[5].YPos,75)
SetProperty(SkinButton[5].ClickEvent,"Quickplay()")

CreateObject(SkinButton)
SetProperty(SkinButton[6].Picture,"end.png")
SetProperty(SkinButton[6].Text,"Ende")
SetProperty(SkinButton[6].XPos,375)
SetProperty(SkinButton[6].YPos,120)
SetProperty(SkinButton[6].ClickEvent,"End()")

CreateObject(Button)
SetProperty(Button[0].Text,"Playlist")
SetProperty(Button[0].Width,80)
SetProperty(Button[0].Height,25)
SetProperty(Button[0].XPos,10)
SetProperty(Button[0].YPos,122)
SetProperty(Button[0].ClickEvent,"ShowPlaylistEditor()")

' ### Lautstärke und Info
CreateObject(SkinProgressBar)
SetProperty(SkinProgressBar[1].Mode,1)
SetProperty(SkinProgressBar[1].PictureBackground,"vol_bg.png")
SetProperty(SkinProgressBar[1].Picture,"vol_bar.png")
SetProperty(SkinProgressBar[1].MinPosition,"0,6")
SetProperty(SkinProgressBar[1].MaxPosition,"100,6")
SetProperty(SkinProgressBar[1].XPos,260)
SetProperty(SkinProgressBar[1].YPos,130)
SetProperty(SkinProgressBar[1].GUILink,"VOLUME")

CreateObject(SkinPicture)
SetProperty(SkinPicture[0].Picture,"info.png")
SetProperty(SkinPicture[0].XPos,396)
SetProperty(SkinPicture[0].YPos,78)
SetProperty(SkinPicture[0].ClickEvent,"ShowInfo()")

' ### Benachrichtigungsfenster
SetWindow(Notifier)
SetProperty(Window.Picture,"notifier.png")
