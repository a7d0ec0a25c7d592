' Wraps any object and reads or writes its private instance field named "propertyInfo" through
' reflection, as a PropertyDescriptor. Nothing is checked at construction, so an object without
' that field fails only when the property is first used.
Imports System.Reflection

Public Class PropertyDescriptorGridEntry
    Private m_Entry As Object

    Public Sub New(GridEntry As Object)
        Me.m_Entry = GridEntry
    End Sub

    Public Property PropertyInfo() As System.ComponentModel.PropertyDescriptor
        Get
            ' The cast throws if the field holds something that is not a PropertyDescriptor.
            Return CType(Me.m_Entry.GetType().InvokeMember("propertyInfo", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.GetField, Nothing, Me.m_Entry, Nothing), System.ComponentModel.PropertyDescriptor)
        End Get
        Set(value As System.ComponentModel.PropertyDescriptor)
            Me.m_Entry.GetType().InvokeMember("propertyInfo", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.SetField, Nothing, Me.m_Entry, New Object() {value})
        End Set
    End Property
End Class
