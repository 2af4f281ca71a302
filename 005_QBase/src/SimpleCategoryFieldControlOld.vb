''' <summary>
''' A ToolStrip item hosting its own small ToolStrip, with a label stacked above a
''' ToolStripComboBox, for choosing one item from a linked category list. Value and FeedCatList
''' behave as in SimpleCategoryFieldControl: setting Value loads and selects, and reading it flags
''' fModified on change. Layout is driven by the owning ToolStrip. OwnerChanged rebinds MyParent and
''' myBed, and their SizeChanged and Layout events resize the item to a percentage of the owner's
''' width and to the combined label and combo height.
''' </summary>
Public Class SimpleCategoryFieldControlOld
    Inherits Windows.Forms.ToolStripControlHost

    Public InitialValue As String
    Public MyRenderer As New FieldToolStripRendererOld
    Public WithEvents MyToolStrip As System.Windows.Forms.ToolStrip
    Public WithEvents MyLabel As New System.Windows.Forms.ToolStripLabel
    Public WithEvents MyCombo As New System.Windows.Forms.ToolStripComboBox
    Public WithEvents MyParent As System.Windows.Forms.ToolStrip
    Public WithEvents myBed As System.Windows.Forms.Panel
    Private EventLock As Boolean = True

    Public MyCatsData As New CatsData
    Public MyCatListInfoRow As DataRow
    Public MyCatListType As CategoriesControl.CatListTypeEnum
    Public MyCatListStyle As CategoriesControl.CatListStyleEnum

    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String
    Public fLinkedList As Guid
    ''' <summary>
    ''' A plain field here. It is only applied to the combo in OwnerChanged, so a change made after
    ''' the item has been added takes effect only when the owner changes again.
    ''' </summary>
    Public fReadOnly As Boolean

    Private b_value As Guid = Nothing
    Public Property Value() As Guid
        Get
            ' Same rule as the other control: no selection reads back as Guid.Empty, and a
            ' difference from b_value sets fModified.
            If CType(MyCombo.ComboBox.SelectedValue, Guid) <> b_value Then
                fModified = True
            End If
            b_value = CType(MyCombo.ComboBox.SelectedValue, Guid)
            Return b_value
        End Get
        Set(ByVal value As Guid)
            FeedCatList()
            b_value = value
            If value = Nothing OrElse IsDBNull(value) OrElse value = Guid.Empty Then
                MyCombo.ComboBox.SelectedIndex = -1
                MyCombo.Text = fHint
                MyCombo.ForeColor = Color.LightGray
            Else
                If MyCatsData.dtCategoriesAndChecklists.Rows.Contains(value) Then
                    MyCombo.ComboBox.SelectedValue = value
                    MyCombo.ForeColor = Nothing
                Else
                    MyCombo.ComboBox.SelectedIndex = -1
                    MyCombo.Text = "< Deleted >"
                    MyCombo.ForeColor = Color.Red
                End If
            End If
            fModified = False
            Me.Name = fGuid.ToString
            MyLabel.Text = fName
        End Set
    End Property


    Sub New()
        ' The ToolStrip passed to the base becomes Me.Control, which MyToolStrip then refers to.
        MyBase.New(New System.Windows.Forms.ToolStrip())

        ' A newly built item has no owner yet, so MyParent starts as Nothing and both size
        ' functions return 0 until OwnerChanged sets it.
        MyParent = Me.Owner
        MyToolStrip = Me.Control
        With Me
            .AutoSize = False
            .Height = 60
            .Margin = New System.Windows.Forms.Padding(2)
        End With

        With MyToolStrip
            .RenderMode = Windows.Forms.ToolStripRenderMode.Professional
            .AutoSize = True
            .Dock = Windows.Forms.DockStyle.Top
            ' The vertical stack puts the label above the combo, and CanOverflow False keeps both
            ' on the strip.
            .LayoutStyle = Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
            .GripStyle = Windows.Forms.ToolStripGripStyle.Hidden
            .CanOverflow = False
            .BackColor = Color.GhostWhite
            .Items.Add(MyLabel)
            .Items.Add(MyCombo)
            .RenderMode = ToolStripRenderMode.ManagerRenderMode
            ' Assigning a renderer switches RenderMode to Custom, so MyRenderer draws the strip
            ' whatever the RenderMode lines above set.
            .Renderer = MyRenderer
        End With

        With MyLabel
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        End With

        EventLock = False
    End Sub

    ''' <summary>
    ''' This mirrors FeedCatList in SimpleCategoryFieldControl: the style defaults to ColorsAndIcons, and
    ''' the combo is bound to a copy sorted by CatItemOrder with no item selected.
    ''' </summary>
    Private Sub FeedCatList()
        MyCatListInfoRow = TreeData.dtCatListInfo.Rows.Find(fLinkedList)
        If MyCatListInfoRow IsNot Nothing Then
            If IsDBNull(MyCatListInfoRow("CatListStyle")) Then
                MyCatListInfoRow("CatListStyle") = CategoriesControl.CatListStyleEnum.ColorsAndIcons
            End If
            MyCatListStyle = CType(MyCatListInfoRow("CatListStyle"), CategoriesControl.CatListStyleEnum)

            MyCatsData.Initialize(DbConnStr)
            MyCatsData.FeedCategoriesAndChecklists(fLinkedList)

            MyCatsData.dtCategoriesAndChecklists.DefaultView.Sort = "CatItemOrder ASC"
            Dim sortedtable As DataTable = MyCatsData.dtCategoriesAndChecklists.DefaultView.ToTable
            With MyCombo.ComboBox
                .DataSource = sortedtable
                .DisplayMember = "CatItemName"
                .ValueMember = "CatItemGuid"
                .SelectedIndex = -1
            End With
        End If
    End Sub

    Private Sub TextFieldControl_OwnerChanged(sender As Object, e As System.EventArgs) Handles Me.OwnerChanged
        ' Because MyParent is WithEvents, reassigning it moves the SizeChanged handler to the new
        ' owner.
        MyParent = Me.Owner
        If Me.Owner IsNot Nothing Then
            MyRenderer.FieldBackColor = MyParent.BackColor
            ' The owner's Parent is stored in a Panel-typed field, so the assignment succeeds only
            ' when that parent is a Panel.
            myBed = Me.Owner.Parent
            MyCombo.Enabled = Not fReadOnly
            If fReadOnly Then
                ' A disabled combo takes the owner's back colour so it blends with the strip,
                ' while an editable one stays white.
                MyCombo.BackColor = MyParent.BackColor
            Else
                MyCombo.BackColor = Color.White
            End If
        End If
    End Sub

    Private Sub TextFieldControl_TextChanged(sender As Object, e As System.EventArgs) Handles Me.TextChanged
        ' The comparison skips a redundant assignment when the combo already shows the same text.
        If Me.Text <> MyCombo.Text Then
            MyCombo.Text = Me.Text
        End If
    End Sub

