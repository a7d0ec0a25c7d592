''' <summary>
''' Writes one property of a source object as XML, choosing the form from the property's markup
''' attributes and the serializer's set of attribute-convertible types. A list property becomes a
''' wrapper element, and each of its items is passed back to the serializer one by one. Any other
''' property becomes an XML attribute named by the markup. Without such markup, it becomes an
''' attribute named after the property when its type converts to text, or otherwise a nested element
''' made by serializing its value.
''' </summary>
Public Class AttributeInfoReflectiveProperty
    Inherits ReflectionTools.ReflectiveProperty

    Public Sub New(ByVal propertyInfo As System.Reflection.PropertyInfo, ByVal isList As Boolean, ByVal classMarkUpAttributesXml As ReflectionTools.Attributes, ByVal getter As ReflectionTools.GetterMethod, ByVal setter As ReflectionTools.SetterMethod)
        MyBase.New(propertyInfo, isList, classMarkUpAttributesXml, getter, setter)

    End Sub

    Public Overrides Sub Write(stringStream As System.Text.StringBuilder, source As Object, serializer As ReflectionTools.Interfaces.ISimpleSerializer)

        Dim isTypeXmlAttributeConvertable As Boolean = False
        Dim value As String = Nothing

        ' A list is written as a wrapper element named by the XmlArray markup, with each item
        ' serialized inside it; a Nothing list writes an empty wrapper.
        If isList = True Then
            Dim _length As Integer = 0
            stringStream.AppendFormat("<{0}>", ClassMarkUpAttributesXml.GetXmlArrayAttributeValue(_length))
            Dim listObject = getter.objectGetter(source)

            If listObject IsNot Nothing Then
                For Each listItem In DirectCast(listObject, System.Collections.IEnumerable)
                    serializer.Serialize(stringStream, listItem)
                Next
            End If
            _length = 0
            stringStream.AppendFormat("</{0}>", ClassMarkUpAttributesXml.GetXmlArrayAttributeValue(_length))

        Else

            Dim totalAttributes As Integer = ClassMarkUpAttributesXml.Count
            Dim attributeCount As Integer = 0
            Dim xmlAttributeValue As String = ClassMarkUpAttributesXml.GetXmlAttributeAttribute(attributeCount)
            ' Only types the serializer lists as attribute types are read as text; for any other
            ' type, value stays Nothing.
            isTypeXmlAttributeConvertable = serializer.GetAttributeTypes().Contains(info.PropertyType)

            If isTypeXmlAttributeConvertable = True Then
                value = getter.GetStringValue(Me.type, source)
            End If

            If attributeCount <> -1 Then
                ' Write XML attribute.
                serializer.WriteXmlAttribute(stringStream, Me, value, xmlAttributeValue)

            Else
                ' Write XML element.
                If isTypeXmlAttributeConvertable = True Then
                    ' With no attribute markup, a text-convertible property is still written as an
                    ' attribute, named after the property itself.
                    serializer.WriteXmlAttribute(stringStream, Me, value, info.Name)
                Else
                    ' Other values are serialized as nested content; a Nothing value writes
                    ' nothing at all for this property.
                    Dim o = getter.objectGetter(source)

                    If Not o Is Nothing Then
                        serializer.Serialize(stringStream, o)

                    End If
                End If
            End If
        End If
    End Sub

End Class
