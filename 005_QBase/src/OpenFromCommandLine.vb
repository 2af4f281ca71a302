' Finds the file the application should open at startup and returns it as a FileInfo, or Nothing.
' When deployed by ClickOnce, it reads the first activation-data entry as a URI and converts it to
' a local path, and it refuses read-only files unless ReadOnlyAllowed is True. Otherwise it
' returns the first command-line argument that names an existing file.
Imports System.IO
Imports System.Deployment.Application
Imports System.Deployment

Module OpenFromCommandLine

    'Return the file to be open when executing by Click Once
    Friend Function GetAssociatedFilePath(Optional ByVal ReadOnlyAllowed As Boolean = False) As FileInfo

        Dim associatedFile As FileInfo

        If ApplicationDeployment.IsNetworkDeployed Then
            ' System.Deployment.ApplicationDeployment.CurrentDeployment.ActivationUri gets directly from the server.
            If AppDomain.CurrentDomain.SetupInformation.ActivationArguments.ActivationData Is Nothing Then
                Return Nothing
            End If

            Dim activationData As String() = AppDomain.CurrentDomain.SetupInformation.ActivationArguments.ActivationData
            If activationData.Length = 0 Then
                Return Nothing
            End If

            ' Get the local file path from the activation data
            Try
                Dim uriName As Uri = New Uri(activationData(0))
                Dim clickOncePath As String = uriName.LocalPath.ToString()
                associatedFile = New FileInfo(clickOncePath)
            Catch ex As Exception
                MsgBox("The file path is invalid.")
                Return Nothing
            End Try

            If associatedFile.IsReadOnly = False OrElse ReadOnlyAllowed = True Then
                Return associatedFile
            Else
                MsgBox("This file is read-only and cannot be used")
                Return Nothing
            End If
        Else
            'no ClickOnce, so use runtime path.

            'Open file associated by double click
            For Each CommandFile In My.Application.CommandLineArgs
                ' An invalid argument shows a message but the loop continues. Paths that are valid
                ' but do not exist are skipped with no message.
                Try
                    associatedFile = New FileInfo(CommandFile)
                    If associatedFile.Exists Then
                        Return associatedFile
                    End If
                Catch ex As Exception
                    MsgBox("The file path is invalid.")
                End Try
            Next CommandFile
            Return Nothing
        End If

    End Function

End Module