#Region "Manual Sizing Functions"
    Private Sub MyParent_SizeChanged(sender As Object, e As System.EventArgs) Handles MyParent.SizeChanged
        Me.Width = myWidth()
    End Sub

    Private Function myWidth() As Integer
        If MyParent Is Nothing Then Return 0
        ' The / operator gives a Double, which is rounded to Integer on return. Owner width 400 at
        ' 50% gives 194; width 333 at 50% gives 166.5 − 6 = 160.5, which banker's rounding makes
        ' 160.
        Return (MyParent.Width * fWidthPer / 100) - 6
    End Function

    Private Sub myBed_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles myBed.Layout
        Me.Height = myHeight()
    End Sub

    Private Function myHeight() As Integer
        If MyParent Is Nothing Then Return 0
        ' For example, a 21-pixel combo and a 15-pixel label give a 44-pixel item.
        Return MyCombo.Height + MyLabel.Height + 8
    End Function

#End Region

    ''' <summary>
    ''' Same as CreateBullet in SimpleCategoryFieldControl: Color.Empty gives white on white, White
    ''' gets a GhostWhite border, and any other colour fills the whole 8×24 bullet.
    ''' </summary>
    Private Function CreateBullet(clr As System.Drawing.Color) As Global.System.Drawing.Image
        Dim bullet As New Bullets

        If clr = Nothing Then
            bullet.Width = 8
            bullet.Height = 24
            bullet.BackColor = Color.White
            bullet.BorderColor = Color.White
            bullet.Refresh()
        ElseIf clr = Color.White Then
            bullet.Width = 8
            bullet.Height = 24
            bullet.BackColor = Color.White
            bullet.BorderColor = Color.GhostWhite
            bullet.Refresh()
        Else
            bullet.Width = 8
            bullet.Height = 24
            bullet.BackColor = clr
            bullet.BorderColor = clr
            bullet.Refresh()
        End If
        Return bullet.Image
    End Function

End Class
