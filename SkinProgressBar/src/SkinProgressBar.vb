' Draws a skinned progress bar or slider from up to five image files: a background, a bar picture
' shown only up to the current value, a foreground, and an optional knob with normal and hovered
' forms. A percentage from 0 to 100 maps onto the line between MinPosition and MaxPosition.
' CalculateChange does this for mouse input and the Paint handler for drawing, so both must keep
' the same orientation rules. Two values are kept: myValue, the committed Value, and myProgress,
' the drawn position, which may be rounded down to VisualStep and alone follows the mouse during a
' smooth drag. The mouse handlers share IsMouseDown to decide when a drag commits, and repaints
' are requested through InvalidateMe, which raises ForceBGRefresh first.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing


Partial Public Class SkinProgressBar : Inherits PictureBox
    ' Version History:
    ' 0.9 first public version

    Public Const Version As String = "0.9"

    ''' <summary>
    ''' Extended window style that lets windows beneath this one paint first; with the empty
    ''' OnPaintBackground, pixels not covered by a picture show what lies behind the control.
    ''' </summary>
    Private Const WS_EX_TRANSPARENT As Integer = &H20

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim result As CreateParams = MyBase.CreateParams
            result.ExStyle = result.ExStyle Or WS_EX_TRANSPARENT
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Left empty so no background colour is painted; the pictures drawn in Paint supply everything
    ''' visible.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Private Sub SkinProgressBar_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ' Every click, of any button, is forwarded under two event names with the same arguments,
        ' whether or not the bar is changeable.
        RaiseEvent PBClick(sender, e)
        RaiseEvent PBMouseClick(sender, e)
    End Sub

    'when mouse is pressed down in pb
    Private Sub SkinProgressBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If Not e.Button = Windows.Forms.MouseButtons.Left Then Exit Sub
        ' A bar that is not changeable takes no value from the mouse.
        If Not myIsChangeable Then Exit Sub

        ' Set before CalculateChange so that, with SmoothMoveEnabled, the press only moves the
        ' drawn position and the value commits on release; without smooth move this press commits
        ' at once and later moves are ignored.
        IsMouseDown = True
        CalculateChange(New Point(e.X, e.Y))
    End Sub

    Private Sub SkinProgressBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' During a smooth drag each move updates the drawn position and raises ChangeSmoothed,
        ' while Value and Change wait for MouseUp.
        If mySmoothMoveEnabled And IsMouseDown Then
            CalculateChange(New Point(e.X, e.Y), True)
        End If
        ' The knob shows its hovered picture while the mouse is over it.
        Dim Hovered As Boolean = myShowButton And myHasButton AndAlso New Rectangle(myButtonPosition, myBMButtonNormal.Size).Contains(e.Location)
        ' The test above uses the knob position stored by the last Paint and the normal picture's
        ' size, and AndAlso keeps it from touching the knob bitmap when no button picture is set;
        ' a repaint is requested only when the hover state flips.
        If Not Hovered = myButtonHovered Then myButtonHovered = Hovered : InvalidateMe()
    End Sub

    Private Sub SkinProgressBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If Not e.Button = Windows.Forms.MouseButtons.Left Then Exit Sub

        ' Cleared before CalculateChange so that the call below takes its commit branch, setting
        ' Value and raising Change.
        IsMouseDown = False

        If mySmoothMoveEnabled = True And myIsChangeable Then CalculateChange(New Point(e.X, e.Y))

    End Sub

    Private Sub SkinProgressBar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' Leaving the control produces no MouseMove outside the knob, so the hovered picture is
        ' dropped here.
        If myButtonHovered Then myButtonHovered = False : InvalidateMe()
    End Sub

    Private Sub SkinProgressBar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The point of myProgress on the line from MinPosition to MaxPosition, mapped as in
        ' CalculateChange: 0 lies at MinPosition in horizontal mode and at MaxPosition (bottom) in
        ' vertical mode; Reversed swaps the ends.
        Dim Share As Single = myProgress / 100
        ' Share becomes the fraction measured from MinPosition: horizontal keeps it unless
        ' Reversed, vertical flips it unless Reversed. Example: vertical, not reversed,
        ' MinPosition.Y 10, MaxPosition.Y 210, progress 75 gives Share 0.25 and Pos.Y 60.
        If (myMode = eMode.eHorizontal) = myReversed Then Share = 1 - Share
        Dim Pos As New Point(myMinPosition.X + CInt(Share * (myMaxPosition.X - myMinPosition.X)), myMinPosition.Y + CInt(Share * (myMaxPosition.Y - myMinPosition.Y)))
        ' The bar shows only between the 0 end and that point.
        Dim BarRect As Rectangle
        If myMode = eMode.eHorizontal Then
            ' Example: MinPosition.X 10, MaxPosition.X 110, progress 25 gives Pos.X 35 and a bar
            ' from 10 to 35; when reversed, Pos.X is 85 and the bar runs from 85 to 110, always
            ' over the full height.
            BarRect = Rectangle.FromLTRB(If(myReversed, Pos.X, myMinPosition.X), 0, If(myReversed, myMaxPosition.X, Pos.X), Me.Height)
        Else
            ' Vertical bars span the full width and fill from Pos.Y down to MaxPosition.Y, or from
            ' MinPosition.Y down to Pos.Y when reversed.
            BarRect = Rectangle.FromLTRB(0, If(myReversed, myMinPosition.Y, Pos.Y), Me.Width, If(myReversed, Pos.Y, myMaxPosition.Y))
        End If

        With e.Graphics
            ' Layers are drawn back to front; an unset picture name compares equal to an empty
            ' string, so that layer is skipped.
            If myPictureBackground <> "" Then .DrawImage(myBMBackground, 0, 0)
            ' Source and destination are the same rectangle, so the bar picture is cut to the
            ' filled part rather than stretched, and its pixels line up with the control's from
            ' the top left corner.
            If myPictureBar <> "" Then .DrawImage(myBMBar, BarRect, BarRect, GraphicsUnit.Pixel)
            If myPictureForeground <> "" Then .DrawImage(myBMForeground, 0, 0)
            ' The knob is centred on the point.
            If myShowButton And myHasButton Then
                Dim Knob As Bitmap = If(myButtonHovered And myPictureButtonHovered <> "", myBMButtonHovered, myBMButtonNormal)
                ' Stored so MouseMove can hit-test the knob where it was last drawn.
                myButtonPosition = New Point(Pos.X - Knob.Width \ 2, Pos.Y - Knob.Height \ 2)
                .DrawImage(Knob, myButtonPosition)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Turns a mouse point into a percentage on the MinPosition to MaxPosition line, the inverse of
    ''' the mapping in Paint. It then commits the value when no smooth drag is running, raises
    ''' ChangeSmoothed when asked, applies VisualStep and repaints.
    ''' </summary>
    Private Sub CalculateChange(ByVal Pos As Point, Optional ByVal RaiseEventChangeSmoothed As Boolean = False)
        ' calculate new value between 0.00...100.00
        If myMode = eMode.eHorizontal Then
            ' Points at or beyond either end clamp to 0 or 100; when MaxPosition is not past
            ' MinPosition on this axis, every point lands in one of these two branches, so the
            ' division never meets a zero or negative span.
            If Pos.X <= myMinPosition.X Then
                myProgress = 0.0
            ElseIf Pos.X >= myMaxPosition.X Then
                myProgress = 100.0
            Else
                ' Example: MinPosition.X 10, MaxPosition.X 110, click at X 35 gives 25, or 75 when
                ' Reversed.
                myProgress = CType(CType(Pos.X - myMinPosition.X, Double) / CType(myMaxPosition.X - myMinPosition.X, Double) * 100.0, Single)
            End If

            If myReversed = True Then
                myProgress = 100.0 - myProgress
            End If
        Else
            If Pos.Y <= myMinPosition.Y Then
                myProgress = 0.0
            ElseIf Pos.Y >= myMaxPosition.Y Then
                myProgress = 100.0
            Else
                myProgress = CType(CType(Pos.Y - myMinPosition.Y, Double) / CType(myMaxPosition.Y - myMinPosition.Y, Double) * 100.0, Single)
            End If

            ' Vertical is inverted unless Reversed, so 0 lies at MaxPosition.Y, the lower end when
            ' it is the larger Y: MinPosition.Y 10, MaxPosition.Y 210, click at Y 60 gives 25,
            ' then 75.
            If myReversed = False Then
                myProgress = 100.0 - myProgress
            End If
        End If

        ' Not applies after the comparison, so this reads "no button held, or smooth move off".
        ' The Value setter runs under the same condition and already rounds myProgress to
        ' VisualStep, so Change reports the rounded figure while Value keeps the exact one: 47.3
        ' with a step of 10 stores 47.3 and raises Change with 40.
        If Not IsMouseDown = True Or SmoothMoveEnabled = False Then
            Value = myProgress
            RaiseEvent Change(Me, New EventArgs, myProgress)
        End If

        ' Raised before the rounding below, so ChangeSmoothed reports the exact drag position.
        If RaiseEventChangeSmoothed = True Then
            RaiseEvent ChangeSmoothed(Me, New EventArgs, myProgress)
        End If

        If myVisualStep > -1 Then
            ' Rounds down to a multiple of the step for drawing, e.g. 47.3 with a step of 10 gives
            ' 40; -1 means no rounding.
            myProgress = Int(myProgress / myVisualStep) * myVisualStep
        End If

        InvalidateMe()
    End Sub

    Public Delegate Sub DelegateForceBGRefresh(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub DelegateChange(ByVal sender As Object, ByVal e As EventArgs, ByVal NewValue As Single)
    Public Delegate Sub DelegatePBClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    ''' <summary>
    ''' Change and ChangeSmoothed pass the new percentage as NewValue; ForceBGRefresh precedes each
    ''' repaint requested through InvalidateMe.
    ''' </summary>
    Public Event ForceBGRefresh As DelegateForceBGRefresh
    Public Event Change As DelegateChange
    Public Event ChangeSmoothed As DelegateChange
    Public Event PBClick As DelegatePBClick
    Public Event PBMouseClick As DelegatePBClick

    Public Enum eMode
        eVertical = 0
        eHorizontal = 1
    End Enum
    <Browsable(True)> Public Property Mode() As eMode
        Get
            Return myMode
        End Get
        Set(ByVal value As eMode)
            myMode = value
            InvalidateMe()
        End Set
    End Property
    <Browsable(True)> Public Property PictureForeground() As String
        Get
            Return myPictureForeground
        End Get
        Set(ByVal value As String)
            ' The new file is loaded before the old bitmap is disposed, so a failed load keeps the
            ' previous picture and name and surfaces as error 513. An empty name keeps the old
            ' bitmap but hides the layer.
            Try
                If Not value = "" Then
                    Dim OldBitmap As Bitmap = myBMForeground
                    myBMForeground = New Bitmap(value)
                    If OldBitmap IsNot Nothing Then OldBitmap.Dispose()
                    ' Transparency is applied only at load time, so TransparencyColor and
                    ' UseTransparencyColor must be set before the pictures to take effect.
                    If myUseTColor = True Then

                        myBMForeground.MakeTransparent(myTColor)
                    End If
                    ' Foreground and background both resize the control to their picture, so
                    ' whichever is set last decides the size.
                    Me.Width = myBMForeground.Width
                    Me.Height = myBMForeground.Height
                End If



                myPictureForeground = value
                InvalidateMe()
            Catch ex As Exception
                Err.Raise(513, "SkinProgressBar", "Could not load picture: " + value)
            End Try
        End Set
    End Property
    <Browsable(True)> Public Property PictureBar() As String
        Get
            Return myPictureBar
        End Get
        Set(ByVal value As String)
            Try
                If Not value = "" Then
                    Dim OldBitmap As Bitmap = myBMBar
                    ' Unlike foreground and background, the bar picture leaves the control size
                    ' alone.
                    myBMBar = New Bitmap(value)
                    If OldBitmap IsNot Nothing Then OldBitmap.Dispose()
                    If myUseTColor = True Then

                        myBMBar.MakeTransparent(myTColor)
                    End If
                End If



                myPictureBar = value
                InvalidateMe()
            Catch ex As Exception
                Err.Raise(513, "SkinProgressBar", "Could not load picture: " + value)
            End Try
        End Set
    End Property
    <Browsable(True)> Public Property PictureBackground() As String
        Get
            Return myPictureBackground
        End Get
        Set(ByVal value As String)
            Try
                If Not value = "" Then
                    Dim OldBitmap As Bitmap = myBMBackground
                    myBMBackground = New Bitmap(value)
                    If OldBitmap IsNot Nothing Then OldBitmap.Dispose()
                    If myUseTColor = True Then

                        myBMBackground.MakeTransparent(myTColor)
                    End If
                    Me.Width = myBMBackground.Width
                    Me.Height = myBMBackground.Height
                End If

                myPictureBackground = value
                InvalidateMe()
            Catch ex As Exception
                Err.Raise(513, "SkinProgressBar", "Could not load picture: " + value)
            End Try
        End Set
    End Property
    <Browsable(True)> Public ReadOnly Property HasButton() As Boolean
        Get
            Return myHasButton
        End Get
    End Property
    <Browsable(True)> Public Property TransparencyColor() As Color
        Get
            Return myTColor
        End Get
        Set(ByVal value As Color)
            ' Affects only pictures loaded after this; bitmaps already loaded are not reprocessed.
            myTColor = value
        End Set
    End Property
    <Browsable(True)> Public Property UseTransparencyColor() As Boolean
        Get
            Return myUseTColor
        End Get
        Set(ByVal value As Boolean)
            myUseTColor = value
        End Set
    End Property
    <Browsable(True)> Public Property MinPosition() As Point
        Get
            Return myMinPosition
        End Get
        Set(ByVal value As Point)
            ' MinPosition, MaxPosition and Reversed request no repaint; the new mapping shows at
            ' the next Paint or mouse press.
            myMinPosition = value
        End Set
    End Property
    <Browsable(True)> Public Property MaxPosition() As Point
        Get
            Return myMaxPosition
        End Get
        Set(ByVal value As Point)
            myMaxPosition = value
        End Set
    End Property

    ' Indicator value in procent
    <Browsable(True)> Public Property Value() As Single
        Get
            Return myValue
        End Get
        Set(ByVal value As Single)
            ' Out-of-range values raise error 513 and are not stored.
            If value < 0.0 Or value > 100.0 Then Err.Raise(513, "SkinProgressBar", "Error: Invalid value. Value must between 0 and 100. Your (invalid) value: " + value.ToString) : Exit Property
            myValue = value
            ' During a smooth drag only the committed value changes; the drawn position keeps
            ' following the mouse until release.
            If Not IsMouseDown = True Or SmoothMoveEnabled = False Then
                myProgress = myValue
                If myVisualStep > -1 Then
                    myProgress = Int(myProgress / myVisualStep) * myVisualStep
                End If

                InvalidateMe()

            End If
        End Set
    End Property
    <Browsable(True)> Public Property Reversed() As Boolean
        Get
            Return myReversed
        End Get
        Set(ByVal value As Boolean)
            myReversed = value
        End Set
    End Property
    <Browsable(True)> Public Property IsChangeable() As Boolean
        Get
            Return myIsChangeable
        End Get
        Set(ByVal value As Boolean)
            myIsChangeable = value
        End Set
    End Property
    <Browsable(True)> Public Property SmoothMoveEnabled() As Boolean
        Get
            Return mySmoothMoveEnabled
        End Get
        Set(ByVal value As Boolean)
            mySmoothMoveEnabled = value
        End Set
    End Property
    <Browsable(True)> Public Property VisualStep() As Single
        Get
            Return myVisualStep
        End Get
        Set(ByVal value As Single)
            myVisualStep = value
            ' Values outside 1 to 100 turn rounding off by storing -1; the current drawing is not
            ' re-rounded until the value next changes.
            If myVisualStep < 1 Or myVisualStep > 100 Then myVisualStep = -1
        End Set
    End Property
    <Browsable(True)> Public Property ShowButton() As Boolean
        Get
            Return myShowButton
        End Get
        Set(ByVal value As Boolean)
            myShowButton = value
            InvalidateMe()
        End Set
    End Property
    <Browsable(True)> Public Property PictureButtonNormal() As String
        Get
            Return myPictureButtonNormal
        End Get
        Set(ByVal value As String)
            Try
                If Not value = "" Then
                    Dim OldBitmap As Bitmap = myBMButtonNormal
                    myBMButtonNormal = New Bitmap(value)
                    If OldBitmap IsNot Nothing Then OldBitmap.Dispose()
                    If myUseTColor = True Then

                        myBMButtonNormal.MakeTransparent(myTColor)
                    End If
                End If



                myPictureButtonNormal = value
                ' An empty name removes the knob from drawing and hit-testing, though the old
                ' bitmap stays loaded.
                myHasButton = (Not value = "")
                InvalidateMe()
            Catch ex As Exception
                Err.Raise(513, "SkinProgressBar", "Could not load picture: " + value)
            End Try
        End Set
    End Property
    <Browsable(True)> Public Property PictureButtonHovered() As String
        Get
            Return myPictureButtonHovered
        End Get
        Set(ByVal value As String)
            Try
                If Not value = "" Then
                    Dim OldBitmap As Bitmap = myBMButtonHovered
                    myBMButtonHovered = New Bitmap(value)
                    If OldBitmap IsNot Nothing Then OldBitmap.Dispose()
                    If myUseTColor = True Then

                        myBMButtonHovered.MakeTransparent(myTColor)
                    End If
                End If

                ' Without a hovered picture, Paint keeps drawing the normal knob while the mouse
                ' is over it.
                myPictureButtonHovered = value
                InvalidateMe()
            Catch ex As Exception
                Err.Raise(513, "SkinProgressBar", "Could not load picture: " + value)
            End Try
        End Set
    End Property

    Private myMode As eMode
    Private myPictureForeground As String
    Private myPictureBar As String
    Private myPictureBackground As String
    Private myPictureButtonNormal As String
    Private myPictureButtonHovered As String
    Private myBMForeground As Bitmap
    Private myBMBar As Bitmap
    Private myBMBackground As Bitmap
    Private myBMButtonNormal As Bitmap
    Private myBMButtonHovered As Bitmap
    ''' <summary>
    ''' Drawn position: follows the mouse during a smooth drag and is rounded to VisualStep.
    ''' </summary>
    Private myProgress As Single
    ''' <summary>
    ''' Committed percentage returned by Value.
    ''' </summary>
    Private myValue As Single
    ''' <summary>
    ''' -1 means no VisualStep rounding.
    ''' </summary>
    Private myVisualStep As Single = -1
    Private myTColor As Color
    Private myUseTColor As Boolean
    Private myIsChangeable As Boolean = True
    Private myMinPosition As Point
    Private myMaxPosition As Point
    Private myReversed As Boolean
    Private mySmoothMoveEnabled As Boolean
    ''' <summary>
    ''' True between a left press on a changeable bar and the next left release.
    ''' </summary>
    Private IsMouseDown As Boolean

    ' Button   
    Private SButton As SkinButton.SkinButton
    Private Test As Button

    Private myHasButton As Boolean
    Private myShowButton As Boolean
    Private myButtonHovered As Boolean
    ''' <summary>
    ''' Top left of the knob as last drawn, read by the hit test in MouseMove.
    ''' </summary>
    Private myButtonPosition As Point


    Private Sub InvalidateMe()
        ' Raised before Invalidate so subscribers hear of each repaint requested here, since the
        ' control paints no background of its own.
        RaiseEvent ForceBGRefresh(Me, New EventArgs)
        Me.Invalidate()
    End Sub

End Class
