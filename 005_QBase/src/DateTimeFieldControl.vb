' A date field editor built as a user control: a caption label paired with a custom-format
' DateTimePicker, laid out on load at a fixed height inside a split container. Value reads
' directly from the picker. Setting Value also pushes fGuid, fName and fFormat into the control's
' name, caption and format, so fill those fields first. fReadOnly works by enabling or disabling
' the picker.
Imports System.Globalization

Public Class DateTimeFieldControl

    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String
    Public fFormat As String = "dd/MM/yy"
    Private b_fReadOnly As Boolean
    ''' <summary>
    ''' A read-only date cannot be picked.
    ''' </summary>
    Public Property fReadOnly As Boolean
        Get
            Return b_fReadOnly
        End Get
        Set(value As Boolean)
            b_fReadOnly = value
            myDateTimePicker.Enabled = Not value
        End Set
    End Property
    Private nfi As NumberFormatInfo = New System.Globalization.CultureInfo("en-US", False).NumberFormat
    Private b_value As DateTime = Nothing
    Public Property Value As DateTime
        Get
            b_value = myDateTimePicker.Value
            Return b_value
        End Get
        Set(value As DateTime)
            b_value = value
            myDateTimePicker.Value = value
            fModified = False
            Me.Name = fGuid.ToString
            myLabel.Text = fName
            myDateTimePicker.CustomFormat = fFormat
        End Set
    End Property

    Private Sub DateTimeFieldControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        myDateTimePicker.Format = DateTimePickerFormat.Custom
        With myLabel
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With
        ' Fixed 38-pixel height, with the splitter 16 pixels from its edge.
        Me.Height = 38
        SplitContainer1.SplitterDistance = 16
    End Sub
End Class
