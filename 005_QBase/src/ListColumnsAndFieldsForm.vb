' Declares the state and disposal for a designer-generated partial Windows form that works on
' list, view, column, field, card and category tables. Each table helper is built with the shared
' connection string, a table name, False and the inverse of AppVars.PowerMode, and its DataTable
' is wrapped in one or more DataViews. Field initializers run when the form is instantiated,
' before InitializeComponent in the constructor, so every helper is created before any control
' exists. Option Strict On forbids implicit narrowing conversions and late binding.
Option Strict On

Imports System.Data.SqlClient
Imports BizSqlHelpers

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ListColumnsAndFieldsForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets the other parts of this partial class attach handlers to these grid
    ''' columns with Handles clauses.
    ''' </summary>
    Friend WithEvents PropertyValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PropertySource As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PropertyInStyle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnCloseHelp As System.Windows.Forms.Button

    Private Const FlowBreakToolTipText As String = "Following fields will continue on a new line."
    Private Const NodeLineSpace As Integer = 8
    Private Const NodeLineSpaceMultipl As Single = 1.25
    ''' <summary>
    ''' Both constants hold the same text but stay separate, so callers can refer to the card case
    ''' and the list case independently.
    ''' </summary>
    Public Const CardUnknownTxt As String = "<not set>"
    Public Const ListNotSetTxt As String = "<not set>"

    Private DecPointStr As String
    Private myConnStr As String
    Private myListGuid As Guid
    Private myViewGuid As Guid
    Private myViewInfoRow As DataRow
    Private myListInfoRow As DataRow
    Private myStartPage As StartPageEnum

    Private CurNodeGuid As Guid

    ''' <summary>
    ''' Its DataTable feeds the field below, so this helper must be declared first, because
    ''' initializers run in declaration order.
    ''' </summary>
    Private thListInfo As SqlCeTableHelper = New SqlCeTableHelper(DbManager.DbConnStr, "ListInfo", False, Not AppVars.PowerMode)
    Private dtListInfo As DataTable = thListInfo.DataTable
    Private dvListInfoCb As DataView = New DataView(dtListInfo) '1.0.0.40
    Private thListViewInfo As SqlCeTableHelper = New SqlCeTableHelper(DbManager.DbConnStr, "ListViewInfo", False, Not AppVars.PowerMode) '1.0.0.40
    Private dtListViewInfo As DataTable = thListViewInfo.DataTable '1.0.0.40
    Private dvListViewInfoCb As DataView = New DataView(dtListViewInfo) '1.0.0.40
    Private thColInfo As SqlCeTableHelper = New SqlCeTableHelper(DbManager.DbConnStr, "ColInfo", False, Not AppVars.PowerMode)
    Public dtColInfo As DataTable = thColInfo.DataTable
    Private dvColInfoColumns As DataView = New DataView(dtColInfo)
    Private dtColInfoOriginal As DataTable
    Private thColViewInfo As SqlCeTableHelper = New SqlCeTableHelper(DbManager.DbConnStr, "ColViewInfo", False, Not AppVars.PowerMode) '1.0.0.40
    Private dtColViewInfo As DataTable = thColViewInfo.DataTable '1.0.0.40
    Private dvColViewInfo As DataView = New DataView(dtColViewInfo) '1.0.0.40
    Private thFieldViewInfo As SqlCeTableHelper = New SqlCeTableHelper(DbManager.DbConnStr, "FieldViewInfo", False, Not AppVars.PowerMode)
    Private dtFieldViewInfo As DataTable = thFieldViewInfo.DataTable
    Private dvFieldViewInfo As DataView = New DataView(dtFieldViewInfo)
    Private thCardInfo As SqlCeTableHelper = New SqlCeTableHelper(DbManager.DbConnStr, "CardInfo", False, Not AppVars.PowerMode)
    Private dtCardInfo As DataTable = thCardInfo.DataTable
    ''' <summary>
    ''' Two DataViews over the same CardInfo table can keep their own filters and sort orders
    ''' without affecting each other.
    ''' </summary>
    Private dvCardInfo As DataView = New DataView(dtCardInfo)
    Private dvCardInfoCb As DataView = New DataView(dtCardInfo) '1.0.0.33

    ''' <summary>
    ''' Unlike the other tables, this one comes from TreeData rather than from a helper owned by
    ''' this form.
    ''' </summary>
    Private dtCatListInfo As DataTable = TreeData.dtCatListInfo '1.0.0.33
    Private dvCatListInfoCb As DataView = New DataView(dtCatListInfo) '1.0.0.33

    Private thCatItems As SqlCeTableHelper = New SqlCeTableHelper(DbManager.DbConnStr, "CategoriesAndChecklists", False, Not AppVars.PowerMode)
    Private dtCatItems As DataTable = thCatItems.DataTable '1.0.0.40

    ''' <summary>
    ''' It has no initializer, so it stays Nothing until code assigns it.
    ''' </summary>
    Private thUserList As SqlCeTableHelper

    Private WithEvents MoveToCardContextMenu As New ContextMenuStrip '1.0.0.33
    Private WithEvents ChooseListContextMenu As New ContextMenuStrip '1.0.0.33
    Private WithEvents ChooseCatListContextMenu As New ContextMenuStrip '1.0.0.33


    ''' <summary>
    ''' With WithEvents, assigning a new editing control moves any Handles-based handlers from the
    ''' previous one to the new one.
    ''' </summary>
    Private WithEvents dgvCbOnCardEditingControl As DataGridViewComboBoxEditingControl
    Private WithEvents dgvTbFieldNameEditingControl As DataGridViewTextBoxEditingControl

    Private RowHighlight As Image
    Private MyTreeImgList As New ImageList
    ''' <summary>
    ''' Starts empty and maps each string key to an array of flags.
    ''' </summary>
    Private TypeMatrixDict As New Dictionary(Of String, Boolean())
    Private MyDesignChanged As Boolean
    ''' <summary>
    ''' Starts True, while the other Boolean flags default to False.
    ''' </summary>
    Private EventLock As Boolean = True
    Private NodeSelectEventLock As Boolean
    Private cellInEdit As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even when disposing the components
        ' throws.
        Try
            ' The designer container is disposed only on an explicit Dispose call, not when
            ' disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
