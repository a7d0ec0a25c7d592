' Builds the per-type reflection data used to write objects as XML-like text. ObjectInfo walks a
' type's public properties and wraps each in a ReflectiveProperty that carries its custom
' attributes (Attributes), compiled read delegates (GetterMethod), a SetterMethod and a QuickType
' picked from the property type. The serializer-facing constructor puts attribute-type properties
' first and flags the last of them, so the start tag can be closed right after it.
' ReflectiveProperty.Write then sends each property to the serializer as an XML attribute, a
' nested object or a list wrapper, reading values through the getter that matches its QuickType.
Option Strict On

Imports TORTERIO.ReflectionTools.Interfaces
Imports TORTERIO.Serialization.Interfaces
Imports System.Xml.Serialization

Namespace ReflectionTools

    ''' <summary>
    ''' Variant of ObjectInfo whose only change is the CreatePropertyType hook, so every property it
    ''' builds is an AttributeInfoReflectiveProperty instead of the base ReflectiveProperty.
    ''' </summary>
    Friend Class AttributeInfoObjectInfo
        Inherits ObjectInfo

        Public Sub New(ByVal sourceType As System.Type, source As Object, serializer As ISimpleSerializer, basicTypes As IBasicTypes)
            MyBase.New(sourceType, source, serializer, basicTypes)
        End Sub

        ''' <summary>
        ''' Called once per property from the base constructors, which pass the list flag,
        ''' attributes, getter and setter they have already built.
        ''' </summary>
        Public Overrides Function CreatePropertyType(propertyInfo As System.Reflection.PropertyInfo, isList As Boolean, classMarkUpAttributesXml As Attributes, getter As GetterMethod, setter As SetterMethod) As ReflectiveProperty
            Return New AttributeInfoReflectiveProperty(propertyInfo, isList, classMarkUpAttributesXml, getter, setter)
        End Function

    End Class

    ''' <summary>
    ''' One custom attribute reduced to a type name and an optional name value, as filled in by
    ''' Attributes.Init.
    ''' </summary>
    Public Class AttributeInfo

        ''' <summary>
        ''' Holds the attribute's short type name, e.g. "XmlRootAttribute", except for
        ''' XmlAttributeAttribute, which stores its TypeId string, i.e. the full type name.
        ''' </summary>
        Public attributeTypeName As String

        ''' <summary>
        ''' Holds the AttributeName or ElementName for XmlAttribute, XmlRoot and XmlArray
        ''' attributes; it stays Nothing for every other attribute type.
        ''' </summary>
        Public value As String

    End Class

    ''' <summary>
    ''' List of the attributes found on a property or class; an XmlIgnore attribute is recorded only
    ''' as the ContainsIgnore flag, never as an entry.
    ''' </summary>
    Public Class Attributes : Inherits System.Collections.Generic.List(Of AttributeInfo)

        ''' <summary>
        ''' Set by Add when an XmlIgnoreAttribute comes in; AttributeInfoMarkedSerializer checks it
        ''' to leave that property's attribute out.
        ''' </summary>
        Public ContainsIgnore As Boolean = False

        Public Sub New(ByVal info As Reflection.PropertyInfo)
            Init(info.GetCustomAttributes(True))
        End Sub

        Public Sub New(ByVal tempclassAttributes() As Object)
            Init(tempclassAttributes)
        End Sub

        ''' <summary>
        ''' Converts each custom attribute in array order; an empty array leaves the list empty, and
        ''' the loop runs 0 To Length - 1, which is no passes for Length 0.
        ''' </summary>
        Private Sub Init(ByVal tempclassAttributes() As Object)
            Dim n As Integer = tempclassAttributes.Length - 1
            For i As Integer = 0 To n
                If TypeOf (tempclassAttributes(i)) Is XmlAttributeAttribute Then
                    ' XmlAttributeAttribute keys on TypeId.ToString, the full name, which is why
                    ' GetXmlAttributeAttribute searches for
                    ' "System.Xml.Serialization.XmlAttributeAttribute".
                    Me.Add(New AttributeInfo() With {.value = DirectCast(tempclassAttributes(i), XmlAttributeAttribute).AttributeName,
                                                     .attributeTypeName = DirectCast(tempclassAttributes(i), XmlAttributeAttribute).TypeId.ToString})
                ElseIf TypeOf (tempclassAttributes(i)) Is XmlRootAttribute Then
                    ' XmlRoot and XmlArray key on GetType().Name, the short name, matching the
                    ' strings used by GetXmlRootAttributeValue and GetXmlArrayAttributeValue.
                    Me.Add(New AttributeInfo() With {.attributeTypeName = tempclassAttributes(i).[GetType]().Name,
                                                     .value = DirectCast(tempclassAttributes(i), XmlRootAttribute).ElementName})
                ElseIf TypeOf (tempclassAttributes(i)) Is XmlArrayAttribute Then
                    Me.Add(New AttributeInfo() With {.attributeTypeName = tempclassAttributes(i).[GetType]().Name,
                                                      .value = DirectCast(tempclassAttributes(i), XmlArrayAttribute).ElementName})
                Else
                    ' Any other attribute keeps only its short type name; this is the path by
                    ' which XmlIgnoreAttribute reaches Add and sets ContainsIgnore.
                    Me.Add(New AttributeInfo() With {.attributeTypeName = tempclassAttributes(i).[GetType]().Name})
                End If
            Next
        End Sub

        ''' <summary>
        ''' Declared Overloads, so this check applies to calls made through an Attributes reference,
        ''' including every call from Init.
        ''' </summary>
        Public Overridable Overloads Sub Add(obj As AttributeInfo)
            If obj.attributeTypeName = GetType(XmlIgnoreAttribute).Name Then
                ContainsIgnore = True
                Exit Sub
            End If
            MyBase.Add(obj)
        End Sub

        ''' <summary>
        ''' Returns the value of the first entry with that exact type name and writes its index to
        ''' startIndex; the incoming startIndex is not read, as the scan always begins at 0.
        ''' </summary>
        Public Function FindValue(ByRef startIndex As Integer, ByVal typeName As String) As String

            Dim n As Integer = Count
            For index As Integer = 0 To n - 1
                If Me(index).attributeTypeName = typeName Then
                    startIndex = index
                    Return Me(index).value
                End If
            Next
            ' With no match, startIndex becomes -1 and the result is String.Empty, never Nothing,
            ' so callers can test Length = 0.
            startIndex = -1
            Return String.Empty
        End Function

        Public Function GetXmlRootAttributeValue(ByRef startIndex As Integer) As String
            Return Me.FindValue(startIndex, "XmlRootAttribute")
        End Function

        Public Function GetXmlArrayAttributeValue(ByRef startIndex As Integer) As String
            Return Me.FindValue(startIndex, "XmlArrayAttribute")
        End Function


        ''' <summary>
        ''' Matches the full-name key that Init stores for XmlAttributeAttribute; searching by the
        ''' short name would find nothing.
        ''' </summary>
        Public Function GetXmlAttributeAttribute(ByRef startIndex As Integer) As String
            Return Me.FindValue(startIndex, "System.Xml.Serialization.XmlAttributeAttribute")
        End Function


    End Class

    ''' <summary>
    ''' Compiled read access to one property: one delegate per supported primitive type plus an
    ''' object delegate, picked at call time by the property's QuickType.
    ''' </summary>
    Public Class GetterMethod
        ''' <summary>
        ''' True for Nullable(Of T) properties, which GetStringValue then reads through
        ''' objectGetter.
        ''' </summary>
        Public IsNullable As Boolean = False

        Public Sub New(info As System.Reflection.PropertyInfo, ByVal source As Object)
            ' For Integer?, PropertyType is Nullable(Of Integer), not Integer, so none of the
            ' typed getters below are built for it; only objectGetter is.
            If (info.PropertyType.IsGenericType AndAlso info.PropertyType.GetGenericTypeDefinition() Is GetType(Nullable(Of ))) Then
                IsNullable = True
            End If

            Dim returnBool As Boolean = True
            ' Each call compiles an expression tree only when the property type is exactly that T,
            ' so for a String property only stringGetter and objectGetter end up non-Nothing.
            boolGetter = GetTypedGetter(Of Boolean)(info): byteGetter = GetTypedGetter(Of Byte)(info)
            sbyteGetter = GetTypedGetter(Of SByte)(info): charGetter = GetTypedGetter(Of Char)(info)
            decimalGetter = GetTypedGetter(Of Decimal)(info): doubleGetter = GetTypedGetter(Of Double)(info)
            singleGetter = GetTypedGetter(Of Single)(info): int32Getter = GetTypedGetter(Of Integer)(info)
            uInt32Getter = GetTypedGetter(Of UInteger)(info): int64Getter = GetTypedGetter(Of Long)(info)
            uint64Getter = GetTypedGetter(Of ULong)(info): int16Getter = GetTypedGetter(Of Short)(info)
            uint16Getter = GetTypedGetter(Of UShort)(info)
            stringGetter = GetTypedGetter(Of String)(info): dateTimeGetter = GetTypedGetter(Of DateTime)(info)
            Dim returnObject As Boolean = True
            ' objectGetter is compiled for every property, since GetTypedGetter always accepts
            ' Object; WriteObject and WriteList depend on it.
            objectGetter = GetTypedGetter(Of Object)(info)
        End Sub

        ''' <summary>
        ''' Dispatches on the QuickType chosen by ReflectiveProperty, so that type must match the
        ''' property type or the selected delegate is Nothing. A nullable property, whose QuickType
        ''' is that of its T, and UnDefinedObject are read through objectGetter; for UnDefinedObject
        ''' ToString throws when the value is Nothing.
        ''' </summary>
        Public Function GetStringValue(ByVal type As ReflectiveProperty.QuickType, obj As Object) As String
            ' Convert.ToString maps a Nothing nullable value to an empty string, so an unset
            ' Integer? writes as "".
            If IsNullable Then
                Return Convert.ToString(objectGetter(obj))
            End If

            If type = ReflectiveProperty.QuickType.[Boolean] Then
                Return boolGetter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.[Byte] Then
                Return byteGetter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.SByte Then
                Return sbyteGetter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.Char Then
                Return charGetter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.[Decimal] Then
                Return decimalGetter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.[Double] Then
                Return doubleGetter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.[Single] Then
                Return singleGetter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.[Int32] Then
                Return int32Getter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.UInt32 Then
                Return uInt32Getter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.[Int64] Then
                Return int64Getter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.UInt64 Then
                Return uint64Getter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.[Int16] Then
                Return int16Getter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.UInt16 Then
                Return uint16Getter(obj).ToString()
            ElseIf type = ReflectiveProperty.QuickType.[String] Then
                ' Returned without ToString, so a Nothing string stays Nothing here;
                ' WriteXmlAttribute later turns it into "".
                Return stringGetter(obj)
            ElseIf type = ReflectiveProperty.QuickType.DateTime Then
                Return dateTimeGetter(obj).ToString()
            End If

            ' Reached for UnDefinedObject; numbers and dates in the branches above format with the
            ' current culture, e.g. 1.5 as "1,5" under a German culture.
            Return objectGetter(obj).ToString()
        End Function

