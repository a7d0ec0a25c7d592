''' <summary>
''' Looks up an image of My.Resources by its name; Nothing when there is none.
''' </summary>
Public Class ResourceManager
    Public Shared Function GetResource(name As String) As Object
        Return My.Resources.Resources.ResourceManager.GetObject(name, My.Resources.Resources.Culture)
    End Function
End Class
