' Holds one calendar entry as a WPF DependencyObject: a title, start and end, an area name with
' its brush, a reference id, a selection flag, and a UI element plus arbitrary data to show for
' it. Every value lives in a registered dependency property, so bindings and styles can observe
' it. Each CLR property is a thin wrapper over GetValue and SetValue. The constructor fills
' everything except IsSelected through those wrappers.
Imports System.Windows
Imports System.Windows.Markup
Imports System.Windows.Media
Namespace Calendar
    Public Class Appointment : Inherits DependencyObject
        ''' <summary>
        ''' Assigns through the property wrappers, so each argument lands in the dependency property
        ''' store. IsSelected is not touched here, so a new appointment starts at its registered
        ''' default of False.
        ''' </summary>
        Public Sub New(titel As String, startDate As DateTime, endDate As DateTime, bereich As String, bereichBrush As Brush, refID As String, content As FrameworkElement, contentData As Object)
            Me.Titel = titel
            Me.StartDate = startDate
            Me.EndDate = endDate
            Me.Bereich = bereich
            Me.BereichBrush = bereichBrush
            Me.RefID = refID
            Me.Content = content
            Me.ContentData = contentData
        End Sub

        ''' <summary>
        ''' The registered name "Titel" must match the wrapper name. XAML bindings and the property
        ''' system look the value up by this name and bypass the wrapper entirely.
        ''' </summary>
        Public Shared ReadOnly TitelProperty As DependencyProperty =
            DependencyProperty.Register("Titel", GetType(String), GetType(Appointment), New PropertyMetadata(Nothing))

        Public Property Titel As String
            Get
                ' GetValue returns Object, and Visual Basic converts it implicitly to the declared
                ' String type.
                Return GetValue(TitelProperty)
            End Get
            Set(ByVal value As String)
                ' The wrapper setters hold no logic of their own. Anything that must react to a
                ' change has to go through property metadata, because binding writes call SetValue
                ' directly.
                SetValue(TitelProperty, value)
            End Set
        End Property

        Public Shared ReadOnly StartDateProperty As DependencyProperty =
            DependencyProperty.Register("StartDate", GetType(DateTime), GetType(Appointment), New PropertyMetadata(Nothing))
        Public Property StartDate As DateTime
            Get
                Return GetValue(StartDateProperty)
            End Get
            Set(ByVal value As DateTime)
                SetValue(StartDateProperty, value)
            End Set
        End Property
        Public Shared ReadOnly EndDateProperty As DependencyProperty =
            DependencyProperty.Register("EndDate", GetType(DateTime), GetType(Appointment), New PropertyMetadata(Nothing))
        Public Property EndDate As DateTime
            Get
                Return GetValue(EndDateProperty)
            End Get
            Set(ByVal value As DateTime)
                SetValue(EndDateProperty, value)
            End Set
        End Property
        Public Shared ReadOnly BereichProperty As DependencyProperty =
            DependencyProperty.Register("Bereich", GetType(String), GetType(Appointment), New PropertyMetadata(Nothing))
        Public Property Bereich As String
            Get
                Return GetValue(BereichProperty)
            End Get
            Set(ByVal value As String)
                SetValue(BereichProperty, value)
            End Set
        End Property
        ''' <summary>
        ''' Kept separately from Bereich, and nothing here derives one from the other, so callers
        ''' must keep the two consistent.
        ''' </summary>
        Public Shared ReadOnly BereichBrushProperty As DependencyProperty =
            DependencyProperty.Register("BereichBrush", GetType(Brush), GetType(Appointment), New PropertyMetadata(Nothing))

        Public Property BereichBrush As Brush
            Get
                Return GetValue(BereichBrushProperty)
            End Get
            Set(value As Brush)
                SetValue(BereichBrushProperty, value)
            End Set
        End Property
        Public Shared ReadOnly RefIDProperty As DependencyProperty =
            DependencyProperty.Register("RefID", GetType(String), GetType(Appointment), New PropertyMetadata(Nothing))

        Public Property RefID As String
            Get
                Return GetValue(RefIDProperty)
            End Get
            Set(ByVal value As String)
                SetValue(RefIDProperty, value)
            End Set
        End Property
        ''' <summary>
        ''' Registered with a Boolean default, so reading it before any assignment yields False.
        ''' </summary>
        Public Shared ReadOnly IsSelectedProperty As DependencyProperty =
            DependencyProperty.Register("IsSelected", GetType(Boolean), GetType(Appointment), New PropertyMetadata(False))
        Public Property IsSelected As Boolean
            Get
                Return GetValue(IsSelectedProperty)
            End Get
            Set(ByVal value As Boolean)
                SetValue(IsSelectedProperty, value)
            End Set
        End Property
        ''' <summary>
        ''' A FrameworkElement can have only one visual parent at a time in WPF. The same element
        ''' therefore cannot be displayed for two appointments at once.
        ''' </summary>
        Public Shared ReadOnly ContentProperty As DependencyProperty =
            DependencyProperty.Register("Content", GetType(FrameworkElement), GetType(Appointment), New PropertyMetadata(Nothing))
        Public Property Content As FrameworkElement
            Get
                Return GetValue(ContentProperty)
            End Get
            Set(ByVal value As FrameworkElement)
                SetValue(ContentProperty, value)
            End Set
        End Property
        ''' <summary>
        ''' Object-typed, so any payload is accepted without conversion. This class only stores it
        ''' and never reads it.
        ''' </summary>
        Public Shared ReadOnly ContentDataProperty As DependencyProperty =
            DependencyProperty.Register("ContentData", GetType(Object), GetType(Appointment), New PropertyMetadata(Nothing))
        Public Property ContentData As Object
            Get
                Return GetValue(ContentDataProperty)
            End Get
            Set(ByVal value As Object)
                SetValue(ContentDataProperty, value)
            End Set
        End Property


    End Class
End Namespace
