''' <summary>
''' Hosts a RichTextEditor form inside a ToolStrip as a field whose RTF content is read and written
''' as bytes through Value. When the owner changes, it records the owning ToolStrip and the Panel
''' around it. Those two then drive sizing: width follows the ToolStrip and height follows the
''' Panel's layout. The getter serializes the editor again on every read, while the setter reloads
''' the editor only for a different array.
''' </summary>
Public Class RichTextFieldControlOld
    Inherits ToolStripControlHost

    Public InitialValue As String

    Public MyRenderer As New FieldToolStripRendererOld

    Public WithEvents MyRTE As RichTextEditor
    Public WithEvents MyParent As ToolStrip
    Public WithEvents myBed As Panel

    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String
    Public fReadOnly As Boolean

    ''' <summary>
    ''' True only until the constructor has finished setting up the editor.
    ''' </summary>
    Private EventLock As Boolean = True

    Public Sub New()

        MyBase.New(New RichTextEditor)

        Me.MyParent = Me.Owner
        ' This is the control passed to the base constructor, cast back for typed access.
        Me.MyRTE = DirectCast(Me.Control, RichTextEditor)

        Me.AutoSize = False
        Me.Margin = New Padding(2)
        With Me.MyRTE
            .TopLevel = False
            .Padding = New Padding(0)
            .FormBorderStyle = FormBorderStyle.None
            .MinimumSize = New Size(0, 0)
            .AutoSize = False
            .Dock = DockStyle.Fill
            .Text = ""
            .ControlBox = False
            .Show()
        End With

        EventLock = False

    End Sub

    Private b_value As Byte() = Nothing
    Public Property Value As Byte()
        Get
            Dim tmpMS As New IO.MemoryStream
            Me.MyRTE.MyRTB.SaveFile(DirectCast(tmpMS, IO.Stream), RichTextBoxStreamType.RichText)
            ' Caching the fresh array means that assigning back the array just read skips the
            ' reload in the setter.
            b_value = tmpMS.ToArray
            tmpMS = Nothing
            Return b_value
        End Get
        Set(ByVal value As Byte())
            If value IsNot Me.b_value Then
                b_value = value
                If value IsNot Nothing AndAlso value.Length > 0 Then
                    Dim tmpMS As New IO.MemoryStream(value)
                    Me.MyRTE.MyRTB.LoadFile(DirectCast(tmpMS, IO.Stream), RichTextBoxStreamType.RichText)
                    tmpMS = Nothing
                Else
                    Me.MyRTE.MyRTB.Clear()
                End If
            End If
            ' Runs even when the reload was skipped, so any assignment marks the field unmodified
            ' and renames it after fGuid.
            Me.fModified = False
            Me.Name = Me.fGuid.ToString
        End Set
    End Property

    Private Sub TextFieldControl_OwnerChanged(sender As Object, e As EventArgs) Handles Me.OwnerChanged
        Me.MyParent = Me.Owner
        If Me.Owner IsNot Nothing Then
            Me.MyRenderer.FieldBackColor = Me.MyParent.BackColor
            ' DirectCast requires the ToolStrip's parent to be a Panel; myHeight reads that
            ' panel's height.
            Me.myBed = DirectCast(Me.Owner.Parent, Panel)
        End If
    End Sub

    Private Sub MyParent_SizeChanged(sender As Object, e As EventArgs) Handles MyParent.SizeChanged
        Me.Width = Me.myWidth
    End Sub

    Private Sub MyRTE_SizeChanged(sender As Object, e As System.EventArgs) Handles MyRTE.SizeChanged
        If EventLock Then Exit Sub
    End Sub

    Private Sub myBed_Layout(sender As Object, e As Windows.Forms.LayoutEventArgs) Handles myBed.Layout
        Me.Height = Me.myHeight
    End Sub

    Private Sub myBed_SizeChanged(sender As Object, e As EventArgs) Handles myBed.SizeChanged
    End Sub

    Private Function myWidth() As Integer
        If Me.MyParent Is Nothing Then
            Return 0
        Else
            ' Gives the fWidthPer share of the ToolStrip width less 6 pixels, with the Double
            ' result rounded to Integer. For example, width 400 at 50 percent gives 194.
            Return Me.MyParent.Width * Me.fWidthPer / 100 - 6
        End If
    End Function

    Private Function myHeight() As Integer
        If Me.MyParent Is Nothing Then
            Return 0
        Else
            ' Adjusts the height by the gap between the panel and the ToolStrip, never going below
            ' 50. For example, Height 60, panel 300 and ToolStrip 250 give 110.
            Return Math.Max(Me.Height + (Me.myBed.Height - Me.MyParent.Height), 50)
        End If
    End Function


End Class
