' Shows a nearly transparent overlay where the user drags out a rectangle, may move it, and
' presses Enter to capture that part of the primary screen into myImage. Form mouse handlers draw
' the selection from the press point, and label handlers let the user keep resizing or pan it. On
' mouse-up the bounds x0, y0, x1 and y1 are resynced from the label. FormClosing does the capture
' only for an OK result with a non-empty rectangle, and Escape closes with Cancel.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO

''' <summary> 
''' Class PrintScreenForm 
''' </summary> 
''' <remarks></remarks> 
Friend Class PrintScreenForm
    ''' <summary>
    ''' Created with the form and disposed in FormClosed.
    ''' </summary>
    Dim g As Graphics = Me.CreateGraphics()
    ' A flag indicating that a mouse click has been received. 
    Private haveStartLocation As Boolean
    Private panning As Boolean
    ''' <summary>
    ''' x0,y0 is the top-left and x1,y1 the bottom-right of the selection in form client
    ''' coordinates, which FormClosing uses directly as offsets into the screen bitmap.
    ''' </summary>
    Private x0 As Integer
    Private x1 As Integer
    Private y0 As Integer
    Private y1 As Integer
    Private Initialtxt As String = "Click and drag."
    Private anchorX As Integer
    Private anchorY As Integer

    Public myImage As Image

    Public Sub New()
        ' This call is required by the Windows Form Designer. 
        InitializeComponent()
    End Sub

    Private Sub PrintScreenForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        g.Dispose()
    End Sub

    Private Sub PrintScreenForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Hide the hole and outer form. 
        LabelHole.Visible = False
        ' Making the form fully transparent first keeps the pink label and the tinted overlay out
        ' of the captured pixels.
        Opacity = 0

        ' A click without a drag leaves x1 = x0 and y1 = y0, so the capture is skipped and myImage
        ' stays Nothing even on OK.
        If DialogResult = DialogResult.OK AndAlso x1 > x0 AndAlso y1 > y0 Then
            ' Save the image. 
            Dim aBitmap As Bitmap = New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height, PixelFormat.Format32bppArgb)
            Dim gr As Graphics = Graphics.FromImage(aBitmap)
            gr.CopyFromScreen(Screen.PrimaryScreen.Bounds.X, Screen.PrimaryScreen.Bounds.Y, 0, 0, Screen.PrimaryScreen.Bounds.Size, CopyPixelOperation.SourceCopy)

            ' For x0=100, y0=50, x1=300, y1=150 this copies a 200x100 region whose top-left is at
            ' (100,50).
            Dim half As Bitmap = aBitmap.Clone(New Rectangle(x0, y0, x1 - x0, y1 - y0), aBitmap.PixelFormat)

            ' Copying the image decoded from the PNG bytes gives myImage its own pixels, apart
            ' from the bitmaps and stream disposed below.
            Dim m As New MemoryStream()
            half.Save(m, ImageFormat.Png)
            Using decoded As Image = Image.FromStream(m)
                myImage = New Bitmap(decoded)
            End Using
            m.Dispose()
            m = Nothing

            gr.Dispose()
            gr = Nothing
            aBitmap.Dispose()
            aBitmap = Nothing
            half.Dispose()
            half = Nothing

        End If

    End Sub

    Private Sub PrintScreenForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Cancel. 
            DialogResult = DialogResult.Cancel
            ' DialogResult is set before Close so FormClosing can see it and ShowDialog returns it
            ' to the caller.
            Me.Close()

        ElseIf e.KeyCode = Keys.Enter Then
            DialogResult = DialogResult.OK
            Me.Close()

        End If
    End Sub

    Private Sub PrintScreenForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With LabelHole
            .Visible = False
            .BackColor = System.Drawing.Color.Pink
            .Text = Initialtxt
            .TextAlign = ContentAlignment.MiddleCenter
        End With
        ' The low opacity lets the screen show through while the form still receives the mouse
        ' events that define the selection.
        Me.Opacity = 0.08
    End Sub

    Private Sub PrintScreenForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        With LabelHole
            .Text = Initialtxt
            .Visible = True
        End With
        ' Pressing collapses the rectangle to the click point, so the previous selection is
        ' discarded.
        x1 = e.Location.X
        x0 = x1
        y1 = e.Location.Y
        y0 = y1
        haveStartLocation = True
        Me.Opacity = 0.15
    End Sub

    Private Sub PrintScreenForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If haveStartLocation Then
            Dim width As Integer = Math.Abs(e.Location.X - x0)
            Dim height As Integer = Math.Abs(e.Location.Y - y0)

            ' Each edge is moved only on its own side of the current corner. For example, starting
            ' at x0=x1=100, moving to 150 sets x1=150, and then moving to 80 sets x0=80 while x1
            ' stays 150.
            If e.X > x0 Then
                x1 = e.X
            Else
                x0 = e.X
            End If

            If e.Y > y0 Then
                y1 = e.Y
            Else
                y0 = e.Y
            End If

            LabelHole.Location = New Point(x0, y0)
            LabelHole.Width = Math.Max(x1 - x0, 0)
            LabelHole.Height = Math.Max(y1 - y0, 0)
        End If
    End Sub

    ' End the selection process. 
    Private Sub PrintScreenForm_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' Drawing stops here but the rectangle is kept, so the user can still grab the label to
        ' move it.
        haveStartLocation = False
        Me.Opacity = 0.08
        Me.Cursor = Cursors.Default
        LabelHole.Text = "Drag to move or press Enter to import the selection."
    End Sub


    ' The user grabbed the rectangle. Start panning. 
    Private Sub LabelHole_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelHole.MouseDown
        panning = True
        Cursor = Cursors.Hand
        LabelHole.Text = "Drag to move the selection."
        ' The anchor is in label-relative coordinates, matching the e.X and e.Y that
        ' LabelHole_MouseMove receives while panning.
        anchorX = e.X
        anchorY = e.Y
    End Sub

    Private Sub LabelHole_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelHole.MouseEnter
        Cursor = Cursors.Hand
    End Sub

    Private Sub LabelHole_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelHole.MouseLeave
        Cursor = Cursors.Default
    End Sub


    Private Sub LabelHole_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelHole.MouseMove
        If haveStartLocation Then
            ' Mouse coordinates here are relative to the label, so the label's location is added
            ' to turn them into form coordinates before the same edge rules as the form's
            ' MouseMove are applied.
            Dim width As Integer = Math.Abs(e.X + LabelHole.Location.X - x0)
            Dim height As Integer = Math.Abs(e.Y + LabelHole.Location.Y - y0)
            If e.X + LabelHole.Location.X > x0 Then
                x1 = e.X + LabelHole.Location.X
            Else
                x0 = e.X + LabelHole.Location.X
            End If

            If e.Y + LabelHole.Location.Y > y0 Then
                y1 = e.Y + LabelHole.Location.Y
            Else
                y0 = e.Y + LabelHole.Location.Y
            End If
            LabelHole.Location = New Point(x0, y0)
            LabelHole.Width = Math.Max(x1 - x0, 0)
            LabelHole.Height = Math.Max(y1 - y0, 0)
        ElseIf panning Then
            ' Panning moves only the label by the drag offset from the anchor, and x0 through y1
            ' are not updated until LabelHole_MouseUp.
            LabelHole.Location = New Point(LabelHole.Location.X + e.X - anchorX, _
                                          LabelHole.Location.Y + e.Y - anchorY)
        End If
    End Sub

    Private Sub LabelHole_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelHole.MouseUp
        haveStartLocation = False
        panning = False
        Me.Opacity = 0.05
        ' Reading the bounds back from the label makes the capture rectangle follow a pan.
        x0 = LabelHole.Location.X
        y0 = LabelHole.Location.Y
        x1 = x0 + LabelHole.Width
        y1 = y0 + LabelHole.Height
        LabelHole.Text = "Press Enter to import the selection."
    End Sub

    
End Class
