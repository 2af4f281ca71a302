''' <summary>
''' Labelled number field for whole numbers (Int4) and money: the caption sits on top and the text box
''' fills the row below, with up/down buttons for whole numbers. The card's flow panel sets its size.
''' </summary>
Public Class NumFieldControl
    Inherits System.Windows.Forms.UserControl

    Public Enum FieldTypeEnum
        Int4 = 0
        Money = 1
    End Enum

    Public FieldControlType As NumFieldControl.FieldTypeEnum

    Friend WithEvents Panel1 As New Panel
    Friend WithEvents pnlInput As New Panel
    Friend WithEvents myLabel As New Label
    Friend WithEvents myTextBox As New TextBox
    Friend WithEvents myBtnUp As New Button
    Friend WithEvents myBtnDown As New Button

    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fWidthPer As Integer
    Public fHint As String
    Public fThousandSep As String = ""

    ''' <summary>
    ''' useUserOverride False keeps the machine's regional settings out of formatting and parsing.
    ''' </summary>
    Private nfi As Globalization.NumberFormatInfo = New Globalization.CultureInfo("en-US", False).NumberFormat
    Private fFormat As String

    Public Property ValueInt() As Integer
        Get
            Dim b_valueInt As Integer = 0
            ' Text that does not parse yields 0. The shown text keeps its separators.
            Integer.TryParse(Me.StripSeparators(Me.myTextBox.Text), Globalization.NumberStyles.Integer, Me.nfi, b_valueInt)
            Return b_valueInt
        End Get
        Set(value As Integer)
            Me.ShowValue(value.ToString(Me.fFormat, Me.ApplySeparator()))
        End Set
    End Property

    Public Property ValueMoney() As Decimal
        Get
            Dim b_valueMoney As Decimal = 0
            Decimal.TryParse(Me.StripSeparators(Me.myTextBox.Text), Globalization.NumberStyles.Number, Me.nfi, b_valueMoney)
            Return b_valueMoney
        End Get
        Set(value As Decimal)
            Me.ShowValue(value.ToString(Me.fFormat, Me.ApplySeparator()))
        End Set
    End Property

    Private b_fReadOnly As Boolean
    ''' <summary>
    ''' Applied on every assignment, not only on a change, so the box also picks up a back color
    ''' that was set since.
    ''' </summary>
    Public Property fReadOnly As Boolean
        Get
            Return b_fReadOnly
        End Get
        Set(value As Boolean)
            b_fReadOnly = value
            Me.myTextBox.ReadOnly = value
            Me.myBtnUp.Enabled = Not value
            Me.myBtnDown.Enabled = Not value
            If value Then
                Me.myTextBox.BackColor = Me.BackColor
            Else
                Me.myTextBox.BackColor = Color.White
            End If
        End Set
    End Property

    Public Sub New(fieldType As NumFieldControl.FieldTypeEnum)

        Me.FieldControlType = fieldType

        Select Case Me.FieldControlType
            Case FieldTypeEnum.Int4
                ' With no zero placeholder, 0 formats as an empty string, and 1234567 formats as
                ' "1,234,567".
                Me.fFormat = "#,##"
            Case FieldTypeEnum.Money
                ' Keeps up to four decimals and rounds beyond that, so 1234.56789 becomes
                ' "1,234.5679" and 0 becomes "0".
                Me.fFormat = "#,##0.####"
        End Select

        Me.SuspendLayout()

        ' Panel1 keeps Gainsboro, so its one-pixel bottom padding shows as a divider under the
        ' field, as on the other field controls.
        With Me.Panel1
            .BackColor = Color.Gainsboro
            .Dock = DockStyle.Fill
            .Padding = New Padding(0, 0, 0, 1)
            ' The fill panel is added before the caption so docking places the caption on top.
            .Controls.Add(Me.pnlInput)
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

        With Me.pnlInput
            .Dock = DockStyle.Fill
            .Padding = New Padding(3, 0, 3, 0)
            ' Docking runs from the last control added, so the up button ends up rightmost.
            .Controls.Add(Me.myTextBox)
            .Controls.Add(Me.myBtnDown)
            .Controls.Add(Me.myBtnUp)
        End With

        With Me.myTextBox
            .BackColor = Color.White
            .BorderStyle = BorderStyle.None
            .Dock = DockStyle.Fill
            .Font = New Font("Segoe UI", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(238, Byte))
        End With

        ' The up/down buttons exist for both types but are visible only for whole numbers.
        For Each btn As Button In New Button() {Me.myBtnUp, Me.myBtnDown}
            With btn
                .Visible = (Me.FieldControlType = FieldTypeEnum.Int4)
                .Dock = DockStyle.Right
                .Width = 20
                .FlatStyle = FlatStyle.Flat
                .FlatAppearance.BorderSize = 0
                .ImageAlign = ContentAlignment.MiddleCenter
                .TabStop = False
                .Margin = New Padding(0)
            End With
        Next btn
        Me.myBtnUp.Image = My.Resources.arrow_up_18
        Me.myBtnDown.Image = My.Resources.arrow_down_18

        Me.BackColor = Color.White
        Me.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(238, Byte))
        Me.Margin = New Padding(0)
        Me.Size = New Size(200, 38)
        Me.Controls.Add(Me.Panel1)

        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Shows a formatted value. Name and caption are refreshed on every assignment, so fGuid and
    ''' fName must be set first.
    ''' </summary>
    Private Sub ShowValue(ByVal formatted As String)
        Me.myTextBox.Text = formatted
        Me.Name = Me.fGuid.ToString
        Me.myLabel.Text = Me.fName
    End Sub

    Private Function ApplySeparator() As Globalization.NumberFormatInfo
        Me.nfi.NumberGroupSeparator = Me.fThousandSep
        ' The decimal point is the database's, as in the list designer.
        Dim decimalPoint As String = TreeData.GetDbParamAsString("DecimalPoint")
        If decimalPoint <> "" Then Me.nfi.NumberDecimalSeparator = decimalPoint
        Return Me.nfi
    End Function

    Private Function StripSeparators(ByVal txt As String) As String
        If Me.fThousandSep <> "" Then Return txt.Replace(Me.fThousandSep, "")
        Return txt
    End Function

    Private Sub MyTextBox_Enter(sender As Object, e As EventArgs) Handles myTextBox.Enter
        ' Separators are removed while editing, and Validating formats the text again when focus
        ' leaves.
        Me.myTextBox.Text = Me.StripSeparators(Me.myTextBox.Text)
    End Sub

    Private Sub MyTextBox_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles myTextBox.Validating
        ' Empty text counts as zero. For Int4, "#,##" turns that zero back into empty text.
        If Me.myTextBox.Text = "" Then Me.myTextBox.Text = "0"

        Select Case Me.FieldControlType
            Case FieldTypeEnum.Int4
                Dim _intermediate_i As Integer
                ' Text that does not parse is left unchanged.
                If Integer.TryParse(Me.StripSeparators(Me.myTextBox.Text), Globalization.NumberStyles.Integer, Me.nfi, _intermediate_i) Then
                    Me.myTextBox.Text = _intermediate_i.ToString(Me.fFormat, Me.ApplySeparator())
                End If
            Case FieldTypeEnum.Money
                Dim _intermediate_m As Decimal
                If Decimal.TryParse(Me.StripSeparators(Me.myTextBox.Text), Globalization.NumberStyles.Number, Me.nfi, _intermediate_m) Then
                    Me.myTextBox.Text = _intermediate_m.ToString(Me.fFormat, Me.ApplySeparator())
                End If
        End Select
    End Sub

    Private Sub MyBtnUp_Click(sender As Object, e As EventArgs) Handles myBtnUp.Click
        ' The guard prevents overflow at the limit.
        If Me.ValueInt < Integer.MaxValue Then Me.ValueInt = Me.ValueInt + 1
    End Sub

    Private Sub MyBtnDown_Click(sender As Object, e As EventArgs) Handles myBtnDown.Click
        If Me.ValueInt > Integer.MinValue Then Me.ValueInt = Me.ValueInt - 1
    End Sub

    Private Sub NumFieldControl_BackColorChanged(sender As Object, e As EventArgs) Handles Me.BackColorChanged
        Me.myLabel.BackColor = Me.BackColor
        Me.pnlInput.BackColor = Me.BackColor
        ' An editable box keeps the white set by fReadOnly; only a read-only box follows the
        ' control's background.
        If Me.fReadOnly Then
            Me.myTextBox.BackColor = Me.BackColor
        End If
    End Sub

End Class
