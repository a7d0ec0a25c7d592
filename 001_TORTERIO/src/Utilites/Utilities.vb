' Shared helpers for a WinForms program: checking identifiers and pulling numbers out of text,
' copying and measuring objects through binary serialization, rebinding a DataGridView without
' losing its view state, and probing loaded assemblies, installed framework versions, files and
' folders. PathAnalyser keeps state: each assignment of PathAFile reparses the path into private
' fields, and its read-only properties rebuild drive, directories, file name and extensions from
' those fields on every read. Many helpers catch exceptions and return a fallback value (False, 0,
' the input object) instead of throwing.
Namespace Utilites
Public Class M_Utilities
    ''' <summary>
    ''' Regex.Match finds the first match anywhere, so comparing it with the whole string demands a
    ''' full match: a letter followed by 1 to 50 letters, digits or underscores. "a1_b" passes;
    ''' "1ab" matches only "ab" and fails; a single "a" finds no match and fails.
    ''' </summary>
    Public Shared Function CheckString(Str As String) As Boolean
        Dim ptrn = "([a-zA-Z])([a-zA-Z0-9_]{1,50})"
        If Str Is Nothing OrElse Str.Length = 0 Then Return False
        Try
            Dim regx = New System.Text.RegularExpressions.Regex(ptrn, System.Text.RegularExpressions.RegexOptions.Singleline)
            Dim mtch = regx.Match(Str)
            Return Str = mtch.Value
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Returns the Pos-th number (counting from 0) found in ValStr, or 0 when there are fewer.
    ''' Example "abc 12.5x 7": pass 0 finds "1" at 1-based position 5 and returns 12.5; with Pos 1
    ''' the search restarts at position 10 and returns 7.
    ''' </summary>
    Public Shared Function MyVal(ByVal ValStr As String, Optional ByVal Pos As Integer = 0) As Double
        Dim n = 0L
        Dim Res = 9999999L
        Dim i = 0
        Dim Start = 1
        Const TS = "0123456789.,"
        MyVal = 0.0
        ' Each pass looks for the earliest of the ten digits from Start on; Str adds a leading
        ' space to non-negative numbers, hence the Trim.
        For i = 0 To Pos
            Dim j = 0L
            For j = 0L To 9L
                n = InStr(Start, ValStr, Str(j).Trim())
                If n <> 0 AndAlso n < Res Then Res = n
            Next
            ' 9999999 is the "no digit found" sentinel, so a string without digits yields 0.
            If Res = 9999999 Then
                MyVal = 0
                Exit For
            Else
                ' InStr positions start at 1; Substring needs 0-based indexes.
                Res -= 1
                If Res <> -1 Then
                    Dim g As Integer = 0
                    Dim f = True
                    ' g also counts the first character outside the digit, dot and comma set, so
                    ' the substring for "12.5x" includes the "x".
                    While f And (Res + g) < ValStr.Length
                        If Not TS.Contains(ValStr.Substring(Res + g, 1)) Then f = False
                        g = g + 1
                    End While
                    If i = Pos Then
                        ' Val stops at the first character it cannot read, so a trailing
                        ' terminator is ignored; Val takes only a period as decimal point, so
                        ' "3,5" gives 3.
                        MyVal = Val(ValStr.Substring(Res, g))
                        Exit For
                    End If
                    ' The next number is searched after this one.
                    Start = Res + g + 1
                    Res = 9999999
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Deep-copies obj by serializing it to memory and deserializing it again, which needs every
    ''' object in the graph to be serializable. On any failure the same reference is returned, so
    ''' the caller may get the original instead of a copy.
    ''' </summary>
    Public Shared Function ObjectCopy(ByVal obj As Object) As Object

        Try
            Using tmpMem As New System.IO.MemoryStream(30000)
                Dim tmpFormat As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
                tmpFormat.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
                tmpFormat.Serialize(tmpMem, obj)

                ' The stream sits at its end after Serialize; without rewinding, Deserialize would
                ' throw and the original object would be returned.
                tmpMem.Seek(0L, IO.SeekOrigin.Begin)

                ObjectCopy = tmpFormat.Deserialize(tmpMem)
                tmpMem.Close()
            End Using
        Catch ex As Exception
            ObjectCopy = obj
        End Try
    End Function

    ''' <summary>
    ''' Measures the size in bytes of the serialized form, read from the stream position after
    ''' writing, not the memory the object uses. Nothing and any serialization failure both give 0;
    ''' 30000 is only the initial capacity and the stream grows past it.
    ''' </summary>
    Public Shared Function SizeOfObject(ByVal obj As Object) As Integer
        If obj Is Nothing Then Return 0

        Try
            Dim tmpMem As New System.IO.MemoryStream(30000)
            Dim len As Integer
            Using tmpMem
                Dim tmpFormat As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone))
                tmpFormat.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
                tmpFormat.Serialize(tmpMem, obj)
                len = CInt(tmpMem.Position)
            End Using

            Return len

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Rebinds the grid to a new data source while keeping scroll position, sorted column and
    ''' direction, and the selected row. A selected cell overrides a selected row; -100 marks that
    ''' nothing was selected.
    ''' </summary>
    Public Shared Sub FillDataGridView(dg As DataGridView, ds As Object)
        Try
            dg.SuspendLayout()
            Dim FirstPos = dg.FirstDisplayedScrollingRowIndex
            Dim SelectedRow = -100
            If dg.SelectedRows.Count > 0 Then
                SelectedRow = dg.SelectedRows(0).Index
            End If
            If dg.SelectedCells.Count > 0 Then
                SelectedRow = dg.SelectedCells(0).RowIndex
            End If
            Dim SortName = String.Empty
            Dim SortOrder As System.Windows.Forms.SortOrder
            If dg.SortedColumn IsNot Nothing Then
                SortName = dg.SortedColumn.Name
                SortOrder = dg.SortOrder
            End If
            dg.DataSource = ds

            ' The column is looked up by name in the new binding; if it no longer exists, Sort
            ' throws into the empty Catch and scroll and selection are not restored.
            If SortName <> String.Empty Then dg.Sort(dg.Columns(SortName), CInt(IIf(SortOrder = Windows.Forms.SortOrder.Ascending, System.ComponentModel.ListSortDirection.Ascending, System.ComponentModel.ListSortDirection.Descending)))

            ' Positions are restored only if they still exist among the new rows and are above 0;
            ' the -100 sentinel fails this test.
            If dg.Rows.Count > FirstPos AndAlso FirstPos > 0 Then dg.FirstDisplayedScrollingRowIndex = FirstPos
            If dg.Rows.Count > SelectedRow AndAlso SelectedRow > 0 Then dg.Rows(SelectedRow).Selected = True
        Catch ex As Exception

        End Try
        ' Sits outside the Try so layout resumes even after an exception.
        dg.ResumeLayout()
    End Sub

    Public Shared Function IsAssemblyLoaded(ByVal Name As String, IgnoreCase As Boolean) As Boolean

        Dim assemblies = AppDomain.CurrentDomain.GetAssemblies()
        For Each loadedAssembly As Reflection.Assembly In assemblies
            Dim assemblyName = loadedAssembly.GetName().Name
            ' Compares simple assembly names only, without version or culture; the lowercase
            ' comparison is tried only when IgnoreCase is set.
            If assemblyName = Name OrElse (IgnoreCase AndAlso assemblyName.ToLower = Name.ToLower) Then Return True
        Next

        Return False
    End Function


    ''' <summary>
    ''' Scans the v* folders under %WINDIR%\Microsoft.NET\Framework, reads a file version for each,
    ''' and returns whether the first one with the same major and minor as requires has a build at
    ''' least as high. requires must be a Version string: with "4.0" the wanted Build is -1, so any
    ''' installed 4.0 matches.
    ''' </summary>
    Public Shared Function CheckFrameworkVersion(requires As String) As Boolean
        Dim localpath, systemroot, frameworkpath As String
        Dim installed As List(Of System.Diagnostics.FileVersionInfo)

        systemroot = Environment.ExpandEnvironmentVariables("%WINDIR%")
        frameworkpath = System.IO.Path.Combine(systemroot, "Microsoft.NET\Framework")

        installed = New List(Of System.Diagnostics.FileVersionInfo)

        Dim dirs = System.IO.Directory.GetDirectories(frameworkpath, "v*")
        Array.Sort(dirs)
        For Each localpath In dirs
            ' Compares the two characters after "v" as strings: "v4.0.30319" gives "4.", which is
            ' greater than "2.", while "v2.0.50727" gives "2." and is skipped.
            If IO.Path.GetFileName(localpath).Substring(1, 2) > "2." Then
                ' The first marker file found in the folder supplies its version; a folder with
                ' none of them adds nothing.
                If System.IO.File.Exists(System.IO.Path.Combine(localpath, "mscorwks.dll")) Then
                    Dim ver = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.IO.Path.Combine(localpath, "mscorwks.dll"))
                    installed.Add(ver)

                ElseIf System.IO.File.Exists(System.IO.Path.Combine(localpath, "Windows Communication Foundation\Infocard.exe")) Then
                    installed.Add(System.Diagnostics.FileVersionInfo.GetVersionInfo(System.IO.Path.Combine(localpath, "Windows Communication Foundation\Infocard.exe")))
                ElseIf System.IO.File.Exists(System.IO.Path.Combine(localpath, "Microsoft.Build.Tasks.v3.5.dll")) Then
                    installed.Add(System.Diagnostics.FileVersionInfo.GetVersionInfo(System.IO.Path.Combine(localpath, "Microsoft.Build.Tasks.v3.5.dll")))
                ElseIf System.IO.File.Exists(System.IO.Path.Combine(localpath, "Microsoft.Build.Tasks.v4.0.dll")) Then
                    installed.Add(System.Diagnostics.FileVersionInfo.GetVersionInfo(System.IO.Path.Combine(localpath, "Microsoft.Build.Tasks.v4.0.dll")))
                End If
            End If
        Next
        Dim wanted = New System.Version(requires)
        For Each vers2 In installed
            Dim sp = New System.Version(vers2.ProductVersion)
            If wanted.Major = sp.Major And wanted.Minor = sp.Minor Then
                Return sp.Build >= wanted.Build
            End If
        Next

        Return False
    End Function

End Class

''' <summary>
''' Splits a full path into drive, directories, file name and extensions whenever PathAFile is set.
''' A parse error is written to Trace and leaves the remaining fields empty.
''' </summary>
Public Class PathAnalyser
    Private pPath As String
    Private pPathAFile As String
    Private pDirs() As String
    Private pFile As String
    Private pExtensions() As String
    Private pLastExtension As String
    Private pDrive As String

    ''' <summary>
    ''' Extensions keep their leading dot, so "a.tar.gz" gives ".gz".
    ''' </summary>
    Public ReadOnly Property LastExtension As String
        Get
            If Not pExtensions Is Nothing AndAlso pExtensions.Length > 0 Then
                Return pExtensions(pExtensions.Length - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property Extensions As String()
        Get
            Return pExtensions
        End Get
    End Property
    ''' <summary>
    ''' Joins ".tar" and ".gz" into ".tar.gz" and drops the first dot, giving "tar.gz".
    ''' </summary>
    Public ReadOnly Property ExtensionsStr As String
        Get

            If Not pExtensions Is Nothing AndAlso pExtensions.Length > 0 Then
                Dim sb As String = ""
                For i = 0 To pExtensions.Length - 1
                    sb &= pExtensions(i)
                Next
                ' The extensions keep their dots; the first one is left to File.
                Return sb.Substring(1)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' With no extensions ExtensionsStr is Nothing, which &amp; treats as empty, leaving a trailing
    ''' dot.
    ''' </summary>
    Public ReadOnly Property File As String
        Get
            Return pFile & "." & ExtensionsStr
        End Get
    End Property
    Public ReadOnly Property FileExtLess As String
        Get
            Return pFile
        End Get
    End Property
    ''' <summary>
    ''' For "C:\data\sub\a.txt" the drive "C:\" plus each directory and a backslash gives
    ''' "C:\data\sub\"; without directories the result is Nothing.
    ''' </summary>
    Public ReadOnly Property Path As String
        Get
            If Not pDirs Is Nothing AndAlso pDirs.Length > 0 Then
                Dim sb As String = ""
                For i = 0 To pDirs.Length - 1
                    sb &= pDirs(i) & "\"
                Next
                Return pDrive & sb
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives "C:\data\sub\a" for the example above; with no directories only the file name remains.
    ''' </summary>
    Public ReadOnly Property PathAFileExtLess As String
        Get
            Return Path & FileExtLess.Replace("\", "")
        End Get
    End Property

    Public ReadOnly Property Drive As String
        Get
            Return pDrive
        End Get
    End Property

    ''' <summary>
    ''' Every assignment reparses immediately, so the other properties always describe the last
    ''' value set.
    ''' </summary>
    Public Property PathAFile As String
        Get
            Return pPathAFile
        End Get
        Set(value As String)
            pPathAFile = value
            AnalayseString()
        End Set
    End Property
    Private Sub AnalayseString()
        ' The drive is a letter form such as "C:\" or, failing that, a "\\name\" prefix.
        Dim regDrive = New System.Text.RegularExpressions.Regex("(?<Drive>[A-Za-z]:\\)")
        Dim regNDrive = New System.Text.RegularExpressions.Regex("(?<NDrive>\\\\\w*\\)")
        Dim regDir = New System.Text.RegularExpressions.Regex("(?<Dirs>[^:][\\\w*\\]\w*\\)")
        Dim regFile = New System.Text.RegularExpressions.Regex("(?<File>\\\w*[.])")
        Dim regExt = New System.Text.RegularExpressions.Regex("(?<Ext>[.][A-Za-z]*)")
        ' Nothing of an earlier path stays.
        pDrive = Nothing : pDirs = Nothing : pFile = Nothing : pExtensions = Nothing
        ' A failure keeps what was parsed so far: Nothing as input throws in the first Match and
        ' leaves every field Nothing, while a name without a dot fails in Substring and leaves
        ' pFile as the whole last segment with no extensions.
        Try
            Dim mtc = regDrive.Match(pPathAFile)
            If mtc.Success Then
                pDrive = mtc.Value
            Else
                mtc = regNDrive.Match(pPathAFile)
                If mtc.Success Then
                    pDrive = mtc.Value
                End If
            End If
            ' For "C:\data\sub\a.txt" the matches are "\data\" and "sub\", stored without
            ' backslashes as "data" and "sub".
            mtc = regDir.Match(pPathAFile)
            If mtc.Success Then
                Dim sc As New Specialized.StringCollection
                While mtc.Success
                    sc.Add(mtc.Value.Replace("\", ""))
                    mtc = mtc.NextMatch
                End While
                ReDim pDirs(sc.Count - 1)
                sc.CopyTo(pDirs, 0)
            End If
            ' Takes everything after the last backslash; without one LastIndexOf gives -1 and the
            ' whole string is used. The next step cuts at the first dot, so "a.tar.gz" becomes
            ' "a".
            pFile = pPathAFile.Substring(pPathAFile.LastIndexOf("\") + 1, pPathAFile.Length - (pPathAFile.LastIndexOf("\") + 1))
            pFile = pFile.Substring(0, pFile.IndexOf("."))

            ' Any dot followed by letters matches, including dots in directory names earlier in
            ' the path.
            mtc = regExt.Match(pPathAFile)
            If mtc.Success Then
                Dim sc As New Specialized.StringCollection
                While mtc.Success
                    sc.Add(mtc.Value.Replace("\", ""))

                    mtc = mtc.NextMatch
                End While
                ReDim pExtensions(sc.Count - 1)
                sc.CopyTo(pExtensions, 0)
            End If

        Catch ex As Exception
            Diagnostics.Trace.WriteLine("Error in PathAnalyser: " & pPathAFile & "  ### " & ex.ToString)
        End Try

    End Sub

End Class

#Region "OutsideTools"
Public Class FileUtility

    ''' <summary>
    ''' Folds IO.Path.Combine from an empty start, so ("C:\a", "b", "c.txt") gives "C:\a\b\c.txt"; a
    ''' rooted later element replaces everything before it.
    ''' </summary>
    Public Shared Function Combine(ParamArray Path As String()) As Object
        Dim combined As String = String.Empty
        For Each s In Path
            combined = IO.Path.Combine(combined, s)
        Next
        Return combined
    End Function

    ''' <summary>
    ''' Searches the file's folder through the Shell COM object, matching the name
    ''' case-insensitively, and returns detail columns 9 to 14 separated by and wrapped in ";" (a
    ''' leading ";" and one after each). An empty string means the file was not found.
    ''' </summary>
    Public Shared Function GetFileInfo(FileName As String)
        Dim shell = New Shell32.Shell
        GetFileInfo = ""
        Dim oFolder As Shell32.Folder
        oFolder = shell.NameSpace(IO.Path.GetDirectoryName(FileName))
        For Each oFolderItem As Shell32.FolderItem In oFolder.Items
            If UCase(IO.Path.GetFileName(FileName)) = UCase(oFolderItem.Name) Then
                GetFileInfo = ";"
                For i = 9 To 14
                    GetFileInfo &= oFolder.GetDetailsOf(oFolderItem, i) & ";"
                Next
                Exit For
            End If
        Next
        ' Releases the COM objects explicitly instead of waiting for garbage collection.
        If System.Runtime.InteropServices.Marshal.IsComObject(oFolder) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oFolder)
        If System.Runtime.InteropServices.Marshal.IsComObject(shell) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(shell)

        oFolder = Nothing
        shell = Nothing
    End Function

    <Diagnostics.DebuggerNonUserCode()>
    Public Shared Function FolderReadAccess(ByVal Folder As String) As Boolean
        Try
            Dim files() As String
            files = IO.Directory.GetFiles(Folder)
            If files IsNot Nothing AndAlso files.Length > 0 Then
                Using FS As New IO.FileStream(files(0), IO.FileMode.Open, IO.FileAccess.Read)
                    Dim l = FS.Length
                End Using
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False

    End Function


    <Diagnostics.DebuggerNonUserCode()>
    Public Shared Function FolderReadWriteAccess(ByVal Folder As String) As Boolean
        Dim tempName As String = Guid.NewGuid().ToString().Substring(0, 10) & ".tmp"
        Dim vFile As String = IO.Path.Combine(Folder, tempName)
        Dim succeeded As Boolean = False

        Try

            Using StreamWriter As IO.StreamWriter = IO.File.CreateText(vFile)
                StreamWriter.WriteLine("test")
            End Using
            succeeded = True
        Catch ex As Exception
        End Try
        Try

            IO.File.Delete(vFile)

        Catch ex As Exception
        End Try
        Return succeeded
    End Function

End Class

#End Region
End Namespace
