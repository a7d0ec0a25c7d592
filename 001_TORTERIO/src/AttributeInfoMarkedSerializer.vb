' Writes objects as XML text by overriding the element-start, element-end and attribute hooks of
' SimpleSerialization. A start tag is opened as "<Name " and left open while attribute-type
' properties follow; the property flagged IsLastBasicTypeAttribute makes WriteXmlAttribute append
' the closing ">". Element names are worked out once per type and then reused from a per-instance
' cache by both tag writers.
Imports TORTERIO.ReflectionTools

Public Class AttributeInfoMarkedSerializer
    Inherits TORTERIO.Serialization.SimpleSerialization

    Public Sub New(reflectionCache As TORTERIO.Serialization.Interfaces.IReflectionPropertyCache)
        MyBase.New(reflectionCache)
    End Sub

    ''' <summary>
    ''' Cache of element names keyed by type; the first name computed for a type is kept for the
    ''' life of this serializer instance.
    ''' </summary>
    Private elementNames As New Dictionary(Of System.Type, String)

    Public Overrides Sub WriteElementStart(stringStream As System.Text.StringBuilder,
                                           sourceType As System.Type,
                                           objectInfo As ReflectionTools.ObjectInfo)

        stringStream.AppendFormat("<{0} ", GetCachedElementName(sourceType, objectInfo))
        ' With no attribute-type property no attribute closes the start tag, so it closes here.
        If Not objectInfo.propertyInfoDic.Values.Any(Function(p) p.IsLastBasicTypeAttribute) Then stringStream.Append(">"c)
    End Sub

    Public Overrides Sub WriteElementEnd(stringStream As System.Text.StringBuilder, sourceType As System.Type,
                                         objectInfo As ReflectionTools.ObjectInfo)
        stringStream.AppendFormat("</{0}>", GetCachedElementName(sourceType, objectInfo))
    End Sub

    Public Overrides Sub WriteXmlAttribute(stringStream As System.Text.StringBuilder,
                                           infoEx As ReflectionTools.ReflectiveProperty, value As Object,
                                           attributeName As String)

        ' An XmlIgnore-marked property writes no attribute text, but the close check below still
        ' runs, so an ignored last attribute still ends the start tag.
        If Not infoEx.ClassMarkUpAttributesXml.ContainsIgnore Then
            stringStream.Append(" "c)
            stringStream.Append(attributeName)
            stringStream.Append("="c)
            stringStream.Append(""""c)
            ' Convert.ToString turns Nothing into an empty string, giving Name="", and Escape
            ' turns characters such as & or < into entities like &amp; so the quoted value stays
            ' well formed.
            stringStream.Append(Security.SecurityElement.Escape(Convert.ToString(value)))
            stringStream.Append(""""c)
            stringStream.Append(" "c)
        End If
        If infoEx.IsLastBasicTypeAttribute Then
            stringStream.Append(">"c)
            stringStream.Append(" "c)
        End If

    End Sub

    ''' <summary>
    ''' Lookup order is the XmlRoot element name, then the XmlArray element name, then the type's
    ''' own name; FindValue returns an empty string when the attribute is absent, so a plain class
    ''' Order yields "Order".
    ''' </summary>
    Private Function GetCachedElementName(sourceType As Type, objectInfo As ObjectInfo) As String
        Dim name As String = Nothing
        If elementNames.ContainsKey(sourceType) Then
            name = elementNames(sourceType)
        Else
            Dim startIndex As Integer = 0
            name = objectInfo.classAttributes.GetXmlRootAttributeValue(startIndex)
            If name.Length = 0 Then
                name = objectInfo.classAttributes.GetXmlArrayAttributeValue(startIndex)
            End If
            If name.Length = 0 Then
                name = sourceType.Name
            End If
            elementNames.Add(sourceType, name)
        End If

        Return name
    End Function


End Class
