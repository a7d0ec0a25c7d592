' Declares the controls and form-level state of a window built around a DataGridView of issue
' rows: checkboxes, date and time pickers, a reload button, a label and the grid's columns. Every
' control and column is declared WithEvents, so Handles clauses can bind directly to their events.
' The form exposes two events for list additions and removals, and keeps the last row selection
' and a per-column sort direction between calls.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbConnection
Imports System.Runtime.InteropServices
Imports System.Windows
Imports TORTERIO.DataGridFilterBox
Imports TORTERIO.CheckBoxComboBox
Imports System.Threading
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FBugView
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cbFMeilenstein As System.Windows.Forms.CheckBox
    Friend WithEvents cbFZugewiesen As System.Windows.Forms.CheckBox
    Friend WithEvents cbFTyp As System.Windows.Forms.CheckBox
    Friend WithEvents bReloadList As System.Windows.Forms.Button
    Friend WithEvents dtpVonDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbFVon As System.Windows.Forms.CheckBox
    Friend WithEvents dtpVonTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpBisTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpBisDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbFBis As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Image columns draw a picture per cell, while the text columns beside them hold values as
    ''' text, so a value can be both displayed as an image and kept as text in the same row.
    ''' </summary>
    Friend WithEvents colStatusImage As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colStatusIntern As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' DataGridViewLinkColumn renders its cells as clickable links, and clicks on them arrive
    ''' through the grid's CellContentClick event rather than CellClick alone.
    ''' </summary>
    Friend WithEvents colId As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDueDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTitle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTypeImage As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colMileStone As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPriority As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPriorityImage As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colFullAssignedUsername As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colProjectName As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents colCreated As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUpdate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFullLastUpdateUserName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIssueEstimation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastUser As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAssignedUser As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colResolution As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colProjectId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIssueID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clEstimateSum As System.Windows.Forms.Label

#Region "Variables"

    ''' <summary>
    ''' As a Structure, this Rectangle starts as Rectangle.Empty, not Nothing, so code reading it
    ''' before assignment gets an empty rectangle instead of an exception.
    ''' </summary>
    Private m_DragRect As Rectangle

    ''' <summary>
    ''' Dim at class level is Private, and the context stays Nothing until it is assigned, so any
    ''' Post or Send through it must come after that assignment.
    ''' </summary>
    Dim m_GUIContext As System.Threading.SynchronizationContext

    ''' <summary>
    ''' RaiseEvent on these does nothing when no handler is attached, so raising them needs no
    ''' Nothing check.
    ''' </summary>
    Public Event ItemAddedToList As ItemAddedToListEventHandler
    Public Event ItemRemovedFromList As ItemRemovedFromListEventHandler


#End Region

    ''' <summary>
    ''' Stays Nothing until a selection is stored, so readers must check for Nothing first.
    ''' </summary>
    Private m_LastSelectedRows As DataGridViewSelectedRowCollection
    ''' <summary>
    ''' Keyed by the column object itself, so each column holds at most one sort direction, and
    ''' setting a column again replaces its earlier entry.
    ''' </summary>
    Private m_SortedColumns As Dictionary(Of DataGridViewColumn, System.ComponentModel.ListSortDirection)
End Class
