''' <summary>
''' One tile of a DocListViewControl: the thumbnail with the file name under it. A checked tile is
''' drawn as selected. Clicks and double-clicks are handed to the owning list, which decides what
''' gets checked.
''' </summary>
Public Class ItemControl
    Inherits System.Windows.Forms.Control

    Private Owner As DocListViewControl
    Private myImage As Image
    Private myChecked As Boolean

    Public Sub New(owner As DocListViewControl)
        MyBase.New()
        Me.Owner = owner
        Me.DoubleBuffered = True
        Me.BackColor = Color.White
    End Sub

    Public Property Image() As Image
        Get
            Return myImage
        End Get
        Set(value As Image)
            myImage = value
            Invalidate()
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return Text
        End Get
        Set(value As String)
            Text = value
            Invalidate()
        End Set
    End Property

    Public Property Checked() As Boolean
        Get
            Return myChecked
        End Get
        Set(value As Boolean)
            If value <> myChecked Then
                myChecked = value
                Invalidate()
            End If
        End Set
    End Property

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        ' Focus keeps the owner's arrow keys working after a click.
        Focus()
        Owner.InformDocItemClicked(Me)
    End Sub

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        Owner.InformDocItemDoubleClicked(Me)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim captionHeight As Integer = Font.Height + 4
        If myChecked Then e.Graphics.FillRectangle(SystemBrushes.Highlight, ClientRectangle)

        ' The image is fitted into the space above the caption, keeping its aspect ratio.
        Dim imageArea As New Rectangle(4, 4, Width - 8, Height - captionHeight - 8)
        If myImage IsNot Nothing AndAlso imageArea.Width > 0 AndAlso imageArea.Height > 0 Then
            Dim scale As Double = Math.Min(imageArea.Width / myImage.Width, imageArea.Height / myImage.Height)
            Dim w As Integer = CInt(myImage.Width * scale)
            Dim h As Integer = CInt(myImage.Height * scale)
            e.Graphics.DrawImage(myImage, imageArea.X + (imageArea.Width - w) \ 2, imageArea.Y + (imageArea.Height - h) \ 2, w, h)
        End If

        Dim captionArea As New Rectangle(2, Height - captionHeight - 2, Width - 4, captionHeight)
        TextRenderer.DrawText(e.Graphics, Caption, Font, captionArea, If(myChecked, SystemColors.HighlightText, ForeColor),
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
    End Sub

End Class
