''' <summary>
''' Wraps a LinkedListControl with a caption label in a split container and tracks which row it
''' shows. The form sets the f* fields, then calls Initialize, which sets up the child control only
''' when fParentList is non-empty. It then assigns myRow, and the setter reloads the child whenever
''' the row changes. RefreshValues passes a row straight to the child without updating myRow.
''' LinkedListFieldControlOld does the same as a ToolStrip item and sizes itself from the strip that
''' owns it.
''' </summary>
Public Class LinkedListFieldControl


    Public MyLinkedListGuid As Guid

    Public WithEvents MyLinkedListCtrl As New LinkedListControl

    Public Property myRow As Guid
        Get
            Return b_myRow
        End Get
        Set(value As Guid)
            ' Assigning the current row again exits here, so the child is not reloaded and
            ' fModified keeps its value.
            If value = b_myRow Then Exit Property

            b_myRow = value

            Me.Name = fGuid.ToString
            myLabel.Text = fName

            ' Nothing converts to Guid.Empty, so both tests check the same thing: reload only when
            ' the parent list and the new row are both non-empty. This is the same parent-list
            ' condition that Initialize uses.
            If fParentList <> Nothing AndAlso value <> Nothing Then
                If fParentList <> Guid.Empty AndAlso value <> Guid.Empty Then
                    MyLinkedListCtrl.RefreshValues(value)
                End If
            End If
            ' Reset on every row change, including when the reload was skipped.
            fModified = False

        End Set
    End Property

    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum         'Valore dalla colonna
    Public fName As String
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String

    Public fmyList As Guid
    Public fLinkedList As Guid
    Public fLinkedColumn As Guid
    Public fLinkedView As Guid
    Public fParentList As Guid
    Public fReadOnly As Boolean

    Dim b_myRow As Guid = Nothing

    Private Sub LinkedListFieldControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SplitContainer1.Panel2.Controls.Add(MyLinkedListCtrl)
        With MyLinkedListCtrl
            .Padding = New System.Windows.Forms.Padding(0)
            .MinimumSize = New System.Drawing.Size(0, 0)
            .AutoSize = False
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Text = ""
        End With

        With myLabel
            .Text = fName
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With

    End Sub

    Sub Initialize()

        ' If this returns early, the child is never initialized. The myRow setter's parent-list
        ' check keeps it from refreshing the child in that case.
        If fParentList = Nothing Then Exit Sub
        If fParentList = Guid.Empty Then Exit Sub

        MyLinkedListCtrl.Initialize(Me)

    End Sub

    Sub RefreshValues(linkedRowGuid As Guid)
        MyLinkedListCtrl.RefreshValues(linkedRowGuid)
    End Sub


End Class

''' <summary>
''' Hosts a LinkedListControl directly inside a ToolStrip and reuses the control's own
''' tslblFieldName as its label.
''' </summary>
Public Class LinkedListFieldControlOld
    Inherits System.Windows.Forms.ToolStripControlHost

    ''' <summary>Lista dal quale questa lista figlia pesca i valori visibili e quindi editabili</summary>
    Public MyLinkedListGuid As Guid

    Public InitialValue As String

    Public MyRenderer As New FieldToolStripRendererOld

    Public Sub New()
        MyBase.New(New LinkedListControl)
        ' A newly created item has no Owner yet, so this is Nothing. MyParent is actually set in
        ' the OwnerChanged handler.
        MyParent = Me.Owner

        ' Control returns the LinkedListControl instance that was passed to MyBase.New.
        MyLinkedListCtrl = Control
        MyLabel = MyLinkedListCtrl.tslblFieldName

        Me.AutoSize = False
        Me.Margin = New System.Windows.Forms.Padding(2)

        With MyLinkedListCtrl
            .Padding = New System.Windows.Forms.Padding(0)
            .MinimumSize = New System.Drawing.Size(0, 0)
            .AutoSize = False
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Text = ""
        End With

        With MyLabel
            .ForeColor = My.Settings.ThemeOutlineColor
            .TextAlign = ContentAlignment.MiddleLeft
        End With

        EventLock = False

    End Sub

    Private EventLock As Boolean = True

    Public WithEvents MyParent As ToolStrip
    Public WithEvents myBed As Panel

    Public WithEvents MyLinkedListCtrl As LinkedListControl
    Public WithEvents MyLabel As ToolStripLabel


    Sub RefreshValues(linkedRowGuid As Guid)
        MyLinkedListCtrl.RefreshValues(linkedRowGuid)
    End Sub

    'Proprietà

    Public fGuid As Guid
    Public fOrder As Integer
    Public fType As ColTypesEnum         'Valore dalla colonna
    Public fName As String
    Public fModified As Boolean
    Public fWidthPer As Integer
    Public fHint As String

    Public fmyList As Guid
    Public fLinkedList As Guid
    Public fLinkedColumn As Guid
    Public fParentList As Guid
    Public fReadOnly As Boolean

    Private b_myRow As Guid = Nothing
    Public Property myRow As Guid
        Get
            Return b_myRow
        End Get
        Set(value As Guid)
            If value = b_myRow Then Exit Property

            b_myRow = value

            MyBase.Name = fGuid.ToString
            MyLabel.Text = fName

            If fParentList <> Nothing AndAlso value <> Nothing Then
                If fParentList <> Guid.Empty AndAlso value <> Guid.Empty Then
                    MyLinkedListCtrl.RefreshValues(value)
                End If
            End If
            fModified = False

        End Set
    End Property

    ''' <summary>
    ''' Assigning the WithEvents fields rebinds the SizeChanged and Layout handlers to the new strip
    ''' and to the strip's parent container. When the item is removed, MyParent becomes Nothing but
    ''' myBed keeps its old value.
    ''' </summary>
    Private Sub TextFieldControl_OwnerChanged(sender As Object, e As EventArgs) Handles Me.OwnerChanged
        MyParent = MyBase.Owner
        If Me.Owner IsNot Nothing Then
            MyRenderer.FieldBackColor = MyParent.BackColor
            myBed = Me.Owner.Parent
        End If
    End Sub

    Private Sub MyParent_SizeChanged(sender As Object, e As EventArgs) Handles MyParent.SizeChanged
        MyBase.Width = myWidth()
    End Sub

    Private Sub myBed_Layout(sender As Object, e As LayoutEventArgs) Handles myBed.Layout
        MyBase.Height = myHeight()
    End Sub

    Private Sub myBed_SizeChanged(sender As Object, e As EventArgs) Handles myBed.SizeChanged

    End Sub

    Private Function myWidth() As Integer

        If MyParent Is Nothing Then Return 0
        ' The / operator divides as Double and the result is rounded back to Integer. For example,
        ' width 333 at 50% gives 166.5 - 6 = 160.5, which banker's rounding turns into 160.
        Return MyParent.Width * fWidthPer / 100 - 6

    End Function

    Private Function myHeight() As Integer


        If MyParent Is Nothing Then Return 0

        ' Adds the gap between the bed's height and the strip's height to the current height, with
        ' a minimum of 50. For example, 40 + (300 - 250) = 90. Because the gap is added to the
        ' current height, each Layout event with a non-zero gap adds it again.
        Return Math.Max(MyBase.Height + (myBed.Height - MyParent.Height), 50)

    End Function


End Class
