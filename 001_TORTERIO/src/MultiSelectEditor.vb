' A control that lists every entry of AllItems as a node in trvValues and reports the ticked ones
' as one semicolon-separated string. The caller sets AllItems and SelectedItems before Load. Load
' then ticks each node whose text is a key of pSelectedItemsDict. Node clicks add or remove keys,
' and reading SelectedItems joins the keys again.
Imports System.ComponentModel
Public Class MultiSelectEditor
#Region "Properties"


    Public Property SelectedItems As String
        Get


            ' Rebuilds the string from the current keys. For example, keys x and y give "x;y", and
            ' an empty dictionary gives a zero-length array and so an empty string.
            Dim items(pSelectedItemsDict.Count - 1) As String
            pSelectedItemsDict.Keys.CopyTo(items, 0)

            pSelectedItems = String.Join(";", items)
            Return pSelectedItems

        End Get
        Set(ByVal value As String)
            pSelectedItems = value

            ' Only adds keys and keeps any added earlier. An item named twice in the value makes
            ' Add throw, since each key may appear once.
            If pSelectedItems IsNot Nothing AndAlso pSelectedItems.Length > 0 Then
                Dim items() As String
                items = pSelectedItems.Split(";")
                For Each item In items
                    pSelectedItemsDict.Add(item, "")
                Next

            End If
        End Set
    End Property


    Private pSelectedItems As String

    Public Property AllItems As String()
        Get
            Return pAllItems
        End Get
        Set(ByVal value As String())
            pAllItems = value
        End Set
    End Property

    Private pAllItems As String()


#End Region


#Region "methods"
    Private pSelectedItemsDict As New Specialized.StringDictionary
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub MultiSelectEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If pAllItems IsNot Nothing Then
            For Each item In pAllItems
                ' ContainsKey on a StringDictionary ignores case, so "A" in the selection ticks a
                ' node "a".
                trvValues.Nodes.Add(item).Checked = pSelectedItemsDict.ContainsKey(item)
            Next
        End If
    End Sub



#End Region


    Private Sub trvValues_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles trvValues.NodeMouseClick
        ' The guards keep Add from meeting an existing key and Remove from running for an absent
        ' one.
        If e.Node.Checked AndAlso Not pSelectedItemsDict.ContainsKey(e.Node.Text) Then
            pSelectedItemsDict.Add(e.Node.Text, "")
        ElseIf Not e.Node.Checked AndAlso pSelectedItemsDict.ContainsKey(e.Node.Text) Then
            pSelectedItemsDict.Remove(e.Node.Text)
        End If
    End Sub
End Class
