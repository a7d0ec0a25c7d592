' Sets up a bug-list form. Each constructor sets the list id and the sorted-column map, builds the
' designer controls, then runs Init. Init configures the grids, tooltips and update timer, records
' the current SynchronizationContext and loads the status data. m_AllowChanges turns True only
' after all of this has finished. The Load event then marks the form as loaded and builds the
' view, showing any exception in a message box instead of letting it escape.
Imports System.Threading
Imports Microsoft.VisualBasic.CompilerServices
Imports Timer = System.Timers.Timer
Partial Public Class FBugView
    Inherits System.Windows.Forms.Form

    Public Shared ReadOnly Property SaveMailPath As String
        Get
            ' Every read checks for the folder under the user's temp directory and creates it if
            ' needed, so callers can write into the returned path at once.
            Dim strTempFolder As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "BugNetAddinMails")
            If Not IO.Directory.Exists(strTempFolder) Then
                IO.Directory.CreateDirectory(strTempFolder)
            End If
            Return strTempFolder
        End Get
    End Property


    Private m_ListSelect As KeyValuePair(Of Groups, String) = New KeyValuePair(Of Groups, String)
    Private m_IsUserdefineList As Boolean = False
    Private m_IsLoaded As Boolean = False
    ''' <summary>
    ''' Starts as a fresh GUID string, so each form gets a distinct key unless the key constructor
    ''' replaces it.
    ''' </summary>
    Private m_Key As String = Guid.NewGuid.ToString
    Private m_IsOpenLast As Boolean = False
    Private m_ListId As Integer = 0
    Private m_WatchChange As Boolean = True
    Private m_AllowChanges As Boolean = False
    Private m_IsRefresh As Boolean = False
    Private m_PrevProjectsFiltered As Boolean = False
    Private m_PrevMilestonesFiltered As Boolean = False
    Private m_PrevTypesFiltered As Boolean = False
    Private m_PrevStatusFiltered As Boolean = False
    Private m_PrevCategoryFiltered As Boolean = False
    Private m_PrevAssignedFiltered As Boolean = False
    Private m_PrevPriorityFiltered As Boolean = False
    Private m_Filter As String = ""

    ''' <summary>
    ''' System.Timers.Timer interval in milliseconds (1000 = once per second). It stays disabled
    ''' until started, and Elapsed runs on a thread-pool thread, not the UI thread.
    ''' </summary>
    Private WithEvents m_UpdateTimer As New Timer(1000) 'entry aktualisieren einmal in der Sekunden 

    Public Sub New(Optional isOpenLast As Boolean = False)

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.ListId = 0
        ' Assigned before InitializeComponent and Init, so the map already exists when any code in
        ' those calls reaches it.
        Me.m_SortedColumns = New Dictionary(Of DataGridViewColumn, System.ComponentModel.ListSortDirection)

        InitializeComponent()
        Init()

        Me.IsOpenLast = isOpenLast
        ' Set last, so it stays False for the whole of construction and only becomes True once
        ' setup is complete.
        m_AllowChanges = True
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    Public Sub New(key As String, Optional isOpenLast As Boolean = False)

        ' Dieser Aufruf ist für den Designer erforderlich.

        Me.ListId = 0
        Me.m_SortedColumns = New Dictionary(Of DataGridViewColumn, System.ComponentModel.ListSortDirection)
        InitializeComponent()
        Init()

        ' Replaces the GUID assigned at field initialisation with the caller's key.
        Me.m_Key = key
        Me.IsOpenLast = isOpenLast
        m_AllowChanges = True
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    Private Sub Init()

        Me.dgvBugNet.AutoGenerateColumns = False
        Me.dgvComments.AutoGenerateColumns = False
        Me.dgvAttachment.AutoGenerateColumns = False
        Me.dgvMails.AutoGenerateColumns = False
        Me.dgvNotification.AutoGenerateColumns = False

        TORTERIO.Tools.DataGridViewTools.DoubleBuffered(Me.dgvBugNet, True)
        TORTERIO.Tools.DataGridViewTools.DoubleBuffered(Me.dgvComments, True)
        TORTERIO.Tools.DataGridViewTools.DoubleBuffered(Me.dgvAttachment, True)

        ttToolTip.SetToolTip(bNewIssue, "Neuer Eintrag")
        ttToolTip.SetToolTip(bRefresh, "Aktualisieren")
        ttToolTip.SetToolTip(bReloadList, "Filter zurücksetzen")

        TORTERIO.Tools.DataGridViewServiceProvider.Register(Me.dgvBugNet)

        AddHandler m_UpdateTimer.Elapsed, AddressOf m_UpdateTimer_Elapsed

        ' Captured here so the thread-pool Elapsed handler has a context for reaching the UI. It
        ' holds the UI context only when the form is built on the UI thread.
        m_GUIContext = SynchronizationContext.Current

        Me.LoadStatus()

    End Sub

    Private Sub FBugView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Set before LoadView, so code reached from it sees the form as loaded. It stays True
            ' even if LoadView throws.
            Me.m_IsLoaded = True
            Me.LoadView()
        Catch ex As Exception
            MsgBox("Fehler beim Laden der Ansicht!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try

    End Sub

#Region "Properties"

    Public Property Key() As String
        Get
            Return m_Key
        End Get
        Set(value As String)
            m_Key = value
        End Set
    End Property

    Public Property IsOpenLast() As Boolean
        Get
            Return Me.m_IsOpenLast
        End Get
        Set(value As Boolean)
            Me.m_IsOpenLast = value
        End Set
    End Property

    Public Property IsUserdefineList() As Boolean
        Get
            Return m_IsUserdefineList
        End Get
        Set(value As Boolean)
            m_IsUserdefineList = value
            ' Shows the remove menu item only for user-defined lists.
            Me.tsmiRemove.Visible = value
        End Set
    End Property

    Public Property ListId() As Integer
        Get
            Return m_ListId
        End Get
        Set(value As Integer)
            m_ListId = value
        End Set
    End Property

    Public Property ListSelect() As KeyValuePair(Of Groups, String)
        Get
            Return Me.m_ListSelect
        End Get

        Set(value As KeyValuePair(Of Groups, String))
            Me.m_ListSelect = value
        End Set
    End Property

    Public Property OutlookApp() As Object

#End Region

End Class
