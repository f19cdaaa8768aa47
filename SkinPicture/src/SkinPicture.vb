' A user control that draws a bitmap loaded from a file at its top-left corner over a see-through
' window, and raises PictureClick only when a click lands on a pixel of that bitmap whose alpha is
' not zero. The skin file name is the shared flag: Paint and IsPixelClickable both treat an empty
' name as "no image". Setting SkinPictureFile loads the bitmap, records its size and keys out the
' transparency colour. Because that colour is applied only at load time, TransparencyColor and
' UseTransparencyColor must be set before SkinPictureFile to take effect. Each setter ends in
' InvalidateMe, which repaints and raises ForceBGRefresh.
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D

Public Class SkinPicture
    Inherits System.Windows.Forms.UserControl
    'View Documentation
    Public Version = "1.0.0"

    'Win32 API Consts
    Private Const WS_EX_TRANSPARENT = 32

    'Private data members
    Private mySkinPictureFile As String
    Private myTColor As Color
    Private myUseTColor As Boolean
    Private myBitmap As Bitmap
    ''' <summary>
    ''' Width and height stay 0 whenever no image is loaded or a load failed.
    ''' </summary>
    Private mySkinPictureWidth As Integer = 0
    Private mySkinPictureHeight As Integer = 0
    Private myAlphaValue As Byte

    Public Event PictureClick As PictureClickDelegate
    Public Event ForceBGRefresh As ForceBGRefreshDelegate

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' This style must be on before BackColor is set to Transparent, which WinForms otherwise
        ' rejects.
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        UpdateStyles()
        Me.BackColor = Color.Transparent

    End Sub

#Region "Overridden Methods"

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            'This is really sweet!! It makes the window fully transparent irrespective
            'of what forms, etc are in it's background.  
            cp.ExStyle = cp.ExStyle Or WS_EX_TRANSPARENT
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' With no background painted, only the bitmap drawn in Paint covers what is beneath the
    ''' control.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Ignore the default background painting
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub SkinPicture_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
        ' Clicks on keyed-out pixels fall through: with magenta keyed, a click on a magenta pixel
        ' reads alpha 0 and raises nothing.
        If IsPixelClickable(e.X, e.Y) Then
            RaiseEvent PictureClick(Me, e)
        End If
    End Sub

    Private Sub SkinPicture_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim g As System.Drawing.Graphics = e.Graphics

        'Draw the skin image
        If mySkinPictureFile <> "" Then
            g.DrawImage(myBitmap, 0, 0)
        End If
    End Sub

#End Region

#Region "Property Get/Set"
    <System.ComponentModel.Browsable(True)> _
    Public Property SkinPictureFile() As String
        Get
            Return mySkinPictureFile
        End Get
        Set(ByVal Value As String)
            If Value <> "" Then
                'Try to load the imagefile
                Try
                    ' The previous image goes; a failed load clears the file, so nothing draws it.
                    If myBitmap IsNot Nothing Then myBitmap.Dispose()
                    ' A missing or unreadable file throws here and lands in the Catch block.
                    myBitmap = New Bitmap(Value)
                    mySkinPictureWidth = myBitmap.Width
                    mySkinPictureHeight = myBitmap.Height
                    'Make sure the transparency is set
                    If myUseTColor = True Then
                        ' MakeTransparent sets alpha 0 on every matching pixel, which is exactly
                        ' what IsPixelClickable tests.
                        myBitmap.MakeTransparent(myTColor)
                    End If
                    mySkinPictureFile = Value
                Catch ex As Exception
                    mySkinPictureWidth = 0
                    mySkinPictureHeight = 0
                    mySkinPictureFile = ""
                    ' Reports the failure to the caller as VB error 513; Exit Property then skips
                    ' InvalidateMe, so no repaint or ForceBGRefresh follows.
                    Err.Raise(513, "SkinPicture", "Could not load SkinPicutre: " & Value)
                    Exit Property
                End Try
            Else
                'Setting it to "", get rid of it
                If myBitmap IsNot Nothing Then
                    myBitmap.Dispose()
                    myBitmap = Nothing
                End If
                mySkinPictureFile = ""
                mySkinPictureWidth = 0
                mySkinPictureHeight = 0
            End If
            ' Runs after both a successful load and a clear, so the old image is erased either
            ' way.
            Me.InvalidateMe()
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property AlphaValue() As Byte
        Get
            Return myAlphaValue
        End Get
        Set(ByVal Value As Byte)
            myAlphaValue = Value
            InvalidateMe()
        End Set
    End Property


    <System.ComponentModel.Browsable(True)> _
    Public Property TransparencyColor() As System.Drawing.Color
        Get
            Return myTColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            myTColor = Value
            InvalidateMe()
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property UseTransparencyColor() As Boolean
        Get
            Return myUseTColor
        End Get
        Set(ByVal Value As Boolean)
            myUseTColor = Value
            InvalidateMe()
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public ReadOnly Property SkinPictureWidth() As Integer
        Get
            Return mySkinPictureWidth
        End Get
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public ReadOnly Property SkinPictureHeight() As Integer
        Get
            Return mySkinPictureHeight
        End Get
    End Property
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Repaints the control itself, then lets the host redraw whatever sits underneath the
    ''' transparent window.
    ''' </summary>
    Private Sub InvalidateMe()
        Me.Invalidate()
        RaiseEvent ForceBGRefresh(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Valid coordinates run from 0 to Width-1 and 0 to Height-1; on a 100x50 bitmap, X=100 or Y=50
    ''' returns False before GetPixel is reached.
    ''' </summary>
    Private Function IsPixelClickable(ByVal X As Integer, ByVal Y As Integer) As Boolean
        If mySkinPictureFile = "" Then
            Return False

        ElseIf X < 0 Or X > myBitmap.Width - 1 Then
            Return False

        ElseIf Y < 0 Or Y > myBitmap.Height - 1 Then
            Return False

        Else
            'Return True if not transparent
            Return myBitmap.GetPixel(X, Y).A <> 0
        End If
    End Function

#End Region

    Public Delegate Sub ForceBGRefreshDelegate(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' PictureClick is raised with the MouseEventArgs from the click, so a handler can cast e to
    ''' read the button and position.
    ''' </summary>
    Public Delegate Sub PictureClickDelegate(ByVal sender As Object, ByVal e As System.EventArgs)

End Class
