' Draws text through an inner Label over a transparent control that can show a bitmap loaded from
' a file path as its background. The font setters rebuild a Font from the stored name, size and
' style, then dispose the font they replace. The image, AutoSizeContainer and Multilined setters
' lay out the label in the same way. In multiline mode the label stretches over the whole control;
' otherwise it autosizes and is centred vertically. A timer switched by AutoTicker scrolls text
' wider than the control one pixel to the left per tick. Clicks, double-clicks and hovers on the
' control or its label come back out as this control's own events.
Imports System.ComponentModel

Partial Public Class SkinLabel

    Public Delegate Sub TextClickDelegate(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub TextMouseClickDelegate(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub TextDblClickDelegate(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub TextMouseDblClickDelegate(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub ForceBGRefreshDelegate(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub HoveringDelegate(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Const Version As String = "0.7"

    Private myLabel As Label
    ''' <summary>
    ''' Path of the last bitmap that loaded; the setter stores it only after a successful load.
    ''' </summary>
    Private myPicture As String = ""
    ''' <summary>
    ''' Bitmap shown as BackgroundImage. The control disposes it when it is replaced or cleared.
    ''' </summary>
    Private myBitmap As Bitmap = Nothing
    ''' <summary>
    ''' When true, loading an image resizes the control to the image and lays out the label again.
    ''' </summary>
    Private myAutoSizeContainer As Boolean = True
    Private myMultilined As Boolean = False

    ''' <summary>
    ''' Font last built from the three parts below. Each font setter builds a new one from the
    ''' stored parts plus its new value.
    ''' </summary>
    Private myFont As Font
    Private myTextFontname As String = "Microsoft Sans Serif"
    Private myTextFontsize As Single = 8
    Private myTextFontStyle As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular

    Private myAutoTicker As Boolean = False
    ''' <summary>
    ''' Time the scrolled text last reached its end. The tick waits 1000 ms after it before jumping
    ''' back.
    ''' </summary>
    Private myTickerTime As Date
    ''' <summary>
    ''' A Windows Forms timer starts disabled, so nothing scrolls until AutoTicker is set to true.
    ''' </summary>
    Private TickerTimer As Timer
    Public Event TextClick As TextClickDelegate
    Public Event TextMouseClick As TextMouseClickDelegate
    Public Event TextDblClick As TextDblClickDelegate
    Public Event TextMouseDblClick As TextMouseDblClickDelegate
    Public Event ForceBGRefresh As ForceBGRefreshDelegate
    Public Event Hovering As HoveringDelegate

    ''' <summary>
    ''' SupportsTransparentBackColor must be on before BackColor is set to Transparent, or that
    ''' assignment throws.
    ''' </summary>
    Public Sub New()
        Me.SetStyle(System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
        Me.UpdateStyles()
        Me.BackColor = Color.Transparent

        myFont = New Font(myTextFontname, myTextFontsize, myTextFontStyle)
        myLabel = New Label
        myLabel.Location = New Point(0, 0)
        myLabel.AutoSize = True
        myLabel.Text = ""
        myLabel.Font = myFont
        Me.Controls.Add(myLabel)
        ' The label covers most of the control, so resting on it counts as hovering too, and
        ' clicking it as clicking the control.
        AddHandler myLabel.MouseHover, AddressOf SkinLabel_MouseHover
        AddHandler myLabel.MouseClick, AddressOf SkinLabel_MouseClick
        AddHandler myLabel.MouseDoubleClick, AddressOf SkinLabel_MouseDoubleClick

        TickerTimer = New Timer
        ' One pixel per 80 ms tick: a text 100 pixels wider than the control takes about 8 seconds
        ' to scroll through.
        TickerTimer.Interval = 80
        AddHandler TickerTimer.Tick, AddressOf TickerTimer_Tick
    End Sub


    ''' <summary>
    ''' Runs on each tick while AutoTicker is on. Its empty parameter list is accepted by Visual
    ''' Basic's relaxed delegate conversion.
    ''' </summary>
    Private Sub TickerTimer_Tick()
        ' String comparison that is true for any non-empty text, so an empty label is never moved.
        If myLabel.Text > "" Then
            ' Scrolls only while the label's right edge lies past the control's right edge. Once
            ' a scrolled text fits, it starts again from the left edge a second later.
            If (myLabel.Location.X + myLabel.Width) > Me.Width Then
                myLabel.Location = New Point(myLabel.Location.X - 1, myLabel.Location.Y)
                ' Example with control width 100, label width 150 and X at -49: the right edge is
                ' 101, so the label moves to -50. The edge is then 100, so the time is stored. On
                ' later ticks the ElseIf branch waits out one second, then puts X back at 0.
                If (myLabel.Location.X + myLabel.Width) <= Me.Width Then     'reset Timer once every passage complete
                    myTickerTime = Now
                End If
                ' Writes only the milliseconds part (0 to 999) of the elapsed time to debug
                ' output.
                Debug.Print(CStr((Now - myTickerTime).Milliseconds))
            ElseIf myLabel.Location.X < 0 AndAlso (Now - myTickerTime).TotalMilliseconds > 1000 Then
                myLabel.Location = New Point(0, myLabel.Location.Y)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every click raises both events with the same arguments, TextClick first. A click on the
    ''' inner label is passed on in this control's coordinates.
    ''' </summary>
    Private Sub SkinLabel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ' Example: with the label at (0, 10), a click at (5, 3) on the label becomes (5, 13).
        If sender Is myLabel Then e = New MouseEventArgs(e.Button, e.Clicks, e.X + myLabel.Left, e.Y + myLabel.Top, e.Delta)
        RaiseEvent TextClick(Me, e)
        RaiseEvent TextMouseClick(Me, e)
    End Sub

    ''' <summary>
    ''' Handles hovers on both the control and the inner label, so either one raises Hovering.
    ''' </summary>
    Private Sub SkinLabel_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        RaiseEvent Hovering(Me, e)
    End Sub

    <Browsable(True)> _
    Public Property TextColor() As System.Drawing.Color
        Get
            ' Text colour lives only on the label; no field keeps a copy.
            Return myLabel.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myLabel.ForeColor = Value
        End Set
    End Property

    <Browsable(True)> _
    Public Property TextFontname() As String
        Get
            Return myTextFontname
        End Get
        Set(ByVal Value As String)
            ' The old font is kept so it can be disposed after the label switches. The identity
            ' check skips disposal if the label still holds the same instance.
            Dim OldFont As Font = myLabel.Font
            myFont = New Font(Value, myTextFontsize, myTextFontStyle)
            myLabel.Font = myFont
            If myLabel.Font IsNot OldFont Then OldFont.Dispose()
            myTextFontname = Value
        End Set
    End Property

    <Browsable(True)> _
    Public Property TextFontsize() As Single
        Get
            Return myTextFontsize
        End Get
        Set(ByVal Value As Single)
            ' An unusable size, such as zero or a negative value, makes the Font constructor throw
            ' before anything is assigned. The stored size and the label's font stay as they were,
            ' and the failure comes back as error 513.
            Try
                Dim OldFont As Font = myLabel.Font
                myFont = New Font(myTextFontname, Value, myTextFontStyle)
                myLabel.Font = myFont
                If myLabel.Font IsNot OldFont Then OldFont.Dispose()
                myTextFontsize = Value
            Catch ex As Exception
                Err.Raise(513, "SkinLabel", "Error: This buttontext-fontsize is invalid: " + Value.ToString)
            End Try
        End Set
    End Property

    <Browsable(True)> _
    Public Property TextFontStyle() As System.Drawing.FontStyle
        Get
            Return myTextFontStyle
        End Get
        Set(ByVal Value As System.Drawing.FontStyle)
            Dim OldFont As Font = myLabel.Font
            myFont = New Font(myTextFontname, myTextFontsize, Value)
            myLabel.Font = myFont
            If myLabel.Font IsNot OldFont Then OldFont.Dispose()
            myTextFontStyle = Value
        End Set
    End Property

    <Browsable(True)> _
    Public Overrides Property Text() As String       'overrides Inherited Property
        Get
            Return myLabel.Text
        End Get
        Set(ByVal Value As String)
            ' An autosized label widens with its text, and that width is what the ticker compares
            ' against the control.
            myLabel.Text = Value
        End Set
    End Property

    <Browsable(True)> _
    Public Property TextPosition() As System.Drawing.Point
        Get
            Return myLabel.Location
        End Get
        Set(ByVal Value As System.Drawing.Point)
            ' The ticker keeps moving the label from wherever it is placed here.
            myLabel.Location = Value
        End Set
    End Property

    <Browsable(True)> _
    Public Property AutoTicker() As Boolean
        Get
            Return myAutoTicker
        End Get
        Set(ByVal Value As Boolean)
            myAutoTicker = Value
            ' Turning it off stops the timer and leaves the label at its current scroll position.
            TickerTimer.Enabled = Value
        End Set
    End Property


    <Browsable(True)> _
    Public Property ContainerImage() As String
        Get
            Return myPicture
        End Get
        Set(ByVal Value As String)
            ' An empty path removes the background and disposes the owned bitmap.
            If Value = "" Then
                Me.BackgroundImage = Nothing
                If myBitmap IsNot Nothing Then
                    myBitmap.Dispose()
                    myBitmap = Nothing
                End If
            Else
                Try
                    Dim OldBitmap As Bitmap = myBitmap
                    ' Throws if the file is missing or is not an image. The catch re-raises the
                    ' failure as error 513, and the old bitmap stays shown because it is disposed
                    ' only after this succeeds.
                    myBitmap = New Bitmap(Value)
                    Me.BackgroundImage = myBitmap
                    ' Disposed only after the new bitmap is on screen, so the control never shows
                    ' a disposed image.
                    If OldBitmap IsNot Nothing Then OldBitmap.Dispose()
                    myPicture = Value
                    If myAutoSizeContainer Then
                        Me.Width = Me.BackgroundImage.Width
                        Me.Height = Me.BackgroundImage.Height
                        If myMultilined Then
                            myLabel.AutoSize = False
                            myLabel.SetBounds(0, 0, Me.Width, Me.Height)
                        Else
                            myLabel.AutoSize = True
                            ' Example: height 40 and label height 13 give 13.5. The implicit
                            ' conversion to Integer rounds half to even, so the label sits at Y =
                            ' 14.
                            myLabel.Location = New Point(0, (Me.Height / 2 - myLabel.Height / 2))
                        End If
                    End If
                Catch ex As Exception
                    Err.Raise(513, "SkinLabel", "Error: Could not load picture: " + Value)
                End Try
            End If
        End Set
    End Property

    <Browsable(True)> _
    Public Property AutoSizeContainer() As Boolean
        Get
            Return myAutoSizeContainer
        End Get
        Set(ByVal Value As Boolean)
            myAutoSizeContainer = Value
            ' Only turning it on with a bitmap loaded resizes the control. Turning it off keeps
            ' the current size.
            If myAutoSizeContainer AndAlso myBitmap IsNot Nothing Then
                Me.Width = myBitmap.Width
                Me.Height = myBitmap.Height
                If myMultilined Then
                    myLabel.AutoSize = False
                    myLabel.SetBounds(0, 0, Me.Width, Me.Height)
                Else
                    myLabel.AutoSize = True
                    myLabel.Location = New Point(0, (Me.Height / 2 - myLabel.Height / 2))
                End If
            End If
        End Set
    End Property

    <Browsable(True)> _
    Public Property Multilined() As Boolean
        Get
            Return myMultilined
        End Get
        Set(ByVal Value As Boolean)
            myMultilined = Value
            ' Uses the control's current size, whether or not a bitmap is loaded.
            If myMultilined Then
                myLabel.AutoSize = False
                myLabel.SetBounds(0, 0, Me.Width, Me.Height)
            Else
                myLabel.AutoSize = True
                myLabel.Location = New Point(0, (Me.Height / 2 - myLabel.Height / 2))
            End If
        End Set
    End Property

    Public Function GetTextWidth() As Integer
        ' For an autosized label this is the width of the rendered text; in multiline mode it is
        ' the control's width.
        Return myLabel.Width
    End Function

    Private Sub SkinLabel_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        ' Same translation to control coordinates as a single click.
        If sender Is myLabel Then e = New MouseEventArgs(e.Button, e.Clicks, e.X + myLabel.Left, e.Y + myLabel.Top, e.Delta)
        RaiseEvent TextDblClick(Me, e)
        RaiseEvent TextMouseDblClick(Me, e)
    End Sub

    Private Sub InvalidateMe()
        ' ForceBGRefresh is raised before this control's repaint is queued.
        RaiseEvent ForceBGRefresh(Me, New EventArgs)
        Me.Invalidate()
    End Sub

End Class
