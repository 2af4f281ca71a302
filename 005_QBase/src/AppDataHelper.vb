' Copies the settings and template folders that ship beside the executable into a per-user data
' folder, so later code can work on user-writable copies. Initialize finds each source folder
' under the application directory and the matching target under AppDataFolderPath. It creates a
' target and fills it through CopyAllFiles only when that target does not exist yet.
' AppDataFolderPath chooses the base folder from the run mode, so callers get the same location
' Initialize seeded.
Imports System.IO
Imports System.Threading
Imports System.Deployment.Application
Public Class AppDataHelper
    Public Const AppDataSubdir As String = "QBase"
    Public Const AppSettingsSubdir As String = "DbSettings"
    Public Const AppTemplatesSubdir As String = "DbTemplates"

    ''' <summary>
    ''' Returns True when there is nothing to seed or seeding worked. Returns False when a source
    ''' folder is missing or any step throws. A target folder that already exists is never
    ''' refreshed, so source files added later are not copied into it.
    ''' </summary>
    Public Shared Function Initialize() As Boolean
        ' Network-deployed runs skip seeding entirely and report success.
        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
            Return True
        End If
        Dim appSettingsPath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, AppSettingsSubdir)
        Dim appdataRoamingSettingsPath As String = IO.Path.Combine(AppDataFolderPath, AppSettingsSubdir)
        Dim appTemplatesPath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, AppTemplatesSubdir)
        Dim appdataRoamingTemplatesPath As String = IO.Path.Combine(AppDataFolderPath, AppTemplatesSubdir)
        Try
            ' Settings are checked before templates, so a missing settings source returns False
            ' before templates are looked at.
            If Not System.IO.Directory.Exists(appSettingsPath) Then Return False
            If Not System.IO.Directory.Exists(appdataRoamingSettingsPath) Then
                System.IO.Directory.CreateDirectory(appdataRoamingSettingsPath)
                CopyAllFiles(appSettingsPath, appdataRoamingSettingsPath)
                Thread.Sleep(200)
            End If

            If Not System.IO.Directory.Exists(appTemplatesPath) Then Return False
            If Not System.IO.Directory.Exists(appdataRoamingTemplatesPath) Then
                System.IO.Directory.CreateDirectory(appdataRoamingTemplatesPath)
                CopyAllFiles(appTemplatesPath, appdataRoamingTemplatesPath)
                Thread.Sleep(200)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The checks run in order, so an attached debugger wins even on a network-deployed run.
    ''' DoNotVerify returns the local path even when the folder does not exist, and Initialize then
    ''' creates the subfolders under it.
    ''' </summary>
    Public Shared Function AppDataFolderPath() As String
        If Debugger.IsAttached Then
            Return My.Settings.AppDebugDataDirectory
        ElseIf ApplicationDeployment.IsNetworkDeployed Then
            Return ApplicationDeployment.CurrentDeployment.DataDirectory
        Else
            Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData, Environment.SpecialFolderOption.DoNotVerify) & "\" & AppDataSubdir
        End If
    End Function

    ''' <summary>
    ''' Only top-level files are copied, never subfolders, and same-named target files are
    ''' overwritten. An empty source copies nothing, and the target folder must already exist.
    ''' </summary>
    Public Shared Sub CopyAllFiles(sourceDir As String, targetDir As String)
        For Each filePath As String In Directory.GetFiles(sourceDir)
            Dim fileInfo As FileInfo = New FileInfo(filePath)
            File.Copy(filePath, Path.Combine(targetDir, fileInfo.Name), True)
        Next filePath
    End Sub
End Class
