Imports TORTERIO

Public Class SerializationTests
    ''' <summary>
    ''' This small type is used both as a single nested property and as a list element.
    ''' </summary>
    Public Class Address
        Public Property City As String
        Public Property Zip As Integer
    End Class

    Public Class Person
        Public Property Name As String
        Public Property Age As Integer
        Public Property Born As Date
        Public Property Home As Address
        Public Property Friends As List(Of Address)
    End Class

    ''' <summary>
    ''' Reading is tested at ULong.MaxValue, which lies beyond Long's range. Note has a setter but
    ''' no getter, and serializing this class still has to succeed with it.
    ''' </summary>
    Public Class Counter
        Public Property Reading As ULong
        Public WriteOnly Property Note As String
            Set(value As String)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Friends is left Nothing, while Places is typed as the IEnumerable interface and is given an
    ''' array.
    ''' </summary>
    Public Class Folder
        Public Property Home As Address
        Public Property Friends As List(Of Address)
        Public Property Places As IEnumerable(Of Address)
    End Class

    Private Shared Function Sample() As Person
        Return New Person With {.Name = "Anna", .Age = 42, .Born = New Date(1984, 5, 17),
            .Home = New Address With {.City = "Bonn", .Zip = 53111},
            .Friends = New List(Of Address) From {New Address With {.City = "Koeln", .Zip = 50667}, New Address With {.City = "Ulm", .Zip = 89073}}}
    End Function

    <Fact>
    Public Sub SerializedObjectReadsBackEqual()
        ' The round trip goes through the string form of SerializeBasic's result, so the XML text
        ' itself is what gets read back.
        Dim xml = SerializerFacade.SerializeBasic(Sample()).ToString()
        Dim back = SerializerFacade.Deserialize(Of Person)(xml)
        Assert.Equal("Anna", back.Name)
        Assert.Equal(42, back.Age)
        Assert.Equal(New Date(1984, 5, 17), back.Born)
        Assert.Equal("Bonn", back.Home.City)
        Assert.Equal(53111, back.Home.Zip)
        ' List order survives the round trip, with Koeln before Ulm.
        Assert.Equal({"Koeln", "Ulm"}, back.Friends.Select(Function(a) a.City).ToArray())
        Assert.Equal(89073, back.Friends(1).Zip)
    End Sub

    <Fact>
    Public Sub UmlautsAmpersandsAndQuotesReadBackUnchanged()
        Dim person = Sample()
        ' The ampersand and the double quotes must be escaped in XML, and the umlauts and ß must
        ' keep their encoding.
        person.Name = "Müller & Söhne ""Eilt"""
        person.Home.City = "Köln, Größe"
        Dim back = SerializerFacade.Deserialize(Of Person)(SerializerFacade.SerializeBasic(person).ToString())
        Assert.Equal("Müller & Söhne ""Eilt""", back.Name)
        Assert.Equal("Köln, Größe", back.Home.City)
    End Sub

    <Fact>
    Public Sub LargeNumbersNestedObjectsAndListsOfEveryKindReadBack()
        Dim counter = SerializerFacade.Deserialize(Of Counter)(SerializerFacade.SerializeBasic(New Counter With {.Reading = ULong.MaxValue}).ToString())
        Assert.Equal(ULong.MaxValue, counter.Reading)

        Dim folder As New Folder With {.Home = New Address With {.City = "Bonn"}, .Places = {New Address With {.City = "Ulm", .Zip = 89073}}}
        Dim back = SerializerFacade.Deserialize(Of Folder)(SerializerFacade.SerializeBasic(folder).ToString())
        Assert.Equal("Bonn", back.Home.City)
        ' A list property left Nothing reads back as Nothing, not as an empty list.
        Assert.Null(back.Friends)
        ' Places was an array behind an IEnumerable property, and its one element must come back.
        Assert.Equal(89073, back.Places.Single().Zip)
        ' This variant writes property values as XML attributes, as with City="Ulm" for the
        ' element inside Places.
        Assert.Contains("City=""Ulm""", SerializerFacade.SerializeWithAttributeInformation(folder).ToString())
    End Sub

    <Fact>
    Public Sub SerializeWithAttributeInformationWritesAttributeNames()
        Dim xml = SerializerFacade.SerializeWithAttributeInformation(Sample()).ToString()
        Assert.Contains("Name=""Anna""", xml)
        Assert.Contains("Age=""42""", xml)
    End Sub
End Class
