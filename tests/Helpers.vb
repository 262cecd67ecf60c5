Imports System.Reflection
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinSchedule

' The forms share one X display and message loop, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the form as the program starts it for each test, and closes it after.
''' </summary>
Public MustInherit Class FormTests(Of T As {Form, New})
    Implements IDisposable

    Protected ReadOnly _form As T = Open(Of T)()

    Public Sub Dispose() Implements IDisposable.Dispose
        _form.Dispose()
    End Sub

End Class

''' <summary>
''' Opens the programs' forms as they start, finds their controls by designer name, drives the
''' views through their mouse handling, and the checks that both programs' jobs share.
''' </summary>
Module Helpers

    Public ReadOnly TargetDate As Date = #12/21/2012#

    Function Open(Of T As {Form, New})() As T
        Dim form As New T
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Runs the action with the thread's culture set to the named one, then puts it back.
    ''' </summary>
    Sub InCulture(name As String, action As Action)
        Dim current As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(name)
        Try
            action()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = current
        End Try
    End Sub

    ''' <summary>
    ''' As CheckStart, for a form opened under Arabic (Saudi Arabia), whose months are not English.
    ''' </summary>
    Sub CheckStartInArabic(Of T As {Form, New})(dayViewName As String)
        InCulture("ar-SA", Sub()
                               Using form As T = Open(Of T)()
                                   CheckStart(form, dayViewName)
                               End Using
                           End Sub)
    End Sub

    Function Find(Of T As Control)(form As Form, name As String) As T
        Return DirectCast(form.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' The first element, depth first, that the test accepts, else Nothing.
    ''' </summary>
    Function FindElement(element As UIElement, test As Func(Of UIElement, Boolean)) As UIElement
        If test(element) Then Return element
        For Each child As UIElement In element.ChildElements
            Dim found As UIElement = FindElement(child, test)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Function AppointmentElement(view As CalendarViewBase, subject As String) As UIElement
        Return FindElement(view.UIElement, Function(e) TypeOf e.SelectableItem Is Appointment AndAlso DirectCast(e.SelectableItem, Appointment).Subject = subject)
    End Function

    Function Subject(view As CalendarViewBase, title As String) As Appointment
        Return view.CalendarInfo.Appointments.Single(Function(a) a.Subject = title)
    End Function

    Function Centre(element As UIElement) As Point
        Return New Point(element.Rect.X + element.Rect.Width \ 2, element.Rect.Y + element.Rect.Height \ 2)
    End Function

    ''' <summary>
    ''' Calls one of the control's protected mouse handlers, as the left button would.
    ''' </summary>
    Sub Mouse(view As Control, handler As String, point As Point)
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(view, {New MouseEventArgs(MouseButtons.Left, 1, point.X, point.Y, 0)})
    End Sub

    ''' <summary>
    ''' Presses at the start, moves through the points and releases at the last.
    ''' </summary>
    Sub Drag(view As Control, start As Point, ParamArray path As Point())
        Mouse(view, "OnMouseDown", start)
        For Each point As Point In path
            Mouse(view, "OnMouseMove", point)
        Next
        Mouse(view, "OnMouseUp", path.Last())
    End Sub

    Sub DoubleClick(view As Control, point As Point)
        Mouse(view, "OnMouseDown", point)
        Mouse(view, "OnMouseUp", point)
        Mouse(view, "OnMouseDown", point)
        Mouse(view, "OnMouseDoubleClick", point)
        Mouse(view, "OnMouseUp", point)
    End Sub

    ''' <summary>
    ''' The event log's rows, each as its cells in the order shown.
    ''' </summary>
    Function LogRows(form As Form) As String()()
        Return Find(Of ListView)(form, "ulvwEvents").Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()).ToArray()
    End Function

    ''' <summary>
    ''' The logged event names, from the last column.
    ''' </summary>
    Function LoggedEvents(form As Form) As String()
        Return LogRows(form).Select(Function(row) row.Last()).ToArray()
    End Function

    Sub CheckStart(form As Form, dayViewName As String)
        Dim dayView As UltraDayView = Find(Of UltraDayView)(form, dayViewName)
        Dim info As UltraCalendarInfo = dayView.CalendarInfo
        Assert.Equal({"Barney Rubble", "Fred Flintstone", "Sylvester Slate"}, info.VisibleOwners().Select(Function(o) o.Name))
        Assert.Equal(12, info.Appointments.Count)
        Dim lodgeTour As Appointment = Subject(dayView, "Lodge Tour")
        Assert.Equal({TargetDate.AddHours(19), TargetDate.AddDays(2).AddHours(10)}, {lodgeTour.StartDateTime, lodgeTour.EndDateTime})
        Assert.Equal("BarneyR", lodgeTour.Owner.Key)
        Assert.Equal(TargetDate.AddHours(8), dayView.FirstVisibleTimeSlot.StartTime)
        Assert.IsType(Of DayView.AllDayEventUIElement)(AppointmentElement(dayView, "Lodge Tour"))
        Assert.IsType(Of DayView.AppointmentUIElement)(AppointmentElement(dayView, "Drive to Work"))
        Assert.Equal({True, False, False, False}, ViewsShown(form))
    End Sub

    ''' <summary>
    ''' Which of the Day, Week, Month and Timeline views are visible.
    ''' </summary>
    Function ViewsShown(form As Form) As Boolean()
        Return {GetType(UltraDayView), GetType(UltraWeekView), GetType(UltraMonthViewSingle), GetType(UltraTimelineView)}.Select(Function(t) AllControls(form).Single(Function(c) t.IsInstanceOfType(c)).Visible).ToArray()
    End Function

    Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Sub CheckSwitchViews(form As Form)
        Dim buttons As String() = {"rbnViewDay", "rbnViewWeek", "rbnViewMonth", "rbnViewTimeline"}
        For Each button As String In {"rbnViewWeek", "rbnViewMonth", "rbnViewTimeline", "rbnViewDay"}
            Find(Of RadioButton)(form, button).PerformClick()
            Assert.Equal(buttons.Select(Function(b) b = button), ViewsShown(form))
        Next
    End Sub

    ''' <summary>
    ''' A press on a timed and on an all-day appointment shows each in the grid and Type box.
    ''' </summary>
    Sub CheckInspect(form As Form, dayViewName As String)
        Dim dayView As UltraDayView = Find(Of UltraDayView)(form, dayViewName)
        For Each title As String In {"Drive to Work", "Lodge Tour"}
            Mouse(dayView, "OnMouseDown", Centre(AppointmentElement(dayView, title)))
            Assert.Same(Subject(dayView, title), Find(Of PropertyGrid)(form, "PropertyGrid1").SelectedObject)
            Assert.Equal("Appointment", Find(Of TextBox)(form, "txtType").Text)
        Next
    End Sub

    ''' <summary>
    ''' Two appointments selected together are dragged two slots down: both move, none is copied,
    ''' and the log holds the expected rows.
    ''' </summary>
    Sub CheckMove(form As Form, dayViewName As String, expected As String())
        Dim dayView As UltraDayView = Find(Of UltraDayView)(form, dayViewName)
        Dim allowCopy As Boolean = True
        AddHandler dayView.AppointmentsDragging, Sub(sender, e) allowCopy = e.AllowCopy
        Dim start As Point = Centre(AppointmentElement(dayView, "Take Bam-Bam to School"))
        Mouse(dayView, "OnMouseDown", start)
        Mouse(dayView, "OnMouseUp", start)
        ' As a press with Ctrl held would.
        dayView.CalendarInfo.SelectedAppointments.Add(Subject(dayView, "Drive to Work"))
        Drag(dayView, start, start + New Size(0, 10), start + New Size(0, 60))
        Assert.Equal(expected, LoggedEvents(form))
        Assert.Equal(TargetDate.AddHours(10), Subject(dayView, "Take Bam-Bam to School").StartDateTime)
        Assert.Equal(TargetDate.AddHours(10), Subject(dayView, "Drive to Work").StartDateTime)
        Assert.Equal(12, dayView.CalendarInfo.Appointments.Count)
        Assert.False(allowCopy)
    End Sub

    ''' <summary>
    ''' Dragging the end of Drive to Work two slots down logs each slot crossed, then the resize.
    ''' </summary>
    Sub CheckResize(form As Form, dayViewName As String)
        Dim dayView As UltraDayView = Find(Of UltraDayView)(form, dayViewName)
        Dim element As UIElement = AppointmentElement(dayView, "Drive to Work")
        Dim edge As New Point(Centre(element).X, element.Rect.Bottom - 2)
        Drag(dayView, edge, edge + New Size(0, 10), edge + New Size(0, 40))
        Assert.Equal({"AppointmentResizing", "AppointmentResizing", "AppointmentResized"}, LoggedEvents(form))
        Assert.Equal(TargetDate.AddHours(11), Subject(dayView, "Drive to Work").EndDateTime)
    End Sub

    ''' <summary>
    ''' A double-click on an appointment opens no editor and changes nothing.
    ''' </summary>
    Sub CheckNoEditor(view As CalendarViewBase, title As String)
        DoubleClick(view, Centre(AppointmentElement(view, title)))
        Assert.Empty(view.Controls.OfType(Of TextBox)())
        Assert.Equal(title, Subject(view, title).Subject)
    End Sub

    ''' <summary>
    ''' In the Week View, a double-click on an appointment keeps the view; one on an empty day
    ''' shows the Day View of that day.
    ''' </summary>
    Sub CheckWeekDoubleClick(form As Form, weekViewName As String, dayViewName As String)
        Find(Of RadioButton)(form, "rbnViewWeek").PerformClick()
        Dim weekView As UltraWeekView = Find(Of UltraWeekView)(form, weekViewName)
        CheckNoEditor(weekView, "Drive to Work")
        Assert.True(weekView.Visible)
        Dim monday As Date = TargetDate.AddDays(-4)
        DoubleClick(weekView, Centre(FindElement(weekView.UIElement, Function(e) e.Text = monday.ToString("ddd d MMM"))))
        Assert.Equal({True, False, False, False}, ViewsShown(form))
        Assert.Equal(monday, Find(Of UltraDayView)(form, dayViewName).FirstVisibleTimeSlot.StartTime.Date)
    End Sub

    ''' <summary>
    ''' In the Month View, a double-click on an appointment keeps the view, one on an empty day
    ''' shows the Day View of that day, and one on a week number the Week View of that week.
    ''' </summary>
    Sub CheckMonthDoubleClick(form As Form, monthViewName As String, weekViewName As String, dayViewName As String)
        Find(Of RadioButton)(form, "rbnViewMonth").PerformClick()
        Dim monthView As UltraMonthViewSingle = Find(Of UltraMonthViewSingle)(form, monthViewName)
        DoubleClick(monthView, Centre(AppointmentElement(monthView, "Lodge Tour")))
        Assert.True(monthView.Visible)
        DoubleClick(monthView, Centre(FindElement(monthView.UIElement, Function(e) e.Text = "12")))
        Assert.Equal({True, False, False, False}, ViewsShown(form))
        Assert.Equal(#12/12/2012#, Find(Of UltraDayView)(form, dayViewName).FirstVisibleTimeSlot.StartTime.Date)

        Find(Of RadioButton)(form, "rbnViewMonth").PerformClick()
        Dim weekStart As Date = CalendarViewBase.WeekStart(#12/5/2012#)
        DoubleClick(monthView, Centre(FindElement(monthView.UIElement, Function(e) TypeOf e.SelectableItem Is Week AndAlso DirectCast(e.SelectableItem, Week).FirstDay = weekStart)))
        Assert.Equal({False, True, False, False}, ViewsShown(form))
        Assert.Equal(weekStart, Find(Of UltraWeekView)(form, weekViewName).DateTimeFromPoint(Point.Empty).Value)
    End Sub

    ''' <summary>
    ''' A day picked in the month calendar on the left is shown in the Day View.
    ''' </summary>
    Sub CheckPickDate(form As Form, dayViewName As String)
        Dim picked As Date = TargetDate.AddDays(3)
        GetType(MonthCalendar).GetMethod("OnDateSelected", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Find(Of MonthCalendar)(form, "UltraMonthViewMulti1"), {New DateRangeEventArgs(picked, picked)})
        Assert.Equal(picked, Find(Of UltraDayView)(form, dayViewName).FirstVisibleTimeSlot.StartTime.Date)
    End Sub

    ''' <summary>
    ''' The form's private ExceptionMessage lists the whole chain of messages, bulleted and indented
    ''' as asked, with a negative indent taken as none.
    ''' </summary>
    Sub CheckExceptionMessage(form As Form)
        Dim method As MethodInfo = form.GetType().GetMethod("ExceptionMessage", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim chain As New Exception("A", New Exception("B"))
        Dim newLine As String = Environment.NewLine
        Assert.Equal("=> A" & newLine & "=> B" & newLine, method.Invoke(form, {chain, 0S, True}))
        Assert.Equal(newLine & "  => A" & newLine & "  => B" & newLine, method.Invoke(form, {chain, 2S, True}))
        Assert.Equal("A" & newLine & "B" & newLine, method.Invoke(form, {chain, -3S, False}))
    End Sub

    ''' <summary>
    ''' CreateAppointment adds an appointment whose owner key is unknown, without an owner.
    ''' </summary>
    Sub CheckUnknownOwner(form As Form, dayViewName As String)
        Dim method As MethodInfo = form.GetType().GetMethod("CreateAppointment", BindingFlags.NonPublic Or BindingFlags.Instance)
        method.Invoke(form, {TargetDate, TargetDate.AddHours(1), "Nobody's", [Enum].ToObject(method.GetParameters()(3).ParameterType, 9)})
        Assert.Null(Subject(Find(Of UltraDayView)(form, dayViewName), "Nobody's").Owner)
    End Sub

End Module
