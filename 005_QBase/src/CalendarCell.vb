' A DataGridView text cell that edits its date through a CalendarEditingControl and takes its
' required flag, default value and allowed range from its owning CalendarColumn.
' InitializeEditingControl clamps the column's MinValue and MaxValue into the span DateTimePicker
' supports and writes the clamped values back to the column. It then sets the picker's range,
' check box and value. An empty or out-of-range cell value makes the picker show the column
' default, clamped to the range, with its check box cleared.
Imports System.Windows.Forms

Public Class CalendarCell : Inherits DataGridViewTextBoxCell

    Sub New()
    End Sub

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, _
                                                  ByVal initialFormattedValue As Object, _
                                                  ByVal cellStyle As DataGridViewCellStyle)

        ' Mono's text box cell puts a text box of its own in as the grid's editing control (its base
        ' cell only checks there is one), and Mono gives the picker its grid only after this.
        If Type.GetType("Mono.Runtime") Is Nothing Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, cellStyle)

        ' The grid's editing control is created from EditType, so it is a CalendarEditingControl,
        ' and this implicit conversion relies on that.
        Dim ctl As CalendarEditingControl = DataGridView.EditingControl
        ctl.EditingControlDataGridView = DataGridView

        Dim col As CalendarColumn = Me.OwningColumn

        ctl.CustomFormat = Me.Style.Format

        ' Required columns hide the check box so the picker always holds a date. Optional columns
        ' let the user uncheck it, and the editing control then reports an empty string.
        If col.Required = True Then
            ctl.ShowCheckBox = False
        Else
            ctl.ShowCheckBox = True
        End If

        If col.MinValue < DateTimePicker.MinimumDateTime Then
            col.MinValue = DateTimePicker.MinimumDateTime
        End If

        If col.MinValue > DateTimePicker.MaximumDateTime Then
            col.MinValue = DateTimePicker.MaximumDateTime
        End If

        If col.MaxValue < DateTimePicker.MinimumDateTime Then
            col.MaxValue = DateTimePicker.MinimumDateTime
        End If

        If col.MaxValue > DateTimePicker.MaximumDateTime Then
            col.MaxValue = DateTimePicker.MaximumDateTime
        End If

        ' MaxDate is widened first so that assigning MinDate can never exceed the MaxDate left
        ' from an earlier edit. For example, an old range ending in 2000 with a new MinValue in
        ' 2010 would otherwise throw.
        ctl.MaxDate = DateTimePicker.MaximumDateTime
        ctl.MinDate = col.MinValue
        ctl.MaxDate = col.MaxValue

        Dim defValue As Date = DefaultNewRowValue
        If defValue < ctl.MinDate Then
            defValue = ctl.MinDate
        End If
        If defValue > ctl.MaxDate Then
            defValue = ctl.MaxDate
        End If

        ' The picker is checked while the default is written and unchecked afterwards. It then
        ' shows the default date but reports no value for a missing, null or out-of-range cell.
        If Me.Value Is Nothing OrElse IsDBNull(Me.Value) OrElse _
            CDate(Me.Value) < ctl.MinDate OrElse CDate(Me.Value) > ctl.MaxDate Then
            ctl.Checked = True
            ctl.Value = defValue
            ctl.Checked = False
        Else
            ctl.Value = CDate(Me.Value)
        End If

    End Sub

    Public Overrides ReadOnly Property EditType() As System.Type
        Get
            Return GetType(CalendarEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As System.Type
        Get
            Return GetType(Date)
        End Get
    End Property

    ''' <summary>
    ''' Without an owning column there are no settings to read, so the current date and time is
    ''' used.
    ''' </summary>
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            If Me.OwningColumn IsNot Nothing Then
                Return CType(Me.OwningColumn, CalendarColumn).DefaultValue
            Else
                Return Date.Now
            End If
        End Get
    End Property

End Class
