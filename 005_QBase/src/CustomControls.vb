' Two field editors that each wrap an inner ToolStrip, with a caption label above an input, as one
' item that can sit in another ToolStrip. One edits a date through a DateTimePicker and the other
' edits a Boolean through a checkable button. When an item is placed in an owner strip,
' OwnerChanged records that owner and the owner's parent Panel. The owner's SizeChanged then sets
' the item's width as a percentage of the owner's width, and the Panel's Layout recomputes the
' item's height. Assign the metadata fields (fGuid, fName, fFormat, fHint) before Value, because
' the Value setter copies them into the item's name, caption and format.
Imports System.Linq.Expressions
Imports System.Windows.Forms.Design
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Globalization

''' <summary>
''' Date field: the inner strip stacks the caption label over a nested host that holds the picker,
''' and the picker shows its checkbox.
''' </summary>
Public Class DateTimeFieldControlOld
    Inherits ToolStripControlHost

    Public InitialValue As DateTime
    Public MyRenderer As New FieldToolStripRendererOld
    Public MyRendererHor As New FieldToolStripRendererOld

    Public WithEvents MyToolStrip As ToolStrip
    Public WithEvents MyDateTimePickerHost As ToolStripControlHost
    Public WithEvents MyLabel As New ToolStripLabel()
    Public WithEvents MyDateTimePicker As DateTimePicker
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
    Public fFormat As String = "dd/MM/yy"
    Public fReadOnly As Boolean
    Private nfi As NumberFormatInfo = New System.Globalization.CultureInfo("en-US", False).NumberFormat
    Private b_value As DateTime = Nothing
    ''' <summary>
    ''' Reading refreshes b_value from the picker, so it reflects the current pick. Writing resets
    ''' fModified to False and reapplies the name, caption and format from the metadata fields.
    ''' </summary>
    Public Property Value As DateTime
        Get
            b_value = MyDateTimePicker.Value
            Return b_value
        End Get
        Set(value As DateTime)
            b_value = value
            MyDateTimePicker.Value = value
            fModified = False
            Me.Name = fGuid.ToString
            MyLabel.Text = fName
            MyDateTimePicker.CustomFormat = fFormat
        End Set
    End Property
    Public Sub New()

        MyBase.New(New ToolStrip)

        ' A newly built item has no owner yet, so this is Nothing here; OwnerChanged fills it in
        ' once the item is added to a strip.
        MyParent = Me.Owner
        MyToolStrip = Control
        MyDateTimePickerHost = New ToolStripControlHost(New DateTimePicker)
        MyDateTimePicker = DirectCast(MyDateTimePickerHost.Control, DateTimePicker)
        MyDateTimePicker.Format = DateTimePickerFormat.Custom

        Me.AutoSize = False
        Me.Height = 60
        Me.Margin = New System.Windows.Forms.Padding(2)

        With MyToolStrip
            .RenderMode = ToolStripRenderMode.Professional
            .AutoSize = True
            .Dock = DockStyle.Top
            .LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
            .GripStyle = ToolStripGripStyle.Hidden
            .CanOverflow = False
            .BackColor = Color.GhostWhite
            .Items.Add(MyLabel)
            .Items.Add(MyDateTimePickerHost)
            .RenderMode = ToolStripRenderMode.ManagerRenderMode
            .Renderer = MyRenderer
        End With

        With MyLabel
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With

        With MyDateTimePickerHost
            .AutoSize = False
            .Height = 30
            .Margin = New Padding(0)
        End With

        With MyDateTimePicker
            ' Turning AutoSize on briefly lets the picker take its natural height. That height is
            ' saved and kept after AutoSize is turned off, so later only the width is driven by
            ' the owner.
            .AutoSize = True
            tbHeight = .Height
            .AutoSize = False
            .Dock = DockStyle.None
            .Width = 200
            .Height = tbHeight
            .Margin = New Padding(0)
            .ShowCheckBox = True
        End With

        EventLock = False

    End Sub

    ''' <summary>
    ''' Assigning to myBed, a WithEvents field, attaches myBed_Layout to the owner's parent
    ''' container, and the renderer's field background follows the owner's colour. When the item
    ''' leaves its owner, MyParent becomes Nothing and both size functions return 0.
    ''' </summary>
    Private Sub TextFieldControl_OwnerChanged(sender As Object, e As EventArgs) Handles Me.OwnerChanged

        MyParent = Me.Owner

        If Not Me.Owner Is Nothing Then
            MyRenderer.FieldBackColor = MyParent.BackColor
            myBed = Me.Owner.Parent
        End If

    End Sub

    ''' <summary>
    ''' Runs on every owner resize. For example, a 400-pixel owner with fWidthPer 50 gives an item
    ''' width of 194, a host width of 184 and a picker width of 182.
    ''' </summary>
    Private Sub MyParent_SizeChanged(sender As Object, e As EventArgs) Handles MyParent.SizeChanged
        Me.Width = myWidth()
        MyDateTimePicker.Width = Me.Width - 12
        MyDateTimePickerHost.Width = Me.Width - 10
    End Sub
    Private Function myWidth() As Integer
        If MyParent Is Nothing Then
            Return 0
        Else
            ' The / divides in floating point, and the result is rounded when it is converted to
            ' Integer. For example, 333 * 50 / 100 - 6 = 160.5, which becomes 160 because halves
            ' round to even.
            Return MyParent.Width * fWidthPer / 100 - 6
        End If
    End Function

    ''' <summary>
    ''' The height is recalculated each time the owner's parent panel lays out, and the picker's
    ''' host is matched to the picker's own height.
    ''' </summary>
    Private Sub myBed_Layout(sender As Object, e As LayoutEventArgs) Handles myBed.Layout
        Me.Height = myHeight()
        MyDateTimePickerHost.Height = MyDateTimePicker.Height
    End Sub

    Private Function myHeight() As Integer
        If MyParent Is Nothing Then
            Return 0
        Else
            ' Adds 7 pixels to the picker and label heights; with no owner the item collapses to
            ' height 0.
            Return MyDateTimePicker.Height + MyLabel.Height + 7
        End If
    End Function



End Class

''' <summary>
''' Boolean field: a ToolStripButton with CheckOnClick toggles its checked state on each click and
''' serves as the checkbox, showing fHint as its text under the fName caption.
''' </summary>
Public Class CheckBoxFieldControlOld
    Inherits ToolStripControlHost

    Public InitialValue As String
    Public MyRenderer As New FieldToolStripRendererOld

    Public WithEvents MyToolStrip As ToolStrip
    Public WithEvents MyLabel As New ToolStripLabel()
    Public WithEvents MyTsBtn As New ToolStripButton
    Public WithEvents MyParent As ToolStrip
    Public WithEvents myBed As Panel
    Private EventLock As Boolean = True

    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String = "TEST"
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String = "TEST"
    Public fReadOnly As Boolean
    Private b_value As Boolean
    Public Property value As Boolean
        Get
            ' A read compares the button with the last stored value and sets fModified when they
            ' differ. For example, after Value = True and one click, the read returns False and
            ' sets fModified. The flag stays True on later reads, because only the setter clears
            ' it.
            If MyTsBtn.Checked <> b_value Then
                fModified = True
            End If
            b_value = MyTsBtn.Checked
            Return b_value
        End Get
        Set(value As Boolean)
            b_value = value
            If MyTsBtn.Checked <> value Then
                MyTsBtn.Checked = value
            End If
            fModified = False
            Me.Name = fGuid.ToString
            MyLabel.Text = fName
            MyTsBtn.Text = fHint
        End Set
    End Property
    Public Sub New()

        MyBase.New(New ToolStrip)

        MyParent = Me.Owner
        MyToolStrip = Control

        fModified = False

        Me.AutoSize = False
        Me.Height = 60
        Me.Margin = New System.Windows.Forms.Padding(2)

        With MyToolStrip
            .AutoSize = True
            .Dock = DockStyle.Top
            .LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
            .GripStyle = ToolStripGripStyle.Hidden
            .CanOverflow = False
            .BackColor = Color.GhostWhite
            .Items.Add(MyLabel)
            .Items.Add(MyTsBtn)
            .RenderMode = ToolStripRenderMode.ManagerRenderMode
            .Renderer = MyRenderer
        End With

        With MyLabel
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With

        With MyTsBtn
            .Height = 24
            .CheckOnClick = True
            .DisplayStyle = ToolStripItemDisplayStyle.Text
        End With

        EventLock = False

    End Sub

    Private Sub TextFieldControl_OwnerChanged(sender As Object, e As EventArgs) Handles Me.OwnerChanged

        MyParent = Me.Owner

        If Not Me.Owner Is Nothing Then
            MyRenderer.FieldBackColor = MyParent.BackColor
            myBed = Me.Owner.Parent
        End If

    End Sub

    Private Sub MyParent_SizeChanged(sender As Object, e As EventArgs) Handles MyParent.SizeChanged
        Me.Width = myWidth()
    End Sub
    Private Function myWidth() As Integer
        If MyParent Is Nothing Then
            Return 0
        Else
            Return MyParent.Width * fWidthPer / 100 - 6
        End If
    End Function

    Private Sub myBed_Layout(sender As Object, e As LayoutEventArgs) Handles myBed.Layout
        Me.Height = myHeight()
    End Sub

    Private Function myHeight() As Integer
        If MyParent Is Nothing Then
            Return 0
        Else
            ' Adds 9 pixels, two more than the date field, to the button and label heights.
            Return MyTsBtn.Height + MyLabel.Height + 9
        End If
    End Function

End Class
