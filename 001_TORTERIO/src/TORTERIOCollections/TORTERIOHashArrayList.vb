' Provides three serializable collections. TORTERIOStringDictonary wraps a string-to-string
' Dictionary, can be built from plain, flattened or TORTERIO name-value collections, and
' serializes as parallel names and values arrays. TORTERIOHashArrayList keeps an ArrayList and a
' Hashtable in step, so items are reached by position or by string key. It serializes by
' reflection over its fields, caching each runtime type's field map in a shared dictionary that
' FillClassTypeInfos must fill before m_TypeFieldInfo is read. TORTERIONameValueCollection
' rebuilds a NameValueCollection from the Keys and Values entries of its serialized form,
' replaying each value through Add.
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports System.Reflection
Imports System.Collections.Specialized

Namespace TORTERIOCollections
<Serializable()>
Public Class TORTERIOStringDictonary : Implements ISerializable, IDeserializationCallback, ICollection

    ''' <summary>
    ''' Reading a missing key gives Nothing instead of throwing; writing adds the key or overwrites
    ''' its value. A Nothing key makes the Dictionary throw in both directions.
    ''' </summary>
    Default Public Property Item(ByVal name As String) As String
        Get
            If m_Dict.ContainsKey(name) Then
                Return m_Dict(name)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            m_Dict(name) = value
        End Set
    End Property


    <NonSerialized()> _
    Private m_Dict As Dictionary(Of String, String)


    ''' <summary>
    ''' ToArray builds a new array on each call, so the caller may keep or change it without
    ''' affecting the dictionary.
    ''' </summary>
    Public ReadOnly Property AllKeys As String()
        Get
            Return m_Dict.Keys.ToArray
        End Get
    End Property

    Public ReadOnly Property Count As Integer Implements System.Collections.ICollection.Count
        Get
            Return m_Dict.Count
        End Get
    End Property

    ''' <summary>
    ''' A live view of the dictionary's keys: it follows later adds and removes, and it must not be
    ''' enumerated while the dictionary changes.
    ''' </summary>
    Public ReadOnly Property Keys As Dictionary(Of String, String).KeyCollection
        Get
            Return m_Dict.Keys
        End Get
    End Property

    Public Sub New()
        m_Dict = New Dictionary(Of String, String)
    End Sub

    ''' <summary>
    ''' Unlike Dictionary.Add, an existing name is overwritten instead of throwing, so the last
    ''' value added for a name wins.
    ''' </summary>
    Public Sub Add(ByVal name As String, ByVal value As String)
        If Not m_Dict.ContainsKey(name) Then

            m_Dict.Add(name, value)
        Else
            m_Dict(name) = value
        End If
    End Sub

    Public Sub Remove(ByVal name As String)
        m_Dict.Remove(name)
    End Sub

    Public Function ContainsKey(ByVal key As String) As Boolean
        Return m_Dict.ContainsKey(key)
    End Function

    ''' <summary>
    ''' NameValueCollection's indexer joins all values of a key with commas, so a key holding "1"
    ''' and "2" becomes the single string "1,2".
    ''' </summary>
    Public Shared Function FromNameValueCollection(nameValueCollection As NameValueCollection) As TORTERIOStringDictonary
        Dim dict As New TORTERIOStringDictonary
        For Each key As String In nameValueCollection.AllKeys
            dict.Add(key, nameValueCollection(key))
        Next
        Return dict
    End Function

    Public Shared Function FromFastSerialzeableNameValueCollection(nameValueCollection As FastSerializeableNameValueCollection) As TORTERIOStringDictonary
        Dim dict As New TORTERIOStringDictonary
        ' Keys and Values are read as parallel arrays, so Values needs at least as many elements
        ' as Keys. A repeated key keeps its last value.
        If nameValueCollection.Keys IsNot Nothing Then
            For i As Integer = 0 To nameValueCollection.Keys.Length - 1
                dict.Add(nameValueCollection.Keys(i), nameValueCollection.Values(i))
            Next
        End If
        Return dict
    End Function

    Public Shared Function FromTORTERIONameValueCollection(nameValueCollection As TORTERIONameValueCollection) As TORTERIOStringDictonary
        Dim dict As New TORTERIOStringDictonary
        If nameValueCollection.Keys IsNot Nothing Then
            ' Keys with several values are joined with commas here too.
            For Each key As String In nameValueCollection.AllKeys
                dict.Add(key, nameValueCollection(key))
            Next
        End If
        Return dict
    End Function

