#Region "Option Statments"
Option Strict On
Option Explicit On

Imports System.ComponentModel
#End Region

Partial Public Class DataBinder
  Inherits System.Windows.Forms.UserControl

#Region "Data Members"
  ''' <summary>
  ''' Private Const values are fixed at compile time and visible to every part of this partial
  ''' class, but not outside it.
  ''' </summary>
  Private Const cPanelsCount As Integer = 7   'The number of control panels count
  Private Const cButtonsCount As Integer = 9  'The number of navigating/operation control count
  Private Const cSeparatorsCount As Integer = 3     'The number of separators
#End Region

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Starts as Nothing; typed as the IContainer interface so any container implementation can be
    ''' assigned to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region "Data Members"

    ''' <summary>
    ''' None of these fields are given initial values here, so the Integer fields start at 0 and
    ''' every Boolean flag starts False until it is set.
    ''' </summary>
    Private gPosition As Integer
    Private gRowsCount As Integer
    ''' <summary>
    ''' Public, unlike most state here, so code outside the class can read or replace the OLE DB
    ''' adapter directly; it starts as Nothing.
    ''' </summary>
    Public gOleDataAdapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' A SQL Server adapter sits alongside the OLE DB one, so either provider can be held; each is
    ''' Nothing until assigned.
    ''' </summary>
    Public gSqlDataAdapter As SqlClient.SqlDataAdapter
    Private gDataTable As DataTable
    Private gLastFocusedControl As Control
    ''' <summary>
    ''' Starts as Nothing rather than an empty string, since no initializer is given.
    ''' </summary>
    Private gIndexColumnName As String
    Private gKeyColumnName As String
    Private gIsLocked As Boolean
    ''' <summary>
    ''' As an enum field with no initializer it starts at the value 0 of MoveToEnum, whether or not
    ''' a member of that enum is 0.
    ''' </summary>
    Private gNavButtonPressed As MoveToEnum
    Private gIsEmptyRowDeleted As Boolean
    ''' <summary>
    ''' A DataView presents a DataTable's rows filtered and sorted without altering the table
    ''' itself.
    ''' </summary>
    Private gDataView As DataView
    Private gIsDirty As Boolean
    Private gMainImageList As ImageList
    Private gRowFilter As String
    Private gSelectStatment As String
    Private gWhereClause As String
    ''' <summary>
    ''' Connection fields exist for both providers, matching the two adapter fields above.
    ''' </summary>
    Private gOleConnection As OleDb.OleDbConnection
    Private gSqlConnection As SqlClient.SqlConnection
    Private gBeforeFilterState As BeforeFilterState
    Private gDataEntry As Boolean
    Private gBasicSelectStatment As String
    Private gDataLoaded As Boolean
    Private gRelatedControlsRecognized As Boolean
    Private gRelatedControlNotificationsEnabled As Boolean
    Private gFilter As String
    ''' <summary>
    ''' Like gNavButtonPressed, this starts at its enum's zero value until it is assigned.
    ''' </summary>
    Private gLastDataOperation As SharedLibraryData.DataOperationsEnum

    Private gRelatedControlsValueChangedNotificationEnabled As Boolean

#End Region

#Region "Events"

    'Delegates, events, and property access methods
    Public Event AfterUpdateRow As AfterUpdateRowEventHandler
    ''' <summary>
    ''' Raising any of these events with no handler attached does nothing, so listeners are
    ''' optional.
    ''' </summary>
    Public Event AfterCommit As AfterCommitEventHandler
    Public Event AfterUndo As AfterUndoEventHandler
    ''' <summary>
    ''' Being WithEvents, assigning another form here moves every Handles gContainerForm handler to
    ''' that form, and assigning Nothing detaches them.
    ''' </summary>
    Private WithEvents gContainerForm As Form
    Public Event BeforeInitialize As BeforeInitializeEventHandler
    Public Event BeforeLoadData As BeforeLoadDataEventHandler
    Public Event AfterInsertRow As AfterInsertRowEventHandler
    Public Event AfterUpdateColumn As AfterUpdateColumnEventHandler
    Public Event SearchRequested As SearchRequestedEventHandler
    Public Event BeforeUpdateColumn As BeforeUpdateColumnEventHandler
    Public Event BeforeUpdateRow As BeforeUpdateRowEventHandler
    Public Event Navigating As NavigatingEventHandler
    ''' <summary>
    ''' Friend, so only code in the same assembly can attach a handler; every other event here is
    ''' Public.
    ''' </summary>
    Friend Event FormLoad As FormLoadEventHandler
    Public Event BeforeFetchRow As BeforeFetchRowEventHandler
    ''' <summary>
    ''' Each WithEvents control field reattaches its Handles-clause handlers whenever the field is
    ''' reassigned, so replacing one of these controls keeps its handlers.
    ''' </summary>
    Friend WithEvents btnCommit As System.Windows.Forms.Button
    Public Event DataExceptionOccured As DataExceptionOccuredEventHandler
    Public Event AfterLoadData As AfterLoadDataEventHandler
    ''' <summary>
    ''' A single ToolTip component can hold tip text for many controls at once.
    ''' </summary>
    Friend WithEvents ttpMain As System.Windows.Forms.ToolTip
    Public Event Current As CurrentEventHandler
    Friend WithEvents btnUndo As System.Windows.Forms.Button
    Friend WithEvents lblHSeparator As System.Windows.Forms.Label
    Public Event BeforeInsertRow As BeforeInsertRowEventHandler
    Friend WithEvents pnl7 As System.Windows.Forms.Panel
    Public Event BeforeDeleteRow As BeforeDeleteRowEventHandler
    Friend WithEvents pnl6 As System.Windows.Forms.Panel
    Friend WithEvents pnl5 As System.Windows.Forms.Panel
    Friend WithEvents pnl4 As System.Windows.Forms.Panel
    Friend WithEvents pnl3 As System.Windows.Forms.Panel
    Public Event BeforeCommit As BeforeCommitEventHandler
    Public Event AfterInitialize As AfterInitializeEventHandler
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Private, unlike the other panels, which are Friend, so no other class in the assembly can
    ''' reach pnl1.
    ''' </summary>
    Private WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents pnl8 As System.Windows.Forms.Panel
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lblVSeparator4 As System.Windows.Forms.Label
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents lblPosition As System.Windows.Forms.Label
    Friend WithEvents lblVSeparator1 As System.Windows.Forms.Label
    Friend WithEvents txtPos As SharedLibrary.eTextBox
    Friend WithEvents btnNavFirst As System.Windows.Forms.Button
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so handlers for tmrMove and tmrPreMove can
    ''' update controls without marshalling.
    ''' </summary>
    Friend WithEvents tmrMove As System.Windows.Forms.Timer
    Friend WithEvents btnNavLast As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNavBack As System.Windows.Forms.Button
    Friend WithEvents lblLocked As System.Windows.Forms.Label
    ''' <summary>
    ''' ErrorProvider shows an icon beside a control once an error string is set for that control.
    ''' </summary>
    Friend WithEvents epMain As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnUndoAll As System.Windows.Forms.Button
    Friend WithEvents lblVSeparator3 As System.Windows.Forms.Label
    Friend WithEvents tmrPreMove As System.Windows.Forms.Timer
    Friend WithEvents lblVSeparator2 As System.Windows.Forms.Label
    Friend WithEvents btnNavNext As System.Windows.Forms.Button
#End Region

#End Region


End Class
