' Property-grid editor that edits a date in a drop-down DateEditor. It accepts the value as text
' or as a date and hands back the same kind. Text is read with CurrentDateFormat, or with the
' shared DateFormat when that is empty. Text in the chosen format is written back the same way,
' and an empty box gives "". Values it cannot read, and any exception, raise a message box and
' leave the value unchanged.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Windows.Forms

Namespace UIEditors
Public Class DateTypeEditor
    Inherits UITypeEditor

    ''' <summary>
    ''' Shared default for every instance, used whenever CurrentDateFormat is empty.
    ''' </summary>
    Public Shared DateFormat As String = "dd.MM.yyyy"
    Public CurrentDateFormat As String
    ' Wird benötigt um das Format anzuzeigen, da über "Value" der Datentyp nicht hergestellt werden kann.



    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle

        ' Offers the drop-down only when a concrete object is being edited; otherwise the base
        ' style applies.
        If Not context Is Nothing AndAlso Not context.Instance Is Nothing Then
            Return UITypeEditorEditStyle.DropDown
        Else
            Return MyBase.GetEditStyle(context)
        End If

    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object

        ' Bekommt die Property als String übergeben
        Dim WinEditorService As IWindowsFormsEditorService =
            CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

        If Not WinEditorService Is Nothing AndAlso Not context.Instance Is Nothing Then
            Try
                If TypeOf value Is String Then
                ElseIf TypeOf value Is Date OrElse
                 TypeOf value Is Date OrElse
                 TypeOf value Is Date? OrElse
                 TypeOf value Is Nullable(Of Date)
                End If
                ' In VB, Nothing compares equal to String.Empty, so an unset CurrentDateFormat
                ' also falls back to DateFormat.
                Dim usedFormat As String = IIf(CurrentDateFormat = String.Empty, DateFormat, CurrentDateFormat)
                ' Text is read in the format it is written in, and otherwise as the culture reads it.
                Dim formattedDate As Date
                ' Only strings are tried against the exact format. Passing Nothing as provider
                ' uses the current culture.
                Dim isFormatted As Boolean = TypeOf value Is String AndAlso Date.TryParseExact(CStr(value), usedFormat, Nothing, Globalization.DateTimeStyles.None, formattedDate)
                ' Accepts text in the exact format, anything IsDate can read, DBNull, Nothing or
                ' an empty string. Everything else goes to the message branch.
                If isFormatted OrElse IsDate(value) OrElse IsDBNull(value) OrElse value Is Nothing OrElse value = String.Empty Then
                    Dim editDate As Date?
                    editDate = Nothing
                    ' An exact-format match wins over IsDate. DBNull, Nothing and empty text start
                    ' the editor with no date, so the box is ticked.
                    If isFormatted Then
                        editDate = formattedDate
                    ElseIf IsDate(value) Then
                        editDate = CType(value, Date)
                    End If
                    Dim EditorControl As New DateEditor
                    EditorControl.DateValue = editDate
                    ' eingestellt oder bestehenden Wert übergeben
                    WinEditorService.DropDownControl(EditorControl)

                    ' The result mirrors the input type. Text comes back formatted with
                    ' usedFormat, or as "" when the box is ticked. Other inputs get a Date? that
                    ' may be Nothing.
                    If TypeOf (value) Is String Then
                        If EditorControl.DateValue.HasValue Then
                            Return Format(EditorControl.DateValue, usedFormat)
                        Else
                            Return ""
                        End If
                    Else
                        Return EditorControl.DateValue
                    End If
                Else
                    MsgBox("Das Datum hat leider ein ungültiges Format!", MsgBoxStyle.Exclamation, "Datum editieren...")
                End If
            Catch ex As Exception
                MsgBox("Fehler beim Editieren des Datums!" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Datum editieren...")
            End Try
        End If

        Return value

    End Function

End Class
End Namespace
