' Stand-in for Infragistics' WinForms controls, not the controls themselves: a plain replacement
' written from this repository's callers alone, so that both calendar test programs build and run.

Namespace Global.Infragistics.Win.UltraWinSchedule

    ''' <summary>
    ''' What the four schedule views share: the calendar they show, their element tree and its
    ''' painting, and the mouse: pressing selects, dragging moves or resizes, double-clicking edits.
    ''' </summary>
    Public MustInherit Class CalendarViewBase
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>
        ''' The height of a line of text in a view.
        ''' </summary>
        Friend Const LineHeight As Integer = 18

        Private _calendarInfo As UltraCalendarInfo
        Private _root As UIElement
        ' The press that may start a drag: where it was, the date and time under it, and the
        ' appointment whose end it grabbed, if any.
        Private _pressPoint As Point?
        Private _pressTime As Date?
        Private _resized As Appointment
        Private _resizedEnd As Date
        Private _dragging As Boolean
        Private _allowCopy As Boolean

        Public Event AppointmentsDragging As EventHandler(Of AppointmentsDraggingEventArgs)
        Public Event AppointmentsDragDrop As EventHandler(Of AppointmentsDragDropEventArgs)
        Public Event AfterAppointmentsMoved As EventHandler(Of AfterAppointmentsMovedEventArgs)
        Public Event AppointmentsDragComplete As EventHandler(Of AppointmentsDragCompleteEventArgs)
        Public Event AppointmentResizing As EventHandler(Of AppointmentResizingEventArgs)
        Public Event AppointmentResized As EventHandler(Of AppointmentResizedEventArgs)
        Public Event AfterAppointmentResized As EventHandler(Of AppointmentEventArgs)
        Public Event BeforeAppointmentEdit As EventHandler(Of BeforeAppointmentEditEventArgs)

        Protected Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        Public Property CalendarInfo As UltraCalendarInfo
            Get
                Return _calendarInfo
            End Get
            Set(value As UltraCalendarInfo)
                If _calendarInfo IsNot Nothing Then RemoveHandler _calendarInfo.Changed, AddressOf OnCalendarChanged
                _calendarInfo = value
                If _calendarInfo IsNot Nothing Then AddHandler _calendarInfo.Changed, AddressOf OnCalendarChanged
                Rebuild()
            End Set
        End Property

        Public Property CalendarLook As UltraCalendarLook

        ''' <summary>
        ''' The element that covers the view, holding all the others.
        ''' </summary>
        Public ReadOnly Property UIElement As UIElement
            Get
                If _root Is Nothing Then Rebuild()
                Return _root
            End Get
        End Property

        ''' <summary>
        ''' Lays out what the view shows inside the root element.
        ''' </summary>
        Protected MustOverride Sub BuildElements(root As UIElement, info As UltraCalendarInfo)

        ''' <summary>
        ''' The date and time under the point, to the view's step (slot, column or day), else
        ''' Nothing.
        ''' </summary>
        Friend MustOverride Function DateTimeFromPoint(point As Point) As Date?

        ''' <summary>
        ''' Whether a press at the point on the appointment's element grabs the appointment's end.
        ''' </summary>
        Friend Overridable Function IsEndEdge(element As UIElement, point As Point) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Raises the view's event before an appointment is edited; whether a handler cancelled it.
        ''' </summary>
        Friend Overridable Function EditCancelled() As Boolean
            Dim args As New BeforeAppointmentEditEventArgs
            RaiseEvent BeforeAppointmentEdit(Me, args)
            Return args.Cancel
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' The appointment under the point, else Nothing.
        ''' </summary>
        Public Function GetAppointmentFromPoint(point As Point) As Appointment
            Dim element As UIElement = AppointmentElementFromPoint(point)
            Return If(element Is Nothing, Nothing, DirectCast(element.SelectableItem, Appointment))
        End Function

        Private Function AppointmentElementFromPoint(point As Point) As UIElement
            Dim element As UIElement = UIElement.ElementFromPoint(point)
            While element IsNot Nothing AndAlso Not TypeOf element.SelectableItem Is Appointment
                element = element.Parent
            End While
            Return element
        End Function

        ''' <summary>
        ''' The first day of the week holding the day.
        ''' </summary>
        Friend Shared Function WeekStart(day As Date) As Date
            Dim first As DayOfWeek = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek
            Return day.Date.AddDays(-((7 + day.DayOfWeek - first) Mod 7))
        End Function

        ''' <summary>
        ''' Gives each appointment, earliest first, the first lane free at its start, so that
        ''' overlapping ones stand apart.
        ''' </summary>
        Friend Shared Function Lanes(appointments As List(Of Appointment)) As Integer()
            Dim laneEnds As New List(Of Date)
            Dim lane(appointments.Count - 1) As Integer
            For i As Integer = 0 To appointments.Count - 1
                Dim start As Date = appointments(i).StartDateTime
                lane(i) = laneEnds.FindIndex(Function(laneEnd) laneEnd <= start)
                If lane(i) < 0 Then
                    lane(i) = laneEnds.Count
                    laneEnds.Add(Nothing)
                End If
                laneEnds(lane(i)) = appointments(i).EndDateTime
            Next
            Return lane
        End Function

        ''' <summary>
        ''' Lists the appointments of a day, a line each, below the day cell's caption.
        ''' </summary>
        Friend Shared Sub ListAppointments(cell As UIElement, info As UltraCalendarInfo, day As Date)
            Dim top As Integer = cell.Rect.Top + LineHeight
            For Each owner As Owner In info.VisibleOwners()
                For Each appointment As Appointment In info.AppointmentsOf(owner, day, day.AddDays(1))
                    If top + LineHeight > cell.Rect.Bottom Then Return
                    cell.Add(New UIElement(New Rectangle(cell.Rect.X + 2, top, cell.Rect.Width - 4, LineHeight - 1), appointment, appointment.StartDateTime.ToString("t") & " " & appointment.Subject))
                    top += LineHeight
                Next
            Next
        End Sub

        Private Sub OnCalendarChanged(sender As Object, e As EventArgs)
            Rebuild()
        End Sub

        Private Sub Rebuild()
            _root = New UIElement(ClientRectangle)
            If _calendarInfo IsNot Nothing AndAlso ClientSize.Width > 0 AndAlso ClientSize.Height > 0 Then
                BuildElements(_root, _calendarInfo)
                Colour(_root)
            End If
            Invalidate()
        End Sub

        ''' <summary>
        ''' Fills the appointments' elements, the selected ones darker.
        ''' </summary>
        Private Sub Colour(element As UIElement)
            If TypeOf element.SelectableItem Is Appointment Then
                element.BackColor = If(_calendarInfo.SelectedAppointments.Contains(DirectCast(element.SelectableItem, Appointment)), Color.LightSkyBlue, Color.LightYellow)
            End If
            For Each child As UIElement In element.ChildElements
                Colour(child)
            Next
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Rebuild()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            UIElement.Draw(e.Graphics, Font)
        End Sub

        ''' <summary>
        ''' A press on an appointment selects it (Ctrl adds it to the selection) and may start a
        ''' drag; one on a week number selects that week, one on a day that day.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            If _calendarInfo IsNot Nothing AndAlso e.Button = MouseButtons.Left Then
                Dim element As UIElement = AppointmentElementFromPoint(e.Location)
                Dim week As Week = TryCast(UIElement.ElementFromPoint(e.Location)?.SelectableItem, Week)
                _pressTime = DateTimeFromPoint(e.Location)
                If element IsNot Nothing Then
                    Dim appointment As Appointment = DirectCast(element.SelectableItem, Appointment)
                    If Not _calendarInfo.SelectedAppointments.Contains(appointment) Then
                        If (ModifierKeys And Keys.Control) = 0 Then _calendarInfo.SelectedAppointments.Clear()
                        _calendarInfo.SelectedAppointments.Add(appointment)
                    End If
                    _pressPoint = e.Location
                    _resized = If(IsEndEdge(element, e.Location), appointment, Nothing)
                    _resizedEnd = appointment.EndDateTime
                ElseIf week IsNot Nothing Then
                    _calendarInfo.SelectDays(week.FirstDay, week.FirstDay.AddDays(6))
                ElseIf _pressTime.HasValue Then
                    _calendarInfo.SelectedAppointments.Clear()
                    _calendarInfo.SelectDays(_pressTime.Value, _pressTime.Value)
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>
        ''' How far the mouse has moved the press's date and time, else Nothing.
        ''' </summary>
        Private Function Offset(point As Point) As TimeSpan?
            Dim here As Date? = DateTimeFromPoint(point)
            If Not here.HasValue OrElse Not _pressTime.HasValue Then Return Nothing
            Return here.Value - _pressTime.Value
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If Not _pressPoint.HasValue OrElse e.Button <> MouseButtons.Left Then Return
            If Not _dragging AndAlso Math.Abs(e.X - _pressPoint.Value.X) + Math.Abs(e.Y - _pressPoint.Value.Y) < 4 Then Return
            _dragging = True
            If _resized Is Nothing Then
                Dim args As New AppointmentsDraggingEventArgs
                RaiseEvent AppointmentsDragging(Me, args)
                _allowCopy = args.AllowCopy
                Return
            End If
            Dim offsetNow As TimeSpan? = Offset(e.Location)
            If Not offsetNow.HasValue Then Return
            Dim newEnd As Date = _resizedEnd + offsetNow.Value
            If newEnd > _resized.StartDateTime AndAlso newEnd <> _resized.EndDateTime Then
                _resized.EndDateTime = newEnd
                RaiseEvent AppointmentResizing(Me, New AppointmentResizingEventArgs)
                _calendarInfo.OnChanged()
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            If _dragging AndAlso _resized IsNot Nothing Then
                RaiseEvent AppointmentResized(Me, New AppointmentResizedEventArgs)
                RaiseEvent AfterAppointmentResized(Me, New AppointmentEventArgs)
            ElseIf _dragging Then
                Drop(Offset(e.Location))
            End If
            _pressPoint = Nothing
            _dragging = False
            _resized = Nothing
            MyBase.OnMouseUp(e)
        End Sub

        ''' <summary>
        ''' Moves the selected appointments by the offset dropped, or copies them there when Ctrl
        ''' is held and the dragging handlers left AllowCopy on. Dropped outside the days shown,
        ''' nothing happens.
        ''' </summary>
        Private Sub Drop(dropOffset As TimeSpan?)
            If Not dropOffset.HasValue Then Return
            Dim dragged As New List(Of Appointment)(_calendarInfo.SelectedAppointments)
            RaiseEvent AppointmentsDragDrop(Me, New AppointmentsDragDropEventArgs(dragged))
            Dim copy As Boolean = _allowCopy AndAlso (ModifierKeys And Keys.Control) = Keys.Control
            For Each appointment As Appointment In dragged
                If copy Then
                    appointment = New Appointment(appointment.StartDateTime, appointment.EndDateTime) With {.Subject = appointment.Subject, .Description = appointment.Description, .Owner = appointment.Owner}
                    _calendarInfo.Appointments.Add(appointment)
                End If
                appointment.StartDateTime += dropOffset.Value
                appointment.EndDateTime += dropOffset.Value
            Next
            _calendarInfo.OnChanged()
            RaiseEvent AfterAppointmentsMoved(Me, New AfterAppointmentsMovedEventArgs)
            RaiseEvent AppointmentsDragComplete(Me, New AppointmentsDragCompleteEventArgs)
        End Sub

        ''' <summary>
        ''' A double-click on an appointment edits its Subject in place unless the view's
        ''' before-edit handlers cancel it.
        ''' </summary>
        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            Dim element As UIElement = AppointmentElementFromPoint(e.Location)
            If element IsNot Nothing AndAlso Not EditCancelled() Then
                Dim appointment As Appointment = DirectCast(element.SelectableItem, Appointment)
                Dim editor As New TextBox With {.Bounds = element.Rect, .Text = appointment.Subject}
                AddHandler editor.KeyDown, Sub(sender, key) If key.KeyCode = Keys.Enter Then Focus()
                AddHandler editor.Leave, Sub()
                                             appointment.Subject = editor.Text
                                             Controls.Remove(editor)
                                             _calendarInfo.OnChanged()
                                         End Sub
                Controls.Add(editor)
                editor.Focus()
            End If
            MyBase.OnMouseDoubleClick(e)
        End Sub

    End Class

