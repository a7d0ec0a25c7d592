' Code-behind for one day cell of the calendar. It stores the cell's date, selection flag and
' appointment list, and turns the list into a count string that also shows or hides an overflow
' marker. Clicking the cell selects it and passes it to the owning Calendar's UpdateSelection.
Imports System.Windows

Namespace Calendar
    Public Class CalendarDayItem
        Public Sub New()
            InitializeComponent()
            ' The cell's own Day, AppCount and IsSelected are what its template binds to.
            DataContext = Me
        End Sub

        Private m_Appointments As List(Of Appointment)

        ''' <summary>
        ''' Returns the day-of-month number as text; for example, a Day falling on the 7th gives
        ''' "7".
        ''' </summary>
        Public ReadOnly Property Header As String
            Get
                Return Day.Day
            End Get
        End Property

        Public Shared ReadOnly DayProperty As DependencyProperty =
            DependencyProperty.Register("Day", GetType(DateTime), GetType(CalendarDayItem), New PropertyMetadata(Nothing))


        Public Property Day As DateTime
            Get
                Return GetValue(DayProperty)
            End Get
            Set(ByVal value As DateTime)
                SetValue(DayProperty, value)
            End Set
        End Property

        Public Shared ReadOnly IsSelectedProperty As DependencyProperty =
            DependencyProperty.Register("IsSelected", GetType(Boolean), GetType(CalendarDayItem), New PropertyMetadata(False))

        Public Property IsSelected As Boolean
            Get
                Return GetValue(IsSelectedProperty)
            End Get
            Set(ByVal value As Boolean)
                SetValue(IsSelectedProperty, value)
            End Set
        End Property

        Public Shared ReadOnly AppCountProperty As DependencyProperty =
            DependencyProperty.Register("AppCount", GetType(String), GetType(CalendarDayItem), New PropertyMetadata("0"))

        Public Property AppCount As String
            Get
                Return GetValue(AppCountProperty)
            End Get
            Set(ByVal value As String)
                SetValue(AppCountProperty, value)
                ' The "99+" check must come first, because otherwise the string is converted to a
                ' number for the comparison. "2" collapses the marker, while "3", "12" and "99+"
                ' show it. Writes made through a binding call SetValue directly and skip this
                ' logic.
                If value <> "99+" AndAlso value < 3 Then
                    Me.AppOverflow.Visibility = Visibility.Collapsed
                Else
                    Me.AppOverflow.Visibility = Visibility.Visible
                End If
            End Set
        End Property
        Public Property Appointments As List(Of Appointment)
            Set(ByVal value As List(Of Appointment))
                m_Appointments = value
                ' Resetting first means a Nothing list shows "0". Counts above 99 become "99+", so
                ' 150 gives "99+". Other counts become their digits: 4 appointments gives "4" and
                ' makes the overflow marker visible.
                AppCount = 0
                If m_Appointments IsNot Nothing Then
                    If m_Appointments.Count > 99 Then
                        AppCount = "99+"
                    Else
                        AppCount = m_Appointments.Count
                    End If
                End If
            End Set
            Get
                Return m_Appointments
            End Get
        End Property

        Friend Property Calendar As Calendar
        ''' <summary>
        ''' IsSelected is set before UpdateSelection runs, so the Calendar already sees this cell as
        ''' selected. With no Calendar attached, the cell only marks itself.
        ''' </summary>
        Private Sub CalendarDayItem_MouseUp(sender As Object, e As Input.MouseButtonEventArgs) Handles Me.MouseUp
            IsSelected = True
            If Calendar IsNot Nothing Then
                Calendar.UpdateSelection(Me, Nothing)
            End If
        End Sub
    End Class
End Namespace
