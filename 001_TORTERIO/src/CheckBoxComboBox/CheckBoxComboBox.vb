Imports System.ComponentModel
Namespace CheckBoxComboBox
''' <summary>
''' A combo box whose drop-down is a list of check boxes. The drop-down is a Popup holding a
''' CheckBoxComboBoxListControlContainer, which holds the CheckBoxComboBoxListControl.
''' </summary>
Public Class CheckBoxComboBox
    Inherits PopupComboBox

    ''' <summary>
    ''' Drop-down surface given to DropDownControl in the constructor; its only child is m_List,
    ''' docked to fill it, so resizing the container resizes the list of check boxes.
    ''' </summary>
    Private m_Container As CheckBoxComboBoxListControlContainer
    Private m_List As CheckBoxComboBoxListControl
    Private m_CheckBoxProperties As New CheckBoxProperties
    Private m_DisplayMemberSingleItem As String = ""

    ''' <summary>Set for a DropDownList without DataSource: item 0 then shows the ticked names.</summary>
    Friend _MustAddHiddenItem As Boolean = False

    ''' <summary>Raised when an item is ticked or unticked, by the user or by code.</summary>
    Public Event CheckBoxCheckedChanged(sender As Object, e As EventArgs)

    ''' <summary>
    ''' The order matters: the list needs Me as its owner when it is created, it must sit inside the
    ''' container before the container becomes DropDownControl, and DockStyle.Fill makes the check
    ''' boxes take the whole drop-down area.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        m_Container = New CheckBoxComboBoxListControlContainer
        m_List = New CheckBoxComboBoxListControl(Me) With {.Dock = DockStyle.Fill}
        m_Container.Controls.Add(m_List)
        DropDownControl = m_Container
    End Sub

    Public Property CheckBoxProperties As CheckBoxProperties
        Get
            Return m_CheckBoxProperties
        End Get
        Set(value As CheckBoxProperties)
            ' The new value replaces the old one and is pushed at once into every check box
            ' already in m_List through ApplyProperties, so AutoSize and ForeColor change without
            ' rebuilding the list.
            m_CheckBoxProperties = value
            For Each item As CheckBoxComboBoxItem In m_List.Items
                item.ApplyProperties(value)
            Next
        End Set
    End Property

    ''' <summary>Property of the combo item whose value each check box shows; empty for the item's text.</summary>
    Public Property DisplayMemberSingleItem As String
        Get
            Return m_DisplayMemberSingleItem
        End Get
        Set(value As String)
            m_DisplayMemberSingleItem = value
        End Set
    End Property

    ''' <summary>One check box per combo item, kept in step with Items.</summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property CheckBoxItems As CheckBoxComboBoxItemList
        Get
            ' Counts that differ mean the list is out of step; equal counts still need a check of
            ' each pair below.
            Dim inStep As Boolean = m_List.Items.Count = Items.Count
            For i As Integer = 0 To Math.Min(m_List.Items.Count, Items.Count) - 1
                ' Index 0 is exempt in a DropDownList without DataSource because
                ' OnCheckBoxCheckedChanged replaces Items(0) with a new CSV string on every tick,
                ' so its check box can never still hold the same object. For example, with Items
                ' {"A, C", "A", "B", "C"}, only items 1 to 3 are compared by reference.
                If m_List.Items(i).ComboBoxItem IsNot Items(i) AndAlso Not (i = 0 AndAlso DropDownStyle = ComboBoxStyle.DropDownList AndAlso DataSource Is Nothing) Then inStep = False
            Next
            If Not inStep Then m_List.SynchroniseControlsWithComboBoxItems()
            Return m_List.Items
        End Get
    End Property

    ''' <summary>The texts of the ticked items, joined by ", ".</summary>
    Public Function GetCSVText(ByVal skipHiddenItem As Boolean) As String
        ' Check boxes are read in list order, so with A, B and C shown and A and C ticked the
        ' result is "A, C"; with nothing ticked it is an empty string.
        Dim names As New List(Of String)
        For index As Integer = 0 To m_List.Items.Count - 1
            ' This skips the hidden item 0 of a DropDownList without DataSource, whose own text is
            ' the CSV, so that it is not joined into itself.
            If skipHiddenItem AndAlso index = 0 AndAlso DropDownStyle = ComboBoxStyle.DropDownList AndAlso DataSource Is Nothing Then Continue For
            If m_List.Items(index).Checked Then names.Add(m_List.Items(index).Text)
        Next
        Return String.Join(", ", names)
    End Function

    Friend Function GetSingleItemText(ByVal comboItem As Object) As String
        ' The member is looked up by reflection as a public property of the item's runtime type.
        ' When the name is empty, the item is Nothing, or no such property exists,
        ' ComboBox.GetItemText is used instead, which honours DisplayMember. A property value of
        ' Nothing gives an empty string through Convert.ToString.
        If Not String.IsNullOrEmpty(m_DisplayMemberSingleItem) AndAlso comboItem IsNot Nothing Then
            Dim prop = comboItem.GetType().GetProperty(m_DisplayMemberSingleItem)
            If prop IsNot Nothing Then Return Convert.ToString(prop.GetValue(comboItem, Nothing))
        End If
        Return GetItemText(comboItem)
    End Function

    Friend Sub OnCheckBoxCheckedChanged(ByVal item As CheckBoxComboBoxItem, ByVal e As EventArgs)
        ' A DropDownList can only show the text of one of its items, so the ticked names are
        ' written into item 0 and that item is selected. Other styles show the names as Text. A
        ' DropDownList with a DataSource gets neither, and only the event is raised.
        If DropDownStyle = ComboBoxStyle.DropDownList AndAlso DataSource Is Nothing AndAlso Items.Count > 0 AndAlso Not DesignMode Then
            Items(0) = GetCSVText(True)
            SelectedIndex = 0
        ElseIf DropDownStyle <> ComboBoxStyle.DropDownList Then
            Text = GetCSVText(True)
        End If
        RaiseEvent CheckBoxCheckedChanged(item, e)
    End Sub

    Protected Overrides Sub OnDropDownStyleChanged(e As EventArgs)
        ' The flag is set before the base call, so handlers of the base event already see the
        ' value that matches the new style.
        _MustAddHiddenItem = DropDownStyle = ComboBoxStyle.DropDownList AndAlso DataSource Is Nothing AndAlso Not DesignMode
        MyBase.OnDropDownStyleChanged(e)
    End Sub

End Class

''' <summary>A check box in the drop-down list, standing for one combo item.</summary>
<ToolboxItem(False)>
Public Class CheckBoxComboBoxItem
    Inherits CheckBox

    Private m_Owner As CheckBoxComboBox
    Private m_ComboBoxItem As Object

    ''' <summary>
    ''' The owner and the item are stored before Checked is set, because setting it to True runs
    ''' OnCheckedChanged, which needs both fields. A Selected value of False leaves Checked at its
    ''' default, so no change event fires.
    ''' </summary>
    Public Sub New(ByVal owner As CheckBoxComboBox, ByVal comboBoxItem As Object)
        m_Owner = owner
        m_ComboBoxItem = comboBoxItem
        Text = owner.GetSingleItemText(comboBoxItem)
        Dim selected = SelectedProperty()
        If selected IsNot Nothing Then Checked = CBool(selected.GetValue(comboBoxItem, Nothing))
    End Sub

    Public ReadOnly Property ComboBoxItem As Object
        Get
            Return m_ComboBoxItem
        End Get
    End Property

    Public Sub ApplyProperties(ByVal properties As CheckBoxProperties)
        AutoSize = properties.AutoSize
        ForeColor = properties.ForeColor
    End Sub

    Private Function SelectedProperty() As Reflection.PropertyInfo
        If m_ComboBoxItem Is Nothing Then Return Nothing
        ' Only a property named Selected of type Boolean counts. A Selected of another type gives
        ' Nothing, so the check box starts unticked and never writes back.
        Return m_ComboBoxItem.GetType().GetProperty("Selected", GetType(Boolean))
    End Function

    Protected Overrides Sub OnCheckedChanged(e As EventArgs)
        Dim selected = SelectedProperty()
        ' The item's Selected is written before the base CheckedChanged and before the owner
        ' rebuilds its text and raises CheckBoxCheckedChanged. Every handler then already sees the
        ' new selection, for example in ObjectSelectionWrapper.NameConcatenated.
        If selected IsNot Nothing AndAlso selected.CanWrite Then selected.SetValue(m_ComboBoxItem, Checked, Nothing)
        MyBase.OnCheckedChanged(e)
        m_Owner.OnCheckBoxCheckedChanged(Me, e)
    End Sub
End Class

Public Class CheckBoxComboBoxItemList
    Inherits List(Of CheckBoxComboBoxItem)

    Private m_Owner As CheckBoxComboBox

    Public Sub New(ByVal owner As CheckBoxComboBox)
        m_Owner = owner
    End Sub
End Class

''' <summary>Appearance given to every check box of a CheckBoxComboBox.</summary>
<TypeConverter(GetType(ExpandableObjectConverter))>
Public Class CheckBoxProperties
    ''' <summary>
    ''' With these defaults, check boxes keep their fixed size and use the system control text
    ''' colour until CheckBoxProperties is assigned.
    ''' </summary>
    Public Property AutoSize As Boolean = False
    Public Property ForeColor As Color = SystemColors.ControlText
End Class

End Namespace
