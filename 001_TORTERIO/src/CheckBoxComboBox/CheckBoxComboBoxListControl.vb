Imports System.Windows.Forms
Imports System.ComponentModel

Namespace CheckBoxComboBox
    'Container for ListControl providing appearance of ComboBox dropdown
    <ToolboxItem(False)>
    Public Class CheckBoxComboBoxListControlContainer : Inherits UserControl
        Public Sub New()
            BackColor = System.Drawing.SystemColors.Window
            BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
            ResizeRedraw = True
            MinimumSize = New System.Drawing.Size(1, 1)
            ' Caps the dropdown at 500 by 500 pixels; the minimum keeps a nonzero size.
            MaximumSize = New System.Drawing.Size(500, 500)
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            ' Parent is the Popup. When ProcessResizing returns True, the message counts as
            ' handled and the base handler is skipped. Mono also sends messages while the control
            ' is being disposed, with no parent; they go to the base handler.
            If TryCast(Parent, Popup)?.ProcessResizing(m) Then Exit Sub
            MyBase.WndProc(m)
        End Sub
    End Class

    <ToolboxItem(False)>
    Public Class CheckBoxComboBoxListControl : Inherits ScrollableControl

        Private _CheckBoxComboBox As CheckBoxComboBox
        Private _Items As CheckBoxComboBoxItemList

        Public Sub New(ByVal owner As CheckBoxComboBox)
            DoubleBuffered = True
            _CheckBoxComboBox = owner
            _Items = New CheckBoxComboBoxItemList(_CheckBoxComboBox)
            BackColor = System.Drawing.SystemColors.Window
            AutoScroll = True
            ResizeRedraw = True
            MinimumSize = New System.Drawing.Size(1, 1)
            MaximumSize = New System.Drawing.Size(500, 500)
        End Sub

        Public ReadOnly Property Items() As CheckBoxComboBoxItemList
            Get
                Return _Items
            End Get
        End Property

        Protected Overrides Sub WndProc(ByRef m As Message)
            ' The list sits inside the container, so the Popup is two levels up.
            If TryCast(Parent?.Parent, Popup)?.ProcessResizing(m) Then Exit Sub
            MyBase.WndProc(m)
        End Sub

        'Resynchronising controls when dropdown list is made visible.
        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            SynchroniseControlsWithComboBoxItems()
            MyBase.OnVisibleChanged(e)
        End Sub

        'Synchronising Items and Controls, considering external modifications to DropDownList's Items.
        Public Sub SynchroniseControlsWithComboBoxItems()
            'We are going to rebuild the control collection:
            SuspendLayout()
            'The item used as content of the hidden item in a DropDownList CheckBoxComboBox has not been added yet
            If _CheckBoxComboBox._MustAddHiddenItem Then
                'We have to put this item at the top
                _CheckBoxComboBox.Items.Insert(0, _CheckBoxComboBox.GetCSVText(False))
                ' Selecting index 0 makes a DropDownList display the hidden item's CSV text.
                _CheckBoxComboBox.SelectedIndex = 0
                ' Cleared so the hidden item is inserted only once.
                _CheckBoxComboBox._MustAddHiddenItem = False
            End If
            'We always clear the control collection and repopulate it using the contents of the combo box items collection
            Controls.Clear()
            'We remove obsolete items
            For index As Integer = _Items.Count - 1 To 0 Step -1
                ' The loop runs backwards so a removal does not shift items still to visit.
                ' Removed controls are disposed because they are not reattached.
                Dim existingCheckBoxComboBoxItem As CheckBoxComboBoxItem = _Items(index)
                If Not _CheckBoxComboBox.Items.Contains(existingCheckBoxComboBoxItem.ComboBoxItem) Then
                    _Items.Remove(existingCheckBoxComboBoxItem)
                    existingCheckBoxComboBoxItem.Dispose()
                End If
            Next

            ' Same test as the final hiding step: a hidden first item exists only at runtime, for
            ' a DropDownList without a DataSource.
            Dim hasHiddenItem As Boolean = _CheckBoxComboBox.DropDownStyle = ComboBoxStyle.DropDownList _
                AndAlso _CheckBoxComboBox.DataSource Is Nothing AndAlso Not DesignMode

            Dim previousItems As New CheckBoxComboBoxItemList(_CheckBoxComboBox)
            For index As Integer = 0 To _CheckBoxComboBox.Items.Count - 1
                Dim comboItem As Object = _CheckBoxComboBox.Items(index)
                Dim checkBoxComboBoxItem As CheckBoxComboBoxItem = Nothing
                ' The hidden item is matched by position, not reference, and the search below
                ' starts after it, so its control is never reused for an ordinary item.
                If index = 0 AndAlso hasHiddenItem AndAlso _Items.Count > 0 Then
                    'We keep the first control if it maps the hidden item
                    checkBoxComboBoxItem = _Items(0)
                Else
                    'Keep existing control if any
                    For existingindex As Integer = If(hasHiddenItem, 1, 0) To _Items.Count - 1
                        ' Is compares references, so only the same object reuses its control; an
                        ' equal but distinct object gets a new one.
                        If _Items(existingindex).ComboBoxItem Is comboItem Then
                            checkBoxComboBoxItem = _Items(existingindex)
                            Exit For
                        End If
                    Next
                End If
                If checkBoxComboBoxItem Is Nothing Then
                    'Add items added externally to underlying combo box item
                    checkBoxComboBoxItem = New CheckBoxComboBoxItem(_CheckBoxComboBox, comboItem)
                    checkBoxComboBoxItem.ApplyProperties(_CheckBoxComboBox.CheckBoxProperties)
                End If
                previousItems.Add(checkBoxComboBoxItem)
                checkBoxComboBoxItem.Dock = DockStyle.Top
            Next
            'Finally, we resynchronize list to combo
            _Items.Clear()
            ' _Items is filled before the reversal, so it keeps combo item order.
            _Items.AddRange(previousItems)
            'Reverse to keep dock order :
            If previousItems.Count > 0 Then
                ' With Dock Top, the control at the highest index in Controls sits at the top.
                ' Items A, B, C are added as C, B, A, so A ends up first.
                previousItems.Reverse()
                Controls.AddRange(previousItems.ToArray)
            End If
            'Hide the first item
            If _CheckBoxComboBox.DropDownStyle = ComboBoxStyle.DropDownList AndAlso _CheckBoxComboBox.DataSource Is Nothing AndAlso Not DesignMode Then _CheckBoxComboBox.CheckBoxItems(0).Visible = False
            ResumeLayout()
        End Sub

    End Class
End Namespace
