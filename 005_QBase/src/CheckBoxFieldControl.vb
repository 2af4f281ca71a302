''' <summary>
''' Labelled yes/no field: the caption sits on top and a check box showing the hint text fills the
''' row below. The card's flow panel sets its size.
''' </summary>
Public Class CheckBoxFieldControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Panel1 As New Panel
    Friend WithEvents myLabel As New Label
    Friend WithEvents myCheckBox As New CheckBox

    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fWidthPer As Integer
    Public fHint As String

    Public Property value As Boolean
        Get
            Return Me.myCheckBox.Checked
        End Get
        Set(value As Boolean)
            Me.myCheckBox.Checked = value
            ' Name, caption and check box text are reapplied on every assignment, so fGuid, fName
            ' and fHint must be set first.
            Me.Name = Me.fGuid.ToString
            Me.myLabel.Text = Me.fName
            Me.myCheckBox.Text = Me.fHint
        End Set
    End Property

    Private b_fReadOnly As Boolean
    ''' <summary>
    ''' A read-only box keeps its normal look but ignores clicks.
    ''' </summary>
    Public Property fReadOnly As Boolean
        Get
            Return b_fReadOnly
        End Get
        Set(value As Boolean)
            b_fReadOnly = value
            Me.myCheckBox.AutoCheck = Not value
        End Set
    End Property

    Public Sub New()

        Me.SuspendLayout()

        ' Panel1 keeps Gainsboro, so its one-pixel bottom padding shows as a divider under the
        ' field, as on the other field controls. The fill control is added before the caption so
        ' docking places the caption on top.
        With Me.Panel1
            .BackColor = Color.Gainsboro
            .Dock = DockStyle.Fill
            .Padding = New Padding(0, 0, 0, 1)
            .Controls.Add(Me.myCheckBox)
            .Controls.Add(Me.myLabel)
        End With

        With Me.myLabel
            .BackColor = Color.White
            .Dock = DockStyle.Top
            .Height = 16
            .Margin = New Padding(0)
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With

        With Me.myCheckBox
            .BackColor = Color.White
            .Dock = DockStyle.Fill
            .Padding = New Padding(3, 0, 3, 0)
            .Margin = New Padding(0)
        End With

        Me.BackColor = Color.White
        Me.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(238, Byte))
        Me.Margin = New Padding(0)
        Me.Size = New Size(200, 38)
        Me.Controls.Add(Me.Panel1)

        Me.ResumeLayout(False)

    End Sub

    Private Sub CheckBoxFieldControl_BackColorChanged(sender As Object, e As EventArgs) Handles Me.BackColorChanged
        Me.myLabel.BackColor = Me.BackColor
        Me.myCheckBox.BackColor = Me.BackColor
    End Sub

End Class
