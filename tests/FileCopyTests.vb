Imports System.IO
Imports TORTERIO

''' <summary>
''' Covers checking, renaming, copying and cancelling folder structures, plus the path editor, the
''' panel and shortcut creation. Dispose puts back the thread's context after each test.
''' </summary>
Public Class FileCopyTests
    Implements IDisposable

    ''' <summary>
    ''' The field initialiser runs before the constructor body clears the context, so the original
    ''' context is kept for Dispose.
    ''' </summary>
    Private ReadOnly m_Context As Threading.SynchronizationContext = Threading.SynchronizationContext.Current

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Re-enabled so that later tests which create windows get the Windows Forms context again.
        WindowsFormsSynchronizationContext.AutoInstall = True
        Threading.SynchronizationContext.SetSynchronizationContext(m_Context)
    End Sub

    Public Sub New()
        ' Without a context the copy reports progress and its end from the thread pool, whichever
        ' window an earlier test left behind on this thread. A window made in the test would install
        ' Mono's Windows Forms context again, whose posts go to the thread that first used it.
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        WindowsFormsSynchronizationContext.AutoInstall = False
    End Sub

    Private Shared Function NewTempFolder() As String
        ' The GUID is cut to eight hex characters to keep temp paths short, since one test depends
        ' on path length.
        Dim dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        ' Pumps messages every 10 ms for up to 10 seconds, because the copy reports from other
        ' threads. A timeout does not fail here; the assert after it does.
        Dim until = DateTime.Now.AddSeconds(10)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    <Fact>
    Public Sub TooLongTargetIsRenamedThroughEditPathThenCopied()
        ' The target 'ziel' does not exist yet inside its new temp folder, so the copy has to
        ' create it.
        Dim source = NewTempFolder(), target = Path.Combine(NewTempFolder(), "ziel")
        Directory.CreateDirectory(Path.Combine(source, "ein_sehr_langer_ordnername"))
        File.WriteAllText(Path.Combine(source, "ein_sehr_langer_ordnername", "a.txt"), "Inhalt A")
        File.WriteAllText(Path.Combine(source, "b.txt"), "Inhalt B")
        ' A sibling whose name starts like the renamed folder keeps its name.
        Directory.CreateDirectory(Path.Combine(source, "ein_sehr_langer_ordnername2"))
        File.WriteAllText(Path.Combine(source, "ein_sehr_langer_ordnername2", "c"), "Inhalt C")

        ' The limit equals the length of the target a.txt path. Worked:
        ' 'ein_sehr_langer_ordnername/a.txt' is 32 characters after the target, while the
        ' sibling's '.../c' is 29 and 'b.txt' is 5, so only a.txt reaches the limit and is
        ' reported.
        Dim copy As New ExtendedFileCopy With {.PathLength = Path.Combine(target, "ein_sehr_langer_ordnername", "a.txt").Length}
        Assert.False(copy.CheckFolderStructure(source, target))
        ' The destination column of the first conflict row holds the full target path of the
        ' offending file.
        Dim tooLong = CStr(copy.ConflictedElements.Rows(0)("destination"))
        Assert.EndsWith("a.txt", tooLong)

        Using editor As New FEditPath(tooLong)
            editor.Show()
            ' Only the folder segment is shortened. The next assert shows that the editor reports
            ' the change at folder level.
            editor.Controls.OfType(Of TextBox)().Single().Text = tooLong.Replace("ein_sehr_langer_ordnername", "kurz")
            editor.AcceptButton.PerformClick()
            Assert.Equal(DialogResult.OK, editor.DialogResult)
            ' EditedPaths maps each old path to its new one; here there is a single entry, for the
            ' folder and not for the file.
            Assert.Equal(Path.Combine(target, "kurz"), editor.EditedPaths.Single().Value)
            For Each edited In editor.EditedPaths
                ' Each rename is applied to the copy's structure before the length is checked
                ' again.
                copy.RenamePath(edited.Key, edited.Value)
            Next
        End Using
        ' After the rename, a.txt lies under 'kurz', which is 22 characters shorter than the old
        ' folder name, so the check passes.
        Assert.True(copy.CheckPathlength())

        Dim copied As New List(Of StrukturElement)
        Dim finished As Boolean? = Nothing
        AddHandler copy.FileCopied, Sub(element) copied.Add(element)
        AddHandler copy.CopyFinished, Sub(cancelled) finished = cancelled
        ' The copy runs asynchronously. Events are collected, and the test pumps messages until
        ' CopyFinished reports.
        copy.CopyStructur()
        WaitFor(Function() finished.HasValue)
        Assert.False(finished.Value)
        ' FileCopied fires for more than files: there are three files here, yet six elements are
        ' reported.
        Assert.Equal(6, copied.Count)
        Assert.Equal("Inhalt A", File.ReadAllText(Path.Combine(target, "kurz", "a.txt")))
        Assert.Equal("Inhalt C", File.ReadAllText(Path.Combine(target, "ein_sehr_langer_ordnername2", "c")))
        Assert.Equal("Inhalt B", File.ReadAllText(Path.Combine(target, "b.txt")))
    End Sub

    <Fact>
    Public Sub EditPathRefusesAChangedNumberOfLevels()
        ' The source path has three levels and the edited text has two, so the editor must refuse
        ' the change.
        Using editor As New FEditPath(Path.Combine("ziel", "a", "b.txt"))
            editor.Show()
            editor.Controls.OfType(Of TextBox)().Single().Text = Path.Combine("ziel", "b.txt")
            ' The refusal shows a message box. The Idle handler closes it so that PerformClick can
            ' return.
            AddHandler Application.Idle, AddressOf CloseMessageBoxes
            Try
                editor.AcceptButton.PerformClick()
            Finally
                RemoveHandler Application.Idle, AddressOf CloseMessageBoxes
            End Try
            ' A refused edit leaves EditedPaths as Nothing rather than as an empty map.
            Assert.Null(editor.EditedPaths)
        End Using
    End Sub

    Private Shared Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        ' Matches forms by type name. ToList takes a snapshot because closing a form changes
        ' OpenForms during the loop.
        For Each form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            form.Close()
        Next
    End Sub

    ''' <summary>A control of the panel's designer, by its field name.</summary>
    Private Shared Function Part(panel As ucExtendedFileCopy, name As String) As Control
        ' The designer controls are read as non-public instance properties, hence GetProperty
        ' rather than GetField.
        Return CType(GetType(ucExtendedFileCopy).GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(panel), Control)
    End Function

    <Fact>
    Public Sub PanelSavesTheJobAndLoadsItBack()
        Dim source = NewTempFolder(), file = Path.Combine(NewTempFolder(), "auftrag.xml")
        ' SaveElements and LoadElements are private, so both are invoked through reflection with
        ' the file path as their only argument.
        Dim save = GetType(ucExtendedFileCopy).GetMethod("SaveElements", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim load = GetType(ucExtendedFileCopy).GetMethod("LoadElements", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        AddHandler Application.Idle, AddressOf CloseMessageBoxes
        Try
            Using form As New FExtendedFileCopy
                form.Show()
                Dim panel = form.Controls.OfType(Of ucExtendedFileCopy)().Single()
                Part(panel, "tbQuellOrdner").Text = source
                ' A fixed target text that is compared verbatim after loading.
                Part(panel, "tbZielOrdner").Text = "/tmp/ziel"
                CType(Part(panel, "nudLength"), NumericUpDown).Value = 120
                ' The folder check runs before saving; any message box it opens is closed by the
                ' Idle handler.
                CType(Part(panel, "bCheckFolder"), Button).PerformClick()
                save.Invoke(panel, {file})
            End Using
            ' A second, fresh form shows that the values come from the file and not from the first
            ' panel's state.
            Using form As New FExtendedFileCopy
                form.Show()
                Dim panel = form.Controls.OfType(Of ucExtendedFileCopy)().Single()
                load.Invoke(panel, {file})
                Assert.Equal(source, Part(panel, "tbQuellOrdner").Text)
                Assert.Equal("/tmp/ziel", Part(panel, "tbZielOrdner").Text)
                ' NumericUpDown.Value is a Decimal, hence 120D.
                Assert.Equal(120D, CType(Part(panel, "nudLength"), NumericUpDown).Value)
            End Using
        Finally
            RemoveHandler Application.Idle, AddressOf CloseMessageBoxes
        End Try
    End Sub

    <Fact>
    Public Sub CreateShortcutWritesTheShortcutFile()
        Dim folder = NewTempFolder()
        ' The written .lnk file is read back as text lines, so the test expects key=value entries
        ' for the target and for the icon, with index 0 after the icon path.
        Assert.True(ExtendedFileCopy.CreateShortcut("/usr/bin/mono", folder, "Verknüpfung", folder))
        Dim lines = File.ReadAllLines(Path.Combine(folder, "Verknüpfung.lnk"))
        Assert.Contains("TargetPath=/usr/bin/mono", lines)
        Assert.Contains("IconLocation=/usr/bin/mono,0", lines)
    End Sub

    <Fact>
    Public Sub CancelStopsTheCopyAndReportsItCancelled()
        Dim source = NewTempFolder(), target = Path.Combine(NewTempFolder(), "ziel")
        ' Fifty small files give the copy enough work that a cancel after the first file stops it
        ' before the end.
        For i = 1 To 50
            File.WriteAllText(Path.Combine(source, "f" & i & ".txt"), "Inhalt " & i)
        Next
        Dim copy As New ExtendedFileCopy
        ' No PathLength is set, so the default limit applies, and the short temp paths must pass
        ' it.
        Assert.True(copy.CheckFolderStructure(source, target))
        Dim copied As Integer = 0
        Dim finished As Boolean? = Nothing
        AddHandler copy.FileCopied, Sub(element)
                                        copied += 1
                                        ' Cancels from inside the first FileCopied handler, while
                                        ' the copy is still running.
                                        If copied = 1 Then copy.CancelCopy()
                                    End Sub
        AddHandler copy.CopyFinished, Sub(cancelled) finished = cancelled
        copy.CopyStructur()
        WaitFor(Function() finished.HasValue)
        Assert.True(finished.Value)
        ' The exact count is not fixed; the test requires only that not all 50 files arrived.
        Assert.True(Directory.GetFiles(target).Length < 50)
    End Sub
End Class
