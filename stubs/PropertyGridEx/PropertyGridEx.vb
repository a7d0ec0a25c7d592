' Stand-ins for the PropertyGridEx control and the Extended WPF Toolkit's EditorDefinitionCollection,
' which are not served here: only what TORTERIOPropertyGrid uses. PropertyGridEx is the Windows Forms
' PropertyGrid itself; the editor definitions are an empty collection, as TORTERIOPropertyGrid hands
' out a new one on each read.
Namespace PropertyGridEx
    Public Class PropertyGridEx
        Inherits PropertyGrid
    End Class
End Namespace

Namespace Global.Microsoft.Windows.Controls.PropertyGrid
    Public Class EditorDefinitionCollection
        Inherits System.Collections.ObjectModel.Collection(Of Object)
    End Class
End Namespace
