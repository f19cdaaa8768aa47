''' <summary>
''' A button control that draws one of five state bitmaps, plus optional centred text, over a
''' see-through background. Setting SkinPictureFile loads those bitmaps from sibling files whose
''' names are built from a base name, a state postfix and the extension. If a state file is missing,
''' another image is used in its place. Mouse, focus and key handlers move myState between states
''' and call InvalidateMe, which repaints and raises ButtonForceBGRefresh so the host can redraw
''' what lies behind. Clicks count only where the current state's bitmap has a pixel with nonzero
''' alpha, so its transparent areas ignore input.
''' </summary>
Public Class SkinButton

#Region "Delegates"
    Public Delegate Sub ButtonClickDelegate(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub ButtonMouseClickDelegate(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Delegate Sub ButtonDblClickDelegate(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub ButtonMouseDblClickDelegate(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Delegate Sub ButtonKeyPressDelegate(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    ''' <summary>
    ''' Raised by every InvalidateMe call, so a container can repaint the area behind this
    ''' transparent control before the button redraws.
    ''' </summary>
    Public Delegate Sub ButtonForceBGRefreshEventHandler()
#End Region

    Public Const Version As String = "1.0"

    ''' <summary>
    ''' These postfixes go between the base name and the extension, so "skin.png" with "_hovered"
    ''' loads "skin_hovered.png". They are read only while SkinPictureFile is being set, so change
    ''' them before setting the file.
    ''' </summary>
    Public StandardPicPostfix As String = ""
    Public DisabledPicPostfix As String = "_disabled"
    Public HoveredPicPostfix As String = "_hovered"
    Public FocusedPicPostfix As String = "_focused"
    Public PressedPicPostfix As String = "_pressed"

    Private Const WS_EX_TRANSPARENT As Integer = 32
    Private Const KeyPressedWaitTime As Integer = 60 'Time in ms to keep the image active after a button press using the keybord

    ''' <summary>
    ''' Chooses both the bitmap that is painted and the bitmap used for hit testing, and Disabled
    ''' makes every input handler return early.
    ''' </summary>
    Private myState As eStates = eStates.Standard
    Private mySkinPictureBase As String = ""
    Private mySkinPictureFile As String = ""
    Private myTColor As Color = Color.Red
    Private myUseTColor As Boolean = True
    Private myButtonText As String = ""
    Private myStandardPic As Bitmap
    Private myDisabledPic As Bitmap
    Private myHoveredPic As Bitmap
    Private myFocusedPic As Bitmap
    Private myPressedPic As Bitmap
    ''' <summary>
    ''' Holds the extension including its dot (for example ".bmp"), or an empty string when the file
    ''' name has no dot.
    ''' </summary>
    Private FilenameEnding As String = ""
    ''' <summary>
    ''' Tracks whether the mouse is inside the control, whatever the state, so that leaving Focused
    ''' or Pressed can return to Hovered rather than Standard.
    ''' </summary>
    Private myIsHovered As Boolean = False
    Private mySupportsFocusing As Boolean = False
    Private myUseKeysForClick As Boolean = True
    ''' <summary>
    ''' Set when the standard image loads and again on each paint from the image actually drawn, and
    ''' reset to 0 when no picture is loaded.
    ''' </summary>
    Private mySkinPictureWidth As Integer = 0
    Private mySkinPictureHeight As Integer = 0
    Private mySpecialEffect As eSpecialEffects = eSpecialEffects.None
    Private myButtonTextFontname As String = "Microsoft Sans Serif"
    Private myButtonTextFontsize As Single = 8
    Private myButtonTextFontStyle As FontStyle = FontStyle.Regular
    Private myButtonTextColor As Color = Color.Black
    ''' <summary>
    ''' The font, format and brush are kept and reused for every paint. The font setters replace
    ''' BTFont and dispose the old one, and ButtonTextColor recolours the brush in place.
    ''' </summary>
    Private BTFont As Font = New Font(myButtonTextFontname, myButtonTextFontsize)
    Private BTSF As StringFormat = New StringFormat(StringFormatFlags.MeasureTrailingSpaces)
    Private BTBrush As SolidBrush = New SolidBrush(myButtonTextColor)

