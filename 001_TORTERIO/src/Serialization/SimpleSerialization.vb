' Converts objects to and from a simple XML text form, using ObjectInfo reflection metadata.
' Serializing writes an element named after the type, lets each cached property write itself
' through the callbacks here, then closes the element; the stream overloads buffer the text in a
' StringBuilder before writing it out. Deserializing reads the whole stream and parses it into an
' XmlElement tree. It then creates an uninitialized instance and fills it: basic-type and nullable
' properties from attributes, lists from child elements named after the property, and other
' objects from child elements named after their type, recursing for nested values.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Text
Imports TORTERIO.ReflectionTools
Imports TORTERIO.ReflectionTools.Interfaces
Imports TORTERIO.XMLTools

Namespace Serialization
Public Class SimpleSerialization
    Implements System.Runtime.Serialization.IFormatter, ISimpleSerializer, Interfaces.IBasicTypes

    ''' <summary>
    ''' Starting capacity used by the IFormatter Serialize overload; the StringBuilder still grows
    ''' past it when needed.
    ''' </summary>
    Private Const StringBuilderDefaultCapacity = 64000
    Private m_binder As SerializationBinder
    Private m_context As StreamingContext
    Private m_surrogateSelector As ISurrogateSelector
    Private reflectionCache As Interfaces.IReflectionPropertyCache
    ''' <summary>
    ''' Types written as attributes rather than child elements; filled once, then returned by
    ''' GetAttributeTypes and GetBasicTypes.
    ''' </summary>
    Protected basicTypes As List(Of Type) = Nothing

    Private parentDeserializeType As Type = Nothing
    Private criticalSection As New Object

    ''' <summary>
    ''' The cache passed here is used only by Serialize; Deserialize creates its own
    ''' ReflectionPropertyCache on each call.
    ''' </summary>
    Public Sub New(ByVal reflectionCache As Interfaces.IReflectionPropertyCache)
        Me.reflectionCache = reflectionCache
        m_context = New StreamingContext(StreamingContextStates.All)
        basicTypes = GetAttributeTypes()
    End Sub

    ''' <summary>
    ''' Returns the existing list when there is one, so the 15 types are added only once; a subclass
    ''' can override this to change which types become attributes.
    ''' </summary>
    Public Overridable Function GetAttributeTypes() As List(Of Type) Implements ISimpleSerializer.GetAttributeTypes
        If basicTypes IsNot Nothing Then Return basicTypes
        basicTypes = New List(Of Type)
        basicTypes.Add(GetType(Boolean))
        basicTypes.Add(GetType(Byte))
        basicTypes.Add(GetType(SByte))
        basicTypes.Add(GetType(Char))
        basicTypes.Add(GetType(Decimal))
        basicTypes.Add(GetType(Double))
        basicTypes.Add(GetType(Single))
        basicTypes.Add(GetType(Integer))
        basicTypes.Add(GetType(UInteger))
        basicTypes.Add(GetType(Long))
        basicTypes.Add(GetType(ULong))
        basicTypes.Add(GetType(Short))
        basicTypes.Add(GetType(UShort))
        basicTypes.Add(GetType(String))
        basicTypes.Add(GetType(DateTime))
        Return basicTypes
    End Function

    ''' <summary>
    ''' Reads the stream to its end and parses all of the text first; the recursive overload only
    ''' passes the stream along and reads nothing more from it.
    ''' </summary>
    Public Function Deserialize(serializationStream As Stream, type As Type) As Object
        parentDeserializeType = type
        Dim swr As New StreamReader(serializationStream)
        Dim element As XMLTools.XmlElement = XMLTools.XmlHelpers.GetElements(swr.ReadToEnd)
        Return Deserialize(serializationStream, element, type)
    End Function

    Public Function Deserialize(serializationStream As Stream, element As XmlElement, type As Type) As Object

        ' GetUninitializedObject runs no constructor, so fields keep default values and only
        ' properties found in the XML are set.
        Dim target As Object = FormatterServices.GetUninitializedObject(type)
        ' A new cache object each call, but its dictionary is shared, so ObjectInfo built here is
        ' reused by later calls for the same type.
        Dim ohc As ReflectionPropertyCache = New ReflectionPropertyCache
        Dim oi As ObjectInfo = ohc.GetCachedObjectInfo(target, type, Me, Me)
        ' Properties are keyed by their names; they are visited in the order they were added.
        For i As Integer = 0 To oi.propertyInfoDic.Count - 1
            If oi.propertyInfoDic.Values.ElementAt(i).isList Then


                ' A list property's type needs a parameterless constructor and at least one
                ' generic argument; for an interface such as IEnumerable(Of T) a List(Of T) is
                ' made. Each child of the matching element is rebuilt as that argument type.
                Dim tempList As Object = Activator.CreateInstance(If(oi.propertyInfoDic.Values.ElementAt(i).info.PropertyType.IsInterface, GetType(List(Of )).MakeGenericType(oi.propertyInfoDic.Values.ElementAt(i).info.PropertyType.GetGenericArguments()), oi.propertyInfoDic.Values.ElementAt(i).info.PropertyType))
                ' The first generic argument is the item type. For example, Items As List(Of
                ' Order) read from <Items><Order .../><Order .../></Items> yields two Order
                ' objects; the names of the inner children are not checked.
                Dim templistGenericType As Type = oi.propertyInfoDic.Values.ElementAt(i).info.PropertyType.GetGenericArguments(0)
                For j As Integer = 0 To element.ChildElements.Count - 1
                    If oi.propertyInfoDic.Values.ElementAt(i).info.Name = element.ChildElements.Item(j).Name Then
                        'itemList is the list of a specified element found in the value elements
                        Dim itemList As IList = Nothing
                        For k As Integer = 0 To element.ChildElements.Item(j).ChildElements.Count - 1
                            Dim tempItem As Object = Deserialize(serializationStream, element.ChildElements.Item(j).ChildElements.Item(k), templistGenericType)
                            itemList = DirectCast(tempList, IList)
                            itemList.Add(tempItem)
                        Next
                        ' itemList stays Nothing when the element has no children, so an empty
                        ' list element leaves the property unset rather than assigning an empty
                        ' list.
                        If itemList IsNot Nothing Then
                            oi.propertyInfoDic.Values.ElementAt(i).setter.SetValue(oi.propertyInfoDic.Values.ElementAt(i), target, itemList)
                        End If

                    End If
                Next
            Else
                ' Basic types and nullable properties come from the current element's attributes.
                ' Any other type is looked up as a child element named after the property's type,
                ' not the property's name.
                If GetAttributeTypes.Contains(oi.propertyInfoDic.Values.ElementAt(i).info.PropertyType) OrElse oi.propertyInfoDic.Values.ElementAt(i).getter.IsNullable Then
                    SetProperty(target, oi.propertyInfoDic.Values.ElementAt(i), element.Attributes)
                Else
                    For j As Integer = 0 To element.ChildElements.Count - 1
                        ' Each matching child is deserialized and set in turn, so with several
                        ' matches the last one set remains, and two properties of the same type
                        ' both read the same children.
                        If element.ChildElements.Item(j).Name = oi.propertyInfoDic.Values.ElementAt(i).info.PropertyType.Name Then
                            Dim tempItem As Object = Deserialize(serializationStream, element.ChildElements.Item(j), oi.propertyInfoDic.Values.ElementAt(i).info.PropertyType)
                            oi.propertyInfoDic.Values.ElementAt(i).setter.SetValue(oi.propertyInfoDic.Values.ElementAt(i), target, tempItem)
                        End If
                    Next
                End If
            End If
        Next

        Return target
    End Function

    Private Sub SetProperty(objectTarget As Object, reflectiveInfo As ReflectiveProperty, attributes As XmlAttributes)

        ' When the lookup gives Nothing, the property keeps its default; otherwise the raw string
        ' is handed to the setter.
        Dim stringValue As String = attributes.Item(reflectiveInfo.info.Name)
        If stringValue IsNot Nothing Then
            reflectiveInfo.setter.SetValue(reflectiveInfo.type, objectTarget, stringValue)
        End If

    End Sub

    ''' <summary>
    ''' Trace for type Foo with attribute properties A=1 and B=2 (B flagged last): "&lt;Foo", then '
    ''' A="1" ', then ' B="2" &gt; ', then child content, then "&lt;/Foo&gt;".
    ''' </summary>
    Public Sub Serialize(ByVal stringStream As StringBuilder, ByVal source As Object) Implements ISimpleSerializer.Serialize
        Dim type = source.GetType
        Dim objHandler As Interfaces.IReflectionPropertyCache = reflectionCache
        Dim objectInfo As ObjectInfo = objHandler.GetCachedObjectInfo(source, type, Me, Me)
        WriteElementStart(stringStream, type, objectInfo)
        WriteObjectPropertiesToBuilder(stringStream, source, objectInfo)
        WriteElementEnd(stringStream, type, objectInfo)

    End Sub
    ''' <summary>
    ''' When a property is flagged as the last attribute, the tag stays open here and
    ''' WriteXmlAttribute closes it after that attribute.
    ''' </summary>
    Public Overridable Sub WriteElementStart(ByVal stringStream As StringBuilder, ByVal sourceType As Type, ByVal objectInfo As ObjectInfo) Implements ISimpleSerializer.WriteElementStart
        stringStream.Append("<"c)
        stringStream.Append(sourceType.Name)
        ' With no attribute-type property no attribute closes the start tag, so it closes here.
        If Not objectInfo.propertyInfoDic.Values.Any(Function(p) p.IsLastBasicTypeAttribute) Then stringStream.Append(">"c)

    End Sub
    Public Overridable Sub WriteElementEnd(ByVal stringStream As StringBuilder, ByVal sourceType As Type, ByVal objectInfo As ObjectInfo) Implements ISimpleSerializer.WriteElementEnd
        stringStream.Append("<"c)
        stringStream.Append("/"c)
        stringStream.Append(sourceType.Name)
        stringStream.Append(">"c)
    End Sub

    ''' <summary>
    ''' Properties write in dictionary order, each given Me as the serializer it writes through.
    ''' </summary>
    Protected Overridable Sub WriteObjectPropertiesToBuilder(ByVal stringStream As StringBuilder, ByVal source As Object, ByVal objectInfo As ObjectInfo)
        Dim count As Integer = objectInfo.propertyInfoDic.Count
        For i As Integer = 0 To count - 1
            objectInfo.propertyInfoDic.Values.ElementAt(i).Write(stringStream, source, Me)
        Next
    End Sub

    Public Overridable Sub WriteXmlAttribute(stringStream As StringBuilder, infoEx As ReflectiveProperty, value As Object, attributeName As String) Implements ISimpleSerializer.WriteXmlAttribute
        stringStream.Append(" "c)
        stringStream.Append(attributeName)
        stringStream.Append("="c)
        stringStream.Append(""""c)
        ' Convert.ToString gives culture-dependent text for numbers and dates;
        ' SecurityElement.Escape turns <, >, &, quote and apostrophe into entities so the
        ' attribute value stays well-formed.
        stringStream.Append(Security.SecurityElement.Escape(Convert.ToString(value)))
        stringStream.Append(""""c)
        stringStream.Append(" "c)
        ' Only the flagged property closes the start tag, so children written after it land inside
        ' the element.
        If infoEx.IsLastBasicTypeAttribute Then
            stringStream.Append(">"c)
            stringStream.Append(" "c)
        End If
    End Sub

    Public Property SurrogateSelector As ISurrogateSelector Implements IFormatter.SurrogateSelector
        Get
            Return m_surrogateSelector
        End Get
        Set(value As ISurrogateSelector)
            m_surrogateSelector = value
        End Set
    End Property

    Public Property Binder As SerializationBinder Implements IFormatter.Binder
        Get
            Return m_binder
        End Get
        Set(value As SerializationBinder)
            m_binder = value
        End Set
    End Property

    ''' <summary>
    ''' Set to StreamingContextStates.All in the constructor; nothing in this class reads Context,
    ''' Binder or SurrogateSelector.
    ''' </summary>
    Public Property Context As StreamingContext Implements IFormatter.Context
        Get
            Return m_context
        End Get
        Set(value As StreamingContext)
            m_context = value
        End Set
    End Property
    Public Sub Serialize(serializationStream As Stream, source As Object) Implements IFormatter.Serialize
        Serialize(serializationStream, source, StringBuilderDefaultCapacity)

    End Sub
    ''' <summary>
    ''' The StreamWriter uses its default UTF-8 encoding and is flushed but not disposed, so the
    ''' caller's stream stays open.
    ''' </summary>
    Public Sub Serialize(serializationStream As Stream, source As Object, initialCapacity As Integer)
        Dim stringStream As New StringBuilder
        stringStream.Capacity = initialCapacity
        Serialize(stringStream, source)
        Dim encoder As New System.Text.UnicodeEncoding
        Dim sr As New StreamWriter(serializationStream)
        sr.Write(stringStream.ToString)
        sr.Flush()
    End Sub

    ''' <summary>
    ''' Returns the same list as GetAttributeTypes; ObjectInfo receives this instance as both its
    ''' ISimpleSerializer and its IBasicTypes.
    ''' </summary>
    Public Function GetBasicTypes() As List(Of Type) Implements Interfaces.IBasicTypes.GetBasicTypes
        Return GetAttributeTypes()
    End Function

    ''' <summary>
    ''' With no target type nothing can be built here; Deserialize(stream, type) is the working
    ''' entry point.
    ''' </summary>
    Public Function Deserialize(serializationStream As Stream) As Object Implements IFormatter.Deserialize
        Throw New NotImplementedException(" Use facade layer instead")
    End Function
End Class
End Namespace
