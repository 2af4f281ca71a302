' A numeric input field for a ToolStrip: a label sits above a horizontal strip holding a text box
' and, for integers only, up and down buttons. The constructor builds two nested strips: the
' hosted outer strip stacks the label over a host that wraps the inner strip. ValueInt and
' ValueMoney parse the text box and format values into it through one per-instance
' NumberFormatInfo, so the separators the setters write are the ones the getters read. Once the
' field is placed on a strip, the owner's SizeChanged event sets the width and the surrounding
' Panel's Layout event sets the height.
Imports System
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows.Forms

Public Class NumFieldControlOld
    Inherits ToolStripControlHost

    ''' <summary>
    ''' Int4 gets the format "#,##" and visible arrow buttons; Money gets "#,##0.####" and no
    ''' buttons.
    ''' </summary>
    Public Enum FieldTypeEnum
        Int4 = 0
        Money = 1
    End Enum

    Public FieldControlType As NumFieldControlOld.FieldTypeEnum

    ''' <summary>
    ''' TextChanged compares this number's plain ToString form with the raw text to decide
    ''' fModified.
    ''' </summary>
    Public InitialValue As Integer
    ''' <summary>
    ''' MyRenderer paints the outer strip and MyRendererHor the inner one; OwnerChanged sets their
    ''' FieldBackColor.
    ''' </summary>
    Public MyRenderer As New FieldToolStripRendererOld
    Public MyRendererHor As New FieldToolStripRendererOld

    Public WithEvents MyToolStrip As ToolStrip
    Public WithEvents MyToolStripHorizontal As ToolStrip
    Public WithEvents MyToolStripHorizontalHost As ToolStripControlHost

    Public WithEvents MyLabel As New ToolStripLabel
    Public WithEvents MyBtnDown As New ToolStripButton
    Public WithEvents MyBtnUp As New ToolStripButton

    Public WithEvents MyTextBox As New ToolStripTextBox

    ''' <summary>
    ''' Declared WithEvents so that reassigning it in OwnerChanged moves the SizeChanged
    ''' subscription to the new owner strip.
    ''' </summary>
    Public WithEvents MyParent As ToolStrip
    ' für horizontales Layout
    Public WithEvents myBed As Panel

    ' Lots of properties, some unique to the Parent object, that need to be
    ' accessed at all levels.
    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fModified As Boolean
    ''' <summary>
    ''' Percentage of the owner strip's width that this field takes; see myWidth.
    ''' </summary>
    Public fWidthPer As Integer
    Public fHint As String
    Public fThousandSep As String
    Public fFormat As String
    Public fReadOnly As Boolean

    ''' <summary>
    ''' A fresh CultureInfo built with useUserOverride False gives each instance its own writable
    ''' en-US format that user settings do not change; the setters overwrite its group and decimal
    ''' separators.
    ''' </summary>
    Private nfi As NumberFormatInfo = New CultureInfo("en-US", False).NumberFormat
    Private EventLock As Boolean = True
    Private tbHeight As Integer
    Private b_valueInt As Integer
    Private b_valueMoney As Decimal

    Public Property ValueInt() As Integer
        Get
            ' Reading the value rewrites the visible text without separators, because
            ' NumberStyles.Integer rejects group separators: with "." as separator, "1.234.567"
            ' becomes "1234567" and parses to 1234567.
            If fThousandSep <> "" Then MyTextBox.Text = MyTextBox.Text.Replace(fThousandSep, "")
            b_valueInt = 0
            ' Text that does not parse yields 0. Parsing uses nfi, as formatting does.
            Integer.TryParse(MyTextBox.Text, NumberStyles.Integer, nfi, b_valueInt)
            Return b_valueInt
        End Get
        Set(value As Integer)
            b_valueInt = value
            ' Assigning Nothing here throws, so fThousandSep must be set first.
            nfi.NumberGroupSeparator = fThousandSep
            ' With "#,##" and "." as separator, 1234567 shows as "1.234.567", and 0 shows as an
            ' empty string.
            MyTextBox.Text = value.ToString(fFormat, nfi)
            Me.Text = MyTextBox.Text
            ' Assigning the text above fires TextChanged, which may set fModified; resetting it
            ' afterwards marks a value set from code as unmodified.
            fModified = False ' Refresh Action
            Me.Name = fGuid.ToString
            MyLabel.Text = fName
        End Set
    End Property

    Public Property ValueMoney() As Decimal
        Get
            If fThousandSep <> "" Then MyTextBox.Text = MyTextBox.Text.Replace(fThousandSep, "")
            b_valueMoney = 0
            ' Text that does not parse yields 0, as in ValueInt.
            Decimal.TryParse(MyTextBox.Text, NumberStyles.Number, nfi, b_valueMoney)
            Return b_valueMoney
        End Get
        Set(value As Decimal)
            b_valueMoney = value
            nfi.NumberGroupSeparator = fThousandSep
            ' The decimal point is the database's, as in the list designer.
            Dim decimalPoint As String = TreeData.GetDbParamAsString("DecimalPoint")
            ' An empty parameter keeps the current decimal separator, en-US "." at first; the
            ' change stays in nfi, so later parses in the getter and in Validating use the same
            ' separator.
            If decimalPoint <> "" Then nfi.NumberDecimalSeparator = decimalPoint
            MyTextBox.Text = value.ToString(fFormat, nfi)
            Me.Text = MyTextBox.Text
            fModified = False ' Refresh Action
            Me.Name = fGuid.ToString
            MyLabel.Text = fName
        End Set
    End Property

    Public Sub New(fieldType As NumFieldControlOld.FieldTypeEnum)
        MyBase.New((New ToolStrip)) ' der ToolstripControlHost muss immer einen Dummy-Control als Parameter bekommen !

        ' The format and the button visibility below both depend on this type, and it is fixed at
        ' construction.
        FieldControlType = fieldType

        Select Case FieldControlType
            Case FieldTypeEnum.Int4
                fFormat = "#,##"
            Case FieldTypeEnum.Money
                fFormat = "#,##0.####"
        End Select

        ' die eigentlichen Fieldcontrol-Objekte anlegen
        ' ---------------------------------------------

        ' vertikal (ganz unten hinzugefügt): Kopfzeile mit Label und dann die Gruppe mit Input und Buttons
        '
        '+---------------------------+
        '| MyLabel                   |
        '+---------------------------+
        '| Gruppe aus MyTextBox, Buttons |
        '+---------------------------+

        MyParent = Me.Owner
        ' hinzufügen zum MyParent-ToolStrip
        MyToolStrip = Control ' muss hier immer Control so bleiben, da wir ja vom Base-Typ abgeleitet sind (ausser wir übertschreiben das per Property 'Control')

        ' horizontal: Inputbox und Buttons
        ' +-------------------------------------------------+
        ' | ------------------------------------------- 19 ^ |
        ' | | 0.000.000                                 | x |
        ' | ------------------------------------------- 19 v |
        ' +-------------------------------------------------+

        MyToolStripHorizontalHost = New ToolStripControlHost(New ToolStrip)
        MyToolStripHorizontal = MyToolStripHorizontalHost.Control


        ' die Layout-Einstellungen
        ' ------------------------

        Me.AutoSize = False
        ' A starting height only; myBed_Layout replaces it once the field sits in a Panel.
        Me.Height = 60
        Me.Margin = New Padding(2)

        ' MyToolStrip (vertikales Layout)
        With MyToolStrip ' wird ganz unten hinzugefügt
            .AutoSize = True
            .Dock = DockStyle.Top
            ' Vertical stacking puts MyLabel above the host for the input strip, in the order of
            ' the two Items.Add calls.
            .LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
            .GripStyle = ToolStripGripStyle.Hidden
            .CanOverflow = False
            .BackColor = Color.White
            .Items.Add(MyLabel)
            .Items.Add(MyToolStripHorizontalHost)
            .RenderMode = ToolStripRenderMode.ManagerRenderMode
            .Renderer = MyRenderer
        End With

        ' MyLabel
        With MyLabel
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With

        ' MyToolStripHorizontalHost
        With MyToolStripHorizontalHost
            .AutoSize = False
            .Height = 30
            .Margin = New Padding(0)
        End With

        ' MyToolStripHorizontal
        MyRendererHor.FieldSeparatorColor = Color.White
        With MyToolStripHorizontal
            .AutoSize = True
            .Dock = DockStyle.None
            .LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
            .GripStyle = ToolStripGripStyle.Hidden
            .CanOverflow = False
            .BackColor = Color.White
            .Items.AddRange(New ToolStripItem() {MyTextBox, MyBtnUp, MyBtnDown})
            .RenderMode = ToolStripRenderMode.ManagerRenderMode
            .Renderer = MyRendererHor
        End With

        ' MyTextBox
        With MyTextBox

            .AutoSize = True
            ' Autosizing once measures the text box's natural single-line height; switching
            ' AutoSize off and restoring that height keeps it while the width becomes freely
            ' settable.
            tbHeight = .Height
            .AutoSize = False
            .Dock = DockStyle.None
            .Width = 200
            .Height = tbHeight
            .Margin = New Padding(0)
        End With

        ' MyBtnDown
        With MyBtnDown
            ' The arrows only step integers; MyParent_SizeChanged leaves no room for them on Money
            ' fields.
            If FieldControlType = FieldTypeEnum.Int4 Then
                .Visible = True
            Else
                .Visible = False
            End If
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.arrow_down_18
            .ImageScaling = ToolStripItemImageScaling.None
            .Padding = New Padding(3)
            ' Right alignment puts the arrows at the far end of the inner strip, after the text
            ' box.
            .Alignment = ToolStripItemAlignment.Right
            .Margin = New Padding(0)
            .Padding = New Padding(0)
        End With

        ' MyBtnUp
        With MyBtnUp
            If FieldControlType = FieldTypeEnum.Int4 Then
                .Visible = True
            Else
                .Visible = False
            End If
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.arrow_up_18
            .ImageScaling = ToolStripItemImageScaling.None
            .Padding = New Padding(3)
            .Alignment = ToolStripItemAlignment.Right
            .Margin = New Padding(0)
            .Padding = New Padding(0)
        End With


        EventLock = False

    End Sub


    Private Sub MyTextBox_Enter(sender As Object, e As EventArgs) Handles MyTextBox.Enter
        ' Entering the box removes the group separators so the user edits plain digits; Validating
        ' formats the text again on leaving.
        AppInEditMode = True
        If fThousandSep <> "" Then MyTextBox.Text = MyTextBox.Text.Replace(fThousandSep, "")
    End Sub

    Private Sub MyTextBox_Leave(sender As Object, e As EventArgs) Handles MyTextBox.Leave
        AppInEditMode = False
    End Sub

    Private Sub MyTextBox_TextChanged(sender As Object, e As EventArgs) Handles MyTextBox.TextChanged
        ' With InitialValue 5, the text "5" counts as unmodified and "6" as modified; Me.Text
        ' mirrors the box so the host reports the current text.
        If InitialValue.ToString <> MyTextBox.Text Then fModified = True Else fModified = False
        Me.Text = MyTextBox.Text
    End Sub

    ''' <summary>
    ''' The CType requires the owner strip's parent to be a Panel or Nothing; a parent of another
    ''' type throws InvalidCastException.
    ''' </summary>
    Private Sub TextFieldControl_OwnerChanged(sender As Object, e As EventArgs) Handles Me.OwnerChanged
        MyParent = Me.Owner
        If Me.Owner IsNot Nothing Then
            MyRenderer.FieldBackColor = MyParent.BackColor
            myBed = CType(Me.Owner.Parent, Panel)
            MyTextBox.ReadOnly = fReadOnly
            ' A read-only field takes the owner's background and disables both arrows; an editable
            ' one is white with the arrows enabled.
            If fReadOnly Then
                MyTextBox.BackColor = MyParent.BackColor
                MyRendererHor.FieldBackColor = MyParent.BackColor
                MyBtnDown.Enabled = False
                MyBtnUp.Enabled = False
            Else
                MyTextBox.BackColor = Color.White
                MyRendererHor.FieldBackColor = Color.White
                MyBtnDown.Enabled = True
                MyBtnUp.Enabled = True
            End If
        End If
    End Sub


    ' für horizontales Layout 
    Private Sub MyParent_SizeChanged(sender As Object, e As EventArgs) Handles MyParent.SizeChanged
        ' With an owner 400 wide and fWidthPer 50, the field is 194 wide, the inner host 184, and
        ' the text box 182 minus the two button widths (Money: 182).
        Me.Width = myWidth()

        If FieldControlType = FieldTypeEnum.Int4 Then
            MyTextBox.Width = Me.Width - MyBtnDown.Width - MyBtnUp.Width - 12
        ElseIf FieldControlType = FieldTypeEnum.Money Then
            MyTextBox.Width = Me.Width - 12
        End If

        MyToolStripHorizontalHost.Width = Me.Width - 10
    End Sub

    Private Function myWidth() As Integer
        If MyParent Is Nothing Then Return 0
        ' The division is floating-point and CInt rounds half to even: an owner 333 wide at 50
        ' gives 166.5 - 6 = 160.5, which becomes 160.
        Return CInt((MyParent.Width * fWidthPer / 100) - 6)

    End Function

    ' für horizontales Layout 
    Private Sub myBed_Layout(sender As Object, e As LayoutEventArgs) Handles myBed.Layout
        ' The label and text box heights plus 7; the inner host is shrunk to the text box height
        ' so the label row and input row fit.
        Me.Height = myHeight()
        MyToolStripHorizontalHost.Height = MyTextBox.Height
    End Sub

    Private Function myHeight() As Integer
        If MyParent Is Nothing Then Return 0
        Return (MyTextBox.Height + MyLabel.Height + 7)
    End Function

    Private Sub MyBtnUp_Click(sender As Object, e As EventArgs) Handles MyBtnUp.Click
        ' The guard stops Integer overflow at MaxValue; unparsable text reads as 0, so one click
        ' gives 1, and the setter formats the result.
        If ValueInt < Integer.MaxValue Then Me.ValueInt = ValueInt + 1
    End Sub

    Private Sub MyBtnDown_Click(sender As Object, e As EventArgs) Handles MyBtnDown.Click
        If ValueInt > Integer.MinValue Then Me.ValueInt = ValueInt - 1
    End Sub

    Private Sub MyTextBox_Validating(sender As Object, e As CancelEventArgs) Handles MyTextBox.Validating
        ' Empty text becomes "0" and is formatted again; text that fails to parse, such as letters
        ' or an Int4 value still holding group separators, is left as typed.
        If MyTextBox.Text = "" Then MyTextBox.Text = "0"

        Select Case FieldControlType
            Case FieldTypeEnum.Int4
                Dim _intermediate_i As Integer
                If Integer.TryParse(MyTextBox.Text, NumberStyles.Integer, nfi, _intermediate_i) Then MyTextBox.Text = _intermediate_i.ToString(fFormat, nfi)
            Case FieldTypeEnum.Money
                Dim _intermediate_m As Decimal
                If Decimal.TryParse(MyTextBox.Text, NumberStyles.Number, nfi, _intermediate_m) Then MyTextBox.Text = _intermediate_m.ToString(fFormat, nfi)
        End Select
    End Sub


End Class
