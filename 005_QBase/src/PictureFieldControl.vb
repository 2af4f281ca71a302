' Shows one picture stored in the "Attachments" table, whose rows are keyed by a column guid and a
' row guid. Feed loads the row for a column/row pair into a local DataTable and displays its bytes
' as an image. Clicking the picture opens a file dialog unless the control is read-only. Save then
' writes the displayed image back as PNG: it inserts a row when none was found, and deletes the
' row when no image is shown. Save relies on the guids and row that Feed stored, so Feed must run
' first for each record.
Imports BizSqlHelpers

Public Class PictureFieldControl
    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String

    Private b_fReadOnly As Boolean
    Public Property fReadOnly As Boolean
        Get
            Return b_fReadOnly
        End Get
        Set(value As Boolean)
            ' The work is done only on an actual change: read-only makes the picture blend into
            ' the control's background, and editable gives it a white background.
            If b_fReadOnly <> value Then
                b_fReadOnly = value
                If value Then
                    myPictureBox.BackColor = Me.BackColor
                Else
                    myPictureBox.BackColor = Color.White
                End If
            End If
        End Set
    End Property

    Private Function ThumbnailCallback() As Boolean
        Return False
    End Function


    Private thAttachments As New SqlCeTableHelper(DbManager.DbConnStr, "Attachments", False, Not AppVars.PowerMode)
    Private dtAttachments As DataTable = thAttachments.DataTable
    Private drAttachments As DataRow
    Private CurColGuid As Guid
    Private CurRowGuid As Guid
    Private CurListGuid As Guid
    Public Value() As Byte
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        thAttachments.SetPrimaryKey({"AttColGuid", "AttRowGuid"}, True)
        Me.Name = fGuid.ToString
    End Sub
    Private Sub PictureFieldControl_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        With myLabel
            .Text = fName
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With
        myPictureBox.SizeMode = PictureBoxSizeMode.Zoom
        Me.Height = 50
        SplitContainer1.SplitterDistance = 16
    End Sub
    Public Sub Feed(ByVal colGuid As Guid, rowGuid As Guid, ByVal listGuid As Guid)
        CurColGuid = colGuid
        CurRowGuid = rowGuid
        CurListGuid = listGuid
        fModified = False
        thAttachments.FillByParams(String.Format("SELECT * FROM [{0}] WHERE ([{1}] = @p1 AND [{2}] = @p2)", _
                          "Attachments", "AttColGuid", "AttRowGuid"), New Object() {colGuid, rowGuid}, True)
        drAttachments = dtAttachments.Rows.Find({colGuid, rowGuid})
        ' A missing row, a DBNull value and an empty byte array all count as no picture.
        If drAttachments Is Nothing OrElse IsDBNull(drAttachments("AttContentBytes")) OrElse DirectCast(drAttachments("AttContentBytes"), Byte()).Length = 0 Then
            myPictureBox.Image = Nothing
        Else
            Dim tmpValue() As Byte = DirectCast(drAttachments("AttContentBytes"), Byte())
            ' This is a reference comparison, so only the very same array instance skips decoding.
            ' The previous image is disposed after it is replaced, so the box never holds a
            ' disposed image.
            If tmpValue IsNot Value Then
                Value = tmpValue
                Dim oldImage As Image = myPictureBox.Image
                myPictureBox.Image = StreamConvertHelper.BytesToImage(Value)
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End If
        End If
    End Sub
    Public Sub Clear()
        drAttachments = Nothing
        ' Rows.Clear removes rows from the local table without marking them deleted, so a later
        ' Update deletes nothing in the database.
        dtAttachments.Rows.Clear()
        myPictureBox.Image = Nothing
    End Sub
    Public Sub Save()
        ' With an image present, Save inserts or updates the row. With no image, Save deletes the
        ' row if one was loaded.
        If myPictureBox.Image IsNot Nothing Then
            If drAttachments Is Nothing Then
                drAttachments = dtAttachments.NewRow
                drAttachments("AttColGuid") = CurColGuid
                drAttachments("AttRowGuid") = CurRowGuid
                drAttachments("AttListGuid") = CurListGuid
                drAttachments("AttIndex") = 0
                dtAttachments.Rows.Add(drAttachments)
            End If
            ' The image is always re-encoded as PNG, whatever format the file was loaded from.
            drAttachments("AttContentBytes") = StreamConvertHelper.ImageToBytes(myPictureBox.Image, System.Drawing.Imaging.ImageFormat.Png)
            thAttachments.Update()
        Else
            If drAttachments IsNot Nothing Then
                drAttachments.Delete()
                thAttachments.Update()
                drAttachments = Nothing
            End If
        End If
    End Sub
    Public Function GetImgBytePreview(w As Integer, h As Integer) As Object
        If myPictureBox.Image Is Nothing Then Return DBNull.Value
        Dim pimg As Image = Nothing
        Try
            ' A thumbnail is made only when the image is larger than the requested size in either
            ' dimension. For example, an 800x600 image with w=100 and h=100 becomes exactly
            ' 100x100, because GetThumbnailImage stretches to the given size. Smaller images are
            ' encoded at their own size.
            If w < myPictureBox.Image.Width OrElse h < myPictureBox.Image.Height Then
                pimg = myPictureBox.Image.GetThumbnailImage(w, h, Nothing, IntPtr.Zero)
            Else
                pimg = myPictureBox.Image
            End If
            Return StreamConvertHelper.ImageToBytes(pimg, System.Drawing.Imaging.ImageFormat.Png)
        Catch ex As Exception
            Return DBNull.Value
        Finally
            ' Only a thumbnail created here is disposed; the displayed image is left untouched.
            If pimg IsNot Nothing AndAlso pimg IsNot myPictureBox.Image Then
                pimg.Dispose()
                pimg = Nothing
            End If
        End Try
    End Function
    Private Sub myPictureBox_Click(sender As Object, e As System.EventArgs) Handles myPictureBox.Click
        If Not fReadOnly Then OpenImageFile()
    End Sub
    Public Sub OpenImageFile()
        Using ofd As New OpenFileDialog
            With ofd
                .Multiselect = False
                .InitialDirectory = My.Computer.FileSystem.CurrentDirectory
                .Filter = "JPG Image Files (*.jpg)|*.jpg|PNG Image Files (*.png)|*.png|All Files (*.*)|*.*"
                .CheckPathExists = True
                .CheckFileExists = True
                .DefaultExt = "jpg"
                .ValidateNames = True
                .Title = "Open Image File"
                If .ShowDialog(My.Forms.MainWindow) = System.Windows.Forms.DialogResult.OK Then
                    Try
                        myPictureBox.Load(.FileName)
                        ' fModified is set only after PictureBox.Load succeeds; a file that cannot
                        ' be read as an image leaves the previous picture and the flag unchanged.
                        fModified = True
                    Catch ex As Exception
                        MsgBox(String.Format("The file '{0}' is not in an acceptable image format.", .FileName), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "QBase")
                    End Try
                End If
            End With
        End Using
    End Sub

    Private Sub Me_BackColorChanged(sender As Object, e As System.EventArgs) Handles Me.BackColorChanged
        ' changes background color of this CONTROL
        SplitContainer1.BackColor = Me.BackColor
        myLabel.BackColor = Me.BackColor
        ' This keeps the read-only look in step when the background changes after fReadOnly was
        ' set.
        If fReadOnly Then
            myPictureBox.BackColor = Me.BackColor
        End If
    End Sub

End Class
