''' <summary>
''' Displays a 64-bit integer in a text box beside a label showing fName, with the label and text
''' box held in SplitContainer1. Setting Value updates the control's Text and the text box, and the
''' TextChanged handler copies Text into the text box whenever the two differ. When the control gets
''' a parent, the text box shows InitialValue and takes fReadOnly, while Load forces it read-only.
''' Focus entering or leaving the text box sets the shared AppInEditMode flag.
''' </summary>
Public Class IdFieldControl
    Public InitialValue As String = "(empty)"
    Public WithEvents MyToolStrip As ToolStrip
    Public WithEvents MyParent As FlowLayoutPanel
    Public WithEvents myBed As Panel

    Private EventLock As Boolean = True
    Public fGuid As Guid 'Column Guid
    Public fOrder As Integer 'Column order or index
    Public fType As ColTypesEnum
    Public fName As String
    Public fModified As Boolean

    Public fWidthPer As Integer
    Public fHint As String

    Public fReadOnly As Boolean

    ''' <summary>
    ''' Starting at -1000000 means a first assignment of exactly -1000000 is treated as unchanged,
    ''' so the text and label are not refreshed.
    ''' </summary>
    Private b_value As Int64 = -1000000

    Public Property Value As Int64
        Get
            Return b_value
        End Get
        Set(value As Int64)
            If b_value <> value Then
                b_value = value
                Me.Text = value.ToString
                myTextBox.Text = value.ToString
                myLabel.Text = fName
            End If
            ' Runs on every assignment, even when the value is unchanged.
            Me.Name = fGuid.ToString

        End Set
    End Property

    Private Sub TextFieldControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MyParent = Me.Parent
        fModified = False
        With myLabel
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With
        myTextBox.ReadOnly = True
        Me.Height = 38
        SplitContainer1.SplitterDistance = 16
    End Sub

    Private Sub MyTextBox_Enter(sender As Object, e As EventArgs) Handles myTextBox.Enter
        AppInEditMode = True
    End Sub

    Private Sub MyTextBox_Leave(sender As Object, e As EventArgs) Handles myTextBox.Leave
        AppInEditMode = False
    End Sub


    Private Sub TextFieldControl_ParentChanged(sender As Object, e As EventArgs) Handles MyBase.ParentChanged
        MyParent = Me.Parent
        If MyParent IsNot Nothing Then
            myBed = MyParent.Parent
            With myTextBox
                .Text = InitialValue
                .ReadOnly = fReadOnly
            End With
        End If
    End Sub

    Private Sub TextFieldControl_TextChanged(sender As Object, e As EventArgs) Handles MyBase.TextChanged
        ' Comparing first skips rewriting a text box that already matches.
        If Me.Text <> myTextBox.Text Then myTextBox.Text = Me.Text
    End Sub

    Private Sub TextFieldControl_BackColorChanged(sender As Object, e As EventArgs) Handles MyBase.BackColorChanged
        SplitContainer1.BackColor = Me.BackColor
        myLabel.BackColor = Me.BackColor
        myTextBox.BackColor = Me.BackColor
    End Sub

End Class
