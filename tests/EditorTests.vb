Imports TORTERIO

Public Class EditorTests
    ''' <summary>What a click on a node's check box does: it toggles, then NodeMouseClick is raised.</summary>
    Private Shared Sub ClickCheckBox(tree As TreeView, node As TreeNode)
        node.Checked = Not node.Checked
        ' OnNodeMouseClick is protected, so it is called through reflection to raise
        ' NodeMouseClick as a real click would. x = 5 is well left of the 40 used for a click on
        ' the name.
        GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(tree, {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 5, 5)})
    End Sub

    <Fact>
    Public Sub MultiSelectEditorShowsAllItemsAndReturnsTheTickedOnes()
        Using form As New Form
            ' The selection is given in lower case while the items are capitalised, so matching
            ' ignores case. The result also comes back in lower case.
            Dim editor As New MultiSelectEditor With {.AllItems = {"Alpha", "Beta", "Gamma"}, .SelectedItems = "beta"}
            form.Controls.Add(editor)
            form.Show()
            ' Found by name through the child controls, searching nested containers as well.
            Dim tree = editor.Controls.Find("trvValues", True).OfType(Of TreeView).Single()
            Assert.Equal({False, True, False}, tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Checked).ToArray())
            ' A click on the name of the ticked item leaves it ticked and chosen.
            GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(tree, {New TreeNodeMouseClickEventArgs(tree.Nodes(1), MouseButtons.Left, 1, 40, 5)})
            Assert.Equal("beta", editor.SelectedItems)
            ' Ticking Gamma and then unticking Beta leaves only 'gamma' selected.
            ClickCheckBox(tree, tree.Nodes(2))
            ClickCheckBox(tree, tree.Nodes(1))
            Assert.Equal("gamma", editor.SelectedItems)
            ClickCheckBox(tree, tree.Nodes(2))
            ' Unticking the last ticked item gives an empty string, not Nothing.
            Assert.Equal("", editor.SelectedItems)
        End Using
    End Sub

    <Fact>
    Public Sub PersonalDataTravelsInADragAndDropDataObject()
        ' The payload is stored under its own type, so GetData with that type returns it.
        Dim data As New DataObject(New PersonalDatenDragDrop({"Anna", "Bonn"}, ";"))
        Dim payload = DirectCast(data.GetData(GetType(PersonalDatenDragDrop)), PersonalDatenDragDrop)
        Assert.Equal({"Anna", "Bonn"}, payload.Text)
        Assert.Equal(";", payload.Delimiter)
        ' A single string gives a Text array with one element.
        Assert.Equal({"einzeln"}, New PersonalDatenDragDrop("einzeln", ",").Text)
    End Sub
End Class
