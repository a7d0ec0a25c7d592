' Stand-in for the MahApps.Metro WPF library, which is not served here: the members TORTERIO's
' Calendar (Calendar.xaml / Calendar.vb) uses, as plain WPF controls without the Metro look.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Media

<Assembly: XmlnsDefinition("http://metro.mahapps.com/winfx/xaml/iconpacks", "MahApps.Metro.IconPacks")>

Namespace Controls
    ''' <summary>The content control Calendar derives from.</summary>
    Public Class MetroContentControl
        Inherits ContentControl
    End Class

    ''' <summary>A number box with up/down buttons; ValueChanged is raised when Value changes.</summary>
    Public Class NumericUpDown
        Inherits Control

        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Double?), GetType(NumericUpDown),
            New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf OnValueChanged, AddressOf CoerceValue))
        ''' <summary>
        ''' Changing Minimum or Maximum here does not clamp a Value that is already set. MahApps
        ''' coerces Value again when either bound changes.
        ''' </summary>
        Public Shared ReadOnly MinimumProperty As DependencyProperty = DependencyProperty.Register("Minimum", GetType(Double), GetType(NumericUpDown), New PropertyMetadata(Double.MinValue))
        Public Shared ReadOnly MaximumProperty As DependencyProperty = DependencyProperty.Register("Maximum", GetType(Double), GetType(NumericUpDown), New PropertyMetadata(Double.MaxValue))
        Public Shared ReadOnly TextAlignmentProperty As DependencyProperty = DependencyProperty.Register("TextAlignment", GetType(TextAlignment), GetType(NumericUpDown), New PropertyMetadata(TextAlignment.Left, Sub(d, e) CType(d, NumericUpDown).m_Text.TextAlignment = CType(e.NewValue, TextAlignment)))
        Public Shared ReadOnly ValueChangedEvent As RoutedEvent = EventManager.RegisterRoutedEvent("ValueChanged", RoutingStrategy.Bubble, GetType(RoutedPropertyChangedEventHandler(Of Double?)), GetType(NumericUpDown))

        Public Custom Event ValueChanged As RoutedPropertyChangedEventHandler(Of Double?)
            AddHandler(value As RoutedPropertyChangedEventHandler(Of Double?))
                [AddHandler](ValueChangedEvent, value)
            End AddHandler
            RemoveHandler(value As RoutedPropertyChangedEventHandler(Of Double?))
                [RemoveHandler](ValueChangedEvent, value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double?))
                [RaiseEvent](e)
            End RaiseEvent
        End Event

        Private ReadOnly m_Text As New TextBox
        Private ReadOnly m_Up As New Button With {.Content = "+"}
        Private ReadOnly m_Down As New Button With {.Content = "-"}
        Private ReadOnly m_Panel As New DockPanel

        ''' <summary>
        ''' The parts are built in code and added as the only visual child, so a Style or Template
        ''' set on this control has no effect. MahApps takes the look of its NumericUpDown from a
        ''' control template.
        ''' </summary>
        Public Sub New()
            DockPanel.SetDock(m_Up, Dock.Right)
            DockPanel.SetDock(m_Down, Dock.Right)
            m_Panel.Children.Add(m_Up)
            m_Panel.Children.Add(m_Down)
            m_Panel.Children.Add(m_Text)
            AddVisualChild(m_Panel)
            ' Each click steps by a fixed 1, starting from 0 when Value is empty. MahApps steps by
            ' its Interval property, which this stub lacks.
            AddHandler m_Up.Click, Sub() Value = If(Value, 0) + 1
            AddHandler m_Down.Click, Sub() Value = If(Value, 0) - 1
            AddHandler m_Text.LostFocus, Sub()
                                             Dim typed As Double
                                             If Double.TryParse(m_Text.Text, typed) Then Value = typed Else m_Text.Text = CStr(Value)
                                         End Sub
        End Sub

        Protected Overrides ReadOnly Property VisualChildrenCount As Integer
            Get
                Return 1
            End Get
        End Property

        Protected Overrides Function GetVisualChild(index As Integer) As Visual
            Return m_Panel
        End Function

        Protected Overrides Function MeasureOverride(constraint As Size) As Size
            m_Panel.Measure(constraint)
            Return m_Panel.DesiredSize
        End Function

        Protected Overrides Function ArrangeOverride(arrangeBounds As Size) As Size
            m_Panel.Arrange(New Rect(arrangeBounds))
            Return arrangeBounds
        End Function

        Public Property Value As Double?
            Get
                Return CType(GetValue(ValueProperty), Double?)
            End Get
            Set(value As Double?)
                SetValue(ValueProperty, value)
            End Set
        End Property

        Public Property Minimum As Double
            Get
                Return CDbl(GetValue(MinimumProperty))
            End Get
            Set(value As Double)
                SetValue(MinimumProperty, value)
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return CDbl(GetValue(MaximumProperty))
            End Get
            Set(value As Double)
                SetValue(MaximumProperty, value)
            End Set
        End Property

        Public Property TextAlignment As TextAlignment
            Get
                Return CType(GetValue(TextAlignmentProperty), TextAlignment)
            End Get
            Set(value As TextAlignment)
                SetValue(TextAlignmentProperty, value)
            End Set
        End Property

        Private Shared Function CoerceValue(d As DependencyObject, value As Object) As Object
            Dim box = CType(d, NumericUpDown)
            If value Is Nothing Then Return Nothing
            Return Math.Max(box.Minimum, Math.Min(box.Maximum, CDbl(value)))
        End Function

        Private Shared Sub OnValueChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim box = CType(d, NumericUpDown)
            box.m_Text.Text = CStr(e.NewValue)
            box.RaiseEvent(New RoutedPropertyChangedEventArgs(Of Double?)(CType(e.OldValue, Double?), CType(e.NewValue, Double?), ValueChangedEvent))
        End Sub
    End Class
End Namespace

Namespace IconPacks
    Public Enum PackIconMaterialKind
        ChevronLeft
        ChevronRight
        Home
    End Enum

    ''' <summary>A clickable icon: a simple glyph for each Kind.</summary>
    Public Class PackIconMaterial
        Inherits TextBlock

        ''' <summary>
        ''' Kind picks a text character by its enum position from a three-entry array, so only these
        ''' three kinds exist. MahApps draws each kind from vector path data and defines far more
        ''' kinds.
        ''' </summary>
        Public Shared ReadOnly KindProperty As DependencyProperty = DependencyProperty.Register("Kind", GetType(PackIconMaterialKind), GetType(PackIconMaterial),
            New PropertyMetadata(PackIconMaterialKind.Home, Sub(d, e) CType(d, PackIconMaterial).Text = {"<", ">", "⌂"}(CInt(e.NewValue))))

        Public Sub New()
            FontSize = 20
            TextAlignment = TextAlignment.Center
            Text = "⌂"
        End Sub

        Public Property Kind As PackIconMaterialKind
            Get
                Return CType(GetValue(KindProperty), PackIconMaterialKind)
            End Get
            Set(value As PackIconMaterialKind)
                SetValue(KindProperty, value)
            End Set
        End Property
    End Class
End Namespace
