''' <summary>
''' A TreeView that paints selected nodes itself unless TreeStyle is IconsOnly. OnDrawNode runs
''' CustomDrawNode before the base call. Selected nodes get a light fill, a thin bottom bar in the
''' theme color from My.Settings, and their text. Other nodes are handed back to default drawing.
''' DrawNode painting only happens when DrawMode is an owner-draw mode.
''' </summary>
Public Class TreeViewExt
    Inherits TreeView

    ''' <summary>
    ''' With IconsOnly, CustomDrawNode does nothing and e.DrawDefault keeps whatever value it
    ''' already had.
    ''' </summary>
    Public Property [TreeStyle] As TreeStyleEnum

    Protected Overrides Sub OnDrawNode(ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs)
        ' Painting first means DrawDefault is already set when the base call raises the DrawNode
        ' event.
        CustomDrawNode(e)
        MyBase.OnDrawNode(e)
    End Sub

    Private Sub CustomDrawNode(ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs)

        If TreeStyle <> TreeStyleEnum.IconsOnly Then

            Dim oRectDt As Rectangle = e.Node.Bounds
            Dim oRectTT As Rectangle = New Rectangle(oRectDt.Location.X, oRectDt.Location.Y, oRectDt.Width, oRectDt.Height)
            ' For a node at Y=100 with height 20, the bar covers rows 116 to 118, which leaves one
            ' pixel below it.
            Dim oRectBR As Rectangle = New Rectangle(oRectDt.Location.X, oRectDt.Location.Y + oRectDt.Height - 4, oRectDt.Width + 0, 3)
            ' The text box is shifted up a pixel and is 32 pixels wider than Bounds, so longer
            ' text runs past the right edge of Bounds.
            Dim oRectTx As Rectangle = New Rectangle(oRectDt.Location.X, oRectDt.Location.Y - 1, oRectDt.Width + 32, oRectDt.Height)

            If (e.State And TreeNodeStates.Selected) <> 0 Then

                e.Graphics.FillRectangle(New SolidBrush(Color.AliceBlue), oRectTT)
                e.Graphics.FillRectangle(New SolidBrush(My.Settings.ThemeSelHighlightColor), oRectBR)

                ' Text color
                Dim oFont As Font = e.Node.NodeFont
                Dim oColor As Color
                ' An unset node ForeColor is Color.Empty, which equals Nothing here, so the
                ' control's ForeColor is used instead.
                If e.Node.ForeColor = Nothing Then
                    oColor = ForeColor
                Else
                    oColor = e.Node.ForeColor
                End If
                If oFont Is Nothing Then oFont = Font
                Dim oBrush As SolidBrush = New SolidBrush(oColor)
                e.Graphics.DrawString(e.Node.Text, oFont, oBrush, oRectTx)
                ' Returning here skips DrawDefault, so the system does not paint over the custom
                ' drawing.
                Return
            End If

            e.DrawDefault = True
        End If

    End Sub

    ''' <summary>
    ''' Paints a full-width row, an expand or collapse glyph, a folder or list icon, and the text.
    ''' It looks up the keys "Expanded", "Collapsed", "Folder" and "List" in ImageList.
    ''' </summary>
    Private Sub MyTreeXXX_DrawNode(ByVal sender As Object, _
       ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs)

        Dim nodeRect As Rectangle = e.Node.Bounds
        Dim itemRect As Rectangle = New Rectangle(0, _
            nodeRect.Location.Y + 0, _
            Me.Width, nodeRect.Height)
        ' A 4-pixel strip at the far left marks the selected row.
        Dim itemMarkerRect As Rectangle = New Rectangle(0, _
                nodeRect.Location.Y + 0, 4, nodeRect.Height)
        Dim lineRect As Rectangle = New Rectangle(0, _
            nodeRect.Location.Y, Me.Width, 1)

        ' Draw the background and node text.

        If (e.State And TreeNodeStates.Selected) <> 0 Then
            e.Graphics.FillRectangle(Brushes.AliceBlue, itemRect)
            e.Graphics.FillRectangle(Brushes.OrangeRed, itemMarkerRect)
        ElseIf e.Node.Level = 0 Then
            e.Graphics.FillRectangle(Brushes.White, itemRect)
        Else
            e.Graphics.FillRectangle(Brushes.White, itemRect)
        End If

        ' Draw expand/collapse icons.
        Dim ptImage As Point = New Point(nodeRect.Location.X - 16, nodeRect.Location.Y + 2)
        ' The glyph sits 16 pixels left of the node bounds and stays Nothing for nodes without
        ' children.
        Dim img As Image = Nothing

        ' Draw expand/collapse icon
        If e.Node.Nodes.Count > 0 Then

            If e.Node.IsExpanded Then
                img = ImageList.Images.Item("Expanded")
            Else
                img = ImageList.Images.Item("Collapsed")
            End If

        End If

        If img IsNot Nothing Then
            Dim g As Graphics = Graphics.FromImage(img)
            g.GetHdc()
            g.ReleaseHdc()
            e.Graphics.DrawImage(img, ptImage)
        End If

        ' Draw folder/list icon
        Dim ptImage2 As Point = New Point(nodeRect.Location.X + 2, nodeRect.Location.Y + 2)
        Dim img2 As Image
        If e.Node.Level = 0 Then
            img2 = ImageList.Images.Item("Folder")
        Else
            img2 = ImageList.Images.Item("List")
        End If

        Dim g2 As Graphics = Graphics.FromImage(img2)
        g2.GetHdc()
        g2.ReleaseHdc()
        e.Graphics.DrawImage(img2, ptImage2)

        ' Draw text.

        Dim nodeFont As Font = e.Node.NodeFont
        ' sender must be a TreeView for this fallback to work.
        If nodeFont Is Nothing Then nodeFont = CType(sender, TreeView).Font

        Dim textBrush As Brush = New SolidBrush(Color.Black)

        ' Selected text is red and bold, hot text is light blue, and all other text is black.
        If (e.State And TreeNodeStates.Selected) <> 0 Then
            textBrush = New SolidBrush(Color.Red)
            nodeFont = New Font(nodeFont, FontStyle.Bold)
        ElseIf (e.State And TreeNodeStates.Hot) <> 0 Then
            textBrush = New SolidBrush(Color.LightBlue)
        End If

        ' With bounds X=50 and W=100, this box is X=58, W=140, and after Inflate(-12) it becomes
        ' X=70, W=116.
        Dim textRect As Rectangle = New Rectangle(nodeRect.Location.X + 8, nodeRect.Location.Y + 1, nodeRect.Width, nodeRect.Height)
        textRect.Width = textRect.Width + 40
        e.Graphics.DrawString( _
            e.Node.Text, nodeFont, textBrush, _
            Rectangle.Inflate(textRect, -12, 0))

    End Sub

End Class
