''' <summary>
''' Edits one rich-text cell stored as an RTF byte blob in the Attachments table, with a label above
''' a RichTextEditor form embedded in the lower split panel. Feed loads the row for a column and row
''' pair into the editor. Save writes the editor content back by inserting, updating or deleting
''' that row, and Clear drops the cached row. The key Guids and the cached DataRow are shared state
''' set by Feed, so Feed must run before Save can target the right record.
''' </summary>
Public Class RichTextFieldControl

    Public InitialValue As String

    Public WithEvents MyRTE As New RichTextEditor

    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String
    Public fReadOnly As Boolean

    Private thAttachments As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "Attachments", False, Not AppVars.PowerMode)
    ''' <summary>
    ''' Cached reference to the helper's table; Feed, Save and Clear all work on the rows held in
    ''' it.
    ''' </summary>
    Private dtAttachments As DataTable = thAttachments.DataTable

    Private drAttachments As DataRow

    Private CurColGuid As Guid
    Private CurRowGuid As Guid
    Private CurListGuid As Guid

    Public Value As Byte()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        thAttachments.SetPrimaryKey({"AttColGuid", "AttRowGuid"}, True)

        Me.Name = Me.fGuid.ToString

    End Sub

    Private Sub Me_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        With Me.myLabel
            .Text = fName
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With
        With Me.MyRTE
            .MyRichTextFieldCtrl = Me
            ' A Form can only be added to another control's Controls collection once it is no
            ' longer top-level.
            .TopLevel = False
            .Padding = New Padding(0)
            .FormBorderStyle = FormBorderStyle.None
            .MinimumSize = New Size(0, 0)
            .AutoSize = False
            .Dock = DockStyle.Fill
            .Text = ""
            .ControlBox = False
            Me.SplitContainer1.Panel2.Controls.Add(Me.MyRTE)
            .Show()
        End With
    End Sub

    Public Sub Feed(ByVal colGuid As Guid, ByVal rowGuid As Guid, ByVal listGuid As Guid)
        Me.CurColGuid = colGuid
        Me.CurRowGuid = rowGuid
        Me.CurListGuid = listGuid
        ' A freshly loaded cell starts out unmodified.
        Me.fModified = False
        thAttachments.FillByParams(String.Format("SELECT * FROM [{0}] WHERE ([{1}] = @p1 AND [{2}] = @p2)", _
                                                 "Attachments", "AttColGuid", "AttRowGuid"), _
                                   New Object() {colGuid, rowGuid}, True)
        drAttachments = dtAttachments.Rows.Find(New Object() {colGuid, rowGuid})
        ' A missing row, a DBNull value or a zero-length blob all show an empty editor. In the
        ' last case the row reference is kept, so a later Save updates that row instead of adding
        ' one.
        If drAttachments Is Nothing OrElse IsDBNull(drAttachments("AttContentBytes")) OrElse DirectCast(drAttachments("AttContentBytes"), Byte()).Length = 0 Then
            Me.MyRTE.MyRTB.Clear()
            Exit Sub
        End If
        Dim tmpCon As Byte() = DirectCast(drAttachments("AttContentBytes"), Byte())
        ' This is a reference comparison: the RTF is parsed again unless the row holds the very
        ' array already loaded.
        If tmpCon IsNot Value Then
            Value = tmpCon
            Dim tmpMS As New IO.MemoryStream(Value)
            MyRTE.MyRTB.LoadFile(DirectCast(tmpMS, IO.Stream), RichTextBoxStreamType.RichText)
            tmpMS.Dispose()
            tmpMS = Nothing
        End If

    End Sub

    Public Sub Clear()
        Me.drAttachments = Nothing
        ' With no cached row, a later Save with text adds a new row instead of updating the stored
        ' one.
        Me.dtAttachments.Rows.Clear()
        Me.MyRTE.MyRTB.Clear()
    End Sub

    Public Sub Save()
        Dim newVal As Byte()
        Dim tmpMS As New IO.MemoryStream()
        Me.MyRTE.MyRTB.SaveFile(DirectCast(tmpMS, IO.Stream), RichTextBoxStreamType.RichText)
        newVal = tmpMS.ToArray
        tmpMS.Dispose()
        tmpMS = Nothing

        ' Decides by visible text length, not byte count, so an editor holding only formatting
        ' counts as empty. In that case an existing row is deleted and the reference cleared,
        ' which lets the next non-empty Save insert again.
        If Me.MyRTE.MyRTB.TextLength > 0 Then
            If Me.drAttachments Is Nothing Then
                Me.drAttachments = Me.dtAttachments.NewRow
                Me.drAttachments("AttColGuid") = Me.CurColGuid
                Me.drAttachments("AttRowGuid") = Me.CurRowGuid
                Me.drAttachments("AttListGuid") = Me.CurListGuid
                ' New rows are keyed by the current column and row Guids, tagged with the list
                ' Guid, and given index 0.
                Me.drAttachments("AttIndex") = 0
                Me.dtAttachments.Rows.Add(Me.drAttachments)
            End If
            Me.drAttachments.Item("AttContentBytes") = newVal
            thAttachments.Update()
        Else
            If Me.drAttachments IsNot Nothing Then
                Me.drAttachments.Delete()
                Me.thAttachments.Update()
                Me.drAttachments = Nothing
            End If
        End If

        newVal = Nothing
    End Sub

    Public Function GetTextPreview(ByVal FirstLineOnly As Boolean, ByVal maxChars As Integer) As String
        If FirstLineOnly AndAlso MyRTE.MyRTB.Lines.Count > 0 Then
            ' Strings.Left returns at most maxChars characters; for example, maxChars 10 on a
            ' 25-character first line gives its first 10. With no lines, the code falls through to
            ' the empty Text.
            Return Strings.Left(MyRTE.MyRTB.Lines(0), maxChars)
        Else
            Return Strings.Left(MyRTE.MyRTB.Text, maxChars)
        End If
    End Function

End Class
