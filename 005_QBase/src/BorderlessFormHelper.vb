' Gives a form with no standard border a working title bar, caption buttons and edge resizing,
' driven by a ToolStrip label, four ToolStrip buttons and an optional StatusStrip grip. Mouse
' moves near the form edges or the grip set a resize direction, and the setter changes the cursor
' to match. A left press then hands the drag to Windows by releasing mouse capture and sending
' WM_NCLBUTTONDOWN with a hit-test code, so the system runs its own move or size loop. A
' one-second timer clears the direction once the mouse stops moving. SizeChanged keeps padding and
' the maximize/restore buttons in step with the window state, and Paint draws the outline and the
' two colour bars.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Public Class BorderlessFormHelper

#Region "Form control"

    ''' <summary>
    ''' Every handler in the class hooks this form through WithEvents, and the resizeDir setter
    ''' writes to its Cursor, so it must be set before any event can fire.
    ''' </summary>
    Private WithEvents MyForm As Form

    Private WithEvents MyCaption As ToolStripLabel
    Private WithEvents MyTSbtnMin As ToolStripButton
    Private WithEvents MyTSbtnMax As ToolStripButton
    Private WithEvents MyTSbtnRes As ToolStripButton
    Private WithEvents MyTSbtnX As ToolStripButton
    Private WithEvents MySSGrip As StatusStrip

    <DllImport("user32.dll")> _
    Public Shared Function ReleaseCapture() As Boolean
    End Function

    <DllImport("user32.dll")> _
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

    ''' <summary>
    ''' Sending this message with one of the hit-test codes below makes Windows act as if the left
    ''' button went down on that part of a normal window frame.
    ''' </summary>
    Const WM_NCLBUTTONDOWN As Integer = &HA1
    Const HTBORDER As Integer = 18
    Const HTBOTTOM As Integer = 15
    Const HTBOTTOMLEFT As Integer = 16
    Const HTBOTTOMRIGHT As Integer = 17
    Const HTCAPTION As Integer = 2
    Const HTLEFT As Integer = 10
    Const HTRIGHT As Integer = 11
    Const HTTOP As Integer = 12
    Const HTTOPLEFT As Integer = 13
    Const HTTOPRIGHT As Integer = 14

#Region "More Form control"
#End Region

#End Region

#Region "Resize/Move form"

    Public Enum ResizeDirection
        None
        Left
        TopLeft
        Top
        TopRight
        Right
        BottomRight
        Bottom
        BottomLeft
    End Enum

    ''' <summary>
    ''' Restarted on every mouse move over the form or grip, so it only ticks after one second with
    ''' no movement.
    ''' </summary>
    Private WithEvents RestoreTmr As New Timer
    Public TopRectHeight As Integer
    Public BottomRectHeight As Integer
    ''' <summary>
    ''' Width in pixels of the edge zone that counts as a resize handle. With the default 3 on a
    ''' 400-pixel-wide form, X below 3 is the left edge and X above 397 is the right edge.
    ''' </summary>
    Public ActiveBorderWidth As Integer = 3
    Public OutlineColor As Color
    Public BarColor As Color
    Private _resizeDir As ResizeDirection = ResizeDirection.None
    ''' <summary>
    ''' Setting the direction also sets the form cursor: two-way arrows for the edges, diagonal
    ''' arrows for the corners, and the default cursor for None.
    ''' </summary>
    Public Property resizeDir() As ResizeDirection
        Get
            Return _resizeDir
        End Get
        Set(ByVal value As ResizeDirection)
            _resizeDir = value
            Select Case value
                Case ResizeDirection.Left, ResizeDirection.Right
                    MyForm.Cursor = Cursors.SizeWE
                Case ResizeDirection.Top, ResizeDirection.Bottom
                    MyForm.Cursor = Cursors.SizeNS
                Case ResizeDirection.BottomLeft, ResizeDirection.TopRight
                    MyForm.Cursor = Cursors.SizeNESW
                Case ResizeDirection.BottomRight, ResizeDirection.TopLeft
                    MyForm.Cursor = Cursors.SizeNWSE
                Case Else
                    MyForm.Cursor = Cursors.Default
            End Select
        End Set
    End Property