#Region "Implementation of ICollection"

    Public Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
        ' The elements copied are KeyValuePair(Of String, String) values, so the target array must
        ' be able to hold that type.
        CType(m_Dict, ICollection).CopyTo(array, index)
    End Sub


    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' Enumeration yields KeyValuePair(Of String, String) items, not bare keys.
        Return m_Dict.GetEnumerator()
    End Function

    Public ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property


#End Region

#Region "ISerialzeable Implementation"

    Public Sub New(info As SerializationInfo, context As StreamingContext)
        ' This reverses GetObjectData, so names(i) pairs with values(i). A missing entry makes
        ' GetValue throw, and a repeated name makes Dictionary.Add throw.
        Dim names() As String = DirectCast(info.GetValue("names", GetType(String())), String())
        Dim values() As String = DirectCast(info.GetValue("values", GetType(String())), String())
        m_Dict = New Dictionary(Of String, String)
        For i As Integer = 0 To names.Length - 1
            m_Dict.Add(names(i), values(i))
        Next
    End Sub

    Public Sub GetObjectData(info As SerializationInfo, context As StreamingContext) Implements ISerializable.GetObjectData
        ' Both arrays are sized to Count, so an empty dictionary gives two empty arrays. They are
        ' filled in one pass over Keys, so positions line up.
        Dim names(m_Dict.Count - 1) As String
        Dim values(m_Dict.Count - 1) As String
        Dim i As Integer = 0

        For Each s As String In m_Dict.Keys
            names(i) = s
            values(i) = m_Dict(s)
            i = i + 1
        Next

        info.AddValue("names", names)
        info.AddValue("values", values)
    End Sub

    Public Sub OnDeserialization(sender As Object) Implements IDeserializationCallback.OnDeserialization
        'does nothing
    End Sub

#End Region

End Class


<Serializable()> _
<XmlRoot()> _
Public Class TORTERIOHashArrayList
    Inherits ArrayList
    Implements ISerializable

