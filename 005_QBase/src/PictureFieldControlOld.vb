' A ToolStrip item that hosts its own ToolStrip, which stacks a label above a hosted PictureBox
' holding a field's image. When the item is placed on a ToolStrip, OwnerChanged rebinds the
' WithEvents handlers to that owner and to the owner's parent panel. The width is then kept at
' fWidthPer percent of the owner's width, and the height is kept equal to that width. Assigning
' Value loads the image and also copies fGuid and fName into the item's name and label, so those
' fields must be set first.
Imports System.Windows.Forms

Public Class PictureFieldControlOld
    Inherits ToolStripControlHost
    Public InitialValue As DateTime
    Public MyRenderer As New FieldToolStripRendererOld
    Public MyRendererHor As New FieldToolStripRendererOld
    Public WithEvents MyToolStrip As ToolStrip
    Public WithEvents MyPictureBoxHost As ToolStripControlHost
    Public WithEvents MyLabel As New ToolStripLabel
    Public WithEvents MyPictureBox As PictureBox
    Public WithEvents MyParent As ToolStrip
    Public WithEvents myBed As Panel
    Private EventLock As Boolean = True

    Private tbHeight As Integer
    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String
    Public fReadOnly As Boolean
    Private b_value() As Byte = Nothing
    Public Property Value As Byte()
        Get
            If MyPictureBox.Image IsNot Nothing Then
                ' Each read re-encodes the current image as JPEG, so the bytes returned can differ
                ' from the bytes last assigned.
                b_value = StreamConvertHelper.ImageToBytes(MyPictureBox.Image, System.Drawing.Imaging.ImageFormat.Jpeg)
            Else
                b_value = Nothing
            End If
            Return b_value
        End Get
        Set(value As Byte())
            b_value = value
            If value IsNot Nothing AndAlso value.Length > 0 Then
                MyPictureBox.Image = StreamConvertHelper.BytesToImage(value)
            Else
                MyPictureBox.Image = Nothing
            End If
            ' Assigning a value counts as loading, not editing, so the modified flag is cleared.
            fModified = False
            Me.Name = fGuid.ToString
            MyLabel.Text = fName
        End Set
    End Property

    Public Sub New()
        ' Call the base class constructor, passing in a ToolStrip instance.
        MyBase.New(New ToolStrip)
        MyParent = Me.Owner
        MyToolStrip = Me.Control
        MyPictureBoxHost = New ToolStripControlHost(New PictureBox)
        MyPictureBox = DirectCast(MyPictureBoxHost.Control, PictureBox)


        ' Set control's properties
        Me.AutoSize = False
        Me.Height = 60
        Me.Margin = New System.Windows.Forms.Padding(2)

        ' Set the base class's properties on the ToolStrip.
        With MyToolStrip
            .RenderMode = ToolStripRenderMode.Professional
            .AutoSize = True
            .Dock = DockStyle.Top
            .LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
            .GripStyle = ToolStripGripStyle.Hidden
            .CanOverflow = False
            .BackColor = Color.GhostWhite
            .Items.Add(MyLabel)
            .Items.Add(MyPictureBoxHost)

            .RenderMode = ToolStripRenderMode.ManagerRenderMode
            ' The custom renderer gets its FieldBackColor from the owner's background in
            ' OwnerChanged.
            .Renderer = MyRenderer

            ' Set ToolStripLabel properties
            With MyLabel
                .ForeColor = My.Settings.ThemeOutlineColor
                .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            End With

            With MyPictureBoxHost
                .AutoSize = False
                .Height = 30
                .Margin = New Padding(0)
            End With

            With MyPictureBox
                .AutoSize = False
                ' The picture box's default height is captured before docking and written back
                ' afterwards.
                tbHeight = .Height
                .AutoSize = False
                .Dock = DockStyle.Fill
                .Width = 200
                .Height = tbHeight
                .Margin = New Padding(0)
                .SizeMode = PictureBoxSizeMode.Zoom
            End With
        End With
        EventLock = False
    End Sub
    Private Sub TextFieldControl_OwnerChanged(sender As System.Object, e As System.EventArgs) Handles Me.OwnerChanged
        ' Reassigning the WithEvents fields moves the SizeChanged and Layout handlers to the new
        ' owner and its parent.
        MyParent = Me.Owner
        If Me.Owner IsNot Nothing Then
            MyRenderer.FieldBackColor = MyParent.BackColor
            myBed = Owner.Parent
        End If
    End Sub
    Private Sub MyParent_SizeChanged(sender As Object, e As System.EventArgs) Handles MyParent.SizeChanged
        ' For example, an owner 400 wide with fWidthPer 50 gives 400*50/100-6 = 194. The picture
        ' box then gets 182 and its host 184, leaving a small margin inside the item.
        Me.Width = myWidth()
        MyPictureBox.Width = Me.Width - 12
        MyPictureBoxHost.Width = Me.Width - 10
    End Sub
    Private Sub myBed_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles myBed.Layout
        ' The height is set to the computed width, which makes the item square. The picture host
        ' is 24 pixels shorter, which leaves room for the label.
        Me.Height = myWidth()
        MyPictureBoxHost.Height = myWidth() - 24
    End Sub

    Private Function myWidth() As Integer
        If MyParent Is Nothing Then
            myWidth = 0
        Else
            ' CInt rounds to the nearest integer, so 333 at 33% gives 109.89-6 = 103.89, which
            ' becomes 104.
            myWidth = CInt(MyParent.Width * fWidthPer / 100 - 6)
        End If
    End Function
    Private Function myHeight() As Integer
        If MyParent Is Nothing Then
            myHeight = 0
        Else
            ' The result is never less than 500.
            myHeight = Math.Max(Me.Height + (myBed.Height - MyParent.Height), 500)
        End If
    End Function

End Class
