' Turns XML text into light element objects: a parent-linked tree, a flat list of elements that
' carry attributes, an XPath extract, or a one-table DataSet. XmlElement holds a name, an
' XmlAttributes map, child elements and a parent link. XmlAttributes keeps each added pair both in
' its StringDictionary base, for lookup by name, and in an ordered list, for lookup by index.
' GetElements walks an XmlReader and uses Parent to climb back after each end tag. ToDataSet
' builds its table from the flat list made by GetFlattenedElements.
Imports System.IO
Imports System.Xml
Imports System.Text

Namespace XMLTools
' Elements have Attributes, Elements can be Parent and Children 



Public Class XmlAttribute

    Public Name As String
    Public Value As String

End Class

Public Class XmlAttributes
    Inherits System.Collections.Specialized.StringDictionary
    Public Sub New()
        MyBase.New

    End Sub

    ''' <summary>
    ''' Keeps an ordered copy of every added pair, with the key in its original case; the by-index
    ''' Item reads from it, while the StringDictionary base stores keys in lower case.
    ''' </summary>
    Private internalCopyAttributes As New List(Of XmlAttribute)

    ''' <summary>
    ''' Adding a key that is already present, in any case, throws ArgumentException from the base
    ''' before the copy is appended, so the two stores stay the same length.
    ''' </summary>
    Public Overrides Sub Add(key As String, value As String)
        MyBase.Add(key, value)
        Me.internalCopyAttributes.Add(New XmlAttribute() With {.Name = key, .Value = value})
    End Sub

    Default Public Overrides Property Item(key As String) As String
        Get
            Return MyBase.Item(key)
        End Get
        Set(value As String)
            ' Setting by key changes only the base dictionary; the indexed copy keeps the value
            ' given to Add.
            MyBase.Item(key) = value
        End Set
    End Property

    Default Public Overloads Property Item(index As Integer) As XmlAttribute
        Get
            Return Me.internalCopyAttributes(index)
        End Get
        Set(value As XmlAttribute)
            Throw New System.NotImplementedException()
        End Set
    End Property

    Public Overrides Sub Clear()
        Throw New System.NotImplementedException()
    End Sub

    Public Overrides Sub CopyTo(array As Array, index As Integer)
        Throw New System.NotImplementedException()
    End Sub


    Public Overrides Sub Remove(key As String)
        Throw New System.NotImplementedException()
    End Sub

End Class

