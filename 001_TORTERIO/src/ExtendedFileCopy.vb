' Mirrors a folder tree from a source root into a target root. CheckFolderStructure scans the
' source recursively into a flat list of StrukturElement entries, sums file sizes in megabytes and
' records in a DataTable every entry whose target path reaches PathLength characters. Callers can
' then fix those paths with RenamePath and recheck with CheckPathlength until the table is empty.
' CopyStructur then hands the same list to a BackgroundWorker, which creates folders and copies
' files in list order. It raises FileCopied for each element and CopyFinished with the cancel flag
' at the end.
Imports System
Imports System.ComponentModel

Public Class ExtendedFileCopy
    Public Delegate Sub FileCopiedEventHandler(ByVal element As StrukturElement)
    Public Event FileCopied As FileCopiedEventHandler
    Public Delegate Sub CopyFinishedEventHandler(ByVal canceled As Boolean)
    Public Event CopyFinished As CopyFinishedEventHandler

    Private m_Elements As Collections.Generic.List(Of StrukturElement)
    ''' <summary>
    ''' One row per entry whose NewPath length is at or above PathLength; the last column holds the
    ''' element itself so a caller can act on it.
    ''' </summary>
    Private m_ConflictedElements As Data.DataTable
    Private m_OrigStartPath As String
    Private m_NewStartPath As String
    ''' <summary>
    ''' Total size in megabytes of the files found by the last scan; CheckFolderStructure resets it
    ''' before scanning.
    ''' </summary>
    Private m_FileSize As Double
    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach DoWork, ProgressChanged and
    ''' RunWorkerCompleted.
    ''' </summary>
    Private WithEvents m_bwCopy As ComponentModel.BackgroundWorker

    Public Property CopiedSize As Double
    Public Property Overwrite As Boolean
    ''' <summary>
    ''' Entries whose target path length is at or above this value count as conflicts, so with 260 a
    ''' 260-character path is already flagged.
    ''' </summary>
    Public Property PathLength As Integer

    Public Sub New()
        m_Elements = New Collections.Generic.List(Of StrukturElement)
        m_ConflictedElements = New Data.DataTable
        m_OrigStartPath = String.Empty
        m_NewStartPath = String.Empty

        m_bwCopy = New ComponentModel.BackgroundWorker

        'Standardwert gesetzt
        Me.Overwrite = True
        Me.PathLength = 260

        m_bwCopy.WorkerReportsProgress = True
        ' Required because CancelAsync is called on this worker, and BackgroundWorker throws
        ' InvalidOperationException from CancelAsync when cancellation is not supported.
        m_bwCopy.WorkerSupportsCancellation = True

        ' The columns must exist before AddConfilctedRow fills rows by column name.
        CreateDataTable()
    End Sub

    ''' <summary>
    ''' Returns True only when the source folder exists, the scan raises no uncaught exception and
    ''' no entry reaches PathLength; a missing folder shows a message and returns False.
    ''' </summary>
    Public Function CheckFolderStructure(ByVal origStartFolder As String, ByVal newStartFolder As String) As Boolean
        Dim checkOK As Boolean = False
        Try
            If IO.Directory.Exists(origStartFolder) Then
                Dim dirStart As New IO.DirectoryInfo(origStartFolder)

                'Starte die einlesende Rekursionsfunktion
                m_Elements.Clear()
                m_ConflictedElements.Rows.Clear()
                ' Both roots must be stored before the scan, because ReadDirectory maps every path
                ' by swapping m_OrigStartPath for m_NewStartPath.
                m_OrigStartPath = origStartFolder
                m_NewStartPath = newStartFolder
                m_FileSize = 0
                ReadDirectory(dirStart)

                If m_ConflictedElements.Rows.Count = 0 Then
                    checkOK = True
                End If
            Else
                MsgBox("Der Ordner """ & origStartFolder & """ existiert nicht!", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox("Fehler beim prüfen der Struktur!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try

        Return checkOK
    End Function

    ''' <summary>
    ''' Rebuilds the conflict table from the current list without touching the disk, so it reflects
    ''' target paths changed by RenamePath; returns False on any error.
    ''' </summary>
    Public Function CheckPathlength() As Boolean
        Dim checkedOK As Boolean = False
        Try
            ' DataTable.Clear removes rows only, so the columns made by CreateDataTable stay in
            ' place.
            Me.ConflictedElements.Clear()

            'Prüfe Pfadlänge und erstelle Liste für Popup
            For Each element In m_Elements
                If element.NewPathLength >= Me.PathLength Then
                    AddConfilctedRow(element)
                End If
            Next

            If Me.ConflictedElements.Rows.Count = 0 Then
                checkedOK = True
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Prüfen der Pfadlänge!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
        Return checkedOK
    End Function

    ''' <summary>
    ''' Shared and independent of instance state: builds "&lt;folder&gt;\&lt;name&gt;.lnk" through
    ''' the late-bound WScript.Shell COM object and returns True only after Save succeeds.
    ''' </summary>
    Public Shared Function CreateShortcut(ByVal targetPath As String, ByVal shortcutFolder As String, ByVal shortcutName As String, ByVal workDirectory As String) As Boolean
        Dim success As Boolean = False
        Try
            Dim shell As Object
            shell = CreateObject("WScript.Shell")

            Dim shortcut
            shortcut = shell.CreateShortcut(shortcutFolder & "\" & shortcutName & ".lnk")
            shortcut.TargetPath = targetPath
            shortcut.WindowStyle = 1
            ' Uses the first icon, index 0, from the target file itself.
            shortcut.IconLocation = targetPath & ",0"
            shortcut.WorkingDirectory = workDirectory
            shortcut.Save()

            success = True
        Catch ex As Exception
            MsgBox("Fehler beim erstellen der Verknüpfung!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
        Return success
    End Function

    Private Sub CreateDataTable()
        Try
            m_ConflictedElements.Columns.Add("length", GetType(Integer))
            m_ConflictedElements.Columns.Add("source", GetType(String))
            m_ConflictedElements.Columns.Add("destination", GetType(String))
            m_ConflictedElements.Columns.Add("strukturElement", GetType(StrukturElement))
        Catch ex As Exception
            MsgBox("Fehler beim erstellen der Tabelle!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns as soon as the worker starts; the outcome arrives later through CopyFinished.
    ''' Calling it while a copy is still running makes RunWorkerAsync throw, which is shown here.
    ''' </summary>
    Public Sub CopyStructur()
        Try
            Me.CopiedSize = 0
            m_bwCopy.RunWorkerAsync()
        Catch ex As Exception
            MsgBox("Fehler beim kopieren der Daten!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Errors are swallowed, so an element that fails to be added is simply missing from the table.
    ''' </summary>
    Private Sub AddConfilctedRow(ByVal strukturElement As StrukturElement)
        Try
            Dim newRow As Data.DataRow = m_ConflictedElements.NewRow
            newRow("length") = strukturElement.NewPathLength
            newRow("source") = strukturElement.OriginalPath
            newRow("destination") = strukturElement.NewPath
            newRow("strukturElement") = strukturElement
            m_ConflictedElements.Rows.Add(newRow)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Changes target paths in memory and, where a path named source already exists on disk, moves
    ''' it to destination.
    ''' </summary>
    Public Sub RenamePath(ByVal source As String, ByVal destination As String, Optional ByVal checkPath As Boolean = False)
        Try
            For Each strukturElement As StrukturElement In m_Elements
                ' Only the renamed path and the paths below it change. For example, "D:\Ziel\Alt\a.txt"
                ' becomes "D:\Ziel\Neu\a.txt" when "D:\Ziel\Alt" is renamed to "D:\Ziel\Neu".
                If strukturElement.NewPath = source OrElse strukturElement.NewPath.StartsWith(source & IO.Path.DirectorySeparatorChar) Then strukturElement.NewPath = destination & strukturElement.NewPath.Substring(source.Length)

                If strukturElement.IsDirectory Then
                    If IO.Directory.Exists(source) Then IO.Directory.Move(source, destination)
                Else
                    If IO.File.Exists(source) Then IO.File.Move(source, destination)
                End If
            Next

            ' With checkPath True the conflict table is rebuilt, so the caller sees at once
            ' whether the rename removed the conflict.
            If checkPath Then Me.CheckPathlength()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the folder entry first, then its files, then recurses into subfolders. Each folder
    ''' therefore precedes its contents in the list, which DoWork depends on to create folders
    ''' before copying into them. Access errors while listing are swallowed, so a folder's entries
    ''' may be incomplete while its subfolders are still visited.
    ''' </summary>
    Private Sub ReadDirectory(ByVal dir As IO.DirectoryInfo)
        Try
            'Alle Dateien anzeigen
            Dim fls As IO.FileInfo() = dir.GetFiles("*.*")

            ' For example, with roots "C:\Quelle" and "D:\Ziel", "C:\Quelle\A" maps to
            ' "D:\Ziel\A".
            Dim folderPath As String = dir.FullName.Replace(m_OrigStartPath, m_NewStartPath)
            Dim element As New StrukturElement(dir.FullName, folderPath, True)
            m_Elements.Add(element)

            If element.NewPathLength >= Me.PathLength Then
                AddConfilctedRow(element)
            End If

            For Each foundFile As IO.FileInfo In fls
                Dim filePath As String = foundFile.FullName.Replace(m_OrigStartPath, m_NewStartPath)
                Dim fileElement As New StrukturElement(foundFile.FullName, filePath, False)
                ' Converts bytes to megabytes: 3,145,728 bytes / 1024 / 1024 = 3.0.
                fileElement.FileSize = foundFile.Length / 1024 / 1024
                m_FileSize += fileElement.FileSize
                m_Elements.Add(fileElement)

                If fileElement.NewPathLength >= Me.PathLength Then
                    AddConfilctedRow(fileElement)
                End If
            Next
        Catch ex As UnauthorizedAccessException
        Catch ex As IO.DirectoryNotFoundException
        Catch ex As IO.PathTooLongException
        Catch ex As IO.FileNotFoundException
        End Try

        'SubDir durchgehen
        For Each SubDir In dir.GetDirectories
            ' Errors are caught per subfolder, so one unreadable subfolder does not stop its
            ' siblings from being scanned.
            Try
                ReadDirectory(SubDir)
            Catch ex As UnauthorizedAccessException
            Catch ex As IO.DirectoryNotFoundException
            Catch ex As IO.PathTooLongException
            Catch ex As IO.FileNotFoundException
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Replaces the list wholesale; the conflict table and FileSize are not recomputed for the new
    ''' entries.
    ''' </summary>
    Public Sub SetElments(ByVal elements As List(Of StrukturElement))
        m_Elements = elements
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and walks the list in order. Folders are created only if missing.
    ''' With Overwrite off, existing target files are skipped. An access error stops the loop, while
    ''' other errors are collected and the loop goes on.
    ''' </summary>
    Private Sub m_bwCopy_DoWork(sender As Object, e As DoWorkEventArgs) Handles m_bwCopy.DoWork
        Try
            Dim errorMsgs As String = String.Empty

            For Each element As StrukturElement In m_Elements
                Try
                    ' Cancellation is checked only between elements, so a file copy already in
                    ' progress always finishes.
                    If m_bwCopy.CancellationPending Then Exit For

                    If element.IsDirectory Then
                        If Not IO.Directory.Exists(element.NewPath) Then IO.Directory.CreateDirectory(element.NewPath)
                    Else
                        If Me.Overwrite Then
                            IO.File.Copy(element.OriginalPath, element.NewPath, Me.Overwrite)
                        Else
                            If Not IO.File.Exists(element.NewPath) Then
                                IO.File.Copy(element.OriginalPath, element.NewPath, Me.Overwrite)
                            End If
                        End If
                    End If
                Catch ex As UnauthorizedAccessException
                    errorMsgs &= ex.ToString & vbNewLine
                    Exit For
                Catch ex As Exception
                    errorMsgs &= ex.ToString & vbNewLine
                Finally
                    ' Finally also runs on failure and on Exit For, so FileCopied fires for that
                    ' element as well.
                    m_bwCopy.ReportProgress(0, element)
                End Try
            Next

            ' Any collected error also requests cancellation, so CopyFinished reports True even
            ' when the user did not cancel.
            If errorMsgs <> String.Empty Then
                MsgBox("Fehler beim Kopieren der Daten!" & vbNewLine & errorMsgs, MsgBoxStyle.Exclamation)
                m_bwCopy.CancelAsync()
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Kopieren der Daten!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
            m_bwCopy.CancelAsync()
        End Try
        ' This is the value RunWorkerCompleted passes on as Cancelled.
        e.Cancel = m_bwCopy.CancellationPending
    End Sub

    Public Sub CancelCopy()
        m_bwCopy.CancelAsync()
    End Sub

    Private Sub m_bwCopy_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles m_bwCopy.ProgressChanged
        ' UserState is the StrukturElement passed to ReportProgress in DoWork.
        RaiseEvent FileCopied(e.UserState)
    End Sub

    Private Sub m_bwCopy_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles m_bwCopy.RunWorkerCompleted
        RaiseEvent CopyFinished(e.Cancelled)
    End Sub

    ''' <summary>
    ''' The live table is returned, and each check clears and refills it in place.
    ''' </summary>
    Public ReadOnly Property ConflictedElements As Data.DataTable
        Get
            Return m_ConflictedElements
        End Get
    End Property

    Public Property Elements As Collections.Generic.List(Of StrukturElement)
        Get
            Return m_Elements
        End Get
        Set(ByVal value As Collections.Generic.List(Of StrukturElement))
            m_Elements = value
        End Set
    End Property

    Public Property OrigStartPath As String
        Get
            Return m_OrigStartPath
        End Get
        Set(ByVal value As String)
            m_OrigStartPath = value
        End Set
    End Property

    Public Property NewStartPath As String
        Get
            Return m_NewStartPath
        End Get
        Set(ByVal value As String)
            m_NewStartPath = value
        End Set
    End Property

    ''' <summary>
    ''' Megabytes summed by the last scan.
    ''' </summary>
    Public Property FileSize As Double
        Get
            Return m_FileSize
        End Get
        Set(ByVal value As Double)
            m_FileSize = value
        End Set
    End Property
End Class
