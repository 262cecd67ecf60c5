Imports Infragistics.Win.UltraWinSchedule
Imports UltraCalendarTesting

''' <summary>
''' The jobs of 001_UltraCalendarTesting's frmMain and Module1.
''' </summary>
Public Class UltraCalendarTestingTests
    Inherits FormTests(Of frmMain)

    ''' <summary>
    ''' The tests drive frmMain through helpers inherited from FormTests. A typical fact clicks a
    ''' view radio button, finds a calendar view by its control name, drags or clicks an
    ''' appointment's UI element, and then checks the appointment's times. It also checks the rows
    ''' written to the ulvwEvents ListView. LogRows returns each row as time, control name and event
    ''' name, so assertions skip column 0 to ignore the timestamp. AtTime is tested directly,
    ''' including the exceptions it wraps.
    ''' </summary>
    Private Function View(Of T As Control)(name As String) As T
        Return Find(Of T)(_form, name)
    End Function

    ''' <summary>
    ''' Dragging the appointment to the next day's cell moves it a day and logs one drop.
    ''' </summary>
    Private Sub CheckDropOnNextDay(button As String, viewName As String, title As String)
        ' The view under test is selected before its view control and appointment element are
        ' looked up.
        Find(Of RadioButton)(_form, button).PerformClick()
        Dim calendarView As CalendarViewBase = View(Of CalendarViewBase)(viewName)
        ' The start is read before the drag so the final assertion compares against the original
        ' time.
        Dim start As Date = Subject(calendarView, title).StartDateTime
        Dim element As Infragistics.Win.UIElement = AppointmentElement(calendarView, title)
        ' The drop point is one cell width, the parent rectangle's width, to the right of the grab
        ' point. With a 100 px wide cell and the centre at x=50, the drop lands at x=150 in the
        ' next day's cell.
        Drag(calendarView, Centre(element), Centre(element) + New Size(element.Parent.Rect.Width, 0))
        ' Single fails unless the drop logged exactly one row, and Skip(1) drops the timestamp
        ' column.
        Assert.Equal({viewName, "AppointmentsDragDrop : 1"}, LogRows(_form).Single().Skip(1))
        Assert.Equal(start.AddDays(1), Subject(calendarView, title).StartDateTime)
    End Sub

    <Fact>
    Public Sub U1_StartShowsTheOwnersAppointmentsInTheDayViewAt8am()
        Assert.Equal("Ultra Calendar Testing", _form.Text)
        CheckStart(_form, "DayView1")
        Assert.Empty(LogRows(_form))
        CheckStartInArabic(Of frmMain)("DayView1")
    End Sub

    <Fact>
    Public Sub U2_EachViewButtonShowsItsViewAlone()
        CheckSwitchViews(_form)
    End Sub

    <Fact>
    Public Sub U3_PressOnAnAppointmentShowsItsProperties()
        CheckInspect(_form, "DayView1")
    End Sub

    <Fact>
    Public Sub U4_DraggingSelectedAppointmentsMovesAndLogsThem()
        CheckMove(_form, "DayView1", {"AppointmentsDragDrop : 2", "AfterAppointmentsMoved", "AppointmentsDragComplete : 2"})
        ' Column 1 of each row is the control name, so every logged move must come from the day
        ' view.
        Assert.All(LogRows(_form), Sub(row) Assert.Equal("DayView1", row(1)))
    End Sub

    <Fact>
    Public Sub U5_ResizingLogsEachSlotThenTheResize()
        CheckResize(_form, "DayView1")
    End Sub

    <Fact>
    Public Sub U6_DoubleClickOpensNoEditorInTheDayView()
        CheckNoEditor(View(Of UltraDayView)("DayView1"), "Drive Home")
    End Sub

    <Fact>
    Public Sub U6_U7_WeekViewDoubleClicksAndDrop()
        CheckWeekDoubleClick(_form, "WeekView1", "DayView1")
        CheckDropOnNextDay("rbnViewWeek", "WeekView1", "Drive Home")
    End Sub

    <Fact>
    Public Sub U8_MonthViewDoubleClicksAndDrop()
        CheckMonthDoubleClick(_form, "MonthView1", "WeekView1", "DayView1")
        CheckDropOnNextDay("rbnViewMonth", "MonthView1", "Lodge Tour")
    End Sub

    <Fact>
    Public Sub U9_TimelineResizeAndDropAreLogged()
        Find(Of RadioButton)(_form, "rbnViewTimeline").PerformClick()
        Dim timeline As UltraTimelineView = View(Of UltraTimelineView)("TimelineView1")
        Dim allowCopy As Boolean = True
        ' The lambda keeps the last AllowCopy value seen. Because it starts as True, the final
        ' assertion fails if no AppointmentsDragging event set it to False.
        AddHandler timeline.AppointmentsDragging, Sub(sender, e) allowCopy = e.AllowCopy
        Dim element As Infragistics.Win.UIElement = AppointmentElement(timeline, "Drive Home")
        ' The grab point is 2 px inside the right edge so the drag resizes the appointment instead
        ' of moving it.
        Dim edge As New Point(element.Rect.Right - 2, Centre(element).Y)
        ' The resize is dragged in two steps of one element width each, which accounts for the two
        ' AppointmentResizing entries checked below.
        Drag(timeline, edge, edge + New Size(element.Rect.Width, 0), edge + New Size(2 * element.Rect.Width, 0))
        Assert.Equal(TargetDate.AddHours(20), Subject(timeline, "Drive Home").EndDateTime)

        Dim start As Point = Centre(AppointmentElement(timeline, "Drive to Work"))
        Drag(timeline, start, start + New Size(element.Rect.Width, 0))
        ' LoggedEvents keeps log order, so resize events must precede the single drop.
        Assert.Equal({"AppointmentResizing", "AppointmentResizing", "AppointmentResized", "AppointmentsDragDrop : 1"}, LoggedEvents(_form))
        Assert.All(LogRows(_form), Sub(row) Assert.Equal("TimelineView1", row(1)))
        Assert.Equal(TargetDate.AddHours(9), Subject(timeline, "Drive to Work").StartDateTime)
        Assert.False(allowCopy)
    End Sub

    <Fact>
    Public Sub U10_ClearEmptiesTheLog()
        _form.LogEvent(View(Of Control)("DayView1"), "AppointmentResized")
        ' The Clear item is matched by its text including the accelerator ampersand, and Single
        ' fails if there is not exactly one such item.
        View(Of ListView)("ulvwEvents").ContextMenuStrip.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "&Clear").PerformClick()
        Assert.Empty(LogRows(_form))
    End Sub

    <Fact>
    Public Sub U11_PickedDayIsShown()
        CheckPickDate(_form, "DayView1")
    End Sub

    <Fact>
    Public Sub U12_AtTimeGivesThatDayAtTheTime()
        ' AtTime keeps the date but replaces the time: 15:30 with "10am" gives 10:00 on the same
        ' day.
        Assert.Equal(TargetDate.AddHours(10), AtTime(TargetDate.AddHours(15.5), "10am"))
        ' Under the ja-JP culture, "5 pm" must still parse to 17:00.
        InCulture("ja-JP", Sub() Assert.Equal(TargetDate.AddHours(17), AtTime(TargetDate, "5 pm")))
    End Sub

    <Fact>
    Public Sub AtTimeWrapsEveryErrorWithItsCause()
        ' An empty time string surfaces as a wrapped exception whose inner exception is
        ' ArgumentNullException.
        Dim empty As Exception = Assert.Throws(Of Exception)(Function() AtTime(TargetDate, ""))
        Assert.Equal("DateExtenders.AtTime Error", empty.Message)
        Assert.IsType(Of ArgumentNullException)(empty.InnerException)
        Dim invalid As Exception = Assert.Throws(Of Exception)(Function() AtTime(TargetDate, "25 o'clock"))
        Assert.Equal("DateExtenders.AtTime Error", invalid.Message)
        Assert.Contains("do not evaluate to a valid date", invalid.InnerException.Message)
    End Sub

    <Fact>
    Public Sub LogEventFillsTimeControlAndEventNameColumns()
        _form.LogEvent(View(Of Control)("WeekView1"), "Something")
        Assert.Equal({"Time", "Control", "Event Name"}, View(Of ListView)("ulvwEvents").Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
        Dim row As String() = LogRows(_form).Single()
        ' The timestamp column must have the form hh:mm:ss.fff, for example 09:05:03.120.
        Assert.Matches("^\d\d:\d\d:\d\d\.\d\d\d$", row(0))
        Assert.Equal({"WeekView1", "Something"}, row.Skip(1))
        ' The newly logged row is expected to be the selected item.
        Assert.True(View(Of ListView)("ulvwEvents").Items(0).Selected)
    End Sub

    <Fact>
    Public Sub ExceptionMessageListsTheChain()
        CheckExceptionMessage(_form)
    End Sub

    <Fact>
    Public Sub AppointmentWithUnknownOwnerKeyIsAddedUnowned()
        CheckUnknownOwner(_form, "DayView1")
    End Sub

End Class
