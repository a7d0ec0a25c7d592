' Contract for writing objects as text into a StringBuilder: element start and end around each
' object's ObjectInfo, XML attributes from reflected properties, and the list of types written as
' attributes.
Imports System.Text
Namespace ReflectionTools.Interfaces

    Public Interface ISimpleSerializer

        Sub Serialize(stringStream As StringBuilder, source As Object)
        Sub WriteElementStart(stringStream As StringBuilder, sourceType As Type, objectInfo As ObjectInfo)
        Sub WriteElementEnd(stringStream As StringBuilder, sourceType As Type, objectInfo As ObjectInfo)

        Sub WriteXmlAttribute(stringStream As StringBuilder, infoEx As ReflectiveProperty, value As Object, attributeName As String)

        Function GetAttributeTypes() As List(Of Type)

    End Interface

End Namespace
