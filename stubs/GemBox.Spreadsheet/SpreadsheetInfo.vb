' Stand-in for the outside spreadsheet library: its licence and the free mode's row limit.

Public NotInheritable Class SpreadsheetInfo

    ''' <summary>
    ''' Rows a worksheet holds in free mode: row indexes 0 to 149.
    ''' </summary>
    Friend Const FreeRowLimit As Integer = 150

    ''' <summary>
    ''' Raised when a sheet is asked for a row past FreeRowLimit. Handlers choose what happens
    ''' through FreeLimitEventArgs.FreeLimitReachedAction.
    ''' </summary>
    Public Shared Event FreeLimitReached As EventHandler(Of FreeLimitEventArgs)

    ''' <summary>
    ''' Every key, whatever it holds, runs the free mode: no key lifts the row limit.
    ''' </summary>
    Public Shared Sub SetLicense(licenseKey As String)
    End Sub

    Friend Shared Sub OnFreeLimitReached(sender As Object, e As FreeLimitEventArgs)
        RaiseEvent FreeLimitReached(sender, e)
    End Sub

End Class

Public Class FreeLimitEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Left at ThrowException, the row request fails; StopLoadingFile makes the sheet drop that
    ''' row and every later one past the limit.
    ''' </summary>
    Public Property FreeLimitReachedAction As FreeLimitReachedAction

End Class

Public Enum FreeLimitReachedAction
    ThrowException
    StopLoadingFile
End Enum