#Region "Members"

    ''' <summary>
    ''' Maps each key to its value. Every key accepted by Add also has its value appended to the
    ''' list, but the two are linked only by value, not by position.
    ''' </summary>
    Private pHashTable As Hashtable
    ''' <summary>
    ''' True means Sort(IComparer) has nothing to do. Add clears it and Sort sets it again.
    ''' </summary>
    Private pSorted As Boolean = True
    ''' <summary>
    ''' Shared by all instances and subclasses and keyed by runtime type. FillClassTypeInfos creates
    ''' it on first use.
    ''' </summary>
    <NonSerialized()>
    Protected Shared m_TypeFieldInfoDict As Dictionary(Of Type, Dictionary(Of String, Reflection.FieldInfo))

#End Region

#Region "Properties"

    ''' <summary>
    ''' Zugriff auf Position in [] (z.B. List[nIndex])
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Shadows Property Item(ByVal Index As Integer) As Object
        Get
            ' Positional access goes straight to the list; setting by index leaves the hashtable
            ' unchanged.
            Return MyBase.Item(Index)
        End Get
        Set(ByVal Value As Object)
            MyBase.Item(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Zugriff auf Key in ["key"] (z.B. List["key"])
    ''' </summary>
    ''' <param name="Key">Key</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Shadows Property Item(ByVal Key As String) As Object
        Get
            ' A Nothing key or a missing hashtable makes the lookup throw. The exception is
            ' swallowed and Nothing is returned, as for an absent key.
            Try
                If pHashTable.Count > 0 Then
                    Return pHashTable(Key)
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(ByVal Value As Object)
            ' The list slot is found from the key's current value: IndexOf returns the first
            ' element Equal to it, which with repeated values can be another key's item. The
            ' hashtable then gets the new value, and the key is added if it was absent.
            Dim Index As Integer = IndexOf(pHashTable(Key))
            If Index > -1 Then
                Me(Index) = Value
            End If
            pHashTable(Key) = Value
        End Set
    End Property

#End Region

#Region "Constructor/Destructor"

    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        pHashTable = New Hashtable
    End Sub

#End Region

#Region "ArrayList I/O"

    ''' <summary>
    ''' Fügt Object mit einem String Key hinzu
    ''' </summary>
    ''' <param name="Value">Wert</param>
    ''' <param name="Key">String Key</param>
    ''' <remarks></remarks>
    Public Overloads Sub Add(ByVal Value As Object, ByVal Key As String)
        Try
            ' A Nothing key is ignored instead of raising an error.
            If Key Is Nothing Then Return

            ' This is cleared even when the key turns out to be a duplicate and nothing is added.
            pSorted = False
            ' Both branches add only when the key is new, so a duplicate key is ignored and keeps
            ' its first value. String.Copy stores a separate string instance as the key. Any
            ' exception is swallowed.
            If pHashTable.Count > 0 AndAlso Not pHashTable.Contains(Key) Then
                MyBase.Add(Value)
                pHashTable.Add(String.Copy(Key), Value)
            ElseIf pHashTable.Count = 0 Then
                MyBase.Add(Value)
                pHashTable.Add(String.Copy(Key), Value)
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Entfernt Key und Object aus der Liste
    ''' </summary>
    ''' <param name="Key">Key</param>
    ''' <remarks></remarks>
    Public Overloads Sub Remove(ByVal Key As String)
        If Not pHashTable Is Nothing Then
            If pHashTable.Count > 0 Then
                If pHashTable.ContainsKey(Key) Then
                    Dim objX As Object = pHashTable(Key)
                    ' The list element is removed by value: ArrayList.Remove deletes the first
                    ' element Equal to the key's value.
                    MyBase.Remove(objX)
                    pHashTable.Remove(Key)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ändert einen existierenden Key
    ''' </summary>
    ''' <param name="OldKey">Der existierende Key</param>
    ''' <param name="NewKey">Der neue Key</param>
    ''' <remarks></remarks>
    Public Sub ChangeKey(ByVal OldKey As String, ByVal NewKey As String)
        ' Indexing the hashtable gives Nothing both for a missing key and for a key mapped to
        ' Nothing, so either case lets the rename go ahead; any other value throws.
        If pHashTable.Item(NewKey) Is Nothing Then
            Dim value As Object = Item(OldKey)
            ' Remove followed by Add moves the item to the end of the list and clears Sorted. If
            ' OldKey is absent, Nothing is added under NewKey.
            Remove(OldKey)
            Add(value, String.Copy(NewKey))
        Else
            Throw New System.Exception("newkey already exsits")
        End If
    End Sub

    ''' <summary>
    ''' Setzt das ganze Array inkl. Hashtable zurück, Api Call
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Clear()
        ' Both stores are emptied so that list and hashtable stay in step.
        MyBase.Clear()
        pHashTable.Clear()
    End Sub

    ''' <summary>
    ''' Sets or Gets the internal HashTable
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IntHashTable() As Hashtable
        Get
            Return pHashTable
        End Get
        Set(ByVal Value As Hashtable)
            ' Replaces the map without touching the list, so the caller must keep the two
            ' consistent.
            pHashTable = Value
        End Set
    End Property

    ''' <summary>
    ''' Prüft ob ein Key schon vorhanden ist
    ''' </summary>
    ''' <param name="Key">Key</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ContainsKey(ByVal Key As Object) As Boolean
        Return pHashTable.ContainsKey(Key)
    End Function


    ''' <summary>
    ''' Ersetzt alle Keys der Hashtable durch Kopien
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CopyKeys()
        If Not pHashTable Is Nothing Then
            If pHashTable.Count > 0 Then
                ' The keys are copied to an array first because removing and adding while
                ' enumerating the live Keys collection would throw. Every key must be a String.
                Dim arrKeys(pHashTable.Count - 1) As String
                pHashTable.Keys.CopyTo(arrKeys, 0)
                For Each key As String In arrKeys
                    Dim objVal As Object = pHashTable(key)
                    pHashTable.Remove(key)
                    pHashTable.Add(String.Copy(key), objVal)
                Next
            End If
        End If
    End Sub

    Public Property Sorted As Boolean
        Get
            Return pSorted
        End Get
        Set(value As Boolean)
            pSorted = value
        End Set
    End Property

    Public Overrides Sub Sort(comparer As IComparer)
        ' Sorts only when something was added since the last sort. For example, Add then Sort(c1)
        ' sorts the list, but a following Sort(c2) does nothing until the next Add or until Sorted
        ' is set to False.
        If Not pSorted Then
            MyBase.Sort(comparer)
            pSorted = True
        End If
    End Sub

#End Region

