' Stand-in for the DataGridViewNumericUpDownElements sample library, which cannot be had here:
' a grid column whose cells are edited with a NumericUpDown limited to the column's Maximum.
Namespace DataGridViewNumericUpDownElements
    ''' <summary>
    ''' Only Maximum is offered here; the sample's column also has Minimum, Increment, DecimalPlaces
    ''' and ThousandsSeparator, so in this stub the editor keeps NumericUpDown's own defaults for
    ''' those.
    ''' </summary>
    Public Class DataGridViewNumericUpDownColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New DataGridViewNumericUpDownCell())
        End Sub

        Public Property Maximum As Decimal
            Get
                Return CType(CellTemplate, DataGridViewNumericUpDownCell).Maximum
            End Get
            Set(value As Decimal)
                CType(CellTemplate, DataGridViewNumericUpDownCell).Maximum = value
                If DataGridView Is Nothing Then Return
                For Each row As DataGridViewRow In DataGridView.Rows
                    Dim cell = TryCast(row.Cells(Index), DataGridViewNumericUpDownCell)
                    If cell IsNot Nothing Then cell.Maximum = value
                Next
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Outside edit mode this cell is drawn as a plain text box cell, while the sample's cell
    ''' paints an up/down control into itself.
    ''' </summary>
    Public Class DataGridViewNumericUpDownCell
        Inherits DataGridViewTextBoxCell

        Public Property Maximum As Decimal = 100

        Public Overrides Function Clone() As Object
            Dim cell = CType(MyBase.Clone(), DataGridViewNumericUpDownCell)
            cell.Maximum = Maximum
            Return cell
        End Function

        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(DataGridViewNumericUpDownEditingControl)
            End Get
        End Property

        Public Overrides ReadOnly Property ValueType As Type
            Get
                Return If(MyBase.ValueType, GetType(Decimal))
            End Get
        End Property

        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
            ' Mono's text box cell would put its own TextBox in place of this cell's editor.
            If Type.GetType("Mono.Runtime") Is Nothing Then MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim editor = CType(DataGridView.EditingControl, NumericUpDown)
            CType(editor, IDataGridViewEditingControl).ApplyCellStyleToEditingControl(dataGridViewCellStyle)
            editor.Maximum = Maximum
            Dim value As Decimal
            Decimal.TryParse(CStr(If(initialFormattedValue, "")), value)
            editor.Value = Math.Max(editor.Minimum, Math.Min(Maximum, value))
        End Sub

        ' Values typed into the cell are kept within 0 .. Maximum.
        Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle, formattedValueTypeConverter As System.ComponentModel.TypeConverter, valueTypeConverter As System.ComponentModel.TypeConverter) As Object
            Dim value As Decimal
            Decimal.TryParse(CStr(If(formattedValue, "")), value)
            value = Math.Max(0D, Math.Min(Maximum, value))
            Return Convert.ChangeType(value, If(Nullable.GetUnderlyingType(ValueType), ValueType))
        End Function
    End Class

    Public Class DataGridViewNumericUpDownEditingControl
        Inherits NumericUpDown
        Implements IDataGridViewEditingControl

        Public Property EditingControlDataGridView As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Public Property EditingControlRowIndex As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Public Property EditingControlValueChanged As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged

        Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return Text
            End Get
            Set(value As Object)
                ' Setting the same text again would drop the selection that PrepareEditingControlForEdit made.
                If CStr(value) <> Text Then Me.Text = CStr(value)
            End Set
        End Property

        Public ReadOnly Property EditingPanelCursor As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return Cursors.Default
            End Get
        End Property

        Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property

        Public Sub ApplyCellStyleToEditingControl(dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Font = dataGridViewCellStyle.Font
        End Sub

        Public Function EditingControlWantsInputKey(keyData As Keys, dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Home, Keys.End, Keys.Left, Keys.Right
                    Return True
            End Select
            Return Not dataGridViewWantsInputKey
        End Function

        Public Function GetEditingControlFormattedValue(context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return EditingControlFormattedValue
        End Function

        Public Sub PrepareEditingControlForEdit(selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            If selectAll Then Me.Select(0, Text.Length)
        End Sub

        Protected Overrides Sub OnValueChanged(e As EventArgs)
            MyBase.OnValueChanged(e)
            EditingControlValueChanged = True
            EditingControlDataGridView?.NotifyCurrentCellDirty(True)
        End Sub
    End Class
End Namespace
