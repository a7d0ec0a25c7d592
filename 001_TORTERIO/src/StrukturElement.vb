''' <summary>
''' One entry of a copy plan: source path, target path, folder flag and file size in megabytes,
''' which the scanner fills in.
''' </summary>
<DebuggerDisplay("Laenge = {NewPathLength} - Path = {NewPath}")>
Public Class StrukturElement
    Public Property NewPath As String
    Public Property OriginalPath As String
    Public Property IsDirectory As Boolean
    ''' <summary>
    ''' Computed from NewPath on each read, so renames are reflected at once; it throws if NewPath
    ''' was never set, as after the parameterless constructor.
    ''' </summary>
    Public ReadOnly Property NewPathLength As Integer
        Get
            Return Me.NewPath.Length
        End Get
    End Property
    Public Property FileSize As Double

    Public Sub New()

    End Sub

    Public Sub New(ByVal originalPath As String, ByVal newPath As String)
        Me.OriginalPath = originalPath
        Me.NewPath = newPath
    End Sub

    Public Sub New(ByVal originalPath As String, ByVal newPath As String, ByVal isDirectory As Boolean)
        Me.OriginalPath = originalPath
        Me.NewPath = newPath
        Me.IsDirectory = isDirectory
    End Sub
End Class
