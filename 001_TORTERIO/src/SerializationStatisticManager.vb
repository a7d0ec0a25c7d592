''' <summary>
''' Statistics class for deserialization process
''' </summary>
''' <remarks></remarks>
Public Class SerializationStatisticManager
    Implements IConvertible




    ''' <summary>
    ''' Holds a count per type. A type gets an entry only when Add is first called for it, so every
    ''' stored count is at least 1.
    ''' </summary>
    Private m_TypesDeserialized As Dictionary(Of Type, Int32)
    ''' <summary>
    ''' Returns the live dictionary, not a copy, so callers see later counts, and any change they
    ''' make alters the statistics.
    ''' </summary>
    Public ReadOnly Property TypesDeserialized As Dictionary(Of Type, Int32)
        Get
            Return Me.m_TypesDeserialized
        End Get
    End Property


    Public Sub New()
        Me.m_TypesDeserialized = New Dictionary(Of Type, Int32)
    End Sub

    ''' <summary>
    ''' Reset all statistics
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Reset()
        ' After clearing, types are counted from scratch: the next Add for a type stores 1.
        Me.m_TypesDeserialized.Clear()
    End Sub
    ''' <summary>
    ''' Add a T to the statistics
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <remarks></remarks>
    Public Sub Add(Of T)()
        ' Forwards to Add(Type), so Add(Of String)() and Add(GetType(String)) update the same
        ' entry.
        Me.Add(GetType(T))

    End Sub
    ''' <summary>
    '''  Add a type to the statistics
    ''' </summary>
    ''' <param name="t"></param>
    ''' <remarks></remarks>
    Public Sub Add(t As Type)
        ' A type seen for the first time is seeded with 0 so the increment below gives 1. Example:
        ' calling Add(Of String) twice and then Add(GetType(Integer)) leaves String at 2 and Int32
        ' at 1. A Nothing type makes the dictionary throw ArgumentNullException.
        If Me.m_TypesDeserialized.ContainsKey(t) = False Then
            m_TypesDeserialized.Add(t, 0)
        End If
        Me.m_TypesDeserialized(t) += 1
    End Sub

    Public Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode

    End Function

    Public Function ToBoolean(provider As IFormatProvider) As Boolean Implements IConvertible.ToBoolean

    End Function

    Public Function ToByte(provider As IFormatProvider) As Byte Implements IConvertible.ToByte

    End Function

    Public Function ToChar(provider As IFormatProvider) As Char Implements IConvertible.ToChar

    End Function

    Public Function ToDateTime(provider As IFormatProvider) As Date Implements IConvertible.ToDateTime

    End Function

    Public Function ToDecimal(provider As IFormatProvider) As Decimal Implements IConvertible.ToDecimal

    End Function

    Public Function ToDouble(provider As IFormatProvider) As Double Implements IConvertible.ToDouble

    End Function

    Public Function ToInt16(provider As IFormatProvider) As Short Implements IConvertible.ToInt16

    End Function

    Public Function ToInt32(provider As IFormatProvider) As Integer Implements IConvertible.ToInt32

    End Function

    Public Function ToInt64(provider As IFormatProvider) As Long Implements IConvertible.ToInt64

    End Function

    Public Function ToSByte(provider As IFormatProvider) As SByte Implements IConvertible.ToSByte

    End Function

    Public Function ToSingle(provider As IFormatProvider) As Single Implements IConvertible.ToSingle

    End Function

    Public Overloads Function ToString(provider As IFormatProvider) As String Implements IConvertible.ToString

    End Function

    Public Function ToType(conversionType As Type, provider As IFormatProvider) As Object Implements IConvertible.ToType

    End Function

    Public Function ToUInt16(provider As IFormatProvider) As UShort Implements IConvertible.ToUInt16

    End Function

    Public Function ToUInt32(provider As IFormatProvider) As UInteger Implements IConvertible.ToUInt32

    End Function

    Public Function ToUInt64(provider As IFormatProvider) As ULong Implements IConvertible.ToUInt64

    End Function
End Class