#Region "Private Helper methods for getting the values"

        ' <Summary>
        ' Helper method to generate a Func delegate that gets the value from a property
        ' </Summary>
        ' <Typeparam name="T">The type of the property in the object that the method will be acting on</Typeparam>
        ' <Param name="propertyInfo">Information about the property that needs a get method</Param>
        ' <Returns>Func delegate used to obtain the value of the property</Returns>
        Private Function GetTypedGetter(Of T)(ByVal info As System.Reflection.PropertyInfo) As Func(Of Object, T)

            ' Builds o => CType(CType(o, DeclaringType).Property, T); for T = Object the final
            ' Convert boxes value types, e.g. an Integer 5 comes back as a boxed 5.
            If info.PropertyType Is GetType(T) OrElse GetType(T) Is GetType(Object) Then
                ' Make o => ((TDeclaringType)o).Property
                Dim instance = System.Linq.Expressions.Expression.Parameter(GetType(Object), "instance")
                ' For a static getter no instance expression is built, so the compiled delegate
                ' ignores its argument and reads the shared value.
                Dim cast = If(info.GetGetMethod(True).IsStatic, Nothing, System.Linq.Expressions.Expression.Convert(instance, info.ReflectedType))
                Dim getProperty = System.Linq.Expressions.Expression.[Property](cast, info)
                ' Convert to the same type is a no-op; it matters only for T = Object, where a
                ' value-type result must be boxed to fit Func(Of Object, Object).
                Dim castProperty = System.Linq.Expressions.Expression.Convert(getProperty, GetType(T))
                Dim lambda = System.Linq.Expressions.Expression.Lambda(Of Func(Of Object, T))(castProperty, New System.Linq.Expressions.ParameterExpression() {instance})
                Return lambda.Compile()
            End If

            Return Nothing
        End Function

