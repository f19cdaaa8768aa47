' Stand-in for GetKeyState from user32.dll (Windows), which acore.CheckGlobalKeys calls.
' It reads the X server's keyboard ($DISPLAY) through libX11: a held media key answers -128 (high bit set,
' as user32 does), any other key 0; without a display 0. Only the four keys SetGlobalKeys registers are mapped.
Imports System.Runtime.InteropServices

Public Module User32
    Private Display As IntPtr
    Private DisplayOpened As Boolean

    <DllImport("libX11.so.6")> Private Function XOpenDisplay(ByVal DisplayName As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XStringToKeysym(ByVal Name As String) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XKeysymToKeycode(ByVal Display As IntPtr, ByVal Keysym As IntPtr) As Byte
    End Function
    <DllImport("libX11.so.6")> Private Function XQueryKeymap(ByVal Display As IntPtr, <Out()> ByVal Keys() As Byte) As Integer
    End Function

    Public Function GetKeyState(ByVal nVirtKey As Long) As Integer
        Dim Keysym As String
        Select Case nVirtKey
            Case 176 : Keysym = "XF86AudioNext" ' Keys.MediaNextTrack
            Case 177 : Keysym = "XF86AudioPrev" ' Keys.MediaPreviousTrack
            Case 178 : Keysym = "XF86AudioStop" ' Keys.MediaStop
            Case 179 : Keysym = "XF86AudioPlay" ' Keys.MediaPlayPause
            Case Else : Return 0
        End Select

        If Not DisplayOpened Then
            DisplayOpened = True
            Display = XOpenDisplay(IntPtr.Zero)
        End If
        If Display = IntPtr.Zero Then Return 0

        Dim Keycode As Byte = XKeysymToKeycode(Display, XStringToKeysym(Keysym))
        Dim Keys(31) As Byte
        XQueryKeymap(Display, Keys)
        If (Keys(Keycode \ 8) And (1 << (Keycode Mod 8))) <> 0 Then Return -128
        Return 0
    End Function
End Module
