''' <summary>
''' A tree node whose label can show a count after it: setting Count removes the old " count" suffix
''' from Text and appends the new one, while ValueText keeps the bare label. The constructors chain,
''' each adding to the one before, so the icon defaults to ENVELOPE unless an image index is given.
''' ExpandByName recursively expands every matching node in the subtree.
''' </summary>
Public Class BugNode
    Inherits TreeNode
#Region "Properties"
    Dim m_Count As String = ""
    Public Property Count() As String
        Get
            Return m_Count
        End Get
        Set(ByVal value As String)
            ' This must run before m_Count changes, because it reads the old value through Count.
            ' Example: Text "Open 5" with new count "7" becomes "Open", then CombineText makes
            ' "Open 7".
            ReplaceCount(m_Count)
            m_Count = value
            CombineText()
        End Set
    End Property
    Dim m_ValueText As String = ""
    Public Property ValueText() As String
        Get
            Return m_ValueText
        End Get
        Set(ByVal value As String)
            m_ValueText = value
        End Set
    End Property
    Public Property IsFilterList() As Boolean = False
#End Region
    Public Sub New()
        Me.ImageIndex = ImageListEnum.ENVELOPE
        Me.SelectedImageIndex = ImageListEnum.ENVELOPE
    End Sub
    Public Sub New(ByVal text As String)
        Me.New()
        Me.Text = text
        ' ValueText is never changed by the count suffix, so it keeps the label without the count.
        Me.ValueText = text
    End Sub
    Public Sub New(ByVal text As String, ByVal name As String)
        Me.New(text)
        Me.Name = name
    End Sub
    Public Sub New(ByVal text As String, ByVal name As String, ByVal count As String)
        Me.New(text, name)
        Me.Count = count
    End Sub
    Public Sub New(ByVal text As String, ByVal name As String, ByVal imageIndex As Integer)
        Me.New(text, name)
        Me.ImageIndex = imageIndex
        Me.SelectedImageIndex = imageIndex
    End Sub
    Public Sub New(ByVal text As String, ByVal name As String, ByVal count As String, ByVal imageIndex As Integer)
        Me.New(text, name, count)
        Me.ImageIndex = imageIndex
        Me.SelectedImageIndex = imageIndex
    End Sub
    Private Sub CombineText()
        ' An empty count leaves Text unchanged.
        If Me.Count.Length > 0 Then Me.Text &= " " & Me.Count
    End Sub
    Private Sub ReplaceCount(ByVal count As String)
        ' The suffix is stripped only if Text still ends with it, so a Text that was changed
        ' elsewhere is left as it is.
        If Me.Count.Length > 0 AndAlso Me.Text.EndsWith(" " & Me.Count) Then
            Me.Text = Me.Text.Substring(0, Me.Text.Length - Me.Count.Length - 1)
        End If
    End Sub
    Public Sub ExpandByName(ByVal name As String)
        ' The match ignores case. Descendants are still searched after a match, but children that
        ' are not BugNodes are skipped along with their subtrees.
        If Me.Name.ToLower = name.ToLower Then
            Me.Expand()
        End If
        Dim tn As BugNode
        If Nodes IsNot Nothing AndAlso Nodes.Count > 0 Then
            For Each oNode As TreeNode In Nodes
                If oNode IsNot Nothing AndAlso TypeOf oNode Is BugNode Then
                    tn = CType(oNode, BugNode)
                    tn.ExpandByName(name)
                End If
            Next
        End If
    End Sub
End Class
