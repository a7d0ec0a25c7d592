' Holds one name/value pair as two settable string properties.
Namespace XMLTools.Interfaces
Public Class IXmlAttribute
    Public Property Name As String

    Public Property Value As String
End Class
End Namespace