#Region "Events"
    Public Event ButtonClick As ButtonClickDelegate
    Public Event ButtonMouseClick As ButtonMouseClickDelegate
    Public Event ButtonDblClick As ButtonDblClickDelegate
    Public Event ButtonMouseDblClick As ButtonMouseDblClickDelegate
    Public Event ButtonKeyPress As ButtonKeyPressDelegate
    Public Event ButtonForceBGRefresh As ButtonForceBGRefreshEventHandler
#End Region

    Public Sub New()
        InitializeComponent()
        ' A control must have SupportsTransparentBackColor before its BackColor can be set to
        ' Color.Transparent, otherwise WinForms rejects that colour.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.UpdateStyles()

        Me.BackColor = Color.Transparent

        ' Centres the text on both axes within the rectangle passed to DrawString during painting.
        BTSF.Alignment = StringAlignment.Center
        BTSF.LineAlignment = StringAlignment.Center
    End Sub

#Region "CreateParams"
    ''' <summary>
    ''' Redefine CreateParams to set the WS_EX_TRANSPARENT flag
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim CP As CreateParams = MyBase.CreateParams
            ' ORs the transparent extended window style into the base parameters so windows below
            ' are painted first, and together with the empty OnPaintBackground the control shows
            ' what lies behind it.
            CP.ExStyle = CP.ExStyle Or WS_EX_TRANSPARENT
            Return CP
        End Get
    End Property
#End Region


#Region "OnPaint"
    Private Sub SkinButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim MySkinPic As Bitmap
        With e.Graphics
            ' With no picture file loaded nothing is painted at all, not even the button text.
            If mySkinPictureFile = "" Then
            Else
                ' Reads State, which returns myState. Because of the load fallbacks, a missing
                ' state file simply draws the standard (or hovered) image here.
                Select Case State
                    Case eStates.Standard
                        MySkinPic = myStandardPic
                    Case eStates.Disabled
                        MySkinPic = myDisabledPic
                    Case eStates.Hovered
                        MySkinPic = myHoveredPic
                    Case eStates.Focused
                        MySkinPic = myFocusedPic
                    Case eStates.Pressed
                        MySkinPic = myPressedPic
                End Select

                .DrawImage(MySkinPic, 0, 0)
                ' Picture dimensions follow the image just drawn, so SkinPictureWidth and
                ' SkinPictureHeight reflect the last painted state's bitmap.
                mySkinPictureWidth = MySkinPic.Width
                mySkinPictureHeight = MySkinPic.Height

                If Not myButtonText = "" Then
                    Dim myRectangle As Rectangle
                    ' While pressed with PositionChange, the text rectangle shifts one pixel right
                    ' and down. On an 80x24 control the text centre moves from (40,12) to (41,13),
                    ' giving a pushed-in look.
                    If mySpecialEffect = eSpecialEffects.PositionChange And myState = eStates.Pressed Then
                        myRectangle = New Rectangle(1, 1, Me.Width, Me.Height)
                    Else
                        myRectangle = New Rectangle(0, 0, Me.Width, Me.Height)
                    End If
                    .DrawString(myButtonText, BTFont, BTBrush, myRectangle, BTSF)
                End If
            End If
        End With
    End Sub
#End Region


