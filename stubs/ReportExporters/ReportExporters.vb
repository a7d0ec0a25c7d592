' Stand-in for the ReportExporters library, which cannot be had here: only the members BugNetDLL
' calls. The Excel export writes a real .xls of the grid's visible columns and rows through NPOI;
' PDF and image exports are not part of this stand-in and throw NotSupportedException.
Imports System.Data
Imports System.IO
Imports NPOI.HSSF.UserModel

Namespace ReportExporters.Common.Adapters
    ''' <summary>Hands the rows of a report to an exporter.</summary>
    Public Interface IReportDataAdapter
        Function GetData() As DataTable
    End Interface
End Namespace

Namespace ReportExporters.Common.Exporting
    Public MustInherit Class BaseDeviceInfoSettings
        Public MustOverride ReadOnly Property OutputFormat As String
    End Class

    Public Class ExcelDeviceInfoSettings
        Inherits BaseDeviceInfoSettings
        Public Overrides ReadOnly Property OutputFormat As String = "XLS"
    End Class

    Public Class PdfDeviceInfoSettings
        Inherits BaseDeviceInfoSettings
        Public Overrides ReadOnly Property OutputFormat As String = "PDF"
    End Class

    Public Class ImageDeviceInfoSettings
        Inherits BaseDeviceInfoSettings
        Public Overrides ReadOnly Property OutputFormat As String = "PNG"
    End Class
End Namespace

Namespace ReportExporters.Common
    Public Interface IReportExporter
        Function ExportToXls(deviceInfoXml As String) As MemoryStream
        Function ExportToPdf(deviceInfoXml As String) As MemoryStream
        Function ExportToImage(deviceInfoXml As String) As MemoryStream
    End Interface
End Namespace

Namespace ReportExporters.WinForms
    Public Class WinFormsReportExporter
        Implements Common.IReportExporter

        Private ReadOnly m_Adapter As Common.Adapters.IReportDataAdapter

        Public Sub New(adapter As Common.Adapters.IReportDataAdapter)
            m_Adapter = adapter
        End Sub

        ''' <summary>One sheet: a header row with the column names, then one row per data row.</summary>
        Public Function ExportToXls(deviceInfoXml As String) As MemoryStream Implements Common.IReportExporter.ExportToXls
            ' deviceInfoXml is never read here. The library passes it to its report renderer as
            ' the device info.
            Dim table = m_Adapter.GetData()
            Dim book As New HSSFWorkbook()
            Dim sheet = book.CreateSheet(If(String.IsNullOrEmpty(table.TableName), "Export", table.TableName))
            Dim dateStyle = book.CreateCellStyle()
            dateStyle.DataFormat = book.CreateDataFormat().GetFormat("dd.MM.yyyy HH:mm")
            Dim header = sheet.CreateRow(0)
            For c = 0 To table.Columns.Count - 1
                header.CreateCell(c).SetCellValue(table.Columns(c).Caption)
            Next
            For r = 0 To table.Rows.Count - 1
                Dim row = sheet.CreateRow(r + 1)
                For c = 0 To table.Columns.Count - 1
                    Dim value = table.Rows(r)(c)
                    Dim cell = row.CreateCell(c)
                    If value Is DBNull.Value OrElse value Is Nothing Then
                        Continue For
                    ElseIf TypeOf value Is Date Then
                        cell.SetCellValue(CDate(value))
                        cell.CellStyle = dateStyle
                    ElseIf TypeOf value Is Boolean Then
                        cell.SetCellValue(CBool(value))
                    ElseIf IsNumeric(value) AndAlso Not TypeOf value Is String Then
                        cell.SetCellValue(CDbl(value))
                    Else
                        cell.SetCellValue(value.ToString())
                    End If
                Next
            Next
            Dim stream As New MemoryStream()
            book.Write(stream, True)
            stream.Position = 0
            Return stream
        End Function

        Public Function ExportToPdf(deviceInfoXml As String) As MemoryStream Implements Common.IReportExporter.ExportToPdf
            Throw New NotSupportedException("PDF export is not part of this stand-in.")
        End Function

        Public Function ExportToImage(deviceInfoXml As String) As MemoryStream Implements Common.IReportExporter.ExportToImage
            Throw New NotSupportedException("Image export is not part of this stand-in.")
        End Function
    End Class
End Namespace

Namespace ReportExporters.WinForms.Adapters
    ''' <summary>
    ''' The grid's visible columns in display order with their header texts, and its rows (the new
    ''' row left out). With m_UseStringAsColType every value is exported as its formatted text.
    ''' </summary>
    Public Class DataGridViewReportDataAdapter
        Implements Common.Adapters.IReportDataAdapter

        Protected m_UseStringAsColType As Boolean
        Private ReadOnly m_Grid As System.Windows.Forms.DataGridView

        Public Sub New(dgv As System.Windows.Forms.DataGridView)
            m_Grid = dgv
        End Sub

        Public Function GetData() As DataTable Implements Common.Adapters.IReportDataAdapter.GetData
            Dim columns = m_Grid.Columns.Cast(Of System.Windows.Forms.DataGridViewColumn)() _
                .Where(Function(c) c.Visible AndAlso Not TypeOf c Is System.Windows.Forms.DataGridViewImageColumn) _
                .OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim table As New DataTable("Export")
            For Each col In columns
                Dim type = If(m_UseStringAsColType OrElse col.ValueType Is Nothing, GetType(String), col.ValueType)
                table.Columns.Add(col.Name, If(Nullable.GetUnderlyingType(type), type)).Caption = col.HeaderText
            Next
            For Each gridRow As System.Windows.Forms.DataGridViewRow In m_Grid.Rows
                If gridRow.IsNewRow Then Continue For
                Dim values = columns.Select(Function(c) If(m_UseStringAsColType, gridRow.Cells(c.Index).FormattedValue, gridRow.Cells(c.Index).Value)).ToArray()
                table.Rows.Add(values.Select(Function(v) If(v, DBNull.Value)).ToArray())
            Next
            Return table
        End Function
    End Class
End Namespace
