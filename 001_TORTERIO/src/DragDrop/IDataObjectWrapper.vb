Imports System.Runtime.InteropServices

Namespace DragDrop
''' <summary>
'''    Wrapper for IDataObject-Implementations in WinForms and WPF.
'''    Needed for Drop-Events in both environments.
''' </summary>
Public Class IDataObjectWrapper
    ''' <summary>
    ''' Each constructor fills only its own field and leaves the other as Nothing, so which
    ''' constructor ran decides which framework every later call goes to.
    ''' </summary>
    Public Sub New(data As System.Windows.Forms.IDataObject)
        m_WinformsData = data
    End Sub
    ''' <summary>
    ''' Non-Nothing only when the instance was built from a WinForms data object; every member
    ''' checks this field first.
    ''' </summary>
    Private m_WinformsData As System.Windows.Forms.IDataObject

    Public Sub New(data As System.Windows.IDataObject)
        m_WpfData = data
    End Sub
    ''' <summary>
    ''' Used only when m_WinformsData is Nothing, so passing Nothing to either constructor leaves
    ''' both fields empty.
    ''' </summary>
    Private m_WpfData As System.Windows.IDataObject

    ''' <summary>
    ''' Returns the wrapped object typed as Object, so a caller must cast it back to the WinForms or
    ''' WPF interface it came from.
    ''' </summary>
    Public ReadOnly Property DataObject() As Object
        Get
            If (m_WinformsData IsNot Nothing) Then
                Return m_WinformsData
            End If
            Return m_WpfData
        End Get
    End Property

    ''' <summary>
    ''' Like every member below, this forwards unchanged to the WinForms object if one was supplied
    ''' and otherwise to the WPF object.
    ''' </summary>
    Public Function GetData(format As String, autoConvert As Boolean) As Object
        If (m_WinformsData IsNot Nothing) Then
            Return m_WinformsData.GetData(format, autoConvert)
        End If
        Return m_WpfData.GetData(format, autoConvert)
    End Function

    Public Function GetData(format As String) As Object
        If (m_WinformsData IsNot Nothing) Then
            Return m_WinformsData.GetData(format)
        End If
        Return m_WpfData.GetData(format)
    End Function

    Public Function GetDataPresent(format As Type) As Boolean
        If (m_WinformsData IsNot Nothing) Then
            Return m_WinformsData.GetDataPresent(format)
        End If
        Return m_WpfData.GetDataPresent(format)
    End Function

    Public Function GetDataPresent(format As String) As Boolean
        If (m_WinformsData IsNot Nothing) Then
            Return m_WinformsData.GetDataPresent(format)
        End If
        Return m_WpfData.GetDataPresent(format)
    End Function

    ''' <summary>
    ''' The result is the Boolean from the underlying GetDataPresent call, returned boxed as Object.
    ''' </summary>
    Public Function GetDataPresent(format As String, autoConvert As Boolean) As Object
        If (m_WinformsData IsNot Nothing) Then
            Return m_WinformsData.GetDataPresent(format, autoConvert)
        End If
        Return m_WpfData.GetDataPresent(format, autoConvert)
    End Function

    Public Function GetFormats() As String()
        If (m_WinformsData IsNot Nothing) Then
            Return m_WinformsData.GetFormats()
        End If
        Return m_WpfData.GetFormats()
    End Function

    ''' <summary>
    ''' With autoConvert False, only the formats the data was stored in are listed, not those it can
    ''' be converted to.
    ''' </summary>
    Public Function GetFormats(autoConvert As Boolean) As String()
        If (m_WinformsData IsNot Nothing) Then
            Return m_WinformsData.GetFormats(autoConvert)
        End If
        Return m_WpfData.GetFormats(autoConvert)
    End Function

    Public Sub SetData(data As Object)
        If (m_WinformsData IsNot Nothing) Then
            m_WinformsData.SetData(data)
        Else
            m_WpfData.SetData(data)
        End If
    End Sub

    Public Sub SetData([format] As Type, data As Object)
        If (m_WinformsData IsNot Nothing) Then
            m_WinformsData.SetData([format], data)
        Else
            m_WpfData.SetData([format], data)
        End If
    End Sub

    Public Sub SetData([format] As String, data As Object)
        If (m_WinformsData IsNot Nothing) Then
            m_WinformsData.SetData([format], data)
        Else
            m_WpfData.SetData([format], data)
        End If
    End Sub

    ''' <summary>
    ''' The WinForms and WPF SetData overloads order their parameters differently, so the arguments
    ''' are reordered below.
    ''' </summary>
    Public Sub SetData([format] As String, autoConvert As Boolean, data As Object)
        If (m_WinformsData IsNot Nothing) Then
            m_WinformsData.SetData([format], autoConvert, data)
        Else
            ' WPF's overload takes data before autoConvert.
            m_WpfData.SetData([format], data, autoConvert)
        End If
    End Sub

End Class
End Namespace
