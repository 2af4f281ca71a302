''' <summary>
''' Shows one recent entry as a tile, filling its image, colour, dates, name and pin state on load
''' from the FileScreensEngine.dtRecent row whose key matches the control's Name. That row is kept
''' in myR, which the pin buttons and the close button then edit before calling
''' FileScreensEngine.UpdateRecent.
''' </summary>
Public Class RecentTileUserControl
    Public myR As DataRow
    Private Sub RecentTileUserControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The designer text is kept in Tag as the format template, so String.Format always fills
        ' that template.
        lblModified.Tag = lblModified.Text
        lblCreated.Tag = lblCreated.Text
        Me.BackgroundImageLayout = Windows.Forms.ImageLayout.None
        ' Rows.Find searches by primary key; if no row matches, myR is Nothing and the designer
        ' defaults stay.
        myR = FileScreensEngine.dtRecent.Rows.Find(Me.Name)
        If myR IsNot Nothing Then
            If Not IsDBNull(myR("Image")) Then
                Me.BackgroundImage = StreamConvertHelper.BytesToImage(CType(myR("Image"), Byte()))
            End If
            If Not IsDBNull(myR("Color")) Then
                Me.BackColor = Color.FromArgb(CInt(myR("Color")))
            End If
            If Not IsDBNull(myR("Modified")) Then
                lblModified.Text = String.Format(lblModified.Tag.ToString, myR("Modified"))
            End If
            If Not IsDBNull(myR("Created")) Then
                lblCreated.Text = String.Format(lblCreated.Tag.ToString, myR("Created"))
            End If
            ' A null Pinned shows the same unpinned state as False.
            If Not IsDBNull(myR("Pinned")) AndAlso CBool(myR("Pinned")) = True Then
                PinOnOff(True)
            Else
                PinOnOff(False)
            End If
            If Not IsDBNull(myR("Name")) Then
                lblName.Text = myR("Name").ToString
            End If
        End If



    End Sub

    ''' <summary>
    ''' With update False, only the two buttons are swapped; with True, UpdateRecent runs even
    ''' without a row.
    ''' </summary>
    Private Sub PinOnOff(pinYN As Boolean, Optional update As Boolean = False)
        If update Then
            If myR IsNot Nothing Then
                myR("Pinned") = pinYN
            End If
            FileScreensEngine.UpdateRecent()
        End If
        Me.btnPinOff.Visible = Not pinYN
        Me.btnPinOn.Visible = pinYN
    End Sub

    Private Sub btnPinOff_Click(sender As Object, e As EventArgs) Handles btnPinOff.Click
        PinOnOff(True, True)
    End Sub

    Private Sub btnPinOn_Click(sender As Object, e As EventArgs) Handles btnPinOn.Click
        PinOnOff(False, True)
    End Sub

    Private Sub btnX_Click(sender As Object, e As EventArgs) Handles btnX.Click
        ' The Deleted check stops a repeat click from deleting the row again.
        If myR IsNot Nothing AndAlso myR.RowState <> DataRowState.Deleted Then
            myR.Delete()
            FileScreensEngine.UpdateRecent()
            CType(Me.Parent, ToolStrip).Items.RemoveByKey(Me.Name)
        End If

    End Sub
End Class
