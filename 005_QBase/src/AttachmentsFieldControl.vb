' Shows the attachment files stored for one column of one row in a document list, reading and
' writing the Attachments table through one data helper whose table is the list's data source.
' Feed must run before Persist, because Feed records the column and row ids that Persist stamps
' onto every kept row before writing all changes back in one update.
Imports BizSqlHelpers

Public Class AttachmentsFieldControl
    Inherits DocListView.DocListViewControl

    Const AttTableName As String = "Attachments"

    Public fGuid As System.Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String
    Private b_fReadOnly As Boolean
    ''' <summary>
    ''' A read-only field takes no files and deletes none; its files can still be downloaded and
    ''' zoomed.
    ''' </summary>
    Public Property fReadOnly As Boolean
        Get
            Return b_fReadOnly
        End Get
        Set(value As Boolean)
            b_fReadOnly = value
            Me.tsbtnAdd.Enabled = Not value
            Me.tsbtnX.Enabled = Not value
        End Set
    End Property

    Public mySqlDataHelper As SqlCeDataHelper

    ''' <summary>
    ''' Set only by Feed; until then both are Guid.Empty, and Persist would write that onto rows.
    ''' </summary>
    Private CurColGuid As Guid
    Private CurRowGuid As Guid

    Public Sub New()
        MyBase.New()
        mySqlDataHelper = New SqlCeDataHelper
        mySqlDataHelper.Initialize(DbManager.DbConnStr, AttTableName, Not AppVars.PowerMode)

        With Me.tslblFieldName
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With

        Me.DataSource = Me.mySqlDataHelper.DataTable
        Me.FileNameDataPropertyName = "AttFileName"
        Me.ExtensionDataPropertyName = "AttFileExtension"
        Me.CreatedDataPropertyName = "AttDateCreated"
        Me.ModifiedDataPropertyName = "AttDateModified"
        Me.SizeDataPropertyName = "AttFileSize"
        Me.ThumbIndexDataPropertyName = "AttThumbIndexBytes"
        Me.ByteDataPropertyName = "AttContentBytes"
        Me.Height = 50
    End Sub

    Private Sub PictureFieldControl_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' The strip's label names the field, as the caption does on the other fields.
        Me.FieldText = Me.fName
    End Sub

    Public Sub Feed(ByVal colGuid As Guid, ByVal rowGuid As Guid)
        If Me.DataSource Is Nothing Then
            Exit Sub
        End If

        Me.CurColGuid = colGuid
        Me.CurRowGuid = rowGuid

        ' The ids go in as parameters @p1 and @p2, so only the rows of this column and row are
        ' loaded before the list is rebuilt.
        Me.mySqlDataHelper.FillDataTableByParams(String.Format("SELECT * FROM [{0}] WHERE ([{1}] = @p1 AND [{2}] = @p2)", AttTableName, "AttColGuid", "AttRowGuid"), New Object() {colGuid, rowGuid}, True)
        Me.LoadItems(True)
    End Sub

    Public Sub Clear()
        If Me.DataSource Is Nothing Then
            Exit Sub
        End If

        ' Rows are removed rather than marked deleted, so they leave no pending change for a later
        ' Persist.
        Me.mySqlDataHelper.DataTable.Rows.Clear()
        Me.LoadItems(True)
    End Sub

    Public Sub Persist()
        If Me.DataSource Is Nothing Then
            Exit Sub
        End If

        For Each dr As DataRow In Me.mySqlDataHelper.DataTable.Rows
            ' Deleted rows stay in the collection until changes are accepted, and reading their
            ' items would throw, so they are skipped. Positions still count them: with rows A,
            ' deleted B and C, row C gets AttIndex 2.
            If dr.RowState <> DataRowState.Deleted Then
                dr.Item("AttColGuid") = Me.CurColGuid
                dr.Item("AttRowGuid") = Me.CurRowGuid
                dr.Item("AttIndex") = Me.mySqlDataHelper.DataTable.Rows.IndexOf(dr)
            End If
        Next

        Me.mySqlDataHelper.UpdateDataBase()
    End Sub

End Class