#Region "Serialization"

    ''' <summary>
    ''' Precondition: FillClassTypeInfos must have run, because m_TypeFieldInfoDict starts as
    ''' Nothing. Both serialization paths call it first.
    ''' </summary>
    Protected ReadOnly Property m_TypeFieldInfo As Dictionary(Of String, System.Reflection.FieldInfo)
        Get
            Dim t As Type = Me.GetType
            If Not m_TypeFieldInfoDict.ContainsKey(t) Then
                m_TypeFieldInfoDict.Add(t, Me.GetClassTypeInfos())
            End If
            Return m_TypeFieldInfoDict(t)
        End Get
    End Property

    ''' <summary>
    ''' Implements ISerializable.GetObjectData under a protected name, so the formatter reaches it
    ''' through the interface.
    ''' </summary>
    Protected Overridable Sub GetObjectDataInternal(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) _
            Implements ISerializable.GetObjectData
        GetObjectDataInternal(info, context, Nothing)
    End Sub

    ''' <summary>
    ''' With no delegate, each cached field's current value is added under the field's name. With a
    ''' delegate, the delegate decides what goes into info for that field.
    ''' </summary>
    Protected Overridable Sub GetObjectDataInternal(ByVal info As SerializationInfo, ByVal context As StreamingContext, ByVal customAddDelegate As CustomGetObjectDataInternal)

        FillClassTypeInfos()
        'Standardwerte setzen
        For Each m_Field As System.Reflection.FieldInfo In m_TypeFieldInfo.Values
            Dim doAdd As Boolean = True
            If doAdd Then
                If customAddDelegate Is Nothing Then
                    info.AddValue(m_Field.Name, m_Field.GetValue(Me))
                Else
                    customAddDelegate.Invoke(m_Field, info, context)
                End If
            End If
        Next
    End Sub

    Protected Overridable Sub FillClassTypeInfos()

        ' Created on first use. After that it holds one entry per runtime type, built once and
        ' reused by every instance of that type.
        If Me.m_TypeFieldInfoDict Is Nothing Then
            Me.m_TypeFieldInfoDict = New Dictionary(Of Type, Dictionary(Of String, System.Reflection.FieldInfo))
        End If
        Dim t As Type = Me.GetType
        If Not Me.m_TypeFieldInfoDict.ContainsKey(t) Then
            Me.m_TypeFieldInfoDict.Add(t, Me.GetClassTypeInfos())
        End If
    End Sub

    Public Overridable Function GetClassTypeInfos() As Dictionary(Of String, System.Reflection.FieldInfo)
        Return GetClassTypeInfos(Me.GetType)
    End Function

    ''' <summary>
    ''' Collects instance fields not marked NonSerialized, first from the direct base type, whose
    ''' private fields appear only when it is queried itself, then from the type. Private fields
    ''' further up the hierarchy are left out. A name returned by both queries makes Dictionary.Add
    ''' throw. For TORTERIOHashArrayList itself the base is ArrayList, so the list's own storage
    ''' fields are written alongside pHashTable and pSorted.
    ''' </summary>
    Public Shared Function GetClassTypeInfos(type As Type) As Dictionary(Of String, System.Reflection.FieldInfo)

        Dim m_FieldInfo() As Reflection.FieldInfo
        Dim m_Result As New Dictionary(Of String, System.Reflection.FieldInfo)

        m_FieldInfo = type.BaseType.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.FlattenHierarchy Or BindingFlags.GetField)
        For i As Integer = 0 To m_FieldInfo.Length - 1
            If Not m_FieldInfo(i).IsNotSerialized AndAlso Not m_FieldInfo(i).IsStatic Then
                m_Result.Add(m_FieldInfo(i).Name, m_FieldInfo(i))
            End If
        Next

        m_FieldInfo = type.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.FlattenHierarchy Or BindingFlags.GetField)
        For i As Integer = 0 To m_FieldInfo.Length - 1
            If Not m_FieldInfo(i).IsNotSerialized AndAlso Not m_FieldInfo(i).IsStatic Then
                m_Result.Add(m_FieldInfo(i).Name, m_FieldInfo(i))
            End If
        Next

        Return m_Result
    End Function

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Field initializers run here, so pSorted starts as True. Fields with no entry in the
        ' stream keep their initial values.
        MyBase.New()
        SetObjectDataInternal(info, context)
    End Sub

    Protected Overridable Sub SetObjectDataInternal(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        SetObjectDataInternal(info, context, Nothing)
    End Sub

    Protected Overridable Sub SetObjectDataInternal(ByVal info As SerializationInfo, ByVal context As StreamingContext, ByVal customAddDelegate As CustomSetObjectDataInternal)
        FillClassTypeInfos()
        Dim enumerator As SerializationInfoEnumerator = info.GetEnumerator()
        While enumerator.MoveNext()
            Dim entry As SerializationEntry = enumerator.Current
            ' An entry written with an "ArrayList+" prefix, such as "ArrayList+x", is matched to
            ' the field "x". Entries with no matching field are ignored.
            Dim name As String = entry.Name.Replace("ArrayList+", "")
            If m_TypeFieldInfo.ContainsKey(name) Then
                Dim m_Field As System.Reflection.FieldInfo = m_TypeFieldInfo(name)
                If customAddDelegate Is Nothing Then
                    ' Types are compared by simple name only. When the names differ, GetValue
                    ' converts the entry to the field's declared type.
                    If entry.ObjectType.Name = m_Field.FieldType.Name Then
                        m_Field.SetValue(Me, entry.Value)
                    Else
                        Dim m_TargetValue As Object = info.GetValue(entry.Name, m_Field.FieldType)
                        m_Field.SetValue(Me, m_TargetValue)
                    End If
                Else
                    customAddDelegate.Invoke(m_Field, info, entry, context)
                End If
            End If
        End While
    End Sub

    ''' <summary>
    ''' Lets an override write a field itself instead of the plain name and value add.
    ''' </summary>
    Public Delegate Sub CustomGetObjectDataInternal(ByVal fieldinfo As Reflection.FieldInfo, ByVal info As SerializationInfo, ByVal context As StreamingContext)
    ''' <summary>
    ''' Lets an override read a field itself. It receives the matched entry, plus info for any
    ''' conversion it needs.
    ''' </summary>
    Public Delegate Sub CustomSetObjectDataInternal(ByVal fieldinfo As Reflection.FieldInfo, ByVal info As SerializationInfo, ByVal entry As SerializationEntry, ByVal context As StreamingContext)

