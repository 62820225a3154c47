' Stand-in for user32's GetAsyncKeyState (a Windows DLL that can't be had here): it answers from
' the real key state of the X server the program runs on, through libX11's XQueryKeymap.
Module User32
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XQueryKeymap Lib "libX11.so.6" (ByVal display As IntPtr, ByVal keys() As Byte) As Integer
    Private Declare Function XKeysymToKeycode Lib "libX11.so.6" (ByVal display As IntPtr, ByVal keysym As IntPtr) As Byte

    Private display As IntPtr

    ''' <summary>
    ''' Non-zero while the key is down. Enter, Esc, Up and Down are known; any other key reads as up.
    ''' </summary>
    Public Function GetAsyncKeyState(ByVal vKey As Integer) As Short
        Dim keysym As Integer
        Select Case vKey
            Case Keys.Enter : keysym = &HFF0D
            Case Keys.Escape : keysym = &HFF1B
            Case Keys.Up : keysym = &HFF52
            Case Keys.Down : keysym = &HFF54
            Case Else : Return 0
        End Select
        If display = IntPtr.Zero Then display = XOpenDisplay(IntPtr.Zero)
        If display = IntPtr.Zero Then Return 0
        Dim keymap(31) As Byte
        XQueryKeymap(display, keymap)
        Dim code As Byte = XKeysymToKeycode(display, New IntPtr(keysym))
        If (keymap(code \ 8) And (1 << (code Mod 8))) <> 0 Then Return &H8000S
        Return 0
    End Function
End Module