Public Class XmlElement
    ''' <summary>
    ''' Set by GetElements once an element's name and attributes are filled, so the next start tag
    ''' is taken as its child.
    ''' </summary>
    Public IsInitialized As Boolean = False
    Public Name As String
    Private m_attributes As New XmlAttributes
    Public ChildElements As New XmlElements
    ''' <summary>
    ''' Nothing marks the root of a tree built by GetElements.
    ''' </summary>
    Public Parent As XmlElement = Nothing

    Friend Property Attributes As XmlAttributes
        Get
            Return Me.m_attributes
        End Get
        Set(value As XmlAttributes)
            Me.m_attributes = value
        End Set
    End Property

End Class

Public Class XmlElements
    Inherits List(Of XmlElement)
End Class


Public Class XmlHelpers
    ''' <summary>
    ''' Builds an element tree and returns its root, or Nothing when the fragment has no elements.
    ''' </summary>
    Public Shared Function GetElements(XmlFragement As String) As XmlElement
        Dim list As New XmlElements()


        ' Read as the text it is, whatever encoding its declaration names.
        Dim reader As XmlReader
        reader = XmlReader.Create(New StringReader(XmlFragement))

        Dim currentElement As XmlElement = Nothing

        While (reader.Read())

            If reader.NodeType = XmlNodeType.Element Then

                ' The first start tag creates the root. It is not yet initialized, so the block
                ' below does not also add it as a child.
                If currentElement Is Nothing Then
                    currentElement = New XmlElement With {.Name = reader.Name}
                End If

                ' Each later start tag becomes a child of the current element and then the new
                ' current element. Example: for <a><b/><c x='1'/></a>, b and c are added under a,
                ' and after each empty tag the current element returns to a.
                If currentElement.IsInitialized = True Then
                    Dim newElement As New XmlElement With {.Name = reader.Name, .Parent = currentElement}
                    currentElement.ChildElements.Add(newElement)
                    currentElement = newElement
                End If

                If (reader.HasAttributes) Then

                    While reader.MoveToNextAttribute

                        currentElement.Attributes.Add(reader.Name, reader.Value)

                    End While

                    reader.MoveToElement()

                End If

                currentElement.IsInitialized = True
                ' An empty element such as <a /> has no end tag: it closes here.
                If reader.IsEmptyElement AndAlso currentElement.Parent IsNot Nothing Then currentElement = currentElement.Parent

            ElseIf reader.NodeType = XmlNodeType.EndElement Then

                ' Climbing stops at the root, so its own end tag leaves the root as current, and
                ' the root is what the function returns; a fragment with no elements returns
                ' Nothing.
                If Not currentElement.Parent Is Nothing Then
                    currentElement = currentElement.Parent
                End If

            End If

        End While

        Return currentElement

    End Function

    Private Shared Sub GetElements(ByVal reader As System.Xml.XmlReader, ByVal element As XmlElement)
        Dim currElement As XmlElement = element

        While reader.Read()
            GetAttributes(reader, currElement)
        End While

    End Sub

    Private Shared Sub GetAttributes(ByVal reader As System.Xml.XmlReader, ByVal currElement As XmlElement)
        Dim i As Integer = 0

        For i = 0 To reader.AttributeCount - 1
            If reader.IsStartElement() Then
                Dim e As New XmlElement

                currElement.ChildElements.Add(e)
                e.Name = reader.Name

                GetAttributes(reader, e)
            Else
                reader.MoveToNextAttribute()
                currElement.Attributes.Add(reader.Name, reader.Value)

            End If

        Next
    End Sub

    Shared Function GetFlattenedElements(XmlFragement As String) As XmlElements
        Dim list As New XmlElements()
        Dim enc As Byte() = System.Text.Encoding.ASCII.GetBytes(XmlFragement)
        Dim ms As New MemoryStream(enc)

        Dim reader As XmlReader
        reader = XmlReader.Create(ms)

        While (reader.Read())
            If reader.IsStartElement Then

                Dim attrcount As Integer = reader.AttributeCount

                Dim current As XmlElement = Nothing
                ' Only elements with at least one attribute are kept, each as a flat entry with no
                ' parent or children. Example: <r><a x='1'/><b/></r> yields the single element a.
                If attrcount > 0 Then

                    current = New XmlElement With {.Name = reader.Name}
                    list.Add(current)

                End If

                For i = 0 To reader.AttributeCount - 1
                    reader.MoveToNextAttribute()
                    current.Attributes.Add(reader.Name, reader.Value)
                Next

            End If
        End While

        Return list

    End Function


    Shared Function GetElementString(XPath As String, XmlFragment As String) As String

        Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        ' With no resolver set, loading does not fetch external resources that the document refers
        ' to.
        xmlDoc.XmlResolver = Nothing

        xmlDoc.LoadXml(XmlFragment)

        Dim xpn As System.Xml.XPath.XPathNavigator = xmlDoc.CreateNavigator()

        Dim iterator As System.Xml.XPath.XPathNodeIterator = xpn.Select(XPath)
        Dim SB As New StringBuilder()
        ' Matches are wrapped in one root element so that several results sit together; no match
        ' gives <root></root>.
        SB.Append("<root>")

        While iterator.MoveNext()

            SB.Append(iterator.Current.OuterXml)

        End While

        SB.Append("</root>")
        Return SB.ToString

    End Function


    Shared Function ToDataSet(xmlFragment As String) As DataSet
        Dim list As XmlElements = GetFlattenedElements(xmlFragment)

        Dim ds As New DataSet
        ds.Tables.Add()

        ' Columns come only from the first flattened element's attributes, in the order they were
        ' added; an empty list makes list(0) throw ArgumentOutOfRangeException.
        For k = 0 To list(0).Attributes.Count - 1
            Dim attr As XmlAttribute = list(0).Attributes(k)
            Dim col As New DataColumn(attr.Name)
            ds.Tables(0).Columns.Add(col)
        Next

        ' One row is added per element before it is filled, so row i matches element i. An
        ' attribute name that is not among the first element's columns makes the row indexer
        ' throw.
        For i = 0 To list.Count - 1
            ds.Tables(0).Rows.Add()


            For j = 0 To list(i).Attributes.Count - 1

                ds.Tables(0).Rows(i)(list(i).Attributes(j).Name) = list(i).Attributes(j).Value

            Next

        Next

        Return ds
    End Function
End Class
End Namespace
