' A DateTimePicker that implements IDataGridViewEditingControl so it can be the editor for
' CalendarCell. Text passes between the grid and the picker in the picker's CustomFormat, and an
' unchecked optional date is reported as an empty string. OnValueChanged marks the control dirty
' and notifies the grid through EditingControlDataGridView, so that property must be set before
' any value change. CalendarCell sets it in InitializeEditingControl.
Imports System.Windows.Forms
Imports System.Drawing

Friend Class CalendarEditingControl : Inherits DateTimePicker
    Implements IDataGridViewEditingControl

    ''' <summary>
    ''' Fallback date, ten days after construction, used when incoming text cannot be parsed.
    ''' </summary>
    Private b_DefValue As Date = Now.AddDays(10)
    Public Property DefValue() As Date
        Get
            Return b_DefValue
        End Get
        Set(ByVal newValue As Date)
            ' Setting the default also moves the picker to it.
            b_DefValue = newValue
            Me.Value = newValue
        End Set
    End Property

    Public Sub New()
        ' Custom format makes the CustomFormat copied from the cell style govern the display.
        Format = DateTimePickerFormat.Custom
    End Sub

    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Value.ToString(CustomFormat)
        End Get
        Set(ByVal newValue As Object)
            ' A cast failure on a non-string, a null value or unparsable text are all caught and
            ' fall back to DefValue.
            Try
                Me.Value = DateTime.Parse(CType(newValue, String))
            Catch
                Me.Value = Me.DefValue
            End Try
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) _
                              As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        ' Unlike the property getter above, this honours the check box. An unchecked optional date
        ' gives an empty string instead of the date text.
        If Me.ShowCheckBox AndAlso Not Me.Checked Then Return String.Empty
        Return Me.Value.ToString(CustomFormat)
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal cellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = cellStyle.Font
        CalendarForeColor = cellStyle.ForeColor
        CalendarMonthBackground = cellStyle.BackColor
    End Sub

    Private rowIndexNum As Integer
    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal newValue As Integer)
            rowIndexNum = newValue
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Modifier bits are masked off so Shift or Ctrl with an arrow still matches. Navigation
        ' keys stay in the picker to move between date fields, and other keys go to the grid
        ' whenever it wants them.
        Select Case key And Keys.KeyCode
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                Return True
            Case Else
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Private dataGridViewControl As DataGridView
    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(ByVal newValue As DataGridView)
            dataGridViewControl = newValue
        End Set
    End Property

    Private valueIsChanged As Boolean = False
    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal newValue As Boolean)
            valueIsChanged = newValue
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    Protected Overrides Sub OnValueChanged(ByVal e As System.EventArgs)
        ' Flagging the change and telling the grid the cell is dirty lets the grid commit the
        ' picked date when editing ends.
        valueIsChanged = True
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(e)
    End Sub

End Class