#End Region

    ''' <summary>
    ''' If ssGrip is Nothing, the WithEvents field stays empty and the grip handlers are never
    ''' raised.
    ''' </summary>
    Public Sub New(ByVal form As Form, _
               ByVal tslbl As ToolStripLabel, _
               ByVal tsbtnMin As ToolStripButton, _
               ByVal tsbtnMax As ToolStripButton, _
               ByVal tsbtnRes As ToolStripButton, _
               ByVal tsbtnX As ToolStripButton, _
               Optional ByVal ssGrip As StatusStrip = Nothing)
        MyForm = form
        MyCaption = tslbl
        MyTSbtnMin = tsbtnMin
        MyTSbtnMax = tsbtnMax
        MyTSbtnRes = tsbtnRes
        MyTSbtnX = tsbtnX
        MySSGrip = ssGrip

        ' Needed so that MouseDown on the label reports Clicks greater than 1, which
        ' MyCaption_MouseDown uses to toggle between maximized and normal.
        MyCaption.DoubleClickEnabled = True

        With MyForm
            ' The form keeps a sizable border until it is first shown, and MyForm_Shown then
            ' removes the border.
            .FormBorderStyle = FormBorderStyle.Sizable
            .ControlBox = False
            .MaximizeBox = True
        End With

        If MyForm.MinimizeBox Then
            MyTSbtnMax.Visible = True
        End If
        MyTSbtnRes.Visible = False

        RestoreTmr.Interval = 1000

    End Sub

#Region "Button/menu select event"

#Region "FormTopRight !-X"

    Private Sub MyForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyForm.Shown
        MyForm.FormBorderStyle = FormBorderStyle.None
    End Sub

    Private Sub btnMinimize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyTSbtnMin.Click

        MyForm.WindowState = FormWindowState.Minimized

    End Sub

    ''' <summary>
    ''' The border is set to Sizable only while the window state changes to Maximized, and it is
    ''' removed again right after.
    ''' </summary>
    Private Sub MyTSbtnMax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyTSbtnMax.Click
        MyForm.FormBorderStyle = FormBorderStyle.Sizable
        MyForm.WindowState = FormWindowState.Maximized
        MyForm.FormBorderStyle = FormBorderStyle.None

        MyTSbtnMax.Visible = False
        MyTSbtnRes.Visible = True

    End Sub

    Private Sub MyTSbtnRes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyTSbtnRes.Click
        MyForm.WindowState = FormWindowState.Normal

        MyTSbtnMax.Visible = True
        MyTSbtnRes.Visible = False

    End Sub

    Private Sub MyTSbtnX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyTSbtnX.Click
        MyForm.Close()
    End Sub

#End Region

#End Region

