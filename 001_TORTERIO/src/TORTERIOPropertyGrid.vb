''' <summary>
''' Wraps a PropertyGridEx, which the constructor docks to fill the control, and registers the
''' control in a shared name-keyed table; a repeated name keeps the first instance, and Instance
''' returns Nothing for unknown names. Edits in the grid reach m_PropertyGrid_PropertyValueChanged,
''' which reads an old value only when the descriptor's runtime type is named cTORTERIOProperty and
''' otherwise passes Nothing. It raises PropertyValueChangedExternal first; if any handler sets
''' Handled to True, PropertyValueChanged is skipped. Setting IsMarkupActive calls RefreshProperties
''' when one is assigned, and EditorDefinitions hands out a new collection on each read.
''' </summary>
Public Class TORTERIOPropertyGrid


    Private m_PropertyGrid As New PropertyGridEx.PropertyGridEx
    Private m_IsMarkupActive As Boolean


    'Registered instances by name
    Private Shared m_Instances As New Dictionary(Of String, TORTERIOPropertyGrid)

    Public ReadOnly Property PropertyGrid As PropertyGridEx.PropertyGridEx
        Get
            Return m_PropertyGrid
        End Get
    End Property


    'Zuweisung des Objektes
    Public Property [SelectedObject] As Object
        Get
            Return m_PropertyGrid.SelectedObject
        End Get
        Set(value As Object)
            m_PropertyGrid.SelectedObject = value
        End Set
    End Property


    Public ReadOnly Property EditorDefinitions As Microsoft.Windows.Controls.PropertyGrid.EditorDefinitionCollection
        Get
            Return New Microsoft.Windows.Controls.PropertyGrid.EditorDefinitionCollection
        End Get
    End Property

    Public Shared ReadOnly Property Instance(ByVal Name As String) As TORTERIOPropertyGrid
        Get
            If m_Instances.ContainsKey(Name) Then
                Return m_Instances(Name)
            Else
                Return Nothing
            End If
        End Get
    End Property


    Public Property IsMarkupActive As Boolean
        Get
            Return m_IsMarkupActive
        End Get
        Set(value As Boolean)
            m_IsMarkupActive = value
            If Not RefreshProperties Is Nothing Then RefreshProperties.Invoke()
        End Set
    End Property

    Public Property RefreshProperties As Action


    Public Sub New(Name As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Name = Name
        Me.Controls.Clear()
        m_PropertyGrid.Dock = DockStyle.Fill
        Me.Controls.Add(m_PropertyGrid)
        If m_Instances.ContainsKey(Name) Then
        Else
            m_Instances.Add(Name, Me)
        End If

        AddHandler m_PropertyGrid.PropertyValueChanged, AddressOf m_PropertyGrid_PropertyValueChanged

    End Sub

    Public Class TORTERIOPropertyValueChangedEventArgs

        Public Property PropertyName As String
        Public Property OldValue As Object
        Public Property NewValue As Object
        Public Property Handled As Boolean = False


        Public Sub New(PropertyName As String, NewValue As Object)
            Me.PropertyName = PropertyName
            Me.NewValue = NewValue
        End Sub

        Public Sub New(PropertyName As String, OldValue As Object, NewValue As Object)
            Me.PropertyName = PropertyName
            Me.OldValue = OldValue
            Me.NewValue = NewValue
        End Sub
    End Class

    Public Delegate Sub PropertyValueChangedEventHandler(ByVal sender As Object, ByVal e As TORTERIOPropertyValueChangedEventArgs)
    Public Event PropertyValueChanged As PropertyValueChangedEventHandler
    Public Delegate Sub PropertyValueChangedExternalEventHandler(ByVal sender As Object, ByVal e As TORTERIOPropertyValueChangedEventArgs)
    Public Event PropertyValueChangedExternal As PropertyValueChangedExternalEventHandler


    Private Sub m_PropertyGrid_PropertyValueChanged(sender As Object, e As PropertyValueChangedEventArgs)

        Dim Descriptor As ComponentModel.PropertyDescriptor = e.ChangedItem.PropertyDescriptor

        Dim vOldValue As Object = Nothing

        If Not Descriptor Is Nothing Then
            If Descriptor.GetType.Name = "cTORTERIOProperty" Then
                vOldValue = CObj(Descriptor).OldValue
            End If
        End If

        Dim newargs As New TORTERIOPropertyValueChangedEventArgs(e.ChangedItem.PropertyDescriptor.Name, vOldValue, e.ChangedItem.Value)
        'Externes Event
        If Not newargs.Handled Then
            RaiseEvent PropertyValueChangedExternal(sender, newargs)
        End If

        'Internes Event
        If Not newargs.Handled Then
            RaiseEvent PropertyValueChanged(sender, newargs)
        End If

    End Sub

End Class
