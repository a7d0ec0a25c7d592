Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports TORTERIO.UIEditors

''' <summary>
''' Drives DateTypeEditor.EditValue without a PropertyGrid. GridService serves as context, service
''' provider and editor service, and its Pick callback plays the user.
''' </summary>
Public Class DateEditorTests
    ''' <summary>The part a PropertyGrid plays: it shows the drop-down, where the user picks.</summary>
    Private Class GridService
        Implements IWindowsFormsEditorService, IServiceProvider, ITypeDescriptorContext

        ''' <summary>
        ''' Called from DropDownControl with the editor's drop-down. Each test sets it to read the
        ''' shown date and then set or clear the result.
        ''' </summary>
        Public Pick As Action(Of DateEditor)

        Public Sub DropDownControl(control As Control) Implements IWindowsFormsEditorService.DropDownControl
            ' Runs the pick synchronously, so the chosen value is in place as soon as
            ' DropDownControl returns to the editor.
            Pick(DirectCast(control, DateEditor))
        End Sub
        Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
        End Sub
        Public Function ShowDialog(dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
            Return dialog.ShowDialog()
        End Function
        Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
            ' Answers only the request for the editor service; any other service type gives
            ' Nothing.
            Return If(serviceType Is GetType(IWindowsFormsEditorService), Me, Nothing)
        End Function
        Public ReadOnly Property Container As IContainer Implements ITypeDescriptorContext.Container
        ''' <summary>
        ''' Instance is a plain object so it is not Nothing; Container and PropertyDescriptor stay
        ''' Nothing.
        ''' </summary>
        Public ReadOnly Property Instance As Object = New Object Implements ITypeDescriptorContext.Instance
        Public ReadOnly Property PropertyDescriptor As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor
        Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
        End Sub
        Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
            Return True
        End Function
    End Class

    <Fact>
    Public Sub PickedDateAndEmptyDateComeBackInTheValuesKind()
        ' Dates typed as text are read in the users' German culture.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is changed on the current thread only and restored in Finally, so later
        ' tests keep their culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            EditDates()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    Private Shared Sub EditDates()
        Dim grid As New GridService
        Dim editor As New DateTypeEditor
        ' The editor must ask for the drop-down style, which is what leads to DropDownControl
        ' being called.
        Assert.Equal(Drawing.Design.UITypeEditorEditStyle.DropDown, editor.GetEditStyle(grid))

        Dim shown As Date? = Nothing
        grid.Pick = Sub(control)
                        shown = control.DateValue
                        control.DateValue = New Date(2026, 12, 24)
                    End Sub
        ' A string value comes back as a string in the culture's day.month.year form. shown
        ' records the date the drop-down opened with, parsed from the input text.
        Assert.Equal("24.12.2026", editor.EditValue(grid, grid, "05.03.2026"))
        Assert.Equal(New Date(2026, 3, 5), shown.Value)
        ' A Nullable Date value comes back as a Nullable Date, not as text, so the result keeps
        ' the kind of the input.
        Assert.Equal(New Date(2026, 12, 24), CType(editor.EditValue(grid, grid, New Date?(New Date(2026, 1, 1))), Date?).Value)
        ' Text in the property's own format is read in that format.
        editor.CurrentDateFormat = "MM.dd.yyyy"
        ' Both input and result use the set month-first format. The next assert checks that the
        ' input was read month-first, which gives the same date as the day-first text above.
        Assert.Equal("12.24.2026", editor.EditValue(grid, grid, "03.05.2026"))
        Assert.Equal(New Date(2026, 3, 5), shown.Value)
        ' Reset so that later calls go back to the culture's format.
        editor.CurrentDateFormat = Nothing

        grid.Pick = Sub(control)
                        shown = control.DateValue
                        ' Ticking the drop-down's single check box makes the result empty: an
                        ' empty string for text, Nothing for a Nullable Date.
                        control.Controls.OfType(Of CheckBox)().Single().Checked = True
                    End Sub
        Assert.Equal("", editor.EditValue(grid, grid, ""))
        ' Empty text opens the drop-down with no date at all.
        Assert.Null(shown)
        Assert.Null(editor.EditValue(grid, grid, New Date?(New Date(2026, 1, 1))))
    End Sub
End Class
