''' <summary>
''' A WinForms user control that pairs a label with a combo box for choosing one item from a linked
''' category list. Setting Value is what fills the list: it runs FeedCatList, which reads the list's
''' info row from TreeData and loads the items through CatsData, and then either selects the stored
''' Guid or shows a placeholder. Reading Value returns the current selection and sets fModified when
''' that selection differs from the last value set or read. Only the setter clears fModified, so a
''' host sets Value first and checks fModified after reading it.
''' </summary>
Public Class SimpleCategoryFieldControl
    Inherits System.Windows.Forms.UserControl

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
    Private b_fReadOnly As Boolean
    ''' <summary>
    ''' A read-only category cannot be chosen, as in the older twin.
    ''' </summary>
    Public Property fReadOnly As Boolean
        Get
            Return b_fReadOnly
        End Get
        Set(value As Boolean)
            b_fReadOnly = value
            myComboBox.Enabled = Not value
        End Set
    End Property

    Private b_value As Guid = Nothing
    Public Property Value() As Guid
        Get
            ' With nothing selected, SelectedValue is Nothing and CType yields Guid.Empty. So if
            ' the setter stored a Guid shown as "< Deleted >", the getter marks the field modified
            ' and returns Guid.Empty.
            If CType(myComboBox.SelectedValue, Guid) <> b_value Then
                fModified = True
            End If
            b_value = CType(myComboBox.SelectedValue, Guid)
            Return b_value
        End Get
        Set(ByVal value As Guid)
            ' Rebinding in FeedCatList resets the selection to -1 before the branches below choose
            ' what to show.
            FeedCatList()
            b_value = value
            ' Nothing for a Guid is Guid.Empty, so each test here catches the same empty value.
            ' The hint then appears in light grey as placeholder text.
            If value = Nothing OrElse IsDBNull(value) OrElse value = Guid.Empty Then
                myComboBox.SelectedIndex = -1
                myComboBox.Text = fHint
                myComboBox.ForeColor = Color.LightGray
            Else
                ' Rows.Contains searches on the primary key of the unsorted loaded table. A Guid
                ' missing from the list keeps b_value but shows a red "< Deleted >".
                If MyCatsData.dtCategoriesAndChecklists.Rows.Contains(value) Then
                    myComboBox.SelectedValue = value
                    myComboBox.ForeColor = Nothing
                Else
                    myComboBox.SelectedIndex = -1
                    myComboBox.Text = "< Deleted >"
                    myComboBox.ForeColor = Color.Red
                End If
            End If
            fModified = False
            ' Naming the control after fGuid ties it to its field.
            Me.Name = fGuid.ToString
            myLabel.Text = fName
        End Set
    End Property

    Private Sub SimpleCategoryFieldControl_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        With myLabel
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With

        Me.Height = 38
        Me.SplitContainer1.SplitterDistance = 16

    End Sub

    Private Sub FeedCatList()
        ' When fLinkedList has no info row, nothing is reloaded and the combo keeps whatever it
        ' was bound to before.
        MyCatListInfoRow = TreeData.dtCatListInfo.Rows.Find(fLinkedList)
        If MyCatListInfoRow IsNot Nothing Then
            If IsDBNull(MyCatListInfoRow("CatListStyle")) Then
                ' A missing style is stored back into the shared info row as ColorsAndIcons, CategoriesControl's own default.
                MyCatListInfoRow("CatListStyle") = CategoriesControl.CatListStyleEnum.ColorsAndIcons
            End If
            MyCatListStyle = CType(MyCatListInfoRow("CatListStyle"), CategoriesControl.CatListStyleEnum)

            MyCatsData.Initialize(DbConnStr)
            MyCatsData.FeedCategoriesAndChecklists(fLinkedList)

            MyCatsData.dtCategoriesAndChecklists.DefaultView.Sort = "CatItemOrder ASC"
            ' ToTable copies the rows in CatItemOrder order, so the combo shows them sorted while
            ' the source table keeps its own order.
            Dim sortedtable As DataTable = MyCatsData.dtCategoriesAndChecklists.DefaultView.ToTable
            With myComboBox
                .DataSource = sortedtable
                .DisplayMember = "CatItemName"
                .ValueMember = "CatItemGuid"
                .SelectedIndex = -1
            End With
        End If
    End Sub

    ''' <summary>
    ''' Returns an 8×24 bullet image. Color.Empty (Nothing) gives white on white, White gets a
    ''' GhostWhite border so it stays visible, and any other colour fills both face and border.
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
