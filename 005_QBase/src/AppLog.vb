''' <summary>
''' The program's log: what it writes through Debug and Trace also goes to QBase.log in the
''' user's data folder.
''' </summary>
Public Class AppLog
    Public Const LogFileName As String = "QBase.log"

    Public Shared Sub Initialize()
        Try
            Dim folder As String = AppDataHelper.AppDataFolderPath()
            IO.Directory.CreateDirectory(folder)
            Trace.Listeners.Add(New TextWriterTraceListener(IO.Path.Combine(folder, LogFileName)))
            Trace.AutoFlush = True
            Trace.WriteLine(String.Format("{0} {1} started {2}", My.Application.Info.Title, My.Application.Info.Version, DateTime.Now))
        Catch ex As Exception
            ' Without a log file the program still runs.
        End Try
    End Sub
End Class
