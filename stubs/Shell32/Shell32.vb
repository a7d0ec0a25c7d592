' Stand-in for the Shell32 COM types (Shell, Folder, FolderItem) that FileUtility.GetFileInfo and
' AsyncTreeView.GetFileInfo use. It lists a folder of the file system and gives the detail columns
' as the Windows shell numbers them, read from the file itself: 0 name, 1 size, 2 type, 3 modified,
' 4 created, 5 accessed, 6 attributes, 9 perceived type and 11 kind (from the MIME type of the
' name), 10 owner, 12 date taken, 13 contributing artists and 14 album (from the file's tags,
' read by TagLibSharp); other columns are empty.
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
                Case 9 : Return PerceivedType(info)
                Case 10 : Return New Mono.Unix.UnixFileInfo(info.FullName).OwnerUser.UserName
                Case 11
                    Select Case PerceivedType(info)
                        Case "Text", "Dokument" : Return "Dokument"
                        Case "Bild", "Video" : Return PerceivedType(info)
                        Case "Audio" : Return "Musik"
                        Case Else : Return If(TypeOf info Is DirectoryInfo, "Ordner", "")
                    End Select
                Case 12, 13, 14 : Return MediaTag(info, column)
                Case Else : Return ""
            End Select
        End Function

        Private Shared Function PerceivedType(info As FileSystemInfo) As String
            If TypeOf info Is DirectoryInfo Then Return ""
            Dim mime = Web.MimeMapping.GetMimeMapping(info.Name)
            Select Case True
                Case mime.StartsWith("text/") : Return "Text"
                Case mime.StartsWith("image/") : Return "Bild"
                Case mime.StartsWith("audio/") : Return "Audio"
                Case mime.StartsWith("video/") : Return "Video"
                Case {"application/zip", "application/x-gzip", "application/x-tar", "application/x-7z-compressed", "application/x-rar-compressed"}.Contains(mime) : Return "Komprimiert"
                Case mime = "application/pdf", mime.Contains("word"), mime.Contains("excel"), mime.Contains("opendocument"), mime.Contains("officedocument") : Return "Dokument"
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>Empty for folders, for files TagLibSharp cannot read and for missing tags.</summary>
        Private Shared Function MediaTag(info As FileSystemInfo, column As Integer) As String
            If Not TypeOf info Is FileInfo Then Return ""
            Try
                Using media = TagLib.File.Create(info.FullName)
                    Select Case column
                        Case 12
                            Dim taken = TryCast(media.Tag, TagLib.Image.CombinedImageTag)?.DateTime
                            Return If(taken.HasValue, taken.Value.ToString("g"), "")
                        Case 13 : Return String.Join("; ", media.Tag.Performers)
                        Case Else : Return If(media.Tag.Album, "")
                    End Select
                End Using
            Catch ex As Exception
                Return ""
            End Try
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
