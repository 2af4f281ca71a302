''' <summary>
''' Shows and edits how the current database's tile looks: a background colour and an optional
''' image. On load it refreshes the master data and user icons. It then shows the stored colour,
''' which is kept as the text of an ARGB integer, and the image found in IconData.dtUserIcons under
''' the database's DbGuid parameter. A colour change is written back through TreeData.SetDbParam.
''' Importing or removing an image edits the IconContent column of that same icon row, which every
''' image handler finds by the DbGuid key.
''' </summary>
Public Class SettingsDbTile

    Private Sub SettingsGeneral_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.White 'on quick exit and enter SettingsPanel is needed 

        ' Both refreshes run before any parameter or icon row is read below, so the display is
        ' built from freshly loaded data.
        TreeData.UpdateMasterData()
        IconData.UpdateUserIcons()

        'display DbColor
        PictureBoxDbImage.BackgroundImageLayout = ImageLayout.None
        Dim dbColor = TreeData.GetDbParamAsString(TreeData.DbParamsEnum.DbColor)
        ' Empty or non-numeric text leaves the picture box's existing colour. For example, "-1"
        ' parses and FromArgb gives opaque white.
        If IsNumeric(dbColor) = True Then
            PictureBoxDbImage.BackColor = Color.FromArgb(CInt(dbColor))
        End If

        'display DbImage
        Dim dbIconKey As String = TreeData.GetDbParamAsString(TreeData.DbParamsEnum.DbGuid)
        Dim drUserIcons = IconData.dtUserIcons.Rows.Find(dbIconKey)
        If drUserIcons IsNot Nothing Then
            ' A row whose content is null clears the image and returns early, so LabelPreview
            ' keeps whatever visibility it already had.
            If IsDBNull(drUserIcons("IconContent")) = True Then
                PictureBoxDbImage.BackgroundImage = Nothing
                Exit Sub
            End If
            PictureBoxDbImage.BackgroundImage = StreamConvertHelper.BytesToImage(CType(drUserIcons("IconContent"), Byte()))
            LabelPreview.Visible = False
        End If

    End Sub

    Private Sub btnDbColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDbColor.Click
        Using colorDialog1 As New ColorDialog()
            With colorDialog1
                .Color = PictureBoxDbImage.BackColor
                If colorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    PictureBoxDbImage.BackColor = .Color
                    ' The colour is saved as the text of the signed ARGB integer, which is the
                    ' form the load handler reads back with IsNumeric and CInt.
                    TreeData.SetDbParam(TreeData.DbParamsEnum.DbColor, .Color.ToArgb.ToString, False)
                End If
            End With
        End Using
    End Sub

#Region "DbIcon editing"
    Private Sub btnImportImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportImage.Click
        Using openFileDialog1 As New OpenFileDialog()
        With openFileDialog1
            .Multiselect = False
            .InitialDirectory = My.Computer.FileSystem.CurrentDirectory
            .Filter = "JPG Image Files (*.jpg)|*.jpg|PNG Image Files (*.png)|*.png|All Files (*.*)|*.*"
            .CheckPathExists = True
            .CheckFileExists = True
            .DefaultExt = "jpg"
            .ValidateNames = True
            .Title = "Open Image File"

            If .ShowDialog(MainWindow) = Windows.Forms.DialogResult.OK Then
                ' A Nothing result here and an exception from BytesToImage are treated the same
                ' way: a message is shown and nothing is written to the icon table.
                Dim imageContent = StreamConvertHelper.FileToBytes(.FileName)
                If imageContent Is Nothing Then
                    MsgBox("The file will be skipped because it is corrupt or is not in an acceptable image format.", MsgBoxStyle.Exclamation, "QBase")
                    Exit Sub
                Else
                    Try
                        PictureBoxDbImage.BackgroundImage = StreamConvertHelper.BytesToImage(imageContent)
                        LabelPreview.Visible = False
                    Catch ex As Exception
                        MsgBox("The file will be skipped because it is corrupt or is not in an acceptable image format.", MsgBoxStyle.Exclamation, "QBase")
                        Exit Sub
                    End Try
                End If

                Dim dbIconKey As String = TreeData.GetDbParamAsString(TreeData.DbParamsEnum.DbGuid)
                Dim drUserIcons = IconData.dtUserIcons.Rows.Find(dbIconKey)
                ' The first import for a database adds a row keyed by its DbGuid, so the later
                ' Find calls in the load and remove handlers will locate it.
                If drUserIcons Is Nothing Then
                    drUserIcons = IconData.dtUserIcons.NewRow
                    drUserIcons("IconKey") = dbIconKey
                    IconData.dtUserIcons.Rows.Add(drUserIcons)
                End If
                ' The raw file bytes are stored as they are, not a re-encoded copy of the
                ' displayed image.
                drUserIcons("IconContent") = imageContent
            End If
        End With
        End Using
    End Sub

    Private Sub btnRemoveDbImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveDbImage.Click
        Dim dbIconKey As String = TreeData.GetDbParamAsString(TreeData.DbParamsEnum.DbGuid)
        Dim drUserIcons = IconData.dtUserIcons.Rows.Find(dbIconKey)
        ' The row itself is kept, and its DBNull content is what the load handler treats as having
        ' no image.
        If drUserIcons IsNot Nothing Then
            drUserIcons("IconContent") = DBNull.Value
            PictureBoxDbImage.BackgroundImage = Nothing
            LabelPreview.Visible = True
        End If
    End Sub

    Private Sub PictureBoxDbImage_BackColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxDbImage.BackColorChanged
        'just to be shure :-)
        LabelPreview.BackColor = PictureBoxDbImage.BackColor
    End Sub

#End Region

    Private Sub Me_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        ' Hovering over the control gives it focus without needing a click.
        Me.Focus()
    End Sub


End Class

Public Class OldTheme
End Class
