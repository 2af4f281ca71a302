Imports System.Runtime.InteropServices

''' <summary>
''' HotKeysHelper class
''' </summary>
Public Class HotKeysHelper

    ''' <summary>
    ''' The textbox representing the setting for HotKey1 (CtrlC)
    ''' </summary>
    ''' 
    Public Shared WithEvents myTextBox1 As TextBox

    ''' <summary>
    ''' The textbox representing the setting for HotKey2 (CtrlV)
    ''' </summary>
    ''' 
    Public Shared WithEvents myTextBox2 As TextBox


    Private Shared grabber As HotKeysForm

    ''' <summary>
    ''' The 1st register hotkey
    ''' </summary>
    Public Shared HotKey1 As New HotKeyConfig

    ''' <summary>
    ''' The 2nd register hotkey
    ''' </summary>
    Public Shared HotKey2 As New HotKeyConfig

    ''' <summary>
    ''' class HotKeyConfig keeps information associated with a global hotkey
    ''' </summary>
    Public Class HotKeyConfig
        Public HotKeyName As String

        Public KeyModShift As Boolean
        Public KeyModCtrl As Boolean
        Public KeyModAlt As Boolean

        Public Key As Keys
    End Class

    ''' <summary>
    ''' class for passing information on the global hotkey activation
    ''' </summary>
    Public Class HotKeyEventArgs
        Inherits EventArgs
        Sub New(ByRef hotKeyName As String)
            Me.HotKeyName = hotKeyName
        End Sub
        ''' <summary>
        ''' Name assigned to the hotkey
        ''' </summary>
        Public HotKeyName As String
    End Class


    Public Delegate Sub HotKeyPressedEventHandler(ByRef sender As Object, ByRef e As HotKeyEventArgs)
    ''' <summary>
    ''' Occurs when a global hotkey is activated
    ''' </summary>
    Public Shared Event HotKeyPressed As HotKeyPressedEventHandler

    ''' <summary>
    ''' Enables the two global hotkeys
    ''' </summary>
    ''' 
    Public Shared Sub RegisterHotKeys()
        ' Any earlier grabber is closed before a new one is made, so repeated calls leave only one
        ' live HotKeysForm.
        If grabber IsNot Nothing Then grabber.Close()
        grabber = New HotKeysForm()
        grabber.Show()
        grabber.RegisterHotKeys()

    End Sub

    ''' <summary>
    ''' Call this to unregister your hotkey
    ''' </summary>
    Public Shared Sub UnregisterHotKeys()
        If grabber IsNot Nothing Then grabber.Close()

    End Sub

    ''' 
    ''' Informs that a global hotkey has been activated
    ''' 
    Friend Shared Sub InformAboutHotKeyEvent(ByVal hotKeyName As String)
        ' Without a valid licence the press is dropped here and subscribers never hear of it;
        ' sender is always Nothing.
        If Not BizInteractionInfo.LicOK Then Exit Sub
        RaiseEvent HotKeyPressed(Nothing, New HotKeyEventArgs(hotKeyName))

    End Sub

    ''' <summary>
    ''' Focusing the first box closes the grabber and clears the old shortcut text; RegisterHotKeys
    ''' must be called again afterwards.
    ''' </summary>
    Private Shared Sub myTextBox1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles myTextBox1.Enter
        UnregisterHotKeys()
        myTextBox1.Text = ""
    End Sub

    ''' 
    ''' Called automatically for whatever keystrokes are pressed in the TextBoxes
    ''' 
    Private Shared Sub myTextBoxes_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles myTextBox1.KeyDown, myTextBox2.KeyDown
        Dim vTb As TextBox = CType(sender, TextBox)
        Dim hotkey As HotKeyConfig = Nothing

        If vTb Is myTextBox1 Then hotkey = HotKey1
        If vTb Is myTextBox2 Then hotkey = HotKey2

        ' The text is rebuilt on every key press in the order Ctrl, Alt, Shift, key, e.g.
        ' "Ctrl+Shift+F5".
        vTb.Text = ""

        'reset key flags to base state 
        hotkey.KeyModAlt = False
        hotkey.KeyModCtrl = False
        hotkey.KeyModShift = False
        hotkey.Key = Keys.None
        'the Control, Alt and Shift flags indicate whether these keys are being pressed 
        If e.Control Then
            hotkey.KeyModCtrl = True
            vTb.Text = vTb.Text & "Ctrl+"
        End If
        If e.Alt Then
            hotkey.KeyModAlt = True
            vTb.Text = vTb.Text & "Alt+"
        End If
        If e.Shift Then
            hotkey.KeyModShift = True
            vTb.Text = vTb.Text & "Shift+"
        End If
        'main keyCode 
        If Not New Keys() {Keys.ControlKey, Keys.Menu, Keys.ShiftKey, Keys.LWin, Keys.RWin}.Contains(e.KeyCode) Then
            hotkey.Key = e.KeyCode
            vTb.Text = vTb.Text & e.KeyCode.ToString()
        End If

        'marking the event handled so the characters don't show up into the TextBox
        e.SuppressKeyPress = True
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Returns False only when the licence check fails.
    ''' </summary>
    Public Shared Function PerformCopyPasteAnySelection(ByRef rtb As RichTextBox) As Boolean
        If Not BizInteractionInfo.LicOK Then Return False

        ' The window is read before the two-second pause and brought forward after it, so Ctrl+C
        ' goes to the program that was active when this was called.
        Dim vHandle As IntPtr = CtrlCClass.GetForegroundWindow()
        System.Threading.Thread.Sleep(2000)
        CtrlCClass.SetForegroundWindow(vHandle)
        CtrlCClass.SendCtrlC()
        ' The short pause gives the source program time to fill the clipboard before the checks
        ' below read it.
        System.Threading.Thread.Sleep(200)

        ''Try paste into the rich text box in the following order: 
        ''   1 RTF 
        ''   2 Html 
        ''   3 UnicodeText 
        ''   4 Text 
        ''   5 CSV
        ''   6 Bitmap
        If My.Computer.Clipboard.ContainsText(TextDataFormat.Rtf) Then
            Dim format = DataFormats.GetFormat(DataFormats.Rtf)
            If rtb.CanPaste(format) Then rtb.Paste(format)
            Debug.WriteLine("rtf")
        ElseIf My.Computer.Clipboard.ContainsText(TextDataFormat.Html) AndAlso rtb.CanPaste(DataFormats.GetFormat(DataFormats.Html)) Then
            Dim format = DataFormats.GetFormat(DataFormats.Html)
            If rtb.CanPaste(format) Then rtb.Paste(format)
            Debug.WriteLine("html")
        ElseIf My.Computer.Clipboard.ContainsText(TextDataFormat.UnicodeText) Then
            Dim format = DataFormats.GetFormat(DataFormats.UnicodeText)
            If rtb.CanPaste(format) Then rtb.Paste(format)
            Debug.WriteLine("unicode")
        ElseIf My.Computer.Clipboard.ContainsText(TextDataFormat.Text) Then
            Dim format = DataFormats.GetFormat(DataFormats.Text)
            If rtb.CanPaste(format) Then rtb.Paste(format)
            Debug.WriteLine("text")
        ElseIf My.Computer.Clipboard.ContainsText(TextDataFormat.CommaSeparatedValue) Then
            Dim format = DataFormats.GetFormat(DataFormats.CommaSeparatedValue)
            If rtb.CanPaste(format) Then rtb.Paste(format)
            Debug.WriteLine("csv")
        ElseIf My.Computer.Clipboard.ContainsImage() Then
            Dim format = DataFormats.GetFormat(DataFormats.Bitmap)
            If rtb.CanPaste(format) Then rtb.Paste(format)
            Debug.WriteLine("bitmap")
        End If

        Return True

    End Function

    ''' <summary>
    ''' img is set and True returned only when the dialog ends with OK; any other close gives
    ''' Nothing and False.
    ''' </summary>
    Public Shared Function PerformScreenCapture(ByRef img As Image) As Boolean
        If Not BizInteractionInfo.LicOK Then Return False

        Using snapshot As New PrintScreenForm()
            If snapshot.ShowDialog() = DialogResult.OK Then
                img = snapshot.myImage
                Return True
            Else
                img = Nothing
                Return False
            End If
        End Using

    End Function

End Class
