' Search element carrying several ids and handles, a name, a description, and DWF and DWG file
' names.
Namespace Search
Public Interface IRKVElement
    Inherits IAttachedBase

    Property EldatiaId As String
    Property HID As String
    Property AcadHandle As String
    Property GewerkId As Integer


    Property Name As String
    Property Description As String
    Property DWFName As String
    Property DWGName As String
End Interface

End Namespace
