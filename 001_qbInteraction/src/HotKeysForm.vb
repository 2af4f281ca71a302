Public Class HotKeysForm
  
  Public Const MOD_ALT As Integer = 1
  Public Const MOD_SHIFT As Integer = 4
  Public Const MOD_CTRL As Integer = 2
  Public Const MOD_WIN As Integer = 8
  Public Const MOD_NONE As Integer = 0 ' No modifying key


  Public Const VK_SNAPSHOT As Integer = 44 'PrintScreen Key
  Public Const VK_INSERT As Integer = 45 'Insert Key


  Public Const WM_HOTKEY As Integer = 786 'Windows Message Hotkey Message constant

  'The RegisterHotKey function defines a system-wide hot key.
  Private Declare Function RegisterHotKey Lib "User32.dll" (ByVal hwnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
  Private Declare Function UnregisterHotKey Lib "User32.dll" (ByVal hwnd As IntPtr, ByVal id As Integer) As Integer

  Private Sub HotKeysForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    Dispose()
  End Sub

  Private Sub GrabberForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' The form only provides a window handle for WM_HOTKEY messages, so it is hidden once Show has finished.
    Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide))
  End Sub
  Public Sub RegisterHotKeys()
    ' Clearing both ids first lets this run again after the key settings change.
    UnregisterHotKey(Me.Handle, 100)
    UnregisterHotKey(Me.Handle, 200)
    ' The ids 100 and 200 must match those tested in WndProc.
    RegisterHotKey(Me.Handle, _
           100, _
           GetConsolidatedModifierCode(HotKeysHelper.HotKey1), _
          CInt(HotKeysHelper.HotKey1.Key))
    RegisterHotKey(Me.Handle, _
           200, _
           GetConsolidatedModifierCode(HotKeysHelper.HotKey2), _
          CInt(HotKeysHelper.HotKey2.Key))
  End Sub
  Public Sub UnregisterHotKeys()
    UnregisterHotKey(Me.Handle, 100)
    UnregisterHotKey(Me.Handle, 200)
  End Sub
  ''' <summary>
  ''' Only Alt, Ctrl and Shift are combined, e.g. Ctrl+Shift gives 2 Or 4 = 6.
  ''' </summary>
  Private Function GetConsolidatedModifierCode( _
      ByVal hotkey As HotKeysHelper.HotKeyConfig) _
       As Integer
    Dim res As Integer
    If hotkey.KeyModAlt Then res = res Or MOD_ALT
    If hotkey.KeyModCtrl Then res = res Or MOD_CTRL
    If hotkey.KeyModShift Then res = res Or MOD_SHIFT
    Return res
  End Function
  Protected Overrides Sub WndProc(ByRef m As Message)
    If m.Msg = WM_HOTKEY Then
      ' WParam holds the id that was given to RegisterHotKey.
      Dim key As String = m.WParam.ToString()
      If key = "100" Then
        HotKeysHelper.InformAboutHotKeyEvent(HotKeysHelper.HotKey1.HotKeyName)
      ElseIf key = "200" Then
        HotKeysHelper.InformAboutHotKeyEvent(HotKeysHelper.HotKey2.HotKeyName)
      End If
    End If
    ' Every message, hotkeys included, still goes to the base handler.
    MyBase.WndProc(m)
  End Sub
  Private Sub GrabberForm_FormClosing(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                Handles Me.FormClosing
    UnregisterHotKey(Me.Handle, 100)
    UnregisterHotKey(Me.Handle, 200)
  End Sub

End Class
