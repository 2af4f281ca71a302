''' <summary>
''' A text field made of a label and a text box in a split container, with its content exposed
''' through value. Assigning value fills the text box, applies word wrap and the label caption, and
''' clears the modified flag. The control's own Text is kept in step with the text box in both
''' directions. Read-only state and background colour are coupled so that a read-only box blends
''' with the control.
''' </summary>
Public Class TextFieldControl

    Public InitialValue As String

    Public WithEvents MyToolStrip As ToolStrip
    Public WithEvents myBed As Panel

    Private EventLock As Boolean = True

    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String
    Public fWordWrap As Boolean

    Private Sub TextFieldControl_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.fModified = False
        With Me.myLabel
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With
        ' Fixed compact layout: 38 pixels tall, with the splitter placed at 16 pixels.
        Me.Height = 38
        Me.SplitContainer1.SplitterDistance = 16
    End Sub

    Public Property value() As String
        Get
            Return Me.myTextBox.Text
        End Get
        Set(ByVal value As String)
            ' Word wrap, the label caption and the modified reset are applied only when the text
            ' actually changes; Name is refreshed on every assignment.
            If Me.myTextBox.Text <> value Then
                Me.myTextBox.Text = value
                ' Set after the text box, so the TextChanged handler finds the two equal and
                ' writes nothing back.
                Me.Text = value
                Me.myTextBox.Multiline = Me.fWordWrap
                Me.fModified = False
                Me.myLabel.Text = Me.fName
            End If
            Me.Name = Me.fGuid.ToString
        End Set
    End Property

#Region "Text box config"

    Private Sub MyTextBox_Enter(sender As Object, e As System.EventArgs) Handles myTextBox.Enter

    End Sub

    Private Sub MyTextBox_Leave(sender As Object, e As System.EventArgs) Handles myTextBox.Leave

    End Sub

#End Region

    Private Sub TextFieldControl_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged

    End Sub

    Private Sub TextFieldControl_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        ' The inequality check keeps this from rewriting the box when both already match.
        If Me.Text <> myTextBox.Text Then myTextBox.Text = Me.Text
    End Sub

    Private Sub TextFieldControl_BackColorChanged(sender As Object, e As EventArgs) Handles Me.BackColorChanged
        Me.SplitContainer1.BackColor = Me.BackColor
        Me.myLabel.BackColor = Me.BackColor
        ' Only a read-only box follows the background; an editable one keeps its own colour.
        If Me.fReadOnly Then
            Me.myTextBox.BackColor = Me.BackColor
        End If
    End Sub

    Private b_fReadOnly As Boolean
    Public Property fReadOnly As Boolean
        Get
            Return b_fReadOnly
        End Get
        Set(value As Boolean)
            ' Assigning the current value does nothing, so setting False while already False
            ' leaves the box colour as it is.
            If b_fReadOnly <> value Then
                b_fReadOnly = value
                Me.myTextBox.ReadOnly = value
                If value Then
                    Me.myTextBox.BackColor = Me.BackColor
                Else
                    Me.myTextBox.BackColor = Color.White
                End If
            End If
        End Set
    End Property
End Class
