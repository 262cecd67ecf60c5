' Builds a scheduling demo form that fills a shared calendar with owners and appointments on one
' fixed day, then shows the data through day, week, month and timeline views. Four radio buttons
' choose the view, and all four views are docked to fill the same space so that only the visible
' one is seen. Drag and resize events from the day view are written as timestamped rows into a
' list view. Clicking an appointment loads it into a property grid. Double-clicks in the week and
' month views switch to a narrower view. SetUpCalendar must run before CreateAppointments, because
' appointments find their owners by keys that SetUpCalendar registers.
Imports Infragistics.Win.UltraWinSchedule

Public Class Form1

    '****************************************************************************************
#Region " Members"

    ''' <summary>
    ''' The single day that every appointment is built around, that the calendar activates, and that
    ''' the day view scrolls to.
    ''' </summary>
    Private _TargetDate As Date = New Date(2012, 12, 21)

    ''' <summary>
    ''' Each member's name, taken through ToString (for example "BarneyR"), is the owner key in
    ''' UltraCalendarInfo1.Owners, so renaming a member changes the key on both the add side and the
    ''' lookup side.
    ''' </summary>
    Public enum Employee As Short
        BarneyR
        FredF
        SylvesterS
    End enum

#End Region


    '****************************************************************************************
#Region " Form Events "

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Three blank lines set each run apart in the debug output.
            Debug.WriteLine("")
            Debug.WriteLine("")
            Debug.WriteLine("")

            ' The order matters here: CreateAppointments looks up owners that SetUpCalendar adds,
            ' and an appointment whose key is not found is left without an owner.
            SetUpCalendar()
            CreateAppointments()
            ulvwEvents.ViewSettingsDetails.ImageSize = Nothing

        Catch ex As Exception
            ' Helpers throw wrapping exceptions, so the dialog shows the whole chain, from the
            ' wrapper's "...Error" text down to the root cause.
            MessageBox.Show(ExceptionMessage(ex), "Form Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region


    Private Sub UltraDayView1_AfterAppointmentResized(sender As Object, e As AppointmentEventArgs) Handles UltraDayView1.AfterAppointmentResized


    End Sub

    '****************************************************************************************
#Region " Log Events "

    Private Sub UltraDayView1_AfterAppointmentsMoved(ByVal sender As Object, ByVal e As AfterAppointmentsMovedEventArgs) Handles UltraDayView1.AfterAppointmentsMoved
        LogEvent("AfterAppointmentsMoved")
    End Sub

    Private Sub UltraDayView1_AppointmentResized(ByVal sender As Object, ByVal e As AppointmentResizedEventArgs) Handles UltraDayView1.AppointmentResized
        LogEvent("AppointmentResized")
    End Sub

    Private Sub UltraDayView1_AppointmentResizing(ByVal sender As Object, ByVal e As AppointmentResizingEventArgs) Handles UltraDayView1.AppointmentResizing
        LogEvent("AppointmentResizing")
    End Sub

    Private Sub UltraDayView1_AppointmentsDragComplete(ByVal sender As Object, ByVal e As AppointmentsDragCompleteEventArgs) Handles UltraDayView1.AppointmentsDragComplete
        LogEvent("AppointmentsDragComplete")
    End Sub

    Private Sub UltraDayView1_AppointmentsDragDrop(ByVal sender As Object, ByVal e As AppointmentsDragDropEventArgs) Handles UltraDayView1.AppointmentsDragDrop
        LogEvent("AppointmentsDragDrop")
    End Sub

    Private Sub UltraDayView1_AppointmentsDragging(ByVal sender As Object, ByVal e As AppointmentsDraggingEventArgs) Handles UltraDayView1.AppointmentsDragging
        ' Dragging may only move appointments and never copy them, so the appointment count stays
        ' the same after a drag.
        e.AllowCopy = False
    End Sub

    Private Sub UltraDayView1_BeforeAppointmentEdited(ByVal sender As Object, ByVal e As CancelableAppointmentEventArgs) Handles UltraDayView1.BeforeAppointmentEdited
        ' Cancelling every edit request blocks in-place editing of appointments in the day view;
        ' they can still be moved and resized.
        e.Cancel = True
    End Sub

    Private Sub UltraDayView1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles UltraDayView1.MouseDown
        ' Hit-tests the control at the click point to find the deepest UI element under the mouse.
        Dim element As Infragistics.Win.UIElement = UltraDayView1.UIElement.ElementFromPoint(e.Location)

        ' Set to any value above zero to print the type of each element clicked, which helps when
        ' mapping new parts of the view.
        Dim dbg As Short = 0
        If dbg > 0 Then Debug.WriteLine(String.Format("{0}.calDay.MouseDown : element.GetType = '{1}'", Me.GetType.FullName, element.GetType.FullName))

        ' The click can land on an appointment element or on one of its children, such as its
        ' text, so the test also accepts any element that has an appointment element as an
        ' ancestor.
        If Not element Is Nothing AndAlso ((TypeOf (element) Is DayView.AppointmentUIElement) OrElse (Not element.GetAncestor(GetType(DayView.AppointmentUIElement)) Is Nothing)) Then
            Dim appointmentUIElement As Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement = DirectCast(element.GetAncestor(GetType(Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement)), Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement)
            ' Only an Appointment is shown in the grid, and txtType shows the runtime type name of
            ' the selected appointment.
            If TypeOf (appointmentUIElement.SelectableItem) Is Infragistics.Win.UltraWinSchedule.Appointment Then
                Dim appointment As Infragistics.Win.UltraWinSchedule.Appointment = DirectCast(appointmentUIElement.SelectableItem, Infragistics.Win.UltraWinSchedule.Appointment)
                PropertyGrid1.SelectedObject = appointment
                txtType.Text = appointment.GetType.Name
            End If

        ElseIf Not element Is Nothing AndAlso ((TypeOf (element) Is DayView.AllDayEventUIElement) OrElse (Not element.GetAncestor(GetType(DayView.AllDayEventUIElement)) Is Nothing)) Then
            Dim allDayEventUIElement As Infragistics.Win.UltraWinSchedule.DayView.AllDayEventUIElement = DirectCast(element.GetAncestor(GetType(Infragistics.Win.UltraWinSchedule.DayView.AllDayEventUIElement)), Infragistics.Win.UltraWinSchedule.DayView.AllDayEventUIElement)
            If TypeOf (allDayEventUIElement.SelectableItem) Is Infragistics.Win.UltraWinSchedule.Appointment Then
                Dim appointment As Infragistics.Win.UltraWinSchedule.Appointment = DirectCast(allDayEventUIElement.SelectableItem, Infragistics.Win.UltraWinSchedule.Appointment)
                PropertyGrid1.SelectedObject = appointment
                txtType.Text = appointment.GetType.Name
            End If

        End If


    End Sub

#End Region


    '****************************************************************************************
#Region " Weekview Events"

    Private Sub UltraWeekView1_BeforeAppointmentEdit(ByVal sender As Object, ByVal e As BeforeAppointmentEditEventArgs) Handles UltraWeekView1.BeforeAppointmentEdit
        ' Blocks in-place editing in the week view as well, so no view lets the user type into an
        ' appointment.
        e.Cancel = True
    End Sub

    Private Sub UltraWeekView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles UltraWeekView1.MouseDoubleClick
        ' A double-click on an appointment does nothing; only a double-click on empty space can
        ' switch the view.
        Dim appointment As Infragistics.Win.UltraWinSchedule.Appointment = UltraWeekView1.GetAppointmentFromPoint(e.Location)

        If appointment Is Nothing Then
            Dim element As Infragistics.Win.UIElement = Nothing
            ' Only the direct children of the control's root element are searched, so the match is
            ' the top-level area that holds the point, not the deepest element.
            For Each elem As Infragistics.Win.UIElement In UltraWeekView1.UIElement.ChildElements
                If elem.Rect.Contains(e.Location) Then
                    element = elem
                    Exit For
                End If
            Next

            If TypeOf element Is Infragistics.Win.UltraWinSchedule.WeekView.WeekAreaUIElement Then
                If UltraCalendarInfo1.SelectedDateRanges.Count > 0 Then
                    ' Checking the day button fires the shared CheckedChanged handler, which shows
                    ' the day view; this happens only when a date range is selected.
                    rbnViewDay.Checked = True
                End If
            End If
        End If


    End Sub

#End Region

    '****************************************************************************************
#Region " MonthView Events "

    Private Sub UltraMonthViewSingle1_MouseDoubleClick(ByVal sender As System.Object, _
                                                       ByVal e As System.Windows.Forms.MouseEventArgs) _
                                                      Handles UltraMonthViewSingle1.MouseDoubleClick

        Dim locElement As Infragistics.Win.UIElement = Nothing

        ' Finds the top-level area under the cursor, as in the week view, to tell the day grid
        ' apart from the week-number strip.
        For Each elem As Infragistics.Win.UIElement In UltraMonthViewSingle1.UIElement.ChildElements
            If elem.Rect.Contains(e.Location) Then
                locElement = elem
                Exit For
            End If
        Next

        If TypeOf locElement Is Infragistics.Win.UltraWinSchedule.MonthViewSingle.MonthAreaUIElement Then
            Dim appt As Appointment = UltraMonthViewSingle1.GetAppointmentFromPoint(e.Location)
            ' Double-clicking empty space in a day cell opens the day view, while double-clicking
            ' an appointment leaves the month view in place.
            If appt Is Nothing Then
                If UltraCalendarInfo1.SelectedDateRanges.Count > 0 Then
                    rbnViewDay.Checked = True
                End If
            End If

        ElseIf TypeOf locElement Is Infragistics.Win.UltraWinSchedule.MonthViewSingle.PreWeekAreaUIElement Then
            Dim preWeekAreaUIElement As Infragistics.Win.UltraWinSchedule.MonthViewSingle.PreWeekAreaUIElement = DirectCast(locElement, Infragistics.Win.UltraWinSchedule.MonthViewSingle.PreWeekAreaUIElement)
            ' The pre-week strip holds one element per week row, so the child that contains the
            ' point is the week number that was clicked.
            For Each weekNumberElem As Infragistics.Win.UIElement In preWeekAreaUIElement.ChildElements
                If weekNumberElem.Rect.Contains(e.Location) Then
                    Dim weekNumberUIElement As Infragistics.Win.UltraWinSchedule.MonthViewSingle.WeekNumberUIElement = DirectCast(weekNumberElem, Infragistics.Win.UltraWinSchedule.MonthViewSingle.WeekNumberUIElement)

                    If Not weekNumberUIElement.SelectableItem Is Nothing AndAlso TypeOf weekNumberUIElement.SelectableItem Is Infragistics.Win.UltraWinSchedule.Week Then
                        ' A week number that carries a Week item switches to the week view through
                        ' the shared radio-button handler.
                        rbnViewWeek.Checked = True
                    End If

                    Exit For
                End If
            Next
        End If

    End Sub

#End Region


    ''' <summary>
    ''' All four radio buttons share this handler, and each call recomputes all four views. A view
    ''' is visible only when its own button is both the sender and checked, so an event from a
    ''' button that is being unchecked hides every view.
    ''' </summary>
    Private Sub rbnViewDay_CheckedChanged(sender As Object, e As EventArgs) Handles rbnViewDay.CheckedChanged, rbnViewWeek.CheckedChanged, rbnViewTimeline.CheckedChanged, rbnViewMonth.CheckedChanged
        UltraDayView1.Visible = (sender Is rbnViewDay AndAlso rbnViewDay.Checked)
        UltraWeekView1.Visible = (sender Is rbnViewWeek AndAlso rbnViewWeek.Checked)
        UltraMonthViewSingle1.Visible = (sender Is rbnViewMonth AndAlso rbnViewMonth.Checked)
        UltraTimelineView1.Visible = (sender Is rbnViewTimeline AndAlso rbnViewTimeline.Checked)
    End Sub


    '****************************************************************************************
