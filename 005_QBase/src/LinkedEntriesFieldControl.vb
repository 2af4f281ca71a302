' Hosts a LinkedEntriesControl panel that is built before InitializeComponent and docked into the
' second split panel on load, where its grid becomes MyGrid, so row additions and removals resize
' the field only from then on. Initialize and LoadData pass work to the panel only when the linked
' list, linked column and own list are non-empty, and LoadData also needs a parent row. LoadData
' reloads only for a new parent row or when forced, then clears fModified. Height is header height
' plus rows times row height plus 60, at least 60, and 0 without a parent: 25 + 3×22 + 60 = 151.
Partial Public Class LinkedEntriesFieldControl

    Public MyLinkedListGuid As Guid
    Public MyParentListGuid As Guid

    Public WithEvents MyGridPanel As LinkedEntriesControl
    Public WithEvents MyGrid As System.Windows.Forms.DataGridView

    Public Sub New()
        MyGridPanel = New LinkedEntriesControl
        InitializeComponent()
    End Sub


    Public fGuid As System.Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String
    Public fmyList As Guid
    Public fLinkedList As Guid
    Public fLinkedColumn As Guid
    Public fLinkedView As Guid
    Private b_fReadOnly As Boolean
    ''' <summary>
    ''' A read-only field offers no selector for other entries.
    ''' </summary>
    Public Property fReadOnly As Boolean
        Get
            Return b_fReadOnly
        End Get
        Set(value As Boolean)
            b_fReadOnly = value
            Me.MyGridPanel.tsbtnAdd.Enabled = Not value
        End Set
    End Property

    Private myParentRowGuid As Guid


    Private Sub LinkedEntriesFieldControl_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.MyGrid = Me.MyGridPanel.MyLVC.MyDGV

        Me.SplitContainer1.Panel2.Controls.Add(Me.MyGridPanel)
        With Me.MyGridPanel
            .Padding = New System.Windows.Forms.Padding(0)
            .MinimumSize = New System.Drawing.Size(0, 0)
            .AutoSize = False
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Text = ""
        End With

        With Me.myLabel
            .Text = Me.fName
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With

    End Sub

    Public Sub Initialize()
        If Me.fLinkedList <> Nothing AndAlso Me.fLinkedColumn <> Nothing AndAlso Me.fmyList <> Nothing Then
            If Me.fLinkedList <> Guid.Empty AndAlso Me.fLinkedColumn <> Guid.Empty AndAlso Me.fmyList <> Guid.Empty Then
                Me.MyGridPanel.Initialize(Me)
            End If
        End If
    End Sub

    Public Sub LoadData(ByVal parentRowGuid As Guid, ByVal force As Boolean)
        If parentRowGuid <> Me.myParentRowGuid OrElse force = True Then
            Me.myParentRowGuid = parentRowGuid
            Me.Name = Me.fGuid.ToString
            Me.myLabel.Text = Me.fName
            Me.MyParentListGuid = fmyList
            If Me.fLinkedList <> Nothing AndAlso Me.fLinkedColumn <> Nothing AndAlso Me.fmyList <> Nothing AndAlso parentRowGuid <> Nothing Then
                If Me.fLinkedList <> Guid.Empty AndAlso Me.fLinkedColumn <> Guid.Empty AndAlso Me.fmyList <> Guid.Empty AndAlso parentRowGuid <> Guid.Empty Then
                    Me.MyGridPanel.RefreshValues(parentRowGuid)
                End If
            End If
          
            Me.fModified = False
        End If

    End Sub


    Public Sub ClearData()
        Me.MyGridPanel.RefreshValues(Guid.Empty)
    End Sub

    Public Sub RefreshValues(ByVal rowGuid As Guid)
        Me.MyGridPanel.RefreshValues(rowGuid)
    End Sub

    Public Sub PersistValues(ByVal parentRowGuid As Guid)
        Me.MyGridPanel.PersistValues(parentRowGuid)
    End Sub


    Private Function myHeight() As Integer
        If Me.Parent Is Nothing Then
            Return 0
        End If
        Return Math.Max(Me.MyGrid.ColumnHeadersHeight + (Me.MyGrid.Rows.Count * Me.MyGrid.RowTemplate.Height) + 60, 60)
    End Function

    Private Sub MyGrid_RowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles MyGrid.RowsAdded
        Me.Height = Me.myHeight
    End Sub

    Private Sub MyGrid_RowsRemoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles MyGrid.RowsRemoved
        Me.Height = Me.myHeight
    End Sub
End Class
