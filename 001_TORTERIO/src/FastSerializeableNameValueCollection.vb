' Flattens a NameValueCollection into two parallel string arrays, keys and values, so it is
' serialized as just those two arrays and can be rebuilt afterwards. The constructor that takes a
' collection fills the arrays. GetObjectData writes them as m_Keys and m_Values, and the
' serialization constructor reads them back. ToNameValueCollection turns the pair into a new
' collection. Element i of Values belongs to element i of Keys.
Imports System.Collections.Generic
Imports System.Web
Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Reflection
Imports System.ComponentModel.Design

''' <summary>
''' Because the class implements ISerializable, the stream holds only what GetObjectData writes,
''' whatever attributes the fields carry.
''' </summary>
<Serializable()> _
Public Class FastSerializeableNameValueCollection : Implements Runtime.Serialization.ISerializable

    ''' <summary>
    ''' Properties for the name value list.
    ''' </summary>
    Private m_Keys As String()
    Private m_Values As String()

    Public ReadOnly Property Keys As String()
        Get
            Return Me.m_Keys
        End Get
    End Property

    Public ReadOnly Property Values As String()
        Get
            Return Me.m_Values
        End Get
    End Property


    <NonSerialized()> _
    Private m_TypeFieldInfo As Dictionary(Of String, System.Reflection.FieldInfo)

    ''' <summary>
    ''' Defines a new name value list with initial values.
    ''' </summary>
    ''' <param name="collection">Provides the initial values for the name value list.</param>
    Public Sub New(collection As System.Collections.Specialized.NameValueCollection)
        m_TypeFieldInfo = New Dictionary(Of String, System.Reflection.FieldInfo)
        Dim mKeys As String() = New String(collection.Count - 1) {}
        collection.AllKeys.CopyTo(mKeys, 0)
        Dim mValues As String() = New String(collection.Count - 1) {}

        For i As Integer = 0 To mKeys.Length - 1
            ' Reading by position returns all values of the key at that position joined with
            ' commas. AllKeys uses the same positions, so the arrays stay aligned. A key holding
            ' "1" and "2" is stored as "1,2".
            mValues(i) = collection(i)
        Next

        Me.m_Keys = mKeys
        Me.m_Values = mValues
    End Sub

    Public Function ToNameValueCollection() As System.Collections.Specialized.NameValueCollection
        Dim result As New System.Collections.Specialized.NameValueCollection

        ' An object from the parameterless constructor has no arrays and yields an empty
        ' collection; otherwise Values needs at least as many elements as Keys.
        If Me.m_Keys IsNot Nothing Then
            For i As Integer = 0 To Me.m_Keys.Length - 1
                result.Add(Me.m_Keys(i), Me.m_Values(i))
            Next
        End If

        Return result
    End Function

    Public Sub New()
        m_TypeFieldInfo = New Dictionary(Of String, System.Reflection.FieldInfo)
    End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        m_TypeFieldInfo = New Dictionary(Of String, System.Reflection.FieldInfo)
        If m_TypeFieldInfo Is Nothing Then
            GetClassTypeInfos()
        End If

        Dim enumerator As System.Runtime.Serialization.SerializationInfoEnumerator = info.GetEnumerator()
        While enumerator.MoveNext()
            Dim entry As System.Runtime.Serialization.SerializationEntry = enumerator.Current

            ' Any entry not named m_Keys is taken as the values, so the stream is expected to hold
            ' just the two entries GetObjectData writes, in either order.
            If entry.Name = "m_Keys" Then
                Me.m_Keys = DirectCast(entry.Value, String())
            Else
                Me.m_Values = DirectCast(entry.Value, String())
            End If
        End While
    End Sub

    Public Overridable Sub GetObjectData(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("m_Keys", Me.m_Keys)
        info.AddValue("m_Values", Me.m_Values)
    End Sub

    Public Sub OnDeserialization(sender As Object)

    End Sub

    ''' <summary>
    ''' Builds a map from the names of NameValueCollection's instance fields found by reflection to
    ''' their FieldInfo, leaving out fields marked NonSerialized.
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