#End Region

#Region "Private method delegates"

        Public objectGetter As Func(Of Object, Object)
        Public boolGetter As Func(Of Object, [Boolean])
        Public byteGetter As Func(Of Object, Byte)
        Public sbyteGetter As Func(Of Object, SByte)
        Public charGetter As Func(Of Object, Char)
        Public decimalGetter As Func(Of Object, [Decimal])
        Public doubleGetter As Func(Of Object, [Double])
        Public singleGetter As Func(Of Object, [Single])
        Public int32Getter As Func(Of Object, Integer)
        Public uInt32Getter As Func(Of Object, UInteger)
        Public int64Getter As Func(Of Object, [Int64])
        Public uint64Getter As Func(Of Object, [UInt64])
        Public int16Getter As Func(Of Object, Int16)
        Public uint16Getter As Func(Of Object, UInt16)
        Public stringGetter As Func(Of Object, [String])
        Public dateTimeGetter As Func(Of Object, DateTime)

#End Region

    End Class

    ''' <summary>
    ''' Reflection data for one type: its class attributes and a name-keyed dictionary of
    ''' ReflectiveProperty, built once per type so serialization can reuse it.
    ''' </summary>
    Public Class ObjectInfo

        Private usedNonSerializerCtor As Boolean = False

        Public classAttributes As Attributes
        ''' <summary>
        ''' Keyed by property name; Add throws ArgumentException if two entries with the same name
        ''' arrive.
        ''' </summary>
        Public propertyInfoDic As New Dictionary(Of String, ReflectiveProperty)
        Public Sub New(ByVal sourceType As System.Type, source As Object, serializer As ISimpleSerializer, basicTypes As IBasicTypes)
            If usedNonSerializerCtor Then
                Throw New InvalidOperationException("You can only use one ctor for creation of object info as they instantiate differently. Clear the cache and rebuild it or create a separate cache entity")
            End If
            ' GetProperties returns public properties only, so non-public properties never take
            ' part.
            Dim attr() = sourceType.GetProperties()
            Dim bufferList As System.Collections.Generic.List(Of ReflectiveProperty) =
                                            New System.Collections.Generic.List(Of ReflectiveProperty)

            For i As Integer = 0 To attr.Length - 1
                ' A write-only property has no value to write, so it is left out.
                If Not attr(i).CanRead Then Continue For
                ' A property counts as a list when it is an IList subclass or implements
                ' IEnumerable(Of T); String is excluded because it implements IEnumerable(Of
                ' Char).
                Dim PropertyInfo As ReflectiveProperty =
                                  CreatePropertyType(attr(i), (attr(i).PropertyType.IsSubclassOf(GetType(System.Collections.IList)) _
                                                           OrElse IsIEnumerableOfT(attr(i).PropertyType)) _
                                                           AndAlso (attr(i).PropertyType IsNot GetType(String)),
                                                                  New Attributes(attr(i)), New GetterMethod(attr(i), source),
                                                                  New SetterMethod(attr(i)))
                ' Types the serializer writes as XML attributes go straight into the dictionary;
                ' all others wait in bufferList so they end up after every attribute-type
                ' property.
                If Not serializer.GetAttributeTypes().Contains(attr(i).PropertyType) Then
                    bufferList.Add(PropertyInfo)
                Else
                    propertyInfoDic.Add(PropertyInfo.info.Name, PropertyInfo)
                End If

            Next

            ' mark the last one as a basic attribute to inject > before it; without one the
            ' serializer closes the start tag itself
            If propertyInfoDic.Count > 0 Then propertyInfoDic.Values.Last.IsLastBasicTypeAttribute = True

            ' The buffered properties are appended only after the flag is set, which keeps the
            ' flag on the last attribute-type entry.
            For Each kv In bufferList
                ' E.g. Id As Integer, Items As List and Name As String, with Integer and String as
                ' attribute types, give the order Id, Name, Items, with Name flagged.
                propertyInfoDic.Add(kv.info.Name, kv)
            Next
            ' Class-level attributes such as XmlRoot are read last; AttributeInfoMarkedSerializer
            ' takes the element name from them.
            classAttributes = New Attributes(sourceType.GetCustomAttributes(True))

        End Sub

        ''' <summary>
        ''' Builds entries for every public property in declared order, with no regard for
        ''' serializer attribute types, and records that this constructor was used.
        ''' </summary>
        Public Sub New(source As Object, sourceType As Type)
            usedNonSerializerCtor = True
            Dim attr() = sourceType.GetProperties()
            For Each pi In attr
                Dim isList = (pi.PropertyType.IsSubclassOf(GetType(System.Collections.IList)) OrElse
                IsIEnumerableOfT(pi.PropertyType)) AndAlso (pi.PropertyType IsNot GetType(String))
                Dim propertyAttributes As New Attributes(pi.GetCustomAttributes(True))
                ' Write-only properties get a Nothing getter and read-only ones a Nothing setter,
                ' so callers must check before reading or calling SetValue.
                Dim getter = If(pi.CanRead, New GetterMethod(pi, source), Nothing)
                Dim setter = If(pi.CanWrite, New SetterMethod(pi), Nothing)

                Dim reflectiveProp As ReflectiveProperty = CreatePropertyType(pi, isList, propertyAttributes, getter, setter)
                propertyInfoDic.Add(reflectiveProp.info.Name, reflectiveProp)
            Next
            ' Flags the last property of any kind; Last throws InvalidOperationException when the
            ' type has no public properties.
            propertyInfoDic.Values.Last.IsLastBasicTypeAttribute = True

            classAttributes = New Attributes(sourceType.GetCustomAttributes(True))

        End Sub

        ''' <summary>
        ''' Factory hook called by both constructors for every property; override it to supply a
        ''' ReflectiveProperty subclass, as AttributeInfoObjectInfo does.
        ''' </summary>
        Public Overridable Function CreatePropertyType(ByVal propertyInfo As Reflection.PropertyInfo,
                                                       isList As Boolean, classMarkUpAttributesXml As Attributes, getter As GetterMethod, setter As SetterMethod) As ReflectiveProperty
            Return New ReflectiveProperty(propertyInfo, isList, classMarkUpAttributesXml, getter, setter)
        End Function

        ''' <summary>
        ''' GetInterfaces does not list the type itself, so the type is checked too: a declared
        ''' type of exactly IEnumerable(Of T) gives True, as IList(Of T) does.
        ''' </summary>
        Public Shared Function IsIEnumerableOfT(type As Type) As Boolean
            Return type.GetInterfaces().Concat({type}).Any(Function(t) t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(IEnumerable(Of )))
        End Function
    End Class

    ''' <summary>
    ''' One property's reflection data plus the logic that decides how it is written: as an XML
    ''' attribute, a nested object or a list.
    ''' </summary>
    Public Class ReflectiveProperty

        ''' <summary>
        ''' Compact tag for the property's primitive type; UnDefinedObject (0) is the default for
        ''' anything not listed, such as classes and enums.
        ''' </summary>
        Public Enum QuickType
            UnDefinedObject = 0
            [Double] = 1
            [Int32] = 2
            [String] = 3
            DateTime = 4
            [Boolean] = 5
            [Byte] = 6
            [SByte] = 7
            [Char] = 8
            [Decimal] = 9
            [Single] = 10
            UInt32 = 11
            [Int64] = 12
            UInt64 = 13
            [Int16] = 14
            UInt16 = 15
        End Enum