#Region " Utilities "

    Private Sub CreateAppointments()
        Try
            ' Builds twelve appointments: four for the first owner, five for the second and three
            ' for the third. Some of them overlap, and the Lodge Tour runs from the evening of the
            ' target day to two days later, which adds a multi-day item that the resize and drag
            ' events can be tried on.
            CreateAppointment(AtTime(_TargetDate, "8 am"), AtTime(_TargetDate, "9 am"), "Take Bam-Bam to School", Employee.BarneyR)
            CreateAppointment(AtTime(_TargetDate, "9 am"), AtTime(_TargetDate, "5 pm"), "Crush Rocks at the Quarry", Employee.BarneyR)
            CreateAppointment(AtTime(_TargetDate, "7 pm"), AtTime(_TargetDate, "10 pm"), "Loyal Order of Water Buffaloes Lodge No. 26", Employee.BarneyR)
            CreateAppointment(AtTime(_TargetDate, "7 pm"), AtTime(_TargetDate.AddDays(2), "10 am"), "Lodge Tour", Employee.BarneyR)

            CreateAppointment(AtTime(_TargetDate, "6 am"), AtTime(_TargetDate, "7 am"), "Take Dino for Walk", Employee.FredF)
            CreateAppointment(AtTime(_TargetDate, "7 am"), AtTime(_TargetDate, "8 am"), "Eat Breakfast", Employee.FredF)
            CreateAppointment(AtTime(_TargetDate, "9 am"), AtTime(_TargetDate, "5 pm"), "Mine Rocks at the Quarry", Employee.FredF)
            CreateAppointment(AtTime(_TargetDate, "6 pm"), AtTime(_TargetDate, "7 pm"), "Pick up Ol' Barney Boy", Employee.FredF)
            CreateAppointment(AtTime(_TargetDate, "7 pm"), AtTime(_TargetDate, "10 pm"), "Loyal Order of Water Buffaloes Lodge No. 26", Employee.FredF)

            CreateAppointment(AtTime(_TargetDate, "8 am"), AtTime(_TargetDate, "9 am"), "Drive to Work", Employee.SylvesterS)
            CreateAppointment(AtTime(_TargetDate, "9 am"), AtTime(_TargetDate, "5 pm"), "Yell at Flintstone", Employee.SylvesterS)
            CreateAppointment(AtTime(_TargetDate, "5 pm"), AtTime(_TargetDate, "6 pm"), "Drive Home", Employee.SylvesterS)
        Catch ex As Exception
            Throw New Exception(String.Format("{0}.CreateAppointments Error", Me.GetType.Name), ex)
        End Try
    End Sub

    Private Sub CreateAppointment(ByVal startDate As Date, ByVal endDate As Date, ByVal subject As String, ByVal ownerKey As Employee)
        Try
            Dim appointment As Appointment = New Appointment(startDate, endDate)
            appointment.Subject = subject
            appointment.Description = String.Empty
            ' Exists is checked first, so an unknown key leaves the appointment unowned instead of
            ' failing. Because the unassigned owner is hidden, such an appointment does not appear
            ' in owner-grouped views.
            If Me.UltraCalendarInfo1.Owners.Exists(ownerKey.ToString) Then
                appointment.Owner = Me.UltraCalendarInfo1.Owners.Item(ownerKey.ToString)
            End If
            Me.UltraCalendarInfo1.Appointments.Add(appointment)

        Catch ex As Exception
            Throw New Exception(String.Format("{0}.CreateAppointments Error", Me.GetType.Name), ex)
        End Try
    End Sub

    Private Function ExceptionMessage(ByVal ex As Exception, _
                                      Optional ByVal subMsgIndent As Short = 0, _
                                      Optional ByVal showBullet As Boolean = True) As String
        ' For example, a wrapper exception "Form1.SetUpCalendar Error" with an inner message "X"
        ' and default arguments gives two lines, "=> Form1.SetUpCalendar Error" and "=> X".
        Dim msg As New System.Text.StringBuilder

        Try
            ' A null exception is caught by the handler below, which shows it in a message box and
            ' returns an empty string.
            If ex Is Nothing Then Throw New ArgumentNullException("Exception cannot be null ( Nothing in Visual Basic )")
            ' if negative number, reset to 0
            '    assuming that nobody would want to indent their error messages 1 space to the left
            If subMsgIndent < 0 Then subMsgIndent = 0
            ' A positive indent starts with a blank line, so the block can be appended under an
            ' earlier message.
            If subMsgIndent > 0 Then msg.AppendLine("")
            msg.AppendLine(String.Format("{0}{1}{2}", Space(subMsgIndent), IIf(showBullet, "=> ", ""), ex.Message))
            ' Walks the InnerException chain to its end and adds one line for each level,
            ' outermost first.
            While ex.InnerException IsNot Nothing
                ex = ex.InnerException
                msg.AppendLine(String.Format("{0}{1}{2}", Space(subMsgIndent), IIf(showBullet, "=> ", ""), ex.Message))
            End While
        Catch e As Exception
            MessageBox.Show(e.Message, "ExceptionMessage Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return msg.ToString
    End Function

    Public Sub LogEvent(ByVal eventName As String)
        Try

            Dim listViewItem As New Infragistics.Win.UltraWinListView.UltraListViewItem

            ' The item's value is a 24-hour time with milliseconds, so events raised within the
            ' same second can still be ordered.
            listViewItem.Value = Now.ToString("HH:mm:ss.fff")
            ulvwEvents.Items.Add(listViewItem)
            listViewItem.SubItems.Item(0).Value = eventName

            ' Scrolls to the newest row and selects it, so the most recent event stays in view as
            ' the log grows.
            listViewItem.BringIntoView()
            ulvwEvents.SelectedItems.Add(listViewItem, True)

        Catch ex As Exception
            Throw New Exception(String.Format("{0}.LogEvent Error", Me.GetType.Name), ex)
        End Try
    End Sub

    Private Sub SetUpCalendar()
        Try
            ' The unassigned owner is hidden, so only the three added owners show in the views.
            UltraCalendarInfo1.Owners.UnassignedOwner.Visible = False
            UltraCalendarInfo1.Owners.Add(Employee.BarneyR.ToString, "Barney Rubble")
            UltraCalendarInfo1.Owners.Add(Employee.FredF.ToString, "Fred Flintstone")
            UltraCalendarInfo1.Owners.Add(Employee.SylvesterS.ToString, "Sylvester Slate")

            UltraCalendarInfo1.ActivateDay(_TargetDate)
            ' Scrolls the day view so that 8 am is the first visible slot. If no slot matches, the
            ' view keeps its default scroll position.
            Dim locTimeSlot As Infragistics.Win.UltraWinSchedule.TimeSlot = UltraDayView1.GetTimeSlotFromTime(AtTime(_TargetDate, "8 am"))
            If Not locTimeSlot Is Nothing Then UltraDayView1.FirstVisibleTimeSlot = locTimeSlot
            UltraDayView1.ShowClickToAddIndicator = Infragistics.Win.DefaultableBoolean.False

            ' All four views fill the same area, and only their Visible flags, set by the
            ' radio-button handler, decide which one is seen.
            UltraDayView1.Dock = DockStyle.Fill
            UltraWeekView1.Dock = DockStyle.Fill
            UltraMonthViewSingle1.Dock = DockStyle.Fill
            UltraTimelineView1.Dock = DockStyle.Fill
            ' Checking the day button starts the form in the day view through the shared
            ' CheckedChanged handler.
            rbnViewDay.Checked = True

        Catch ex As Exception
            Throw New Exception(String.Format("{0}.SetUpCalendar Error", Me.GetType.Name), ex)
        End Try
    End Sub

    Private Sub Temp()

        Dim x As Cursor = Cursors.SizeNS

    End Sub
#End Region

End Class
