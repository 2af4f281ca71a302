' Dialog for choosing entries linked to one list. The ShowDialog overload stores the list and
' prefetched row keys, then Shown initializes two list view controls on that same list. The top
' control starts with the prefetched rows and the bottom one is refreshed in full. Clicking Add in
' the bottom control feeds that row into the top one. The title bar resizes its caption to fill
' the space the other items leave.
Imports NordeLor.InterActive

Public Class LinkedEntriesSelectorForm
    ''' <summary>
    ''' Set only by the ShowDialog overload and read in Shown, so the plain ShowDialog leaves them
    ''' unset when the controls initialize.
    ''' </summary>
    Public MyListGuid As Guid
    Public MyPreFetchedRowGuids As Guid()

    Dim bf As BorderlessFormHelper

#Region "Form-Load Events"

    Sub New()
        InitializeComponent()

        Me.bf = New BorderlessFormHelper(Me, Me.tslblCaptionText, Me.tsbtnMin, Me.tsbtnMax, Me.tsbtnRes, Me.tsbtnX, Nothing)

    End Sub

    ''' <summary>
    ''' Fields must be set before MyBase.ShowDialog, because Shown reads them. listGuid must be a
    ''' key in dtListInfo, since the found row is indexed directly. Calling this twice on one
    ''' instance finds no placeholder left in the caption.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal listGuid As Guid, ByVal prefetchRowGuids() As Guid) As DialogResult
        Me.MyListGuid = listGuid
        Me.MyPreFetchedRowGuids = prefetchRowGuids
        ' The designer caption holds the place of the linked list's name.
        Me.tslblCaptionText.Text = String.Format(Me.tslblCaptionText.Text, TreeData.dtListInfo.Rows.Find(listGuid)("ListName"))
        Return MyBase.ShowDialog()
    End Function

    Private rm As New System.Resources.ResourceManager("QBase.UserIconResources", Me.GetType().Assembly)
    Private rs As System.Resources.ResourceSet = rm.GetResourceSet(System.Globalization.CultureInfo.CurrentUICulture, True, True)

    Private Sub LinkedEntriesSelectorForm_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub LinkedEntriesSelectorForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then

        End If
    End Sub

    Private Sub LinkedEntriesSelectorForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Me.BackColor = My.Settings.ThemeOutlineColor

        Dim rdr As New RibbonStripRenderer

        rdr.BackColor = My.Settings.ThemeWndActiveColor
        ' Top and bottom take the same color, so the title strip is painted flat.
        rdr.BackColorTop = rdr.BackColor
        rdr.BackColorBottom = rdr.BackColor
        rdr.BtnSelBackColor = Color.LightSteelBlue
        rdr.TabSelForeColor = Color.White
        rdr.TabTransForeColor = Color.White

        With Me.tsTitleBar
            .Renderer = rdr
            .BackColor = My.Settings.ThemeWndActiveColor

        End With

        Me.Panel1.BackColor = Color.White

    End Sub

    Private Sub LinkedEntriesSelectorForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        ' Both arguments get the same list key, and the two controls differ only in mode.
        Me.MyLVC1.Initialize(Me.MyListGuid, Me.MyListGuid, ListViewControl.ModeEnum.SelectorTop)
        Me.MyLVC2.Initialize(Me.MyListGuid, Me.MyListGuid, ListViewControl.ModeEnum.SelectorBottom)
        ' Only the top control is seeded with the prefetched rows, while the bottom control
        ' refreshes without them.
        Me.MyLVC1.RefreshValues(Me.MyPreFetchedRowGuids)
        Me.MyLVC2.RefreshValues()


    End Sub

#End Region

#Region "ToolStrip Sizings"

    ''' <summary>
    ''' The caption takes whatever width is left: strip width, minus padding, minus each other
    ''' item's width and margins (tsbtnMax excluded), minus 6. For example, 400 − 2 − 2 − 100 − 6 =
    ''' 290.
    ''' </summary>
    Private Sub tsTitleBar_SizeChanged(sender As Object, e As System.EventArgs) Handles tsTitleBar.SizeChanged
        Dim CumItemWidth As Int32

        Dim itemWidth As Int32
        For Each itm As ToolStripItem In Me.tsTitleBar.Items
            If itm IsNot Me.tslblCaptionText AndAlso itm IsNot Me.tsbtnMax Then
                itemWidth = itm.Margin.Left + itm.Margin.Right + itm.Width
                CumItemWidth += itemWidth
            End If
        Next

        Me.tslblCaptionText.Width =
                  Me.tsTitleBar.Width -                           '*************** total width
                  Me.tsTitleBar.Padding.Left -                           '*************** minus left padding
                  Me.tsTitleBar.Padding.Right -                           '************** minus right padding
                   CumItemWidth - 6                                      '************* minus toolstripitems

        ' Keeps the layout's first row as tall as the title bar.
        With Me.TableLayoutPanel1
            .RowStyles(0).Height = Me.tsTitleBar.Height
        End With

    End Sub

#End Region


#Region "MyLVC"


    ''' <summary>
    ''' Passes the clicked row's key from the bottom control to the top one.
    ''' </summary>
    Private Sub MyLVC2_AddButtonClicked(ByRef sender As Object, ByRef e As ListViewControl.SelectorEventArgs) Handles MyLVC2.AddButtonClicked
        Me.MyLVC1.FeedSingleEntry(e.RowGuid)
    End Sub

#End Region


End Class