#Region "Class Events"
    Private Sub SkinButton_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ' The click point is hit tested against the current state's bitmap, and both ButtonClick
        ' and ButtonMouseClick are raised with the same mouse arguments.
        If IsPixelClickable(e.X, e.Y) And myState <> eStates.Disabled Then
            RaiseEvent ButtonClick(Me, e)
            RaiseEvent ButtonMouseClick(Me, e)
        End If
    End Sub

    Private Sub SkinButton_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        ' Same rule as the single click: transparent pixels and the Disabled state do not raise
        ' ButtonDblClick.
        If IsPixelClickable(e.X, e.Y) And myState <> eStates.Disabled Then
            RaiseEvent ButtonDblClick(Me, e)
        End If
    End Sub

    Private Sub SkinButton_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Focus changes the image only when SupportsFocusing is set, and only from Standard or
        ' Hovered, so Pressed and Disabled keep their look.
        If mySupportsFocusing Then
            If myState = eStates.Standard Or myState = eStates.Hovered Then
                myState = eStates.Focused
                InvalidateMe()
            End If
        End If
    End Sub

    Private Sub SkinButton_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        If mySupportsFocusing Then
            ' Only a Focused button reverts, going back to Hovered or Standard according to
            ' whether the mouse is still inside.
            If myState = eStates.Focused Then
                If myIsHovered Then
                    myState = eStates.Hovered
                Else
                    myState = eStates.Standard
                End If
                InvalidateMe()
            End If
        End If
    End Sub

    Private Sub SkinButton_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If myState = eStates.Disabled Then Return

        ' ButtonKeyPress is raised for every key while the button is enabled, even when
        ' UseKeysForClick is off.
        RaiseEvent ButtonKeyPress(Me, e)

        If Not UseKeysForClick Then Return

        ' Chr(Keys.Enter) is the carriage-return character (13), so Enter and the space bar both
        ' act as a click.
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = " " Then
            myState = eStates.Pressed
            InvalidateMe()
            RaiseEvent ButtonClick(Me, New System.EventArgs)

            ' The loop pumps messages with DoEvents so the pressed image actually paints and stays
            ' visible for about KeyPressedWaitTime ms. Other events, including ButtonClick
            ' handlers, can run during this wait.
            Dim StartTime As Date = Now
            Dim WaitTime As TimeSpan

            Do 'Wait part
                Application.DoEvents()
                WaitTime = Now - StartTime
            Loop While WaitTime.Milliseconds <= KeyPressedWaitTime

            ' A ButtonClick handler that disabled the button keeps it disabled.
            If myState = eStates.Disabled Then Return
            ' After the key press the state settles by the same rule as MouseUp: Focused when
            ' focusing is supported, otherwise Hovered or Standard from the hover flag.
            If mySupportsFocusing Then
                myState = eStates.Focused
            Else
                If myIsHovered Then
                    myState = eStates.Hovered
                Else
                    myState = eStates.Standard
                End If
            End If
            InvalidateMe()
        End If
    End Sub

    Private Sub SkinButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        myIsHovered = True
        ' Entering only promotes Standard to Hovered. Focused, Pressed and Disabled keep their
        ' image, though the hover flag is still recorded for later.
        If myState = eStates.Standard Then
            myState = eStates.Hovered
            InvalidateMe()
        End If
    End Sub

    Private Sub SkinButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        myIsHovered = False
        ' Leaving only demotes Hovered, so a Focused button keeps its focused image after the
        ' mouse leaves.
        If myState = eStates.Hovered Then
            myState = eStates.Standard
            InvalidateMe()
        End If
    End Sub

    Private Sub SkinButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If myState = eStates.Disabled Then Return
        ' A press on a transparent pixel does nothing, so the pressed image appears only for hits
        ' on visible parts of the skin.
        If Not IsPixelClickable(e.X, e.Y) Then Return

        myState = eStates.Pressed
        InvalidateMe()
    End Sub

    Private Sub SkinButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If myState = eStates.Disabled Then Return
        ' Release always leaves Pressed, whether or not the press started on an opaque pixel or
        ' the pointer is still over the control. Only Disabled is left untouched.
        If mySupportsFocusing Then
            myState = eStates.Focused
        Else
            If myIsHovered Then
                myState = eStates.Hovered
            Else
                myState = eStates.Standard
            End If
        End If
        InvalidateMe()
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' With of the skinpicture. This property is used to define your container
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public ReadOnly Property SkinPictureWidth() As Integer
        Get
            ' Stays 0 until a standard image has loaded, and returns to 0 after a failed load or
            ' an empty file name.
            Return mySkinPictureWidth
        End Get
    End Property
    ''' <summary>
    ''' Height of the skinpicture. This property is used to define your container
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public ReadOnly Property SkinPictureHeight() As Integer
        Get
            Return mySkinPictureHeight
        End Get
    End Property
    ''' <summary>
    ''' Sets a special effect, such as moving the buttontext when the button is pressed
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property SpecialEffect() As eSpecialEffects
        Get
            Return mySpecialEffect
        End Get
        Set(ByVal value As eSpecialEffects)
            ' Repaints at once so the text offset matches the new effect if the button is
            ' currently pressed.
            mySpecialEffect = value
            InvalidateMe()
        End Set
    End Property
    ''' <summary>
    ''' Font color of the buttontext
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property ButtonTextColor() As Color
        Get
            Return myButtonTextColor
        End Get
        Set(ByVal value As Color)
            myButtonTextColor = value
            BTBrush.Color = value
            InvalidateMe()
        End Set
    End Property
    ''' <summary>
    ''' Fontname of the buttontext
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property ButtonTextFontname() As String
        Get
            Return myButtonTextFontname
        End Get
        Set(ByVal value As String)
            myButtonTextFontname = value
            ' The new font is built before the old one is disposed, so painting never sees a
            ' disposed BTFont once construction succeeds.
            Dim OldFont As Font = BTFont
            BTFont = New Font(myButtonTextFontname, myButtonTextFontsize, myButtonTextFontStyle)
            OldFont.Dispose()
            InvalidateMe()
        End Set
    End Property
    ''' <summary>
    ''' Fontsize of the buttontext
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property ButtonTextFontsize() As Single
        Get
            Return myButtonTextFontsize
        End Get
        Set(ByVal value As Single)
            ' Font construction throws for sizes such as 0 or negatives. The catch turns that into
            ' a raised error, so the line storing myButtonTextFontsize is not reached and the old
            ' size and font remain.
            Try
                Dim OldFont As Font = BTFont
                BTFont = New Font(myButtonTextFontname, value, myButtonTextFontStyle)
                OldFont.Dispose()
            Catch ex As Exception
                Err.Raise(513, "SkinButton", "Error: This buttontext-fontsize is invalid: " & value.ToString)
            End Try
            myButtonTextFontsize = value
            InvalidateMe()
        End Set
    End Property
    ''' <summary>
    ''' Style of the buttontext font
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property ButtonTextFontStyle() As FontStyle
        Get
            Return myButtonTextFontStyle
        End Get
        Set(ByVal value As FontStyle)
            myButtonTextFontStyle = value
            Dim OldFont As Font = BTFont
            BTFont = New Font(myButtonTextFontname, myButtonTextFontsize, myButtonTextFontStyle)
            OldFont.Dispose()
            InvalidateMe()
        End Set
    End Property
    ''' <summary>
    ''' Sets the flag which indicates if the button supports focus when clicked
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property SupportsFocusing() As Boolean
        Get
            Return mySupportsFocusing
        End Get
        Set(ByVal value As Boolean)
            ' Read by the focus, mouse-up and key handlers. Changing it neither repaints nor
            ' changes the current state.
            mySupportsFocusing = value
        End Set
    End Property
    ''' <summary>
    ''' Sets whether the button should be clicked when the space or enter key is pressed when it has the focus
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property UseKeysForClick() As Boolean
        Get
            Return myUseKeysForClick
        End Get
        Set(ByVal value As Boolean)
            ' Only the Enter/space click in the KeyPress handler depends on this; ButtonKeyPress
            ' is raised either way.
            myUseKeysForClick = value
        End Set
    End Property
    ''' <summary>
    ''' Set or get the state of the button. When setting the new state, the button is automatically redrawn
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property State() As eStates
        Get
            Return myState
        End Get
        Set(ByVal value As eStates)
            ' Any state is accepted without checks. Setting Disabled here is the only way to block
            ' input, because the Enabled property of the control is not consulted.
            myState = value
            InvalidateMe()
        End Set
    End Property
    ''' <summary>
    ''' Image to be used for the buttons
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property SkinPictureFile() As String
        Get
            Return mySkinPictureFile
        End Get
        Set(ByVal value As String)
            mySkinPictureFile = value
            If mySkinPictureFile <> "" Then
                ' Splits at the last dot. For example, "img\skin.bmp" gives FilenameEnding ".bmp"
                ' and base "img\skin", while a name without a dot becomes the whole base with an
                ' empty extension.
                Dim intDotPos As Integer = InStrRev(mySkinPictureFile, ".")
                If intDotPos = 0 Then
                    FilenameEnding = ""
                    mySkinPictureBase = mySkinPictureFile
                Else
                    FilenameEnding = Mid(mySkinPictureFile, intDotPos) 'Globale Variable
                    mySkinPictureBase = Strings.Left(mySkinPictureFile, intDotPos - 1) 'Globale Variable
                End If

                ' The images of a previous file are freed; nothing draws them if this one fails.
                If myStandardPic IsNot Nothing Then myStandardPic.Dispose()
                If myFocusedPic IsNot Nothing Then myFocusedPic.Dispose()
                If myHoveredPic IsNot Nothing Then myHoveredPic.Dispose()
                If myPressedPic IsNot Nothing Then myPressedPic.Dispose()
                If myDisabledPic IsNot Nothing Then myDisabledPic.Dispose()

                Try
                    ' The standard image is mandatory. If it fails, the file name and sizes are
                    ' cleared, an error is raised and the other state images are not loaded.
                    myStandardPic = New Bitmap(mySkinPictureBase & StandardPicPostfix & FilenameEnding)
                    If myUseTColor Then
                        ' MakeTransparent sets the alpha of every pixel in the chosen colour to 0,
                        ' and IsPixelClickable then treats those pixels as not clickable.
                        myStandardPic.MakeTransparent(myTColor)
                    End If
                    mySkinPictureWidth = myStandardPic.Width
                    mySkinPictureHeight = myStandardPic.Height
                Catch ex As Exception
                    mySkinPictureFile = ""
                    mySkinPictureWidth = 0
                    mySkinPictureHeight = 0
                    Err.Raise(513, "SkinButton", "Error: Could not load SkinButton-picture: " & mySkinPictureBase & StandardPicPostfix & FilenameEnding)
                    Exit Property
                End Try

                Try
                    myHoveredPic = New Bitmap(mySkinPictureBase & HoveredPicPostfix & FilenameEnding)
                    If myUseTColor Then
                        myHoveredPic.MakeTransparent(myTColor)
                    End If
                Catch ex As Exception
                    ' A missing hovered file makes the hovered state reuse the standard bitmap
                    ' object itself.
                    myHoveredPic = myStandardPic
                End Try

                Try
                    myFocusedPic = New Bitmap(mySkinPictureBase & FocusedPicPostfix & FilenameEnding)
                    If myUseTColor Then
                        myFocusedPic.MakeTransparent(myTColor)
                    End If
                Catch ex As Exception
                    ' The focused state falls back to the hovered image, which may itself already
                    ' be the standard bitmap.
                    myFocusedPic = myHoveredPic
                End Try

                Try
                    myPressedPic = New Bitmap(mySkinPictureBase & PressedPicPostfix & FilenameEnding)
                    If myUseTColor Then
                        myPressedPic.MakeTransparent(myTColor)
                    End If
                Catch ex As Exception
                    myPressedPic = myStandardPic
                End Try

                Try
                    myDisabledPic = New Bitmap(mySkinPictureBase & DisabledPicPostfix & FilenameEnding)
                    If myUseTColor Then
                        myDisabledPic.MakeTransparent(myTColor)
                    End If
                Catch ex As Exception
                    myDisabledPic = myStandardPic
                End Try
            Else
                ' An empty file name frees every image and zeroes the sizes, after which painting
                ' draws nothing and no pixel is clickable.
                If myStandardPic IsNot Nothing Then myStandardPic.Dispose()
                If myFocusedPic IsNot Nothing Then myFocusedPic.Dispose()
                If myHoveredPic IsNot Nothing Then myHoveredPic.Dispose()
                If myPressedPic IsNot Nothing Then myPressedPic.Dispose()
                If myDisabledPic IsNot Nothing Then myDisabledPic.Dispose()
                mySkinPictureWidth = 0
                mySkinPictureHeight = 0
            End If
        End Set
    End Property
    ''' <summary>
    ''' Color of the picture which should be ignored (hidden)
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property TransparencyColor() As Color
        Get
            Return myTColor
        End Get
        Set(ByVal value As Color)
            ' The transparency colour and its flag are read only while SkinPictureFile loads, so
            ' set them before the file for them to take effect.
            myTColor = value
        End Set
    End Property
    ''' <summary>
    ''' Set or get flag if the transparency-color should be used
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property UseTransparencyColor() As Boolean
        Get
            Return myUseTColor
        End Get
        Set(ByVal value As Boolean)
            myUseTColor = value
        End Set
    End Property
    ''' <summary>
    ''' Buttontext which is displayed on the button
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property ButtonText() As String
        Get
            Return myButtonText
        End Get
        Set(ByVal value As String)
            ' No repaint is requested here, so new text appears at the next paint, for example on
            ' the next state change.
            myButtonText = value
        End Set
    End Property
