' A WPF month calendar that shows six Monday-first weeks in a grid, draws each appointment as a
' bar below its start day and reports day and appointment selection. BuildMonthView does the work.
' It first lets CreateRowDefinitions split the grid height into six week bands, then lays out the
' 42 day cells, then places appointment bars into free cells tracked in m_OccupiedCells, wrapping
' multi-day bars into the next week. Navigation handlers change Month and Year and force a
' rebuild, while height changes rebuild only when the number of rows per week changes.
' UpdateSelection keeps SelectedDate, SelectedAppointment and DetailsSource in step and raises the
' two selection events; the day and appointment items it builds get a Calendar reference to this
' control.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media
Imports System.Windows.Input

Namespace Calendar
    Partial Public Class Calendar
        Inherits MahApps.Metro.Controls.MetroContentControl
        Implements INotifyPropertyChanged

#Region "Members"

        ''' <summary>
        ''' One CalendarDayItem per visible day, in display order. It is cleared and refilled on
        ''' every rebuild and walked by UpdateSelection to clear the other days' selection.
        ''' </summary>
        Private m_DayItems As New List(Of CalendarDayItem)
        ''' <summary>
        ''' Appointments per visible day, keyed by the midnight date of each of the 42 shown days.
        ''' Days outside the view have no key, which is how SelectedDayAppointments returns Nothing
        ''' for them.
        ''' </summary>
        Private m_DayAppointments As New Dictionary(Of Date, List(Of Appointment))
        ''' <summary>
        ''' One-shot debounce timer for refreshing the appointment list view; WithEvents wires it to
        ''' m_Timer_Tick.
        ''' </summary>
        Private WithEvents m_Timer As New Forms.Timer

#End Region

#Region "Public Members"

        ''' <summary>
        ''' The defaults for Month, MonthText and Year are read from the clock once, when the shared
        ''' fields initialise, so a control created later still starts on that month unless it is
        ''' set.
        ''' </summary>
        Public Shared ReadOnly MonthProperty As DependencyProperty = DependencyProperty.Register("Month", GetType(Integer), GetType(Calendar), New PropertyMetadata(Now.Month))
        Public Shared ReadOnly MonthTextProperty As DependencyProperty = DependencyProperty.Register("MonthText", GetType(String), GetType(Calendar), New PropertyMetadata(MonthName(Now.Month)))
        Public Shared ReadOnly YearProperty As DependencyProperty = DependencyProperty.Register("Year", GetType(Integer), GetType(Calendar), New PropertyMetadata(Now.Year))
        ''' <summary>
        ''' Each brush default is a single shared instance, used by every calendar that does not set
        ''' its own brush.
        ''' </summary>
        Public Shared ReadOnly ActiveDayBrushProperty As DependencyProperty = DependencyProperty.Register("ActiveDayBrush", GetType(Brush), GetType(Calendar), New PropertyMetadata(New SolidColorBrush(Color.FromRgb(205, 230, 247))))
        Public Shared ReadOnly InActiveDayBrushProperty As DependencyProperty = DependencyProperty.Register("InActiveDayBrush", GetType(Brush), GetType(Calendar), New PropertyMetadata(New SolidColorBrush(Color.FromRgb(230, 242, 251))))
        Public Shared ReadOnly ActiveFontBrushProperty As DependencyProperty = DependencyProperty.Register("ActiveFontBrush", GetType(Brush), GetType(Calendar), New PropertyMetadata(Brushes.Black))
        Public Shared ReadOnly InActiveFontBrushProperty As DependencyProperty = DependencyProperty.Register("InActiveFontBrush", GetType(Brush), GetType(Calendar), New PropertyMetadata(Brushes.Gray))
        Public Shared ReadOnly DefaultAppointmentBrushProperty As DependencyProperty = DependencyProperty.Register("DefaultAppointmentBrush", GetType(Brush), GetType(Calendar), New PropertyMetadata(New SolidColorBrush(Color.FromRgb(205, 230, 247))))
        Public Shared ReadOnly MinRowHeightProperty As DependencyProperty = DependencyProperty.Register("MinRowHeight", GetType(Double), GetType(Calendar), New PropertyMetadata(26.0))
        ''' <summary>
        ''' Assigning a new non-null collection forces a full rebuild. Adding or removing items
        ''' inside the same collection changes no property value, so it raises no callback here and
        ''' does not relay out the view.
        ''' </summary>
        Public Shared ReadOnly AppointmentsProperty As DependencyProperty = DependencyProperty.Register("Appointments", GetType(ObservableCollection(Of Appointment)), GetType(Calendar), New PropertyMetadata(New ObservableCollection(Of Appointment), Sub(o, e)
                                                                                                                                                                                                          If Not e.NewValue Is Nothing Then
                                                                                                                                                                                                              CType(o, Calendar).BuildMonthView(True)
                                                                                                                                                                                                          End If
                                                                                                                                                                                                      End Sub))
        ''' <summary>
        ''' Nullable: no day is selected until the first build or a click. SelectedDayAppointments
        ''' reads .Value and so expects it to be set.
        ''' </summary>
        Public Shared ReadOnly SelectedDateProperty As DependencyProperty = DependencyProperty.Register("SelectedDate", GetType(Date?), GetType(Calendar), New PropertyMetadata(Nothing))
        Public Shared ReadOnly SelectedAppointmentProperty As DependencyProperty = DependencyProperty.Register("SelectedAppointment", GetType(Appointment), GetType(Calendar), New PropertyMetadata(Nothing))
        ''' <summary>
        ''' BuildMonthView overwrites MinDate and MaxDate with the first and last day of the 42-day
        ''' grid.
        ''' </summary>
        Public Shared ReadOnly MinDateProperty As DependencyProperty = DependencyProperty.Register("MinDate", GetType(Date), GetType(Calendar), New PropertyMetadata(Nothing))
        Public Shared ReadOnly MaxDateProperty As DependencyProperty = DependencyProperty.Register("MaxDate", GetType(Date), GetType(Calendar), New PropertyMetadata(Nothing))
        ''' <summary>
        ''' NaN leaves the details area to size itself, since WPF treats NaN as Auto.
        ''' </summary>
        Public Shared ReadOnly DetailsHeightProperty As DependencyProperty = DependencyProperty.Register("DetailsHeight", GetType(Double), GetType(Calendar), New PropertyMetadata(Double.NaN))
        Public Shared ReadOnly DetailsWidthProperty As DependencyProperty = DependencyProperty.Register("DetailsWidth", GetType(Double), GetType(Calendar), New PropertyMetadata(Double.NaN))
        Public Shared ReadOnly DetailsTemplateProperty As DependencyProperty = DependencyProperty.Register("DetailsTemplate", GetType(DataTemplate), GetType(Calendar), New PropertyMetadata(Nothing))
        ''' <summary>
        ''' Filled by UpdateSelection with the ContentData of the selected day's appointments, or of
        ''' the single selected appointment.
        ''' </summary>
        Public Shared ReadOnly DetailsSourceProperty As DependencyProperty = DependencyProperty.Register("DetailsSource", GetType(IEnumerable), GetType(Calendar), New PropertyMetadata(Nothing))

        Public Property DetailsSource As IEnumerable
            Get
                Return GetValue(DetailsSourceProperty)
            End Get
            Set(value As IEnumerable)
                SetValue(DetailsSourceProperty, value)
            End Set
        End Property

        Public Property Month As Integer
            Get
                Return GetValue(MonthProperty)
            End Get
            Set(value As Integer)
                SetValue(MonthProperty, value)
                ' MonthText follows only when Month is set through this wrapper; XAML and bindings
                ' write MonthProperty directly and leave MonthText unchanged. MonthName takes 1 to
                ' 12, so 3 gives the local name of March.
                MonthText = MonthName(value)
            End Set
        End Property
        Public Property MonthText As String
            Get
                Return GetValue(MonthTextProperty)
            End Get
            Set(value As String)
                SetValue(MonthTextProperty, value)
            End Set
        End Property
        Public Property Year As Integer
            Get
                Return GetValue(YearProperty)
            End Get
            Set(value As Integer)
                SetValue(YearProperty, value)
            End Set
        End Property

        Public Property ActiveDayBrush As Brush
            Get
                Return GetValue(ActiveDayBrushProperty)
            End Get
            Set(value As Brush)
                SetValue(ActiveDayBrushProperty, value)
            End Set
        End Property

        Public Property InActiveDayBrush As Brush
            Get
                Return GetValue(InActiveDayBrushProperty)
            End Get
            Set(value As Brush)
                SetValue(InActiveDayBrushProperty, value)
            End Set
        End Property

        Public Property ActiveFontBrush As Brush
            Get
                Return GetValue(ActiveFontBrushProperty)
            End Get
            Set(value As Brush)
                SetValue(ActiveFontBrushProperty, value)
            End Set
        End Property

        Public Property InActiveFontBrush As Brush
            Get
                Return GetValue(InActiveFontBrushProperty)
            End Get
            Set(value As Brush)
                SetValue(InActiveFontBrushProperty, value)
            End Set
        End Property

        Public Property DefaultAppointmentBrush As Brush
            Get
                Return GetValue(DefaultAppointmentBrushProperty)
            End Get
            Set(value As Brush)
                SetValue(DefaultAppointmentBrushProperty, value)
            End Set
        End Property

        Public Property MinRowHeight As Double
            Get
                Return GetValue(MinRowHeightProperty)
            End Get
            Set(value As Double)
                SetValue(MinRowHeightProperty, value)
            End Set
        End Property

        Public Property Appointments As ObservableCollection(Of Appointment)
            Get
                Return GetValue(AppointmentsProperty)
            End Get
            Set(value As ObservableCollection(Of Appointment))
                SetValue(AppointmentsProperty, value)
            End Set
        End Property

        Public Property SelectedDate As Date?
            Get
                Return GetValue(SelectedDateProperty)
            End Get
            Set(value As Date?)
                SetValue(SelectedDateProperty, value)
            End Set
        End Property
        Public Property SelectedAppointment As Appointment
            Get
                Return GetValue(SelectedAppointmentProperty)
            End Get
            Set(value As Appointment)
                SetValue(SelectedAppointmentProperty, value)
            End Set
        End Property
        Public Property MinDate As Date
            Get
                Return GetValue(MinDateProperty)
            End Get
            Set(value As Date)
                SetValue(MinDateProperty, value)
            End Set
        End Property

        Public Property MaxDate As Date
            Get
                Return GetValue(MaxDateProperty)
            End Get
            Set(value As Date)
                SetValue(MaxDateProperty, value)
            End Set
        End Property

        Public Property DetailsHeight As Double
            Get
                Return GetValue(DetailsHeightProperty)
            End Get
            Set(value As Double)
                SetValue(DetailsHeightProperty, value)
            End Set
        End Property
        Public Property DetailsWidth As Double
            Get
                Return GetValue(DetailsWidthProperty)
            End Get
            Set(value As Double)
                SetValue(DetailsWidthProperty, value)
            End Set
        End Property
        Public Property DetailsTemplate As DataTemplate
            Get
                Return GetValue(DetailsTemplateProperty)
            End Get
            Set(value As DataTemplate)
                SetValue(DetailsTemplateProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Not a dependency property: UpdateSelection raises PropertyChanged for it so that
        ''' bindings reread it after a selection.
        ''' </summary>
        Public ReadOnly Property SelectedDayAppointments As List(Of Appointment)
            Get
                ' Matches on the day key only. It returns the list object held in
                ' m_DayAppointments, which the next rebuild replaces with a new list.
                If m_DayAppointments.ContainsKey(SelectedDate.Value) = True Then
                    Return m_DayAppointments(SelectedDate.Value)
                Else
                    Return Nothing
                End If
            End Get
        End Property


#End Region

#Region "Classes"

        ''' <summary>
        ''' Passed to SelectedAppointmentChanged handlers. A handler may set DetailItem, and
        ''' UpdateSelection then stores it as the appointment's Content.
        ''' </summary>
        Public Class SelectedAppointmentChangedEventArgs
            Inherits EventArgs
            Public Property DetailItem As FrameworkElement
            Public ReadOnly Property Appointment As Appointment
            Public Sub New(appointment As Appointment)
                Me._Appointment = appointment
            End Sub
        End Class
        ''' <summary>
        ''' Carries the newly selected day and that day's appointment list, the same list
        ''' SelectedDayAppointments returns.
        ''' </summary>
        Public Class SelectedDayChangedEventArgs
            Inherits EventArgs
            Public Property Day As Date
            Public ReadOnly Property Appointments As List(Of Appointment)
            Public Sub New(day As Date, appointments As List(Of Appointment))
                Me.Day = day
                Me._Appointments = appointments
            End Sub
        End Class

#End Region

#Region "Constructor"

        Public Sub New()
            InitializeComponent()
            ' Each calendar gets its own list; the metadata default would be shared by all.
            Me.SetCurrentValue(AppointmentsProperty, New ObservableCollection(Of Appointment))
            ' 1000 ms, so the appointment list is refreshed one second after its last size change.
            Me.m_Timer.Interval = 1000
        End Sub

#End Region

#Region "Eventhandler"

        ''' <summary>
        ''' The first build happens once the control is loaded and the grid has a height, and it
        ''' selects today.
        ''' </summary>
        Private Sub Calendar_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
            Me.BuildMonthView(True, Now)
        End Sub

#End Region

#Region "Subs"

        ''' <summary>
        ''' Rebuilds the month grid in two passes: the six weeks of day cells first, then the
        ''' appointment bars. The first pass also refills m_DayAppointments and reserves each week's
        ''' header row, so the second pass can only place bars below it. When the grid is rebuilt
        ''' and the selected date is among the shown days, that day cell is selected through
        ''' UpdateSelection at the end.
        ''' </summary>
        Private Sub BuildMonthView(ByVal Force As Boolean, Optional selectDate As Date? = Nothing)
            Try
                Dim daySelectedItem As CalendarDayItem = Nothing
                ' CreateRowDefinitions is the left operand of OrElse, so it always runs and the
                ' row layout is recomputed even when Force is True. Swapping the operands would
                ' skip it on forced builds.
                If Me.CreateRowDefinitions = True OrElse Force = True Then
                    Me.grdCalendar.Children.Clear()
                    m_DayItems.Clear()
                    Me.m_OccupiedCells.Clear()
                    ' selectDate changes the selection only when it is given; the navigation
                    ' handlers pass none and keep the current SelectedDate.
                    If selectDate.HasValue Then
                        Me.SelectedDate = selectDate
                    End If
                    ' Steps back from the 1st to the Monday on or before it. If the 1st is a
                    ' Wednesday, two steps back give the first cell.
                    Dim dayStart As Date = New Date(Me.Year, Me.Month, 1)
                    Do While dayStart.DayOfWeek <> DayOfWeek.Monday
                        dayStart = dayStart.AddDays(-1)
                    Loop
                    Dim StartDate = dayStart
                    ' 42 cells are 6 weeks × 7 days, so MaxDate is 41 days after the first Monday.
                    If StartDate <> MinDate Then
                        MinDate = StartDate
                        MaxDate = MinDate.AddDays(41)
                    End If
                    ' The number of grid rows per week band. With 18 rows from
                    ' CreateRowDefinitions, each week spans 3 rows and the loops visit r = 0, 3,
                    ' 6, 9, 12, 15.
                    Dim rowSpan As Double = m_RowCount / 6
                    Me.grdCalendar.Children.Clear()
                    m_DayItems.Clear()
                    Me.m_OccupiedCells.Clear()
                    ' Cleared here so that the Add calls below never meet a day key left from the
                    ' previous build.
                    m_DayAppointments.Clear()
                    ' A local lookup from date to cell, used by the second pass to hand each cell
                    ' its appointments.
                    Dim dayItems As New Dictionary(Of Date, CalendarDayItem)
                    For r As Integer = 0 To Me.m_RowCount - 1 Step rowSpan
                        For c As Integer = 0 To 6
                            m_DayAppointments.Add(dayStart, New List(Of Appointment))
                            Dim newItem As New CalendarDayItem With {.Calendar = Me, .Day = dayStart}
                            ' Days spilling in from the previous or next month get the inactive
                            ' font and border brushes.
                            newItem.Foreground = If(dayStart.Month = Me.Month, Me.ActiveFontBrush, Me.InActiveFontBrush)
                            newItem.BorderBrush = If(dayStart.Month = Me.Month, Me.ActiveDayBrush, Me.InActiveDayBrush)
                            newItem.BorderThickness = New Thickness(1)
                            Grid.SetRow(newItem, r)
                            ' The day cell covers its whole week band; appointment bars are later
                            ' layered over the rows below its header.
                            Grid.SetRowSpan(newItem, rowSpan)
                            Grid.SetColumn(newItem, c)
                            Me.grdCalendar.Children.Add(newItem)
                            Me.m_DayItems.Add(newItem)
                            dayItems.Add(newItem.Day, newItem)
                            ' Reserves the band's first row in this column, which is the 26 px
                            ' header row when a week has several rows, so bars start one row
                            ' lower.
                            Me.m_OccupiedCells.Add(String.Format("{0};{1}", c, r))
                            dayStart = dayStart.AddDays(1)
                            ' dayStart has already advanced at this point, which is why
                            ' newItem.Day is compared. Only the date part of SelectedDate counts.
                            If Me.SelectedDate.HasValue = True AndAlso newItem.Day = Me.SelectedDate.Value.Date Then
                                daySelectedItem = newItem
                            End If
                        Next
                    Next
                    ' Restarts from the first shown Monday for the appointment pass, which walks
                    ' the same cells in the same order.
                    dayStart = StartDate
                    For r As Integer = 0 To Me.m_RowCount - 1 Step rowSpan
                        ' The last grid row of this week band. For r = 3 and rowSpan = 3 this is
                        ' 5, so bars may use rows 4 and 5.
                        Dim adjustedRowSpan As Double = r + rowSpan - 1
                        For c As Integer = 0 To 6
                            If Not Me.Appointments Is Nothing Then
                                ' Appointments are matched to a day by start date only. A
                                ' multi-day appointment lands in the list of its first day and is
                                ' drawn across the later days as a span. The deferred query is
                                ' re-run by each ToList and by the For Each.
                                Dim dayApps = From tApp In Me.Appointments Select tApp Where tApp.StartDate.Date = dayStart
                                dayItems(dayStart).Appointments = dayApps.ToList
                                m_DayAppointments(dayStart).AddRange(dayApps.ToList)
                                For Each app In dayApps
                                    ' Tries the row just below the header first, then moves down
                                    ' past rows that earlier bars have already taken in this
                                    ' column.
                                    Dim newRow As Integer = r + 1
                                    Dim newItem As New AppointmentItem With {.Calendar = Me}
                                    newItem.DataContext = app
                                    Do While m_OccupiedCells.Contains(String.Format("{0};{1}", c, newRow)) = True
                                        newRow += 1
                                    Loop
                                    ' Leaving the For Each gives this day's remaining appointments
                                    ' no bar, although they stay in the day's lists.
                                    If newRow > adjustedRowSpan Then
                                        'Kein Platz Frei
                                        Exit For
                                    End If
                                    Grid.SetRow(newItem, newRow)
                                    Grid.SetColumn(newItem, c)
                                    Me.m_OccupiedCells.Add(String.Format("{0};{1}", c, newRow))
                                    Dim compDate As Date = dayStart
                                    Dim newColumn As Integer = c
                                    Dim colSpan As Integer = 1
                                    ' Extends the bar by one column per extra day until the end
                                    ' date. For example, an appointment from Saturday (c = 5) to
                                    ' Tuesday spans columns 5 and 6, then wraps to a second bar in
                                    ' columns 0 and 1 of the next band.
                                    Do While compDate < app.EndDate.Date
                                        compDate = compDate.AddDays(1)
                                        newColumn += 1
                                        colSpan += 1
                                        ' Cells are reserved only inside the week. Column 7 does
                                        ' not exist and triggers the wrap below.
                                        If newColumn < 7 Then
                                            Grid.SetColumnSpan(newItem, colSpan)
                                            Me.m_OccupiedCells.Add(String.Format("{0};{1}", newColumn, newRow))
                                        End If
                                        ' Wrap: the finished piece is added, and a new bar for the
                                        ' same appointment starts at column 0, in the same
                                        ' relative row of the next week band.
                                        If newColumn = 7 Then
                                            Me.grdCalendar.Children.Add(newItem)
                                            newColumn = 0
                                            colSpan = 1
                                            newRow += rowSpan
                                            newItem = New AppointmentItem With {.Calendar = Me}
                                            newItem.DataContext = app
                                            Grid.SetRow(newItem, newRow)
                                            Grid.SetColumn(newItem, newColumn)
                                            Me.m_OccupiedCells.Add(String.Format("{0};{1}", newColumn, newRow))
                                        End If
                                    Loop
                                    ' Adds the last piece of the bar, or its only piece.
                                    Me.grdCalendar.Children.Add(newItem)
                                Next
                            End If
                            dayStart = dayStart.AddDays(1)
                        Next
                    Next
                End If
                ' Runs after all the cells exist, so UpdateSelection can clear the other days'
                ' selection and raise SelectedDayChanged for the rebuilt grid.
                If Not daySelectedItem Is Nothing Then
                    daySelectedItem.IsSelected = True
                    Me.UpdateSelection(daySelectedItem, Nothing)
                End If
            Catch ex As Exception
                ' Errors during layout are logged, and the grid is left as far as the build got.
                LogHandler.LogError(GetType(Calendar), ex.Message, ex)
            End Try
        End Sub
        ''' <summary>
        ''' Splits the grid height into six week bands and returns True only when the total row
        ''' count changes. It finds the largest number of rows per week that still leaves each row
        ''' taller than MinRowHeight. With 600 px and 26, two rows give 50 px, three give 33.3 and
        ''' four give 25, so the loop stops at four and steps back to three, making 18 rows.
        ''' </summary>
        Private Function CreateRowDefinitions() As Boolean
            Dim availableHeight = grdCalendar.ActualHeight
            Dim rowHeight As Integer = 2
            ' The count starts at 2 and the loop only raises it, so after the step back there is
            ' at least 1 row per week, even with zero height.
            Do While (availableHeight / (rowHeight * 6) > MinRowHeight)
                rowHeight += 1
            Loop
            rowHeight -= 1
            Dim newItemCount As Integer = rowHeight * 6
            If newItemCount <> Me.m_RowCount Then
                Me.grdCalendar.RowDefinitions.Clear()
                For c As Integer = 1 To 6
                    ' A single row per week is a star row holding only the day cell. With more
                    ' rows, the first is a fixed 26 px header and the rest share the remaining
                    ' height.
                    If rowHeight = 1 Then
                        Me.grdCalendar.RowDefinitions.Add(New RowDefinition With {.Height = New GridLength(1, GridUnitType.Star)})
                    Else
                        For r As Integer = 1 To rowHeight
                            If r = 1 Then
                                Me.grdCalendar.RowDefinitions.Add(New RowDefinition With {.Height = New GridLength(26, GridUnitType.Pixel)})
                            Else
                                Me.grdCalendar.RowDefinitions.Add(New RowDefinition With {.Height = New GridLength(1, GridUnitType.Star)})
                            End If
                        Next
                    End If
                Next
                ' BuildMonthView derives the rows per week from this value, so it is updated
                ' before the caller lays out any cells.
                Me.m_RowCount = newItemCount
                Return True
            Else
                Return False
            End If
        End Function

#End Region

#Region "EventHandler"

        Private Sub cmdPrev_Click(sender As Object, e As RoutedEventArgs)

        End Sub

        Private Sub cmdNext_Click(sender As Object, e As RoutedEventArgs)

        End Sub

        ''' <summary>
        ''' Moves back one month, rolling January to December of the previous year, and forces a
        ''' rebuild without changing the selected date.
        ''' </summary>
        Private Sub cmdPrev_MouseDown(sender As Object, e As MouseButtonEventArgs)
            If Me.Month = 1 Then
                Me.Month = 12
                Me.Year -= 1
            Else
                Me.Month -= 1
            End If
            Me.BuildMonthView(True)
        End Sub

        ''' <summary>
        ''' Moves forward one month, rolling December to January of the next year, and forces a
        ''' rebuild.
        ''' </summary>
        Private Sub cmdNext_MouseDown(sender As Object, e As MouseButtonEventArgs)
            If Me.Month = 12 Then
                Me.Month = 1
                Me.Year += 1
            Else
                Me.Month += 1
            End If
            Me.BuildMonthView(True)
        End Sub

        ''' <summary>
        ''' Jumps to the current month and selects today.
        ''' </summary>
        Private Sub cmdToday_Click(sender As Object, e As RoutedEventArgs)
            Me.Month = Now.Month
            Me.Year = Now.Year
            Me.BuildMonthView(True, Now)
        End Sub

        ''' <summary>
        ''' A left click on the selected-day text brings the month that contains SelectedDate back
        ''' into view.
        ''' </summary>
        Private Sub txtSelectedDay_MouseDown(sender As Object, e As MouseButtonEventArgs)
            If e.ChangedButton = MouseButton.Left Then
                If Not Me.SelectedDate Is Nothing Then
                    Me.Month = Me.SelectedDate.Value.Month
                    Me.Year = Me.SelectedDate.Value.Year
                    Me.BuildMonthView(True)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Stopping first makes the timer fire once per burst of size changes. Refreshing the
        ''' default view of the list's items makes the list re-lay out its entries; any failure is
        ''' ignored.
        ''' </summary>
        Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
            Try
                Me.m_Timer.Stop()
                Dim tDefaultView = CollectionViewSource.GetDefaultView(Me.lvAppointments.ItemsSource)
                If Not tDefaultView Is Nothing Then
                    tDefaultView.Refresh()
                End If
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Restarting on each resize delays the refresh until resizing has paused for the timer
        ''' interval.
        ''' </summary>
        Private Sub lvAppointments_SizeChanged(sender As Object, e As SizeChangedEventArgs)
            Me.m_Timer.Stop()
            Me.m_Timer.Start()
        End Sub

        ''' <summary>
        ''' Only height affects the rows. Force is False, so the grid is rebuilt only when
        ''' CreateRowDefinitions reports a new row count; small height changes keep the current
        ''' layout.
        ''' </summary>
        Private Sub grdCalendar_SizeChanged(sender As Object, e As SizeChangedEventArgs)
            If e.HeightChanged = True Then
                Me.BuildMonthView(False)
            End If
        End Sub

#End Region

#Region "Events"

        ''' <summary>
        ''' Raised from UpdateSelection after SelectedAppointment, SelectedDate and DetailsSource
        ''' are already set.
        ''' </summary>
        Public Event SelectedAppointmentChanged(sender As Object, e As SelectedAppointmentChangedEventArgs)
        Public Event SelectedDayChanged(sender As Object, e As SelectedDayChangedEventArgs)

#End Region

#Region "Internal SUbs"

        ''' <summary>
        ''' The central selection routine. A day selection clears every appointment's and every
        ''' other day's selection, sets SelectedDate, clears SelectedAppointment, raises
        ''' SelectedDayChanged and shows the day's appointment contents in DetailsSource. An
        ''' appointment selection clears all day cells and the other appointments, selects the
        ''' appointment and its start day, and shows only its content. If both arguments are given,
        ''' both branches run and the appointment branch's values win.
        ''' </summary>
        Friend Sub UpdateSelection(selectedDay As CalendarDayItem, selectedAppointment As Appointment)
            Try
                If Not selectedDay Is Nothing Then
                    If Not Me.Appointments Is Nothing Then
                        For Each app In Me.Appointments
                            app.IsSelected = False
                        Next
                    End If
                    For Each itm In Me.m_DayItems
                        If itm IsNot selectedDay Then itm.IsSelected = False
                    Next
                    Dim prevDate As Date? = Me.SelectedDate
                    Me.SelectedDate = selectedDay.Day
                    Me.SelectedAppointment = Nothing
                    ' SelectedDayAppointments is read after SelectedDate is set, so the event args
                    ' carry the new day's list.
                    Dim tDayArgs As New SelectedDayChangedEventArgs(Me.SelectedDate.Value, Me.SelectedDayAppointments)
                    RaiseEvent SelectedDayChanged(Me, tDayArgs)
                    Me.DetailsSource = (From tApp In Me.SelectedDayAppointments Select tApp.ContentData).ToList
                End If
                If Not selectedAppointment Is Nothing Then
                    For Each itm In Me.m_DayItems
                        itm.IsSelected = False
                    Next
                    If Not Me.Appointments Is Nothing Then
                        For Each itm In Me.Appointments
                            If itm IsNot selectedAppointment Then
                                itm.IsSelected = False
                            End If
                        Next
                    End If

                    Me.SelectedAppointment = selectedAppointment
                    ' The day of the start date, the key SelectedDayAppointments looks up.
                    Me.SelectedDate = selectedAppointment.StartDate.Date
                    Me.DetailsSource = New List(Of Object) From {Me.SelectedAppointment.ContentData}
                    Dim tAppArgs As New SelectedAppointmentChangedEventArgs(selectedAppointment)
                    RaiseEvent SelectedAppointmentChanged(Me, tAppArgs)
                    ' A handler may supply a detail element through the args; it is stored on the
                    ' appointment only when one was set.
                    If Not tAppArgs.DetailItem Is Nothing Then
                        selectedAppointment.Content = tAppArgs.DetailItem
                    End If
                End If
                ' Raised in every case, even when both arguments were Nothing.
                Me.OnPropertyChanged("SelectedDayAppointments")
            Catch ex As Exception
                LogHandler.LogError(GetType(Calendar), ex.Message, ex)
            End Try
        End Sub

#End Region

#Region "Members"

        ''' <summary>
        ''' Total grid rows, six times the rows per week. It is 0 until CreateRowDefinitions first
        ''' runs, so the first comparison there always reports a change.
        ''' </summary>
        Private m_RowCount As Integer = 0
        ''' <summary>
        ''' Cells taken by day headers and appointment bars, stored as "column;row" strings. For
        ''' example, "3;4" is column 3, grid row 4. The set is cleared on each rebuild.
        ''' </summary>
        Private m_OccupiedCells As New HashSet(Of String)

#End Region

#Region "INotify Impl"

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Any exception thrown by a PropertyChanged handler is swallowed here.
        ''' </summary>
        Public Sub OnPropertyChanged(Name As String)
            Try
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(Name))
            Catch ex As Exception
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' Any change of the year control forces a rebuild with the current Month and Year.
        ''' </summary>
        Private Sub iudYear_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double?)) Handles iudYear.ValueChanged
            Me.BuildMonthView(True)
        End Sub
    End Class
End Namespace
