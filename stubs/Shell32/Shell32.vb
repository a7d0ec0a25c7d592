' Stand-in for the Shell32 COM types (Shell, Folder, FolderItem) that FileUtility.GetFileInfo and
' AsyncTreeView.GetFileInfo use. It lists a folder of the file system and gives the detail columns
' 0 name, 1 size, 2 type, 3 modified, 4 created, 5 accessed, 6 attributes; other columns are empty.
Imports System.IO

Namespace Shell32

    Public Class Shell
        ''' <summary>Nothing when the folder does not exist, like the shell.</summary>
        Public Function [NameSpace](folderPath As Object) As Folder
            If Not Directory.Exists(CStr(folderPath)) Then Return Nothing
            Return New Folder(New DirectoryInfo(CStr(folderPath)))
        End Function
    End Class

    Public Class Folder
        Private ReadOnly m_Directory As DirectoryInfo

        Public Sub New(directory As DirectoryInfo)
            m_Directory = directory
        End Sub

        Public Function Items() As List(Of FolderItem)
            Return m_Directory.GetFileSystemInfos().Select(Function(info) New FolderItem(info)).ToList()
        End Function

        Public Function GetDetailsOf(item As Object, column As Integer) As String
            Dim info As FileSystemInfo = DirectCast(item, FolderItem).Info
            Select Case column
                Case 0 : Return info.Name
                Case 1 : Return If(TypeOf info Is FileInfo, DirectCast(info, FileInfo).Length.ToString(), "")
                Case 2 : Return If(TypeOf info Is FileInfo, info.Extension.TrimStart("."c).ToUpper() & "-Datei", "Dateiordner")
                Case 3 : Return info.LastWriteTime.ToString("g")
                Case 4 : Return info.CreationTime.ToString("g")
                Case 5 : Return info.LastAccessTime.ToString("g")
                Case 6 : Return info.Attributes.ToString()
                Case Else : Return ""
            End Select
        End Function
    End Class

    Public Class FolderItem
        Public ReadOnly Property Info As FileSystemInfo

        Public Sub New(info As FileSystemInfo)
            Me.Info = info
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Info.Name
            End Get
        End Property
    End Class

End Namespace