#End Region

#Region "Functions"
    ''' <summary>
    ''' Checks if the pixel (x,y) of the current skinpicture isnt transparent
    ''' </summary>
    Private Function IsPixelClickable(ByVal X As Integer, ByVal Y As Integer) As Boolean
        Dim MySkinPic As Bitmap
        ' Disabled falls into Case Else, and the function exits returning the default False, so a
        ' disabled button has no clickable pixels.
        Select Case myState
            Case eStates.Standard
                MySkinPic = myStandardPic
            Case eStates.Hovered
                MySkinPic = myHoveredPic
            Case eStates.Focused
                MySkinPic = myFocusedPic
            Case eStates.Pressed
                MySkinPic = myPressedPic
            Case Else
                Exit Function
        End Select

        If MySkinPic Is Nothing OrElse mySkinPictureFile = "" Then Return False
        ' Points outside the bitmap are not clickable even when inside the control. With a 64x32
        ' bitmap, X = 64 or Y = 32 returns False.
        If X < 0 Or X > MySkinPic.Width - 1 Then Return False
        If Y < 0 Or Y > MySkinPic.Height - 1 Then Return False
        ' Only fully transparent pixels (alpha 0) reject input, so partly transparent pixels still
        ' count as part of the button.
        Return MySkinPic.GetPixel(X, Y).A <> 0
    End Function

    ''' <summary>
    ''' Redraw Paint-event
    ''' </summary>
    Private Sub InvalidateMe()
        ' Invalidate queues a repaint, and the event lets the host refresh the background that the
        ' transparent control relies on.
        Me.Invalidate()
        RaiseEvent ButtonForceBGRefresh()
    End Sub
#End Region

    ''' <summary>
    ''' Painting no background keeps areas outside the bitmap showing what lies behind, matching the
    ''' transparent style set in CreateParams.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
    End Sub


#Region "Enumerations"
    ''' <summary>
    ''' Possible states for a button
    ''' </summary>
    Enum eStates
        ''' <summary>
        ''' Each value picks one bitmap in paint and hit testing, and Disabled additionally makes
        ''' the input handlers ignore the mouse and keys.
        ''' </summary>
        Standard = 0
        Disabled = 1
        Hovered = 2
        Focused = 3
        Pressed = 4
    End Enum
    ''' <summary>
    ''' Besondere Effekte ein/ausschalten.
    ''' </summary>
    Enum eSpecialEffects
        None = 0
        ''' <summary>
        ''' Used only in paint, where it offsets the text by one pixel while the button is Pressed.
        ''' </summary>
        PositionChange = 1
    End Enum
#End Region

End Class
