''' <summary>
''' Hosts a LinkedEntriesControl inside a ToolStrip as one form field, copying field metadata from
''' its public f-fields. Setting myRow to a new row updates the name, label and parent list id, then
''' reloads the linked entries when every required guid is non-empty. The width follows the owning
''' strip as a percentage, and the height follows the hosted grid's row count. Owner colours are
''' pushed into the panel, grid and renderer when the item is placed on a strip.
''' </summary>
Public Class LinkedEntriesFieldControlOld
    Inherits ToolStripControlHost

    Public MyLinkedListGuid As Guid
    Public MyParentListGuid As Guid
    Public InitialValue As String
    Public MyRenderer As New FieldToolStripRendererOld

    Public WithEvents MyGridPanel As LinkedEntriesControl
    Public WithEvents MyLabel As ToolStripLabel
    Public WithEvents MyGrid As DataGridView
    Public WithEvents MyParent As ToolStrip
    Public WithEvents myBed As Panel

    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum
    Public fName As String
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String

    'linked entries
    Public fmyList As Guid
    Public fLinkedList As Guid
    Public fLinkedColumn As Guid

    Public fReadOnly As Boolean

    Private EventLock As Boolean = True

    Private b_myRow As Guid = Nothing
    Public Property myRow() As Guid
        Get
            Return b_myRow
        End Get
        Set(ByVal value As Guid)
            ' Assigning the same row again does nothing, so it neither reloads nor resets
            ' fModified.
            If value <> b_myRow Then
                b_myRow = value

                ' The f-fields must already be set before myRow is assigned, because the name,
                ' label and parent list are copied from them here.
                Name = Me.fGuid.ToString
                Me.MyLabel.Text = Me.fName
                Me.MyParentListGuid = Me.fmyList

                ' Each guid compared with Nothing means the same as comparing with Guid.Empty, so
                ' every pair tests one thing: all four guids must be non-empty.
                If Me.fLinkedList <> Nothing _
                AndAlso Me.fLinkedColumn <> Nothing _
                AndAlso Me.fmyList <> Nothing _
                AndAlso value <> Nothing _
                AndAlso Not Me.fLinkedList = Guid.Empty _
                AndAlso Not Me.fLinkedColumn = Guid.Empty _
                AndAlso Not Me.fmyList = Guid.Empty _
                AndAlso Not value = Guid.Empty Then
                    Me.MyGridPanel.RefreshValues(value)
                End If

                ' Freshly loaded values count as unmodified, even when the refresh was skipped.
                fModified = False
            End If
        End Set
    End Property

    Sub New()
        MyBase.New(New LinkedEntriesControl)

        ' Owner is normally Nothing during construction; OwnerChanged sets MyParent again once the
        ' item is added to a strip.
        Me.MyParent = Me.Owner

        ' Control is the LinkedEntriesControl passed to the base constructor, so this cast always
        ' succeeds.
        Me.MyGridPanel = DirectCast(Me.Control, LinkedEntriesControl)
        Me.MyGrid = Me.MyGridPanel.MyLVC.MyDGV
        Me.MyLabel = Me.MyGridPanel.tslblFieldName

        Me.AutoSize = False
        Me.Margin = New Padding(2)

        With Me.MyGridPanel
            .Padding = New Padding(0)
            .MinimumSize = New Size(0, 0)
            .AutoSize = False
            .Dock = DockStyle.Fill
            .Text = ""
        End With

        With Me.MyLabel
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With

        EventLock = False
    End Sub

    Sub RefreshValues(ByVal rowGuid As Guid)
        Me.MyGridPanel.RefreshValues(rowGuid)
    End Sub

    Sub PersistValues(ByVal parentRowGuid As Guid)
        Me.MyGridPanel.PersistValues(parentRowGuid)
    End Sub

    Private Sub TextFieldControl_OwnerChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.OwnerChanged
        Me.MyParent = Me.Owner
        If Me.Owner IsNot Nothing Then
            Me.MyRenderer.FieldBackColor = Me.MyParent.BackColor
            Me.MyGridPanel.BackColor = Me.MyParent.BackColor
            Me.MyGrid.BackgroundColor = Me.MyParent.BackColor
            ' myBed is the strip's container, and its Layout event drives the height
            ' recalculation.
            Me.myBed = Me.Owner.Parent
        End If
    End Sub

    Private Sub MyParent_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyParent.SizeChanged
        ' The width is recomputed whenever the owning strip resizes.
        Me.Width = myWidth()
    End Sub

    Private Sub myBed_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles myBed.Layout
        Me.Height = myHeight()
    End Sub

    Private Sub myBed_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles myBed.SizeChanged
    End Sub

    Private Function myWidth() As Integer
        If Me.MyParent Is Nothing Then
            Return 0
        Else
            ' The width is a share of the strip minus 6 pixels; for example, a strip 800 wide with
            ' fWidthPer 50 gives 800 * 50 / 100 - 6 = 394.
            Return CInt(Me.MyParent.Width * Me.fWidthPer / 100 - 6)
        End If
    End Function

    Private Function myHeight() As Integer
        If Me.MyParent Is Nothing Then
            Return 0
        Else
            ' The height is the header plus one template row per grid row plus 60 pixels; for
            ' example, a 23-pixel header with 3 rows of 22 gives 23 + 66 + 60 = 149. The value
            ' never drops below 60.
            Return Math.Max(Me.MyGrid.ColumnHeadersHeight + Me.MyGrid.Rows.Count * Me.MyGrid.RowTemplate.Height + 60, 60)
        End If
    End Function

    Private Sub MyGrid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles MyGrid.RowsAdded
        ' Adding or removing grid rows resizes the field so that all rows stay visible without
        ' scrolling.
        Me.Height = myHeight()
    End Sub

    Private Sub MyGrid_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles MyGrid.RowsRemoved
        Me.Height = myHeight()
    End Sub

End Class
