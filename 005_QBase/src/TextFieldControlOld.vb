''' <summary>
''' A toolstrip item that hosts its own vertical ToolStrip, with a caption label above a text box,
''' for editing one text field. When the item is placed on an owner, the owner-change handler picks
''' up the owner's background, the enclosing Panel and InitialValue. From then on, width follows the
''' owner's size as a percentage and height follows the Panel's layout. The value property keeps a
''' backing copy, so reading it detects user edits through fModified. Focus entering or leaving the
''' text box toggles the application-wide edit-mode flag.
''' </summary>
Public Class TextFieldControlOld
    Inherits ToolStripControlHost
    ''' <summary>
    ''' Editable control for text values. 
    ''' </summary>

    Public MyRenderer As New FieldToolStripRendererOld()

    Public WithEvents MyToolStrip As ToolStrip
    Public WithEvents MyLabel As New ToolStripLabel()
    Public WithEvents MyTextBox As New ToolStripTextBox()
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

    Sub New()
        MyBase.New(New ToolStrip())

        MyParent = Me.Owner
        MyToolStrip = DirectCast(Me.Control, ToolStrip)
        fModified = False

#Region " control formatting "
        Me.AutoSize = False
        Me.Height = 60
        Me.Margin = New Padding(2)

#Region " Field"
        With MyToolStrip
            .AutoSize = True
            .Dock = DockStyle.Top
            .LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
            .GripStyle = ToolStripGripStyle.Hidden
            .CanOverflow = False
            .BackColor = Color.GhostWhite
            .Items.Add(MyLabel)
            .Items.Add(MyTextBox)
            .RenderMode = ToolStripRenderMode.ManagerRenderMode
            .Renderer = MyRenderer
        End With

#End Region
#Region " Field header"
        With MyLabel
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With
#End Region


#End Region

        EventLock = False

    End Sub


#Region " Parent "
    Private Sub TextFieldControl_OwnerChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.OwnerChanged
        MyParent = Me.Owner

        If Me.Owner IsNot Nothing Then
            ' The owner's parent must be a Panel, since DirectCast throws otherwise; its Layout
            ' events drive myHeight.
            myBed = DirectCast(Me.Owner.Parent, Panel)
            MyRenderer.FieldBackColor = MyParent.BackColor
            If fReadOnly Then
                MyTextBox.BackColor = MyParent.BackColor
            Else
                MyTextBox.BackColor = Color.White
            End If
            With MyTextBox
                .Text = InitialValue
                .ReadOnly = fReadOnly
            End With
        End If
    End Sub
#End Region

    Public InitialValue As String

    ''' <summary>
    ''' Reading compares the text box with the last stored value and sets fModified on any
    ''' difference. Because b_value starts as "&lt;not set&gt;", a read before any set also counts
    ''' as modified.
    ''' </summary>
    Public Property value As String
        Get
            If MyTextBox.Text <> b_value _
           Then fModified = True

            b_value = MyTextBox.Text
            Return b_value
        End Get
        Set(ByVal value As String)
            ' An unchanged value skips the update, so fModified is only reset by a real change.
            If b_value <> value Then
                b_value = value
                Me.Text = value
                MyTextBox.Text = value
                fModified = False
                ' Setting Me.Text fires TextChanged, which copies this placeholder into the text
                ' box; the next line puts the real empty value back.
                If value = "" Then Me.Text = "domyslny"
                MyTextBox.Text = value
                MyLabel.Text = fName
            End If
            ' Runs on every set, changed or not, so the item name always matches fGuid.
            Me.Name = Me.fGuid.ToString
        End Set
    End Property
    Dim EventLock As Boolean = True
    Dim b_value As String = "<not set>"

    Private Sub TextFieldControl_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.TextChanged
        If Me.Text <> MyTextBox.Text Then
            MyTextBox.Text = Me.Text
        End If
    End Sub
    Private Sub MyParent_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyParent.SizeChanged
        Me.Width = myWidth()
    End Sub
    Private Function myWidth() As Integer
        If MyParent Is Nothing Then
            Return 0
        Else
            '' width for a textblock - must be adjusted towards the toolstrip - as the same rules apply one to other
            '' this is a one way dependancy
            Return CInt(MyParent.Width * fWidthPer / 100 - 6)
        End If
    End Function

    Private Sub myBed_Layout(ByVal sender As Object, ByVal e As LayoutEventArgs) Handles myBed.Layout
        ' there is no need to adjust the actual toolstrip width
        Me.Height = myHeight()

    End Sub
    Private Function myHeight() As Integer
        If MyParent Is Nothing Then
            Return 0
        Else
            '' adjusts the field control height to its toolstrip content
            Return MyTextBox.Height + MyLabel.Height + 9

        End If
    End Function

#Region "Editing indicator"
    Private Sub MyTextBox_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles MyTextBox.Enter
        ' The flag is application-wide: any focused field's text box sets it, and leaving that box
        ' clears it.
        AppVars.AppInEditMode = True
    End Sub
    Private Sub MyTextBox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles MyTextBox.Leave
        AppVars.AppInEditMode = False
    End Sub
#End Region

End Class
