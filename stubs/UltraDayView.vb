' Stand-in for Infragistics' WinForms controls, not the controls themselves: a plain replacement
' written from this repository's callers alone, so that both calendar test programs build and run.

Namespace Global.Infragistics.Win.UltraWinSchedule

    ''' <summary>
    ''' The selected days (else the active day), a column for each visible owner within each day,
    ''' and a row for each time slot from the first visible one down. Appointments inside one day
    ''' stand in their slots, longer ones in the all-day strip above them.
    ''' </summary>
    Public Class UltraDayView
        Inherits CalendarViewBase

        Private Const RulerWidth As Integer = 48
        Private Const HeaderHeight As Integer = 2 * LineHeight
        Private Const SlotHeight As Integer = 30

        Private ReadOnly _scrollBar As New VScrollBar With {.Dock = DockStyle.Right}
        Private _firstSlot As Integer
        ' Each column's day and owner and where it lies, and the top of the slots.
        Private ReadOnly _columns As New List(Of (Day As Date, Owner As Owner, Rect As Rectangle))
        Private _slotsTop As Integer

        Public Event BeforeAppointmentEdited As EventHandler(Of CancelableAppointmentEventArgs)

        Public Sub New()
            Controls.Add(_scrollBar)
            AddHandler _scrollBar.ValueChanged, Sub() If _scrollBar.Value <> _firstSlot Then FirstVisibleTimeSlot = New TimeSlot(Date.MinValue.AddMinutes(TimeSlotInterval * _scrollBar.Value))
        End Sub

        Public Property GroupingStyle As DayViewGroupingStyle

        Public Property TimeSlotInterval As TimeSlotInterval = TimeSlotInterval.SixtyMinutes

        ''' <summary>
        ''' This property is kept and changes nothing here: no click-to-add prompt is ever drawn,
        ''' though Infragistics shows one on the day view when it is on.
        ''' </summary>
        Public Property ShowClickToAddIndicator As DefaultableBoolean

        Private ReadOnly Property SlotsPerDay As Integer
            Get
                Return 1440 \ TimeSlotInterval
            End Get
        End Property

        ''' <summary>
        ''' The slot holding the time.
        ''' </summary>
        Public Function GetTimeSlotFromTime(time As Date) As TimeSlot
            Return New TimeSlot(time.Date.AddMinutes(CInt(Math.Floor(time.TimeOfDay.TotalMinutes / TimeSlotInterval)) * TimeSlotInterval))
        End Function

        ''' <summary>
        ''' The slot drawn at the top; only its time of day counts.
        ''' </summary>
        Public Property FirstVisibleTimeSlot As TimeSlot
            Get
                Return New TimeSlot(CalendarInfo.ActiveDay.AddMinutes(TimeSlotInterval * _firstSlot))
            End Get
            Set(value As TimeSlot)
                _firstSlot = Math.Min(SlotsPerDay - 1, CInt(value.StartTime.TimeOfDay.TotalMinutes) \ TimeSlotInterval)
                PerformLayout()
            End Set
        End Property

        Friend Overrides Function EditCancelled() As Boolean
            Dim args As New CancelableAppointmentEventArgs
            RaiseEvent BeforeAppointmentEdited(Me, args)
            Return args.Cancel
        End Function

        ''' <summary>
        ''' Only the bottom five pixels of an appointment inside one day grab its end, so a drag can
        ''' change its end but never its start, and all-day strip items cannot be resized at all;
        ''' the Infragistics day view also resizes from the top edge.
        ''' </summary>
        Friend Overrides Function IsEndEdge(element As UIElement, point As Point) As Boolean
            Return TypeOf element Is DayView.AppointmentUIElement AndAlso point.Y >= element.Rect.Bottom - 5
        End Function

        Friend Overrides Function DateTimeFromPoint(point As Point) As Date?
            For Each column In _columns
                If point.X >= column.Rect.Left AndAlso point.X < column.Rect.Right Then
                    If point.Y >= _slotsTop Then Return column.Day.AddMinutes(TimeSlotInterval * (_firstSlot + (point.Y - _slotsTop) \ SlotHeight))
                    If point.Y >= HeaderHeight Then Return column.Day
                End If
            Next
            Return Nothing
        End Function

        Protected Overrides Sub BuildElements(root As UIElement, info As UltraCalendarInfo)
            Dim days As New List(Of Date)
            For Each range As DateRange In info.SelectedDateRanges
                For day As Integer = 0 To CInt((range.EndDate - range.StartDate).TotalDays)
                    days.Add(range.StartDate.AddDays(day))
                Next
            Next
            If days.Count = 0 Then days.Add(info.ActiveDay)
            Dim owners As List(Of Owner) = info.VisibleOwners()
            Dim groups As New List(Of (Day As Date, Owner As Owner))
            For Each day As Date In days
                For Each owner As Owner In owners
                    groups.Add((day, owner))
                Next
            Next
            If GroupingStyle = DayViewGroupingStyle.VerticalGrouping Then groups = groups.OrderBy(Function(g) owners.IndexOf(g.Owner)).ToList()

            ' Appointments inside one day stand in the slots, the others in the all-day strip.
            Dim insideOneDay As Func(Of Appointment, Boolean) = Function(a) a.StartDateTime.Date = a.EndDateTime.AddTicks(-1).Date
            Dim allDay = groups.Select(Function(g) info.AppointmentsOf(g.Owner, g.Day, g.Day.AddDays(1)).Where(Function(a) Not insideOneDay(a)).ToList()).ToList()
            _slotsTop = HeaderHeight + LineHeight * allDay.Select(Function(l) l.Count).DefaultIfEmpty(0).Max()
            Dim rows As Integer = Math.Max(1, (ClientSize.Height - _slotsTop) \ SlotHeight)
            ' Any slot may come first, the last one too, with blank rows below it.
            _scrollBar.Maximum = SlotsPerDay + rows - 2
            _scrollBar.LargeChange = rows
            _scrollBar.Value = _firstSlot
            rows = Math.Min(rows, SlotsPerDay - _firstSlot)
            For row As Integer = 0 To rows - 1
                root.Add(New UIElement(New Rectangle(0, _slotsTop + row * SlotHeight, RulerWidth, SlotHeight), Nothing, Date.MinValue.AddMinutes(TimeSlotInterval * (_firstSlot + row)).ToString("t")))
            Next

            _columns.Clear()
            Dim width As Integer = (ClientSize.Width - _scrollBar.Width - RulerWidth) \ Math.Max(1, groups.Count)
            For i As Integer = 0 To groups.Count - 1
                Dim day As Date = groups(i).Day
                Dim x As Integer = RulerWidth + i * width
                root.Add(New UIElement(New Rectangle(x, 0, width, HeaderHeight), Nothing, day.ToString("ddd d MMM") & vbCrLf & groups(i).Owner.Name))
                For row As Integer = 0 To allDay(i).Count - 1
                    root.Add(New DayView.AllDayEventUIElement(New Rectangle(x, HeaderHeight + row * LineHeight, width, LineHeight), allDay(i)(row)))
                Next
                Dim column As UIElement = root.Add(New UIElement(Rectangle.FromLTRB(x, _slotsTop, x + width, ClientSize.Height)))
                _columns.Add((day, groups(i).Owner, column.Rect))
                For row As Integer = 0 To rows - 1
                    column.Add(New UIElement(New Rectangle(x, _slotsTop + row * SlotHeight, width, SlotHeight), Nothing, String.Empty))
                Next
                Dim timed As List(Of Appointment) = info.AppointmentsOf(groups(i).Owner, day, day.AddDays(1)).Where(insideOneDay).ToList()
                Dim lane() As Integer = Lanes(timed)
                Dim laneWidth As Integer = width \ (lane.DefaultIfEmpty(0).Max() + 1)
                Dim firstTime As Date = day.AddMinutes(TimeSlotInterval * _firstSlot)
                For j As Integer = 0 To timed.Count - 1
                    Dim top As Integer = _slotsTop + CInt((timed(j).StartDateTime - firstTime).TotalMinutes * SlotHeight / TimeSlotInterval)
                    Dim bottom As Integer = _slotsTop + CInt((timed(j).EndDateTime - firstTime).TotalMinutes * SlotHeight / TimeSlotInterval)
                    Dim shown As Rectangle = Rectangle.Intersect(Rectangle.FromLTRB(x + 6 + lane(j) * laneWidth, top, x + (lane(j) + 1) * laneWidth - 2, bottom), column.Rect)
                    If shown.Height > 0 Then column.Add(New DayView.AppointmentUIElement(shown, timed(j)))
                Next
            Next
        End Sub

    End Class

End Namespace
