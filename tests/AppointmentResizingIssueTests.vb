Imports Infragistics.Win.UltraWinSchedule
Imports AppointmentResizingIssue

''' <summary>
''' The jobs of 002_AppointmentResizingIssue's Form1.
''' </summary>
Public Class AppointmentResizingIssueTests
    Inherits FormTests(Of Form1)

    <Fact>
    Public Sub R1_StartShowsTheOwnersAppointmentsInTheDayViewAt8am()
        Assert.Equal("Form1", _form.Text)
        CheckStart(_form, "UltraDayView1")
        ' The same start checks must also hold for a second Form1 opened under a culture whose
        ' month names are not English.
        CheckStartInArabic(Of Form1)("UltraDayView1")
    End Sub

    <Fact>
    Public Sub R2_EachViewButtonShowsItsViewAlone()
        CheckSwitchViews(_form)
    End Sub

    <Fact>
    Public Sub R3_PressOnAnAppointmentShowsItsProperties()
        CheckInspect(_form, "UltraDayView1")
    End Sub

    <Fact>
    Public Sub R4_DraggingSelectedAppointmentsMovesAndLogsThem()
        ' CheckMove compares the whole log with these names in this order, so a missing, repeated
        ' or extra row fails the test.
        CheckMove(_form, "UltraDayView1", {"AppointmentsDragDrop", "AfterAppointmentsMoved", "AppointmentsDragComplete"})
    End Sub

    <Fact>
    Public Sub R5_ResizingLogsEachSlotThenTheResize()
        CheckResize(_form, "UltraDayView1")
    End Sub

    <Fact>
    Public Sub R6_DoubleClickOpensNoEditorInDayOrWeekView()
        ' "Drive Home" must have an element in both the Day and Week views as they start, or
        ' AppointmentElement gives Nothing and Centre throws before anything is checked.
        CheckNoEditor(Find(Of UltraDayView)(_form, "UltraDayView1"), "Drive Home")
        CheckNoEditor(Find(Of UltraWeekView)(_form, "UltraWeekView1"), "Drive Home")
    End Sub

    <Fact>
    Public Sub R7_WeekViewDoubleClickOnAnEmptyDayShowsIt()
        CheckWeekDoubleClick(_form, "UltraWeekView1", "UltraDayView1")
    End Sub

    <Fact>
    Public Sub R8_MonthViewDoubleClickShowsTheDayOrWeek()
        CheckMonthDoubleClick(_form, "UltraMonthViewSingle1", "UltraWeekView1", "UltraDayView1")
    End Sub

    <Fact>
    Public Sub R9_PickedDayIsShown()
        CheckPickDate(_form, "UltraDayView1")
    End Sub

    <Fact>
    Public Sub LogEventFillsTheEventNameColumn()
        _form.LogEvent("Something")
        ' The log must have exactly these two headers in this order, so the event name is cell 1
        ' of each row that LogRows gives.
        Assert.Equal({"Time", "Event Name"}, Find(Of ListView)(_form, "ulvwEvents").Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
        Assert.Equal("Something", LogRows(_form).Single()(1))
    End Sub

    <Fact>
    Public Sub ExceptionMessageListsTheChain()
        CheckExceptionMessage(_form)
    End Sub

    <Fact>
    Public Sub AppointmentWithUnknownOwnerKeyIsAddedUnowned()
        ' CreateAppointment is private, so the helper reaches it by reflection and passes 9 for
        ' its fourth, enum-typed parameter.
        CheckUnknownOwner(_form, "UltraDayView1")
    End Sub

End Class
