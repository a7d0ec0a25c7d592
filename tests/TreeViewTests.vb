Imports System.IO
Imports TORTERIO

Public Class TreeViewTests
    ''' <summary>
    ''' WaitFor pumps messages every 10 ms until the condition holds or 5 seconds pass. On timeout
    ''' it returns quietly, leaving the following assert to fail.
    ''' </summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until = DateTime.Now.AddSeconds(5)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    <Fact>
    Public Sub FolderTreeLoadsChildrenOnExpandWithFilePatterns()
        ' The folder name is "baum" plus six hex characters of a GUID, so runs do not collide.
        Dim baseDir = Path.Combine(Path.GetTempPath(), "baum" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Directory.CreateDirectory(Path.Combine(baseDir, "Unter", "Tief"))
        File.WriteAllText(Path.Combine(baseDir, "liste.txt"), "")
        File.WriteAllText(Path.Combine(baseDir, "bild.png"), "")
        File.WriteAllText(Path.Combine(baseDir, "Unter", "notiz.txt"), "")
        Using form As New Form
            ' With "*.txt" included and "*" excluded, liste.txt still shows but bild.png does not.
            Dim tree As New AsyncTreeView With {.ImageList = New ImageList, .FilesInclude = "*.txt", .FilesExclude = "*"}
            form.Controls.Add(tree)
            form.Show()
            tree.BaseDir = baseDir
            Dim root = tree.Nodes(0)
            ' Children fill in asynchronously after BaseDir is set, hence the wait.
            WaitFor(Function() root.Nodes.Count > 0)
            Assert.Equal(Path.GetFileName(baseDir), root.Text)
            ' The folder comes before the matching file.
            Assert.Equal({"Unter", "liste.txt"}, root.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            Dim unter = root.Nodes(0)
            WaitFor(Function() unter.Nodes.Count > 0)
            Assert.Equal({"Tief", "notiz.txt"}, unter.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            ' The tree's GetFileInfo must equal FileUtility's result for the same path.
            Assert.Equal(Utilites.FileUtility.GetFileInfo(Path.Combine(baseDir, "liste.txt")), tree.GetFileInfo(Path.Combine(baseDir, "liste.txt")))

            ' A base folder named like the folder it lies in.
            Dim inner = Path.Combine(baseDir, Path.GetFileName(baseDir))
            Directory.CreateDirectory(inner)
            File.WriteAllText(Path.Combine(inner, "innen.txt"), "")
            ' The new base folder carries the same name as the folder it lies in. The root must
            ' list only its own content, innen.txt.
            tree.BaseDir = inner
            WaitFor(Function() tree.Nodes(0).Nodes.Count > 0)
            Assert.Equal({"innen.txt"}, tree.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        End Using
    End Sub
End Class