End Namespace

Namespace Global.Infragistics.Win.UltraWinSchedule.DayView

    ''' <summary>
    ''' An appointment inside one day, in its owner's column and time slots.
    ''' </summary>
    Public Class AppointmentUIElement
        Inherits UIElement

        Friend Sub New(rect As Rectangle, appointment As Appointment)
            MyBase.New(rect, appointment, appointment.Subject)
        End Sub

    End Class

    ''' <summary>
    ''' An appointment longer than one day, in the all-day strip above the time slots.
    ''' </summary>
    Public Class AllDayEventUIElement
        Inherits UIElement

        Friend Sub New(rect As Rectangle, appointment As Appointment)
            MyBase.New(rect, appointment, appointment.Subject)
        End Sub

    End Class

End Namespace

Namespace Global.Infragistics.Win.UltraWinSchedule.WeekView

    ''' <summary>
    ''' The Week View's days.
    ''' </summary>
    Public Class WeekAreaUIElement
        Inherits UIElement

        Friend Sub New(rect As Rectangle)
            MyBase.New(rect)
        End Sub

    End Class

End Namespace

Namespace Global.Infragistics.Win.UltraWinSchedule.MonthViewSingle

    ''' <summary>
    ''' The Month View's day cells.
    ''' </summary>
    Public Class MonthAreaUIElement
        Inherits UIElement

        Friend Sub New(rect As Rectangle)
            MyBase.New(rect)
        End Sub

    End Class

    ''' <summary>
    ''' The strip left of the Month View's days, holding the week numbers.
    ''' </summary>
    Public Class PreWeekAreaUIElement
        Inherits UIElement

        Friend Sub New(rect As Rectangle)
            MyBase.New(rect)
        End Sub

    End Class

    Public Class WeekNumberUIElement
        Inherits UIElement

        Friend Sub New(rect As Rectangle, week As Week)
            MyBase.New(rect, week, Globalization.CultureInfo.CurrentCulture.Calendar.GetWeekOfYear(week.FirstDay, Globalization.CalendarWeekRule.FirstDay, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek).ToString())
        End Sub

    End Class

End Namespace
