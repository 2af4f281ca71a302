' Stand-in for the outside spreadsheet library: the workbook, its sheets, and how it is saved and printed.

''' <summary>
''' A workbook held in memory. Save writes it as a real .xlsx or .xls file through NPOI.
''' </summary>
Public Class ExcelFile

    Public ReadOnly Property Worksheets As New ExcelWorksheetCollection

    Public Sub Save(path As String, options As SaveOptions)
        NpoiWriter.Save(Me, path, options.Xls)
    End Sub

    ''' <summary>
    ''' Stand-in for sending the workbook to a printer, a device that is not reached here: it
    ''' does nothing and returns.
    ''' </summary>
    Public Sub Print(printerName As String, options As PrintOptions)
    End Sub

End Class

Public Class ExcelWorksheetCollection

    Friend ReadOnly Items As New List(Of ExcelWorksheet)

    Public Function Add(name As String) As ExcelWorksheet
        Dim sheet As New ExcelWorksheet(name)
        Items.Add(sheet)
        Return sheet
    End Function

End Class

''' <summary>
''' The file format Save writes.
''' </summary>
Public NotInheritable Class SaveOptions

    Friend ReadOnly Xls As Boolean

    Private Sub New(xls As Boolean)
        Me.Xls = xls
    End Sub

    Public Shared ReadOnly Property XlsDefault As New SaveOptions(True)
    Public Shared ReadOnly Property XlsxDefault As New SaveOptions(False)

End Class

''' <summary>
''' Settings of one print job, given to ExcelFile.Print.
''' </summary>
Public Class PrintOptions
    Public Property CopyCount As Integer
    Public Property SelectionType As SelectionType
    Public Property FromPage As Integer
    Public Property ToPage As Integer
    Public Property PagesPerSheet As Integer
End Class

Public Enum SelectionType
    EntireFile
End Enum