#Region "User resize form"

    ''' <summary>
    ''' Releasing capture first frees the mouse from the control that got the press. HTCAPTION then
    ''' makes Windows drag the whole window as if its title bar were held.
    ''' </summary>
    Private Sub MoveForm()
        ReleaseCapture()
        SendMessage(MyForm.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
    End Sub

    ''' <summary>
    ''' Maps the enum to a hit-test code. None matches no case, so dir stays -1 and nothing is sent.
    ''' </summary>
    Private Sub ResizeForm(ByVal direction As ResizeDirection)
        Dim dir As Integer = -1
        Select Case direction
            Case ResizeDirection.Left
                dir = HTLEFT
            Case ResizeDirection.TopLeft
                dir = HTTOPLEFT
            Case ResizeDirection.Top
                dir = HTTOP
            Case ResizeDirection.TopRight
                dir = HTTOPRIGHT
            Case ResizeDirection.Right
                dir = HTRIGHT
            Case ResizeDirection.BottomRight
                dir = HTBOTTOMRIGHT
            Case ResizeDirection.Bottom
                dir = HTBOTTOM
            Case ResizeDirection.BottomLeft
                dir = HTBOTTOMLEFT
        End Select
        If dir <> -1 Then
            ReleaseCapture()
            SendMessage(MyForm.Handle, WM_NCLBUTTONDOWN, dir, 0)
        End If
    End Sub

    ''' <summary>
    ''' A single left press drags the window, but only in the Normal state. Any press with Clicks
    ''' above 1 toggles the window state by clicking the restore or maximize button, whichever
    ''' applies.
    ''' </summary>
    Private Sub MyCaption_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyCaption.MouseDown
        If e.Clicks = 1 Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If MyForm.WindowState = FormWindowState.Normal Then
                    MoveForm()
                End If
            End If
        Else
            If MyForm.WindowState = FormWindowState.Maximized Then
                MyTSbtnRes.PerformClick()
            Else
                MyTSbtnMax.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The caption area is never a resize zone, so moving over it clears the direction and resets
    ''' the cursor.
    ''' </summary>
    Private Sub MyCaption_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyCaption.MouseMove
        resizeDir = ResizeDirection.None
    End Sub

    ''' <summary>
    ''' Acts on the direction left by the last MouseMove. If that was None, ResizeForm sends
    ''' nothing.
    ''' </summary>
    Private Sub MyForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyForm.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left And Not MyForm.WindowState = FormWindowState.Maximized Then
            ResizeForm(resizeDir)
        End If
    End Sub

    ''' <summary>
    ''' Corners are tested before single edges, so a point in both zones gets the diagonal
    ''' direction. With Width 400, Height 300 and a border width of 3, (1, 299) has X &lt; 3 and Y
    ''' &gt; 297, which gives BottomLeft.
    ''' </summary>
    Private Sub MyForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyForm.MouseMove
        If e.Location.X < ActiveBorderWidth And e.Location.Y < ActiveBorderWidth Then
            resizeDir = ResizeDirection.TopLeft
        ElseIf e.Location.X < ActiveBorderWidth And e.Location.Y > MyForm.Height - ActiveBorderWidth Then
            resizeDir = ResizeDirection.BottomLeft
        ElseIf e.Location.X > MyForm.Width - ActiveBorderWidth And e.Location.Y > MyForm.Height - ActiveBorderWidth Then
            resizeDir = ResizeDirection.BottomRight
        ElseIf e.Location.X > MyForm.Width - ActiveBorderWidth And e.Location.Y < ActiveBorderWidth Then
            resizeDir = ResizeDirection.TopRight
        ElseIf e.Location.X < ActiveBorderWidth Then
            resizeDir = ResizeDirection.Left
        ElseIf e.Location.X > MyForm.Width - ActiveBorderWidth Then
            resizeDir = ResizeDirection.Right
        ElseIf e.Location.Y < ActiveBorderWidth Then
            resizeDir = ResizeDirection.Top
        ElseIf e.Location.Y > MyForm.Height - ActiveBorderWidth Then
            resizeDir = ResizeDirection.Bottom
        Else
            resizeDir = ResizeDirection.None
        End If
        ' Stop then Start restarts the one-second countdown instead of letting an earlier one
        ' finish.
        RestoreTmr.Stop()
        RestoreTmr.Start()
    End Sub

    Private Sub MyGrip_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MySSGrip.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left And Not MyForm.WindowState = FormWindowState.Maximized Then
            ResizeForm(resizeDir)
        End If
    End Sub

    Private Sub MyGrip_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MySSGrip.MouseMove
        ' The hot zone is a square as wide as the grip is tall at its right end, minus the top 3
        ' pixels. For a 500 by 22 grip that means X > 478 and Y > 3.
        If e.Location.X > MySSGrip.Width - MySSGrip.Height And e.Location.Y > 3 Then
            resizeDir = ResizeDirection.BottomRight
        Else
            resizeDir = ResizeDirection.None
        End If
        RestoreTmr.Stop()
        RestoreTmr.Start()
    End Sub

    Private Sub MyForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyForm.Paint

        Dim p As New Pen(OutlineColor, 1)
        ' Sizes come from the client area. SizeChanged calls Refresh, so a resize repaints the whole
        ' surface.
        e.Graphics.DrawRectangle(p, New Rectangle(0, 0, MyForm.ClientSize.Width - 1, MyForm.ClientSize.Height - 1))
        Dim b As New SolidBrush(BarColor)
        Dim r1 As New Rectangle(0, 0, MyForm.ClientSize.Width, TopRectHeight)
        ' The height is one less than BottomRectHeight, so the bar fills rows up to Height − 2 and
        ' leaves the outline's bottom row visible. With Height 300 and BottomRectHeight 20, it
        ' fills rows 280 to 298.
        Dim r2 As New Rectangle(0, MyForm.ClientSize.Height - BottomRectHeight, MyForm.ClientSize.Width, BottomRectHeight - 1)
        Try
            e.Graphics.FillRectangle(b, r1)
            e.Graphics.FillRectangle(b, r2)
        Finally
            b.Dispose()
            p.Dispose()
        End Try
    End Sub

    Private Sub MyForm_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyForm.SizeChanged
        If MyForm.WindowState = FormWindowState.Maximized Then
            ' Padding is 8 when maximized and 3 when normal. A minimized form matches neither
            ' branch and keeps its padding.
            MyForm.Padding = New Padding(8)
            MyTSbtnMax.Visible = False
            If MyForm.MinimizeBox Then
                MyTSbtnRes.Visible = True
            End If
        ElseIf MyForm.WindowState = FormWindowState.Normal Then
            MyForm.Padding = New Padding(3)
            If MyForm.MinimizeBox Then
                MyTSbtnMax.Visible = True
            End If
            MyTSbtnRes.Visible = False
        End If
        MyForm.Refresh()
    End Sub

    Private Sub RestoreTmr_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreTmr.Tick
        ' Stopping inside Tick makes the timer fire only once per countdown.
        RestoreTmr.Stop()
        resizeDir = ResizeDirection.None
    End Sub

#End Region


End Class