#Region "Simple data access the fields"

        ''' <summary>
        ''' Hands the text to the SetterMethod along with the QuickType; it needs a setter, which is
        ''' Nothing for read-only properties built by the second ObjectInfo constructor.
        ''' </summary>
        Public Sub SetValue(ByVal parentObject As Object, value As String)
            setter.SetValue(type, parentObject, value)
        End Sub
#End Region

#Region "writes the value of the property"
        ''' <summary>
        ''' Set by ObjectInfo on a single entry; AttributeInfoMarkedSerializer appends "&gt;" after
        ''' writing that property.
        ''' </summary>
        Public IsLastBasicTypeAttribute As Boolean = False
        ''' <summary>
        ''' Chosen by ObjectInfo; when True, Write sends the property to WriteList and skips the
        ''' attribute check.
        ''' </summary>
        Public isList As Boolean = False
        Public info As System.Reflection.PropertyInfo
        Public ClassMarkUpAttributesXml As Attributes
        Public getter As GetterMethod
        Public setter As SetterMethod
        ''' <summary>
        ''' Set once in the constructor by InitializeQuickType and used to choose which getter
        ''' GetStringValue calls.
        ''' </summary>
        Public type As QuickType

        Public Sub New(propertyInfo As System.Reflection.PropertyInfo, isList As Boolean, classMarkUpAttributesXml As Attributes, getter As GetterMethod, setter As SetterMethod)
            Me.info = propertyInfo
            Me.isList = isList
            Me.ClassMarkUpAttributesXml = classMarkUpAttributesXml
            Me.getter = getter
            Me.setter = setter
            InitializeQuickType()
        End Sub


        ''' <summary>
        ''' Unwraps Nullable(Of T) first, so Double? maps to QuickType.Double; a type not matched
        ''' below keeps UnDefinedObject.
        ''' </summary>
        Private Sub InitializeQuickType()
            Dim typeToCheck = info.PropertyType
            If info.PropertyType.IsGenericType AndAlso info.PropertyType.GetGenericTypeDefinition() Is GetType(Nullable(Of )) Then
                typeToCheck = (info.PropertyType.GetGenericArguments()(0))
            End If

            If typeToCheck Is GetType(Boolean) Then
                type = QuickType.[Boolean]
            ElseIf typeToCheck Is GetType(Byte) Then
                type = QuickType.[Byte]
            ElseIf typeToCheck Is GetType(SByte) Then
                type = QuickType.SByte
            ElseIf typeToCheck Is GetType(Char) Then
                type = QuickType.Char
            ElseIf typeToCheck Is GetType(Decimal) Then
                type = QuickType.[Decimal]
            ElseIf typeToCheck Is GetType(Double) Then
                type = QuickType.[Double]
            ElseIf typeToCheck Is GetType(Single) Then
                type = QuickType.[Single]
            ElseIf typeToCheck Is GetType(Integer) Then
                type = QuickType.[Int32]
            ElseIf typeToCheck Is GetType(UInteger) Then
                type = QuickType.UInt32
            ElseIf typeToCheck Is GetType(Long) Then
                type = QuickType.[Int64]
            ElseIf typeToCheck Is GetType(ULong) Then
                type = QuickType.UInt64
            ElseIf typeToCheck Is GetType(Short) Then
                type = QuickType.[Int16]
            ElseIf typeToCheck Is GetType(UShort) Then
                type = QuickType.UInt16
            ElseIf typeToCheck Is GetType([String]) Then
                type = QuickType.[String]
            ElseIf typeToCheck Is GetType(DateTime) Then
                type = QuickType.DateTime
            Else
            End If
        End Sub

        ''' <summary>
        ''' A list is wrapped even when its type is also an attribute type; otherwise the raw
        ''' PropertyType decides, so Integer? counts as an attribute only if Nullable(Of Integer)
        ''' itself is in the serializer's list.
        ''' </summary>
        Public Overridable Sub Write(stringStream As Text.StringBuilder, source As Object, serializer As ISimpleSerializer)
            If isList Then
                WriteList(stringStream, source, serializer)
            Else
                Dim isBasicAttribute As Boolean = serializer.GetAttributeTypes().Contains(Me.info.PropertyType)
                If isBasicAttribute Then
                    ' The property name is used as the XML attribute name, and the value has
                    ' already been turned into a string by GetStringValue.
                    serializer.WriteXmlAttribute(stringStream, Me, getter.GetStringValue(Me.type, source), Me.info.Name)
                Else
                    WriteObject(stringStream, source, serializer)
                End If
            End If

        End Sub

        Public Overridable Sub WriteObject(stringStream As Text.StringBuilder, source As Object, serializer As ISimpleSerializer)
            ' A Nothing value writes nothing at all, not even an empty element.
            Dim inner As Object = getter.objectGetter(source)
            If (inner IsNot Nothing) Then
                serializer.Serialize(stringStream, inner)
            End If
        End Sub

        ''' <summary>
        ''' The wrapper element is named after the property, not the item type. A Nothing list
        ''' and an empty one write an empty wrapper.
        ''' </summary>
        Public Overridable Sub WriteList(stringStream As Text.StringBuilder, source As Object, serializer As ISimpleSerializer)
            stringStream.AppendFormat("<{0}>", info.Name)
            Dim obj As Object = getter.objectGetter(source)
            If obj IsNot Nothing Then
                ' Each item goes to serializer.Serialize as it is, so how Nothing items or
                ' primitive items are written depends on the serializer.
                For Each item In CType(obj, IEnumerable)
                    serializer.Serialize(stringStream, item)
                Next
            End If

            stringStream.AppendFormat("</{0}>", info.Name)
        End Sub

#End Region

    End Class

End Namespace
