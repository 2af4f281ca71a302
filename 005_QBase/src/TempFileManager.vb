' Brings a template database file into the app and lists it as a template tile. ImportTemplate
' copies the file into the DbTemplates folder under app data. RegisterNewTemplate then adds or
' updates the row in FileScreensEngine.dtTemplates that matches the file's full path, taking the
' color and icon from the template's own DBInfo and UserIcons tables through GetTemplateTileInfo.
' When asked to persist, it writes the table back, and ImportTemplate then reloads the template
' list on the create-database screen.
Imports System.IO
Imports BizSqlHelpers

Class TempFileManager
    Public Shared Function ImportTemplate(ByVal filePath As String) As Boolean
        'requirements
        'file exists
        Dim fi As FileInfo
        Try
            fi = New FileInfo(filePath)
        Catch ex As Exception
            MsgBox("Could not read the file!")
            Return False
        End Try

        If Not fi.Exists Then
            MsgBox("File has been moved or deleted!")
            Return False
        End If

        Dim destination = Path.Combine(AppDataHelper.AppDataFolderPath(), "DbTemplates", fi.Name)
        Try
            ' Overwrite is on, so importing a file with the same name replaces the earlier copy,
            ' and its existing row is then updated rather than duplicated.
            File.Copy(filePath, destination, True)
        Catch ex As Exception
            MsgBox("Could not copy the template.")
            Return False
        End Try
        'register new template in app
        RegisterNewTemplate(destination, True)

        MainWindow.CreateDbScr.LoadTemplates()
        MsgBox("The template has been imported successfully.", MsgBoxStyle.Information, My.Application.Info.Title)
        Return True
    End Function

    'Registers the template to the app database
    Friend Shared Function RegisterNewTemplate(ByVal filePath As String, ByVal persist As Boolean) As Boolean
        'check file
        Dim fileInfo As FileInfo
        Try
            fileInfo = New FileInfo(filePath)
        Catch ex As Exception
            MsgBox("Could not read the file!")
            Return False
        End Try

        If Not fileInfo.Exists Then
            MsgBox("File has been moved or deleted!")
            Return False
        End If

        'get info from the template database to update the datarow
        Dim colorArgb As Integer
        Dim iconBb As Byte() = Nothing
        Dim createdDate As DateTime
        If Not GetTemplateTileInfo(fileInfo.FullName, colorArgb, iconBb, createdDate) Then
            Return False
        End If

        ' Finding by full path needs a primary key on dtTemplates that matches this value; a new
        ' row gets a fresh GUID and is marked not recent and not pinned.
        Dim targetRow As DataRow = FileScreensEngine.dtTemplates.Rows.Find(fileInfo.FullName)
        If targetRow Is Nothing Then
            targetRow = FileScreensEngine.dtTemplates.NewRow
            targetRow("GUID") = Guid.NewGuid
            targetRow("Path") = fileInfo.FullName
            targetRow("IsRecent") = False
            targetRow("Name") = fileInfo.Name
            targetRow("Pinned") = False
            targetRow("RecentOrder") = -1
            targetRow("Status") = -1
        End If

        ' Created and Modified are both reset to now, even when the row already existed.
        targetRow("Created") = DateTime.Now
        targetRow("Modified") = DateTime.Now

        targetRow("Color") = colorArgb
        targetRow("Image") = iconBb

        ' A row from NewRow stays Detached until it is added, so only newly created rows are added
        ' here.
        If targetRow.RowState = DataRowState.Detached Then
            FileScreensEngine.dtTemplates.Rows.Add(targetRow)
        End If

        If persist Then
            'save new row to database
            FileScreensEngine.UpdateTemplates()
        End If

        Return True

    End Function

    Friend Shared Function GetTemplateTileInfo(ByVal filePath As String, ByRef colorArgb As Integer, _
        ByRef iconBB As Byte(), ByRef createdDate As DateTime) As Boolean
        Dim conStr As String = String.Format("Data Source='{0}'; Max Database Size=4091; Password={1}; Persist Security Info=False;", filePath, _
                                   EncryptionClass.getPswd)

        'CREATE THE DB TABLES AND DATAROWS
        Dim dbInfoHlpr = New SqlCeTableHelper(conStr, "DBInfo", False, Not AppVars.PowerMode)
        Dim dtDBInfo As DataTable = dbInfoHlpr.DataTable

        Dim iconsHlpr = New SqlCeTableHelper(conStr, "UserIcons", False, Not AppVars.PowerMode)
        Dim dtIcons As DataTable = iconsHlpr.DataTable

        ' The keys must be set before the Find calls below can look rows up by DbParam and
        ' IconKey.
        dbInfoHlpr.SetPrimaryKey({"DbParam"}, True)
        iconsHlpr.SetPrimaryKey({"IconKey"}, True)

        ' A failed load is only reported. The tables stay empty, both lookups find nothing,
        ' colorArgb and iconBB keep their incoming values, and the function still returns True.
        Try
            iconsHlpr.Fill()
            dbInfoHlpr.Fill()
        Catch ex As Exception
            MsgBox("TempTileInfo: Loading data from database failed!", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

        Dim dbGuid As String = GetDbParamAsString(dtDBInfo, TreeData.DbParamsEnum.DbGuid)
        ' Icon rows are looked up by the template's GUID as stored in DBInfo.
        Dim iconDr = dtIcons.Rows.Find(dbGuid)
        If iconDr IsNot Nothing AndAlso Not IsDBNull(iconDr.Item("IconContent")) Then
            iconBB = iconDr.Item("IconContent")
        End If

        Dim colorStr As String = GetDbParamAsString(dtDBInfo, TreeData.DbParamsEnum.DbColor)
        ' A stored "-256" converts to the Integer -256; an empty or non-numeric value leaves
        ' colorArgb as the caller passed it, which is 0 from RegisterNewTemplate.
        If IsNumeric(colorStr) Then
            colorArgb = colorStr
        End If

        dtDBInfo = Nothing
        dbInfoHlpr.Dispose()
        dbInfoHlpr = Nothing

        dtIcons = Nothing
        iconsHlpr.Dispose()
        iconsHlpr = Nothing
        Return True
    End Function

    Private Shared Function GetDbParamAsString(ByVal dtDBInfo As DataTable, ByVal param As TreeData.DbParamsEnum) As String
        ' Find is given the enum's Integer value; a missing row or a DBNull value yields an empty
        ' string.
        Dim paramKey As Integer = param
        Dim dbParamDr = dtDBInfo.Rows.Find(paramKey)
        If dbParamDr Is Nothing Then
            Return String.Empty
        End If
        If IsDBNull(dbParamDr.Item("DbValue")) Then
            Return String.Empty
        End If
        Return dbParamDr.Item("DbValue").ToString

    End Function
End Class
