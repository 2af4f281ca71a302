' Keeps the built-in database parameter defaults as one "key \ value | key \ value" string, split
' once into DefParams. InitializeDbParams fills only keys whose stored value is empty and then
' calls UpdateMasterData once. SetDbParamToDef resets a single key.
Imports System.IO, System.Threading
Public Class ParamsDefaultsHelper

    ''' <summary>
    ''' For example, " ImageColDefIconSize \ 16 " splits on "\" and trims to key
    ''' "ImageColDefIconSize" and value "16".
    ''' </summary>
    Private Shared DefaultsStr As String = "DecimalPoint \ . | ImageColDefIconSize \ 16 | ThousandsSep \ ,"
    Private Shared DefParams As String() = DefaultsStr.Split("|"c)
    ''' <summary>
    ''' Used for new releases also, second deployment will fill in new params for old database, if there is one
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub InitializeDbParams()
        For Each DefParam As String In DefParams
            Dim key As String = DefParam.Split("\"c)(0).Trim
            ' Only empty values are replaced, so values a user already set survive a rerun.
            If TreeData.GetDbParamAsString(key) = "" Then
                Dim defVal As String = DefParam.Split("\"c)(1).Trim
                TreeData.SetDbParam(key, defVal, False)
            End If
        Next
        TreeData.UpdateMasterData()
    End Sub

    ''' <summary>
    ''' The match is exact and case-sensitive on the trimmed default key. An unknown key leaves
    ''' everything unchanged.
    ''' </summary>
    Public Shared Sub SetDbParamToDef(key As String, persist As Boolean)
        For Each DefParam As String In DefParams
            Dim keyStr As String = DefParam.Split("\"c)(0).Trim
            If keyStr = key Then
                Dim defVal As String = DefParam.Split("\"c)(1).Trim
                TreeData.SetDbParam(keyStr, defVal, persist)
                Exit For
            End If
        Next
    End Sub
End Class
