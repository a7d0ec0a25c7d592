' Shows a folder tree that fills itself in the background. Setting BaseDir clears the view, adds
' one node for the chosen folder and queues a thread-pool read of its subfolders. Each read lists
' and sorts subfolder paths on a worker thread. BeginInvoke then hands the result to a callback on
' the UI thread, which adds folder nodes and, synchronously, the files that pass the include,
' exclude and user filter patterns. Expanding a node queues reads for each of its child folders,
' so children load one level ahead and can already be expanded. The NodeInfo in each node's Tag
' records whether that look-ahead was done.
Imports System.Threading
Imports System.IO
Imports System.Runtime.InteropServices

Public Class AsyncTreeView
    Inherits TreeView

    Const SHGFI_ICON As Integer = &H100
    Const SHGFI_SMALLICON As Integer = &H1
    Const SHGFI_LARGEICON As Integer = &H0

    Private nIndex = 0
    ''' <summary>
    ''' After ReadTree this holds the parent of the root folder with a trailing separator. Combining
    ''' it with a node's FullPath, minus any leading separator, gives that node's path on disk.
    ''' </summary>
    Private mDir As String = ""
    ''' <summary>
    ''' The single top node, replaced on every ReadTree and expanded once its first subfolder list
    ''' arrives.
    ''' </summary>
    Private RootNode As TreeNode

    ''' <summary>
    ''' Semicolon-separated Like patterns. When this is not empty, a file must also match one of
    ''' them.
    ''' </summary>
    Private pFileFilter As String = ""
    Private pFileInfoFilter As String = ""
    Private pFilesInclude As String = "*"
    Private pFilesExclude As String = ""

    ''' <summary>
    ''' A non-empty value rebuilds the whole tree, and an empty value is ignored so the current tree
    ''' stays. Because ReadTree moves mDir up one level, reading back after setting "C:\Data\Docs"
    ''' gives "C:\Data\".
    ''' </summary>
    Public Property BaseDir() As String
        Get
            Return (mDir)
        End Get
        Set(ByVal Value As String)
            If Value = String.Empty Then
                Return
            Else
                mDir = Value
                If mDir.EndsWith("\") = False Then mDir &= "\"
                Call ReadTree()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The filter properties only store values. They take effect the next time a folder's files are
    ''' read and do not refresh nodes already shown.
    ''' </summary>
    Public Property FileFilter() As String
        Get
            Return (pFileFilter)
        End Get
        Set(ByVal Value As String)
            pFileFilter = Value
        End Set
    End Property
    Public Property FileInfoFilter() As String
        Get
            Return (pFileInfoFilter)
        End Get
        Set(ByVal Value As String)
            pFileInfoFilter = Value
        End Set
    End Property
    Public Property FilesInclude() As String
        Get
            Return (pFilesInclude)
        End Get
        Set(ByVal Value As String)
            pFilesInclude = Value
        End Set
    End Property
    Public Property FilesExclude() As String
        Get
            Return (pFilesExclude)
        End Get
        Set(ByVal Value As String)
            pFilesExclude = Value
        End Set
    End Property

    ''' <summary>
    ''' The flag is set before the loop, so a second expand of the same node queues nothing. Each
    ''' child is read rather than the node itself: the node's children already exist, and their
    ''' children are fetched so they can be expanded in turn.
    ''' </summary>
    Protected Overrides Sub OnBeforeExpand(e As TreeViewCancelEventArgs)
        MyBase.OnBeforeExpand(e)
        If (CType(e.Node.Tag, NodeInfo).Expanded = False) Then
            CType(e.Node.Tag, NodeInfo).Expanded = True
            For Each n As TreeNode In e.Node.Nodes
                Call ReadDir(n)
            Next
        End If
    End Sub

    Private Sub ReadTree()
        '## BaseDir einlesen
        Nodes.Clear()
        Dim RootName As String = mDir
        ' A drive root such as "C:\" is its own path root, so it keeps its full text as the node
        ' name.
        If Not System.IO.Path.GetPathRoot(mDir) = mDir Then
            RootName = mDir.Substring(0, mDir.Length - 1)
            RootName = RootName.Substring(RootName.LastIndexOf(System.IO.Path.DirectorySeparatorChar) + 1)
        End If
        ' Example: "C:\Data\Docs\" has 13 characters and RootName is "Docs", so 13 - 4 - 1 = 8
        ' characters remain, giving "C:\Data\". For a drive root, RootName equals mDir and mDir is
        ' left as it is.
        If RootName <> mDir Then mDir = mDir.Substring(0, mDir.Length - RootName.Length - 1)
        RootNode = Nodes.Add(RootName)
        RootNode.Tag = New NodeInfo(False)
        RootNode.ImageKey = "DirClosed"
        RootNode.SelectedImageKey = "DirClosed"
        ' The root's FullPath is just its text, so the combined path is the selected folder again.
        ' For a drive root the text is itself rooted, and Path.Combine returns it unchanged.
        Dim e As New TreeInfoArgs(System.IO.Path.Combine(mDir, RootNode.FullPath.TrimStart(System.IO.Path.DirectorySeparatorChar)), RootNode)
        e.CallBack = New ReadCompleted(AddressOf ReadTree_Callback)
        ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf ReadDir_ThreadFunction), e)
    End Sub

    Private Sub ReadTree_Callback(e As TreeInfoArgs)
        ' Another BaseDir set may have rebuilt the tree while the read ran. A node removed by
        ' Nodes.Clear has no TreeView, so its late result is dropped.
        If Not e.Node.TreeView Is Nothing Then
            'Wurzel gelesen, aufklappen
            ReadDir_Callback(e)
            ' Expanding runs OnBeforeExpand for the root, which starts the read of the next level.
            RootNode.Expand()
            Return
        Else
            'Den Node gibt es nicht mehr
            Return
        End If
    End Sub
    Private Sub ReadDir(Node As TreeNode)
        ' Only folder nodes not yet flagged are read. File nodes carry Expanded = True from
        ' creation, so they are skipped.
        If Not Node.Tag Is Nothing _
          AndAlso (Not CType(Node.Tag, NodeInfo).Expanded) _
        Then
            Dim e As New TreeInfoArgs(System.IO.Path.Combine(mDir, Node.FullPath.TrimStart(System.IO.Path.DirectorySeparatorChar)), Node)
            e.CallBack = New ReadCompleted(AddressOf ReadDir_Callback)
            ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf ReadDir_ThreadFunction), e)
        Else
            Return
        End If
    End Sub
    Private Sub ReadDir_Callback(e As TreeInfoArgs)
        If Not e.Node.TreeView Is Nothing Then
            'Die Nodes aufbauen und einklinken
            Dim NodesToAdd As Integer = e.DirList.Length
            Dim Nodes(NodesToAdd - 1) As TreeNode
            For i As Integer = 0 To NodesToAdd - 1 Step 1
                Nodes(i) = New TreeNode(System.IO.Path.GetFileName(e.DirList(i)))
                Nodes(i).Tag = New NodeInfo(False, e.DirList(i))
                Nodes(i).ImageKey = "DirClosed"
                Nodes(i).SelectedImageKey = Nodes(i).ImageKey
            Next
            e.Node.Nodes.AddRange(Nodes)
            'Nun die Dateien einlesen 
            Try
                ' Files are listed here on the UI thread, unlike subfolders, which were listed on
                ' the worker thread.
                Dim Files As String() =
                  System.IO.Directory.GetFiles(System.IO.Path.Combine(mDir, e.Node.FullPath.TrimStart(System.IO.Path.DirectorySeparatorChar)))
                System.Array.Sort(Files)
                Dim FileNodeList As New List(Of TreeNode)
                For i As Integer = 0 To Files.Length - 1
                    Dim Ext As String = System.IO.Path.GetExtension(Files(i)).TrimStart("."c)
                    ' GetFiles returns full paths, so patterns match the whole lowercased path.
                    ' "C:\Data\x.TXT" becomes "c:\data\x.txt", which matches "*.txt" but not "x*".
                    If CheckExtWithUserFilter(Files(i)) AndAlso CheckDateiInfo(Files(i), pFileInfoFilter) Then
                        FileNodeList.Add(New TreeNode(System.IO.Path.GetFileName(Files(i))))
                        ' The icon key is the extension without its dot, e.g. "pdf", otherwise
                        ' "default". The ImageList needs the keys "DirClosed" and "default" for
                        ' these icons to show.
                        If ImageList.Images.ContainsKey(Ext) Then
                            FileNodeList(FileNodeList.Count - 1).ImageKey = Ext
                            FileNodeList(FileNodeList.Count - 1).SelectedImageKey = FileNodeList(FileNodeList.Count - 1).ImageKey
                        Else
                            FileNodeList(FileNodeList.Count - 1).ImageKey = "default"
                            FileNodeList(FileNodeList.Count - 1).SelectedImageKey = FileNodeList(FileNodeList.Count - 1).ImageKey
                        End If
                        FileNodeList(FileNodeList.Count - 1).Tag = New NodeInfo(True, Files(i))
                    End If
                Next
                e.Node.Nodes.AddRange(FileNodeList.ToArray)
            Catch err As Exception
                ' Any error while listing or filtering shows a message box and adds no file nodes
                ' for this folder. The folder nodes added above stay.
                MsgBox("Explorerbaum: " & vbCrLf & err.ToString)
            End Try
            Return
        Else
            'Der Node ist nicht mehr da
            Return
        End If
    End Sub


    Private Delegate Sub ReadCompleted(e As TreeInfoArgs)
    ''' <summary>
    ''' Runs on a thread-pool thread and only reads the file system. All node changes are left to
    ''' the callback, which BeginInvoke runs on the control's thread.
    ''' </summary>
    Private Sub ReadDir_ThreadFunction(o As Object)
        Try
            Dim InvokeArgs = CType(o, TreeInfoArgs)
            InvokeArgs.DirList = System.IO.Directory.GetDirectories(InvokeArgs.Dir)
            System.Array.Sort(InvokeArgs.DirList)
            Me.BeginInvoke(InvokeArgs.CallBack, InvokeArgs)
            Return
        Catch err As Exception
            ' When listing fails, no callback is posted, so that node gets neither subfolders nor
            ' files.
            MsgBox("ReadDir_ThreadFunction: " & vbCrLf & err.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Carries one read request to the worker and back. Dir and Node go in, the worker fills
    ''' DirList, and CallBack selects the UI-thread handler that receives it.
    ''' </summary>
    Private Class TreeInfoArgs
        Public Dir As String
        Public DirList() As String
        Public CallBack As ReadCompleted
        Public Node As TreeNode
        Public Sub New(pDir As String, pNode As TreeNode)
            Dir = pDir
            Node = pNode
        End Sub
    End Class
    ''' <summary>
    ''' For folders, Expanded means the children's children have been queued. FileName holds the
    ''' full path of a folder or file node and stays unset on the root.
    ''' </summary>
    Public Class NodeInfo
        Public FileName As String
        Public Expanded As Boolean = False
        Public Sub New(pExpanded As Boolean)
            Expanded = pExpanded
        End Sub
        Public Sub New(pExpanded As Boolean, pFileName As String)
            Expanded = pExpanded
            FileName = pFileName
        End Sub
    End Class

    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr

    Private Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)>
        Public szTypeName As String
    End Structure

    ''' <summary>
    ''' A file matching any include pattern passes at once. One matching none still passes unless an
    ''' exclude pattern matches. With include "*.txt" and exclude "*.tmp", "a.txt" passes, "b.tmp"
    ''' fails and "c.doc" passes.
    ''' </summary>
    Private Function CheckExt(ByVal filename As String) As Boolean
        'Prüft auf Endung und ignoreEndsungen
        Dim In_Ext = pFilesInclude.Split(";"c)
        Dim EX_Ext = pFilesExclude.Split(";"c)

        'In-Liste
        Dim bInList As Boolean = False
        For i As Integer = 0 To In_Ext.Length - 1
            If filename.ToLower Like In_Ext(i).ToLower() Then
                bInList = True
                Exit For
            End If
        Next
        'Ausschlussliste
        If Not bInList Then
            bInList = True
            For i As Integer = 0 To EX_Ext.Length - 1
                If filename.ToLower Like EX_Ext(i).ToLower() Then
                    bInList = False
                    Exit For
                End If
            Next
        End If
        Return bInList
    End Function
    Private Function CheckExtWithUserFilter(ByVal Filename As String) As Boolean
        'Prüft ist die Datei auf dem Muster pFilesInclude,pFilesExclude und pFileFilter
        If Not CheckExt(Filename) Then Return False
        ' An empty user filter adds no further restriction beyond CheckExt.
        If pFileFilter = String.Empty Then Return True
        Dim bInList As Boolean = False
        Dim f_Ext = pFileFilter.Split(";"c)
        For i As Integer = 0 To f_Ext.Length - 1
            If Filename.ToLower Like f_Ext(i).ToLower() Then
                bInList = True
                Exit For
            End If
        Next
        Return bInList

    End Function
    Private Function CheckFolderName(ByVal Foldername As String) As Boolean
        'Prüft auf das Muster aus pFileFilter für Ordnernamen
        Dim f_Ext = pFileFilter.Split(";"c)
        Dim bInList As Boolean = False
        For i As Integer = 0 To f_Ext.Length - 1
            If Foldername.ToLower Like f_Ext(i).ToLower() Then
                bInList = True
                Exit For
            End If
        Next
        Return bInList

    End Function

    Private Function CheckDateiInfo(ByVal FileName As String, ByVal SearchString As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns "" when no item of the file's folder has its name, ignoring case. Otherwise returns ";" plus the
    ''' details of columns 9 to 14, each ending in ";", e.g. ";a;b;c;d;e;f;".
    ''' </summary>
    Public Function GetFileInfo(ByVal FileName As String) As String
        Dim sh As Shell32.Shell = New Shell32.Shell()
        GetFileInfo = ""
        ' GetFullPath resolves a relative name against the current directory. The whole folder is
        ' then enumerated to find the one matching item.
        Dim sf As Shell32.Folder = sh.NameSpace(Path.GetDirectoryName(Path.GetFullPath(FileName)))
        For Each sfi As Shell32.FolderItem In sf.Items()
            ' UCase on both sides makes the match ignore case, and the first match ends the loop.
            If UCase(Path.GetFileName(FileName)) = UCase(sfi.Name) Then
                GetFileInfo = ";"
                For j As Integer = 9 To 14
                    GetFileInfo = GetFileInfo & sf.GetDetailsOf(sfi, j) & ";"
                Next j
                Exit For
            End If
        Next sfi
        sf = Nothing
        sh = Nothing
    End Function


End Class
