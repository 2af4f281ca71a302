''' <summary>
''' CtrlCClass brings a window to the front and sends it Ctrl+C, so the program that was active
''' copies its selection to the clipboard.
''' </summary>
Friend Class CtrlCClass

    Private Const VK_CONTROL As Byte = &H11
    Private Const VK_C As Byte = &H43
    Private Const KEYEVENTF_KEYUP As Integer = 2

    Friend Declare Function GetForegroundWindow Lib "User32.dll" () As IntPtr
    Friend Declare Function SetForegroundWindow Lib "User32.dll" (ByVal hwnd As IntPtr) As Integer
    Private Declare Sub keybd_event Lib "User32.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As IntPtr)

    ''' <summary>
    ''' Presses Ctrl, then C, and releases them in reverse order, in the foreground window.
    ''' </summary>
    Friend Shared Sub SendCtrlC()
        keybd_event(VK_CONTROL, 0, 0, IntPtr.Zero)
        keybd_event(VK_C, 0, 0, IntPtr.Zero)
        keybd_event(VK_C, 0, KEYEVENTF_KEYUP, IntPtr.Zero)
        keybd_event(VK_CONTROL, 0, KEYEVENTF_KEYUP, IntPtr.Zero)
    End Sub

End Class
