Imports System.Reflection

' The four skin controls on a form, driven through their own mouse and key handlers.
Public Class ControlsTests

    ''' <summary>
    ''' Writes a W by H PNG to a new temporary path and returns the path. The bitmap is 32-bit ARGB,
    ''' so any columns left unfilled stay fully transparent. With W = 20 and OpaqueW = 10, columns 0
    ''' to 9 carry C and columns 10 to 19 have alpha 0. A negative OpaqueW, the default, fills the
    ''' whole width.
    ''' </summary>
    Private Shared Function Pic(ByVal W As Integer, ByVal H As Integer, ByVal C As Color, Optional ByVal OpaqueW As Integer = -1) As String
        Dim Path As String = IO.Path.GetTempFileName() & ".png"
        Using Bm As New Bitmap(W, H, Imaging.PixelFormat.Format32bppArgb), G As Graphics = Graphics.FromImage(Bm)
            G.FillRectangle(New SolidBrush(C), 0, 0, If(OpaqueW < 0, W, OpaqueW), H)
            Bm.Save(Path, Imaging.ImageFormat.Png)
        End Using
        Return Path
    End Function

    ''' <summary>
    ''' Creates the control and adds it to a new form that is never shown, so the control has a
    ''' parent as it would in the player.
    ''' </summary>
    Private Shared Function OnForm(Of T As {Control, New})() As T
        Dim C As New T
        Call New Form().Controls.Add(C)
        Return C
    End Function

    ''' <summary>
    ''' Looks up Control's protected On... method by name and invokes it. The call dispatches
    ''' virtually, so the control's own override runs as if Windows Forms had raised the event.
    ''' </summary>
    Private Shared Sub Fire(ByVal C As Control, ByVal Name As String, ByVal E As EventArgs)
        GetType(Control).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {E})
    End Sub

    ''' <summary>
    ''' Paints the control at its current size into a new bitmap, so its pixels can be checked
    ''' without showing the form.
    ''' </summary>
    Private Shared Function Drawn(ByVal C As Control) As Bitmap
        Dim Bm As New Bitmap(C.Width, C.Height)
        C.DrawToBitmap(Bm, New Rectangle(0, 0, C.Width, C.Height))
        Return Bm
    End Function

    ''' <summary>
    ''' Both pictures fill the control, the track is 100 pixels long and Value is 30. Horizontally
    ''' the bar covers x 0 to 30, so x 25 is lime and x 35 is blue; reversed, it covers x 70 to 100.
    ''' Vertically it fills y 70 to 100 from the bottom; reversed, it fills y 0 to 30 from the top.
    ''' </summary>
    <Theory>
    <InlineData(SkinProgressBar.SkinProgressBar.eMode.eHorizontal, False, 25, 5, 35, 5)>
    <InlineData(SkinProgressBar.SkinProgressBar.eMode.eHorizontal, True, 75, 5, 65, 5)>
    <InlineData(SkinProgressBar.SkinProgressBar.eMode.eVertical, False, 5, 75, 5, 65)>
    <InlineData(SkinProgressBar.SkinProgressBar.eMode.eVertical, True, 5, 25, 5, 35)>
    Public Sub ProgressBar_DrawsBarOnlyUpToValue(ByVal Mode As SkinProgressBar.SkinProgressBar.eMode, ByVal Reversed As Boolean, ByVal BarX As Integer, ByVal BarY As Integer, ByVal BgX As Integer, ByVal BgY As Integer)
        Dim Horizontal As Boolean = Mode = SkinProgressBar.SkinProgressBar.eMode.eHorizontal
        Dim W As Integer = If(Horizontal, 100, 10), H As Integer = If(Horizontal, 10, 100)
        Dim PB = OnForm(Of SkinProgressBar.SkinProgressBar)()
        PB.Mode = Mode : PB.Reversed = Reversed
        PB.PictureBackground = Pic(W, H, Color.Blue)
        PB.PictureBar = Pic(W, H, Color.Lime)
        PB.MinPosition = New Point(If(Horizontal, 0, 5), If(Horizontal, 5, 0))
        PB.MaxPosition = New Point(If(Horizontal, 100, 5), If(Horizontal, 5, 100))
        PB.Value = 30
        Dim Bm As Bitmap = Drawn(PB)
        Assert.Equal(Color.Lime.ToArgb, Bm.GetPixel(BarX, BarY).ToArgb)
        Assert.Equal(Color.Blue.ToArgb, Bm.GetPixel(BgX, BgY).ToArgb)
    End Sub

    <Fact>
    Public Sub ProgressBar_MousePressRaisesChangeWithPointsValue()
        Dim PB = OnForm(Of SkinProgressBar.SkinProgressBar)()
        PB.PictureBackground = Pic(120, 10, Color.Blue)
        PB.Mode = SkinProgressBar.SkinProgressBar.eMode.eHorizontal
        ' The track starts 10 pixels in and is 100 pixels long. A press at x 35 lies 25 pixels
        ' along it, so both the Change event and Value must give 25.
        PB.MinPosition = New Point(10, 5) : PB.MaxPosition = New Point(110, 5)
        ' Starts at -1 so the assertion fails if Change is never raised.
        Dim Got As Single = -1
        AddHandler PB.Change, Sub(s, e, NewValue) Got = NewValue
        Fire(PB, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 35, 5, 0))
        Assert.Equal(25.0!, Got)
        Assert.Equal(25.0!, PB.Value)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ProgressBar_NotChangeableKeepsValueOnMousePress(ByVal Smooth As Boolean)
        Dim PB = OnForm(Of SkinProgressBar.SkinProgressBar)()
        PB.PictureBackground = Pic(120, 10, Color.Blue)
        PB.Mode = SkinProgressBar.SkinProgressBar.eMode.eHorizontal
        PB.MinPosition = New Point(10, 5) : PB.MaxPosition = New Point(110, 5)
        ' Both move paths are covered, with and without smooth moving. With IsChangeable off,
        ' neither the press nor the release may raise Change or move Value from 0.
        PB.SmoothMoveEnabled = Smooth : PB.IsChangeable = False
        Dim Changes As Integer = 0
        AddHandler PB.Change, Sub(s, e, NewValue) Changes += 1
        Fire(PB, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 35, 5, 0))
        Fire(PB, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 35, 5, 0))
        Assert.Equal(0, Changes)
        Assert.Equal(0.0!, PB.Value)
    End Sub

    <Fact>
    Public Sub SkinButton_FallsBackToStandardPictureAndClicksOnEnter()
        Dim B = OnForm(Of SkinButton.SkinButton)()
        ' Only the standard picture is set, so the Hovered state has to fall back to it and still
        ' paint blue.
        B.SkinPictureFile = Pic(20, 10, Color.Blue)
        B.Size = New Size(20, 10)
        B.State = SkinButton.SkinButton.eStates.Hovered
        Assert.Equal(Color.Blue.ToArgb, Drawn(B).GetPixel(5, 5).ToArgb)
        Dim Clicks As Integer = 0
        AddHandler B.ButtonClick, Sub(s, e) Clicks += 1
        Fire(B, "OnKeyPress", New KeyPressEventArgs(Chr(Keys.Enter)))
        Assert.Equal(1, Clicks)
    End Sub

    <Fact>
    Public Sub SkinButton_StaysDisabledWhenItsKeyClickDisablesIt()
        Dim B = OnForm(Of SkinButton.SkinButton)()
        B.SkinPictureFile = Pic(20, 10, Color.Blue)
        ' The handler disables the button from inside its own click, and the key handler must not
        ' set another state after raising the event.
        AddHandler B.ButtonClick, Sub(s, e) B.State = SkinButton.SkinButton.eStates.Disabled
        Fire(B, "OnKeyPress", New KeyPressEventArgs(Chr(Keys.Enter)))
        Assert.Equal(SkinButton.SkinButton.eStates.Disabled, B.State)
    End Sub

    <Fact>
    Public Sub SkinButton_DrawsTextInTheNewFontsize()
        Dim B = OnForm(Of SkinButton.SkinButton)()
        B.SkinPictureFile = Pic(60, 30, Color.White)
        B.Size = New Size(60, 30) : B.ButtonText = "W"
        Dim Ink = Function(Bm As Bitmap) Enumerable.Range(0, Bm.Width * Bm.Height).Count(Function(I) Bm.GetPixel(I Mod Bm.Width, I \ Bm.Width).GetBrightness < 0.5)
        Dim Small As Integer = Ink(Drawn(B))
        B.ButtonTextFontsize = 16
        Assert.True(Ink(Drawn(B)) > Small)
    End Sub

    <Fact>
    Public Sub SkinPicture_ClicksOnlyOnOpaquePixels()
        Dim P = OnForm(Of SkinPicture.SkinPicture)()
        ' The right half of the picture is transparent. A click at x 15 hits alpha 0 and is
        ' ignored, while a click at x 5 hits blue and raises PictureClick once.
        P.SkinPictureFile = Pic(20, 10, Color.Blue, 10)
        Dim Clicks As Integer = 0
        AddHandler P.PictureClick, Sub(s, e) Clicks += 1
        Fire(P, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 15, 5, 0))
        Assert.Equal(0, Clicks)
        Fire(P, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(1, Clicks)
    End Sub

    <Fact>
    Public Sub SkinLabel_RaisesHoveringOverItselfAndItsText()
        Dim L = OnForm(Of SkinLabel.SkinLabel)()
        L.Text = "Titel"
        Dim Senders As New List(Of Object)
        AddHandler L.Hovering, Sub(s, e) Senders.Add(s)
        Fire(L, "OnMouseHover", EventArgs.Empty)
        ' Controls(0) is the label's text child. A hover on it must also raise Hovering, with the
        ' label as sender rather than the child.
        Fire(L.Controls(0), "OnMouseHover", EventArgs.Empty)
        Assert.Equal({L, L}, Senders)
    End Sub

    <Fact>
    Public Sub SkinLabel_RaisesTextClickForClicksOnItsText()
        Dim L = OnForm(Of SkinLabel.SkinLabel)()
        L.Text = "Titel" : L.TextPosition = New Point(5, 7)
        Dim Clicks As New List(Of Point)
        AddHandler L.TextClick, Sub(s, e) Clicks.Add(CType(e, MouseEventArgs).Location)
        ' The click at (2, 3) on the text child is shifted by TextPosition (5, 7) into label
        ' coordinates, which gives (7, 10).
        Fire(L.Controls(0), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 2, 3, 0))
        Assert.Equal({New Point(7, 10)}, Clicks)
    End Sub

    <Fact>
    Public Sub SkinLabel_TickerStartsAgainASecondAfterItsPassage()
        Dim L = OnForm(Of SkinLabel.SkinLabel)()
        L.Width = 40 : L.Text = "Ein langer Titel"
        Dim Tick As MethodInfo = GetType(SkinLabel.SkinLabel).GetMethod("TickerTimer_Tick", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Ticks the scroll until the text's right edge, X plus its width, no longer passes the
        ' 40-pixel label, which leaves X negative.
        Do While L.TextPosition.X + L.GetTextWidth > L.Width
            Tick.Invoke(L, Nothing)
        Loop
        Assert.True(L.TextPosition.X < 0)
        ' After waiting past one second at the end of the passage, one more tick must put the text
        ' back at X 0.
        Threading.Thread.Sleep(1100)
        Tick.Invoke(L, Nothing)
        Assert.Equal(0, L.TextPosition.X)
    End Sub

End Class
