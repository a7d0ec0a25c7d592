Imports System.IO
Imports System.Text

''' <summary>
''' Reads the file names and contents of a drop that carries files as FileGroupDescriptorW and
''' FileContents (as mail programs drag their items) from the drop's data.
''' </summary>
Public Class OutlookDataObject
    ' FILEDESCRIPTORW: the fixed fields take 72 bytes, then 260 wide characters of file name.
    Private Const FileDescriptorSize As Integer = 592
    Private Const FileNameOffset As Integer = 72

    Private ReadOnly m_Data As IDataObject

    Public Sub New(data As IDataObject)
        m_Data = data
    End Sub

    ''' <summary>
    ''' "FileGroupDescriptorW" gives the file names as String(), "FileContents" the contents as
    ''' MemoryStream(), in the same order; any other format is handed on to the drop's data.
    ''' </summary>
    Public Function GetData(format As String) As Object
        Select Case format
            Case "FileGroupDescriptorW"
                Dim descriptor = TryCast(m_Data.GetData("FileGroupDescriptorW"), Stream)
                If descriptor Is Nothing Then Return New String() {}
                Dim bytes(CInt(descriptor.Length) - 1) As Byte
                descriptor.Position = 0
                descriptor.Read(bytes, 0, bytes.Length)
                Dim count = BitConverter.ToInt32(bytes, 0)
                Dim names(count - 1) As String
                For i = 0 To count - 1
                    Dim name = Encoding.Unicode.GetString(bytes, 4 + i * FileDescriptorSize + FileNameOffset, 520)
                    names(i) = name.Substring(0, If(name.IndexOf(ChrW(0)) < 0, name.Length, name.IndexOf(ChrW(0))))
                Next
                Return names
            Case "FileContents"
                Dim contents = m_Data.GetData("FileContents")
                If TypeOf contents Is MemoryStream Then Return New MemoryStream() {CType(contents, MemoryStream)}
                Return contents
            Case Else
                Return m_Data.GetData(format)
        End Select
    End Function
End Class
