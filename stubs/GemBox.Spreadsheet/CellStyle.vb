' Stand-in for the outside spreadsheet library: cell formatting (alignment, wrap, number format, font, fill, borders).

''' <summary>
''' Formatting of a cell, row or column. Only what is set counts: when the file is saved a cell
''' takes each setting from itself first, then from its row, then from its column.
''' </summary>
Public Class CellStyle

    Friend HAlign As HorizontalAlignmentStyle?
    Friend VAlign As VerticalAlignmentStyle?
    Friend Wrap As Boolean?
    Friend Format As String

    Public ReadOnly Property Font As New ExcelFont
    Public ReadOnly Property FillPattern As New CellFill
    Public ReadOnly Property Borders As New CellBorders

    Public Property HorizontalAlignment As HorizontalAlignmentStyle
        Get
            Return HAlign.GetValueOrDefault
        End Get
        Set(value As HorizontalAlignmentStyle)
            HAlign = value
        End Set
    End Property

    Public Property VerticalAlignment As VerticalAlignmentStyle
        Get
            Return VAlign.GetValueOrDefault(VerticalAlignmentStyle.Bottom)
        End Get
        Set(value As VerticalAlignmentStyle)
            VAlign = value
        End Set
    End Property

    Public Property WrapText As Boolean
        Get
            Return Wrap.GetValueOrDefault
        End Get
        Set(value As Boolean)
            Wrap = value
        End Set
    End Property

    ''' <summary>
    ''' A spreadsheet number format such as "#,##0.00"; Nothing keeps the general format.
    ''' </summary>
    Public Property NumberFormat As String
        Get
            Return Format
        End Get
        Set(value As String)
            Format = value
        End Set
    End Property

    ''' <summary>
    ''' The settings a saved cell ends up with: for each one, the first layer that set it.
    ''' </summary>
    Friend Shared Function Resolve(ParamArray layers As CellStyle()) As CellStyle
        Dim s As New CellStyle
        For Each l As CellStyle In layers
            If l Is Nothing Then Continue For
            s.HAlign = If(s.HAlign, l.HAlign)
            s.VAlign = If(s.VAlign, l.VAlign)
            s.Wrap = If(s.Wrap, l.Wrap)
            s.Format = If(s.Format, l.Format)
            s.Font.FontName = If(s.Font.FontName, l.Font.FontName)
            s.Font.FontSize = If(s.Font.FontSize, l.Font.FontSize)
            s.Font.FontWeight = If(s.Font.FontWeight, l.Font.FontWeight)
            s.Font.FontColor = If(s.Font.FontColor, l.Font.FontColor)
            s.FillPattern.SolidColor = If(s.FillPattern.SolidColor, l.FillPattern.SolidColor)
            For side As Integer = 0 To 3
                s.Borders.Sides(side) = If(s.Borders.Sides(side), l.Borders.Sides(side))
            Next
        Next
        Return s
    End Function

    ''' <summary>
    ''' Equal for styles that save the same, so one saved style serves them all.
    ''' </summary>
    Friend ReadOnly Property Key As String
        Get
            Return String.Join("|", HAlign, VAlign, Wrap, Format, Font.Key, FillPattern.SolidColor,
                               String.Join(",", Borders.Sides.Select(Function(b) If(b.HasValue, b.Value.Line & ":" & b.Value.Color.ToArgb, ""))))
        End Get
    End Property

End Class

Public Class ExcelFont

    ''' <summary>
    ''' The weight of a bold font; 400 is normal.
    ''' </summary>
    Public Const BoldWeight As Integer = 700

    Friend FontName As String
    Friend FontSize As Integer?
    Friend FontWeight As Integer?
    Friend FontColor As Color?

    Public Property Name As String
        Get
            Return FontName
        End Get
        Set(value As String)
            FontName = value
        End Set
    End Property

    ''' <summary>
    ''' In twentieths of a point: 240 is 12 pt.
    ''' </summary>
    Public Property Size As Integer
        Get
            Return FontSize.GetValueOrDefault(220)
        End Get
        Set(value As Integer)
            FontSize = value
        End Set
    End Property

    Public Property Weight As Integer
        Get
            Return FontWeight.GetValueOrDefault(400)
        End Get
        Set(value As Integer)
            FontWeight = value
        End Set
    End Property

    Public Property Color As Color
        Get
            Return FontColor.GetValueOrDefault(Drawing.Color.Black)
        End Get
        Set(value As Color)
            FontColor = value
        End Set
    End Property

    Friend ReadOnly Property IsSet As Boolean
        Get
            Return FontName IsNot Nothing OrElse FontSize.HasValue OrElse FontWeight.HasValue OrElse FontColor.HasValue
        End Get
    End Property

    Friend ReadOnly Property Key As String
        Get
            Return String.Join("/", FontName, FontSize, FontWeight, If(FontColor.HasValue, FontColor.Value.ToArgb.ToString, ""))
        End Get
    End Property

End Class

Public Class CellFill

    Friend SolidColor As Color?

    Public Sub SetSolid(color As Color)
        SolidColor = color
    End Sub

End Class

Public Class CellBorders

    ''' <summary>
    ''' Top, right, bottom and left, in the order of MultipleBorders' bits.
    ''' </summary>
    Friend ReadOnly Sides(3) As BorderLine?

    Public Sub SetBorders(borders As MultipleBorders, color As SpreadsheetColor, style As LineStyle)
        For side As Integer = 0 To 3
            If (borders And CType(1 << side, MultipleBorders)) <> 0 Then Sides(side) = New BorderLine With {.Line = style, .Color = color.Color}
        Next
    End Sub

End Class

Friend Structure BorderLine
    Friend Line As LineStyle
    Friend Color As Color
End Structure

Public Structure SpreadsheetColor

    Friend Color As Color

    Public Shared Function FromArgb(argb As Integer) As SpreadsheetColor
        Return New SpreadsheetColor With {.Color = Drawing.Color.FromArgb(argb)}
    End Function

End Structure

<Flags>
Public Enum MultipleBorders
    Top = 1
    Right = 2
    Bottom = 4
    Left = 8
    Outside = Top Or Right Or Bottom Or Left
End Enum

Public Enum LineStyle
    Thin
End Enum

''' <summary>
''' Named as NPOI names its alignments, so the writer maps them by name.
''' </summary>
Public Enum HorizontalAlignmentStyle
    General
    Left
    Center
    Right
End Enum

Public Enum VerticalAlignmentStyle
    Top
    Center
    Bottom
End Enum
