' Defines a DataGridView column whose cells are CalendarCell, and holds the per-column settings
' those cells read each time editing starts: default date, required flag and the allowed minimum
' and maximum dates.
Imports System.Windows.Forms

Public Class CalendarColumn : Inherits DataGridViewColumn

    Sub New()
        MyBase.New(New CalendarCell)
    End Sub

    ''' <summary>
    ''' Captured when the column is constructed, not when a row is added.
    ''' </summary>
    Private b_DefaultValue As Date = Now
    Private b_Required As Boolean = False

    ''' <summary>
    ''' Start at the picker's own limits; CalendarCell clamps any other values into this span and
    ''' writes them back here.
    ''' </summary>
    Private b_MinValue As Date = DateTimePicker.MinimumDateTime
    Private b_MaxValue As Date = DateTimePicker.MaximumDateTime

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As DataGridViewCell)
            ' Nothing is still accepted. Any other cell type is refused because CalendarCell's
            ' editing code relies on the CalendarColumn and CalendarCell pairing.
            If value IsNot Nothing AndAlso _
                Not GetType(CalendarCell).IsAssignableFrom(value.GetType()) Then
                Throw New InvalidCastException("Must be a CalendarCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

    Property DefaultValue() As Date
        Get
            Return b_DefaultValue
        End Get
        Set(ByVal value As Date)
            b_DefaultValue = value
        End Set
    End Property

    Property Required() As Boolean
        Get
            Return b_Required
        End Get
        Set(ByVal value As Boolean)
            b_Required = value
        End Set
    End Property

    Property MinValue() As Date
        Get
            Return b_MinValue
        End Get
        Set(ByVal value As Date)
            b_MinValue = value
        End Set
    End Property

    Property MaxValue() As Date
        Get
            Return b_MaxValue
        End Get
        Set(ByVal value As Date)
            b_MaxValue = value
        End Set
    End Property

End Class