#End Region

End Class

<Serializable()>
Public Class TORTERIONameValueCollection : Inherits System.Collections.Specialized.NameValueCollection

    <NonSerialized()>
    Private m_TypeFieldInfo As Dictionary(Of String, System.Reflection.FieldInfo)


    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New()
        m_TypeFieldInfo = New Dictionary(Of String, Reflection.FieldInfo)
        ' The new map is always empty at this point, so the field list is rebuilt by reflection on
        ' every deserialization.
        If m_TypeFieldInfo.Count = 0 Then
            GetClassTypeInfos()
        End If
        Dim kArray As String() = Nothing
        Dim vArray As Object() = Nothing
        Dim enumerator As SerializationInfoEnumerator = info.GetEnumerator()
        While enumerator.MoveNext()
            Dim entry As SerializationEntry = enumerator.Current
            ' An entry that names a NameValueCollection field is written straight into that field,
            ' converted when the simple type names differ. Other entries are kept only if they are
            ' named Keys or Values.
            If m_TypeFieldInfo.ContainsKey(entry.Name) Then
                Dim m_Field As System.Reflection.FieldInfo = m_TypeFieldInfo(entry.Name)
                If entry.ObjectType.Name = m_Field.FieldType.Name Then
                    m_Field.SetValue(Me, entry.Value)
                Else
                    Dim m_TargetValue As Object = info.GetValue(entry.Name, m_Field.FieldType)
                    m_Field.SetValue(Me, m_TargetValue)
                End If
            Else
                Select Case entry.Name
                    Case "Keys"
                        kArray = DirectCast(entry.Value, String())
                    Case "Values"
                        vArray = DirectCast(entry.Value, Object())
                    Case Else
                        Continue While
                End Select
            End If
        End While
        ' Keys and Values are paired after the loop because both must be read first. For example,
        ' Keys {"a"} with Values {["1","2"]} gives Add("a","1") then Add("a","2"), so reading "a"
        ' returns "1,2". A missing or empty Keys entry adds nothing.
        If kArray IsNot Nothing AndAlso kArray.Length > 0 Then
            For i As Integer = 0 To kArray.Length - 1
                ' Each Values element holds all values of its key; a key added with Nothing has
                ' none. Values needs an element for every key.
                If CType(vArray(i), ICollection).Count = 0 Then Me.Add(kArray(i), Nothing)
                For Each value As Object In CType(vArray(i), IEnumerable)
                    Me.Add(kArray(i), CStr(value))
                Next
            Next
        End If
    End Sub


    ''' <summary>
    ''' Only defers to the base class, since the entries were already added in the constructor.
    ''' </summary>
    Public Overrides Sub OnDeserialization(ByVal sender As Object)
        MyBase.OnDeserialization(sender)
    End Sub

    ''' <summary>
    ''' Maps the names of NameValueCollection's instance fields returned by reflection on that type,
    ''' leaving out fields marked NonSerialized.
    ''' </summary>
    Private Sub GetClassTypeInfos()
        Dim baseType As Type = GetType(System.Collections.Specialized.NameValueCollection)
        Dim fieldInfos As Reflection.FieldInfo() = baseType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        m_TypeFieldInfo = New Dictionary(Of String, Reflection.FieldInfo)
        For i As Integer = 0 To fieldInfos.Length - 1
            If Not fieldInfos(i).IsNotSerialized Then
                m_TypeFieldInfo.Add(fieldInfos(i).Name, fieldInfos(i))
            End If
        Next
    End Sub

End Class
End Namespace
