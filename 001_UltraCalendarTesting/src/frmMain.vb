Imports System.Text
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.Behaviors
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinSchedule

Public Class frmMain

    ''' <summary>
    ''' The Barney, Fred and Sylvester owner employee keys.
    ''' </summary>
    Public Enum Employee As Short
        ''' <summary>
        ''' ToString of these names gives the owner keys, both when adding the owners and when
        ''' assigning them to appointments. Renaming a member changes its key in both places
        ''' together.
        ''' </summary>
        BarneyR
        FredF
        SylvesterS
    End Enum

    ''' <summary>
    ''' The columns shown in the Log ListView.
    ''' </summary>
    Public Enum LogListViewColumn As Short
        ''' <summary>
        ''' These names must equal the column keys set in the designer ('Time', 'Control',
        ''' 'EventName'), because LogEvent looks sub-items up by these names.
        ''' </summary>
        Time
        Control
        EventName
    End Enum

    ''' <summary>
    ''' Every sample appointment, the activated day and the initial Day View scroll position are
    ''' placed relative to this date.
    ''' </summary>
    Private _TargetDate As Date = New Date(2012, 12, 21)


    ''' <summary>
    ''' Prevents the user from editing an Appointment in the Week View.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">The BeforeAppointmentEditEventArgs.</param>
    Private Sub WeekView1_BeforeAppointmentEdit(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.BeforeAppointmentEditEventArgs) Handles WeekView1.BeforeAppointmentEdit
        ' Cancelling here stops in-place editing in the Week View. Its automatic appointment
        ' dialog is already off in the designer.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' The Form1 Form_Load method.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SetUpCalendar must run before CreateAppointments. An appointment gets an owner only if
        ' its key is already in Owners, and an unowned one would fall to the Unassigned Owner,
        ' which SetUpCalendar hides.
        Try
            ' Debug
            System.Diagnostics.Debug.WriteLine("")
            System.Diagnostics.Debug.WriteLine("")
            System.Diagnostics.Debug.WriteLine("")

            ' Initialize forms controls.
            SetUpCalendar()
            ' Create some Appointments for the Owners.
            CreateAppointments()

            ' Setup Event ListView.
            With ulvwEvents.ViewSettingsDetails
                .ImageSize = Size.Empty
            End With

        Catch ex As Exception
            ' Setup errors are not rethrown. The form still opens, with whatever SetUpCalendar and
            ' CreateAppointments managed to finish.
            MessageBox.Show(ExceptionMessage(ex), "Form Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Logs the AfterAppointmentsMoved Event of the DayView control.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">Infragistics.Win.UltraWinSchedule.AfterAppointmentsMovedEventArgs</param>
    Private Sub DayView1_AfterAppointmentsMoved(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.AfterAppointmentsMovedEventArgs) Handles DayView1.AfterAppointmentsMoved
        LogEvent(DayView1, "AfterAppointmentsMoved")
    End Sub

    ''' <summary>
    ''' Logs the AppointmentResized Event of the DayView control.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">Infragistics.Win.UltraWinSchedule.AppointmentResizedEventArgs</param>
    Private Sub DayView1_AppointmentResized(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.AppointmentResizedEventArgs) Handles DayView1.AppointmentResized
        LogEvent(DayView1, "AppointmentResized")
    End Sub

    ''' <summary>
    ''' Logs each AppointmentResizing event. AppointmentResized logs the finished resize.
    ''' </summary>
    Private Sub DayView1_AppointmentResizing(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.AppointmentResizingEventArgs) Handles DayView1.AppointmentResizing
        LogEvent(DayView1, "AppointmentResizing")
    End Sub

    ''' <summary>
    ''' Handles the AppointmentsDragComplete Event of the DayView control.
    ''' Logs how many Appointments are selected when the drag operation finishes.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">Infragistics.Win.UltraWinSchedule.AppointmentsDragCompleteEventArgs</param>
    Private Sub DayView1_AppointmentsDragComplete(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.AppointmentsDragCompleteEventArgs) Handles DayView1.AppointmentsDragComplete
        ' The count comes from the calendar's current selection, not from the event arguments, so
        ' it reflects what is selected once the drag is over.
        LogEvent(DayView1, String.Format("AppointmentsDragComplete : {0}", UltraCalendarInfo1.SelectedAppointments.Count))
    End Sub

    ''' <summary>
    ''' Handles the AppointmentsDragDrop Event of the DayView control.
    ''' Occurs when the user releases the mouse button and drops the dragged items.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">Infragistics.Win.UltraWinSchedule.AppointmentsDragDropEventArgs</param>
    Private Sub DayView1_AppointmentsDragDrop(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.AppointmentsDragDropEventArgs) Handles DayView1.AppointmentsDragDrop
        ' The count is the number of appointments dropped in this operation.
        LogEvent(DayView1, String.Format("AppointmentsDragDrop : {0}", e.Appointments.Count))
    End Sub

    ''' <summary>
    ''' Handles the AppointmentsDragging Event of the DayView control.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">Infragistics.Win.UltraWinSchedule.AppointmentsDraggingEventArgs</param>
    Private Sub DayView1_AppointmentsDragging(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.AppointmentsDraggingEventArgs) Handles DayView1.AppointmentsDragging
        ' Drags in the Day View can only move appointments, never duplicate them.
        e.AllowCopy = False
    End Sub

    ''' <summary>
    ''' Prevents the user from entering the Appointment Pop-Up Dialog and editing an Appointment.
    ''' When this event handler is called, cancel the edit operation.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">Infragistics.Win.UltraWinSchedule.CancelableAppointmentEventArgs</param>
    Private Sub DayView1_BeforeAppointmentEdited(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.CancelableAppointmentEventArgs) Handles DayView1.BeforeAppointmentEdited
        ' Unlike the Week and Month views, DayView1 keeps its automatic appointment dialog, so
        ' cancelling here is what blocks the edit.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Handles the MouseDown Event of the DayView control.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">MouseEventArgs</param>
    ''' <remarks>
    ''' Displays the properties of the clicked Appointment.
    ''' </remarks>
    Private Sub DayView1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DayView1.MouseDown

        ' The UIElement.
        Dim eleClicked As UIElement

        ' Get the element clicked.
        eleClicked = DayView1.UIElement.ElementFromPoint(e.Location)

        ' Set to a value greater than zero to debug the element clicked.
        Dim DebugLevel As Short = 0
        ' DebugLevel is a local set to zero, so this trace runs only when that value is edited.
        If DebugLevel > 0 Then Debug.WriteLine(String.Format("{0}.calDay.MouseDown : element.GetType = '{1}'", Me.GetType().FullName, eleClicked.GetType().FullName))

        ' Figure out which kind of Element we clicked on.
        If eleClicked IsNot Nothing AndAlso (TypeOf eleClicked Is Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement OrElse (eleClicked.GetAncestor(GetType(Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement)) IsNot Nothing)) Then

            ' We clicked in the element branch of the Appointment. We know that the element clicked is either an AppointmentUIElement
            ' or the element clicked has a parent of type AppointmentUIElement.
            Dim AppointmentUIElement As Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement = CType(eleClicked.GetAncestor(GetType(Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement)), Infragistics.Win.UltraWinSchedule.DayView.AppointmentUIElement)

            ' If SelectableItem is not an Appointment, the property grid and type box keep showing
            ' the previous selection.
            If TypeOf (AppointmentUIElement.SelectableItem) Is Infragistics.Win.UltraWinSchedule.Appointment Then

                ' It is an Appointment.
                Dim Appointment As Infragistics.Win.UltraWinSchedule.Appointment = CType(AppointmentUIElement.SelectableItem, Infragistics.Win.UltraWinSchedule.Appointment)

                ' Display the Appointment properties.
                PropertyGrid1.SelectedObject = Appointment
                ' The runtime type name is shown, so a subclass of Appointment appears under its
                ' own name.
                txtType.Text = Appointment.GetType().Name

            End If

        ElseIf eleClicked IsNot Nothing AndAlso (TypeOf eleClicked Is Infragistics.Win.UltraWinSchedule.DayView.AllDayEventUIElement OrElse (eleClicked.GetAncestor(GetType(Infragistics.Win.UltraWinSchedule.DayView.AllDayEventUIElement)) IsNot Nothing)) Then

            ' We clicked in the element branch of the All Day Event. We know that the element clicked is either an AllDayEventUIElement
            ' or the element clicked has a parent of type AllDayEventUIElement.
            Dim AllDayEventUIElement = CType(eleClicked.GetAncestor(GetType(Infragistics.Win.UltraWinSchedule.DayView.AllDayEventUIElement)), Infragistics.Win.UltraWinSchedule.DayView.AllDayEventUIElement)

            ' See what kind of item this element represents.
            If TypeOf AllDayEventUIElement.SelectableItem Is Infragistics.Win.UltraWinSchedule.Appointment Then

                ' It is an Appointment.
                Dim Appointment As Infragistics.Win.UltraWinSchedule.Appointment = CType(AllDayEventUIElement.SelectableItem, Infragistics.Win.UltraWinSchedule.Appointment)

                ' Display the Appointment properties.
                PropertyGrid1.SelectedObject = Appointment
                ' The All Day Event branch shows the same Appointment details as the timed branch.
                txtType.Text = Appointment.GetType().Name

            End If

        End If

    End Sub

    ''' <summary>
    ''' Logs the AppointmentsDragDrop Event of the WeekView control.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">Infragistics.Win.UltraWinSchedule.AppointmentsDragDropEventArgs</param>
    Private Sub WeekView1_AppointmentsDragDrop(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.AppointmentsDragDropEventArgs) Handles WeekView1.AppointmentsDragDrop
        LogEvent(WeekView1, String.Format("AppointmentsDragDrop : {0}", e.Appointments.Count))
    End Sub

    ''' <summary>
    ''' Switches to the Day View when an empty area of the Week View is double clicked.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">MouseEventArgs</param>
    Private Sub WeekView1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles WeekView1.MouseDoubleClick

        ' The Appointment.
        Dim Appointment As Infragistics.Win.UltraWinSchedule.Appointment

        ' Get appointment based on the mouse location.
        Appointment = Me.WeekView1.GetAppointmentFromPoint(e.Location)

        ' Only empty areas switch views. Double-clicking an appointment leaves the Week View as it
        ' is.
        If Appointment Is Nothing Then
            ' No appoinment was clicked on.

            ' The element under the mouse.
            Dim eleWeekArea As UIElement = Nothing

            ' Loop to get the selected element.
            For Each ele As UIElement In WeekView1.UIElement.ChildElements

                ' Only the direct children of the view's main element are tested, and the first
                ' one whose rectangle holds the point is used.
                If ele.Rect.Contains(e.Location) Then

                    ' The item was found.
                    eleWeekArea = ele
                    Exit For

                End If

            Next

            ' See if the element is a WeekArea Element.
            If TypeOf eleWeekArea Is Infragistics.Win.UltraWinSchedule.WeekView.WeekAreaUIElement Then

                ' With no date range selected, the view does not change.
                If UltraCalendarInfo1.SelectedDateRanges.Count > 0 Then

                    ' Checking the button raises CheckedChanged, which swaps the visible view.
                    rbnViewDay.Checked = True

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Logs the AppointmentsDragDrop Event of the MonthView control.
    ''' Occurs when the user releases the mouse button and drops the dragged items.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">Infragistics.Win.UltraWinSchedule.AppointmentsDragDropEventArgs</param>
    Private Sub MonthView1_AppointmentsDragDrop(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.AppointmentsDragDropEventArgs) Handles MonthView1.AppointmentsDragDrop
        LogEvent(MonthView1, String.Format("AppointmentsDragDrop : {0}", e.Appointments.Count))
    End Sub

    ''' <summary>
    ''' Switches to the Day View when an empty day is double clicked, or to the
    ''' Week View when a Week Number is double clicked.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">MouseEventArgs</param>
    Private Sub MonthView1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MonthView1.MouseDoubleClick

        ' This stays Nothing when no child holds the point. TypeOf on Nothing is False, so nothing
        ' happens then.
        Dim eleMonthArea As UIElement = Nothing

        ' Loop to get the selected element.
        For Each ele As UIElement In Me.MonthView1.UIElement.ChildElements

            If ele.Rect.Contains(e.Location) Then

                ' The item was found.
                eleMonthArea = ele
                Exit For

            End If

        Next

        ' Month Area.
        If TypeOf eleMonthArea Is Infragistics.Win.UltraWinSchedule.MonthViewSingle.MonthAreaUIElement Then

            ' This is a Month Area.
            Dim Appointment As Infragistics.Win.UltraWinSchedule.Appointment

            ' Get appointment based on the mouse location.
            Appointment = Me.MonthView1.GetAppointmentFromPoint(e.Location)

            ' Double-clicking an appointment in the month area leaves the view unchanged.
            If Appointment Is Nothing Then
                ' No appoinment was clicked on.

                If UltraCalendarInfo1.SelectedDateRanges.Count > 0 Then

                    ' Checking the button raises CheckedChanged, which swaps the visible view.
                    rbnViewDay.Checked = True

                End If

            End If

        ElseIf TypeOf eleMonthArea Is Infragistics.Win.UltraWinSchedule.MonthViewSingle.PreWeekAreaUIElement Then

            ' This is a Pre-Week Area.
            Dim elePreWeekArea As Infragistics.Win.UltraWinSchedule.MonthViewSingle.PreWeekAreaUIElement = CType(eleMonthArea, Infragistics.Win.UltraWinSchedule.MonthViewSingle.PreWeekAreaUIElement)

            ' Loop to get the selected element.
            For Each ele As UIElement In elePreWeekArea.ChildElements

                ' Every child of the pre-week area that contains the point is cast to
                ' WeekNumberUIElement. A child of any other type throws InvalidCastException.
                If ele.Rect.Contains(e.Location) Then

                    ' This is a Week Number.
                    Dim ElementWeek As Infragistics.Win.UltraWinSchedule.MonthViewSingle.WeekNumberUIElement = CType(ele, Infragistics.Win.UltraWinSchedule.MonthViewSingle.WeekNumberUIElement)

                    If ElementWeek.SelectableItem IsNot Nothing AndAlso TypeOf ElementWeek.SelectableItem Is Infragistics.Win.UltraWinSchedule.Week Then

                        ' Checking the button raises CheckedChanged, which shows the Week View.
                        rbnViewWeek.Checked = True

                    End If

                    ' Only the first child under the point is considered. The handler returns even
                    ' when that child is not a Week.
                    Exit Sub

                End If

            Next
        End If

    End Sub

    Private Sub TimelineView1_AppointmentResized(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.AppointmentResizedEventArgs) Handles TimelineView1.AppointmentResized
        ' Logs the finished resize of a Timeline appointment.
        LogEvent(TimelineView1, "AppointmentResized")
    End Sub

    Private Sub TimelineView1_AppointmentResizing(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.AppointmentResizingEventArgs) Handles TimelineView1.AppointmentResizing
        LogEvent(TimelineView1, "AppointmentResizing")
    End Sub

    Private Sub TimelineView1_AppointmentsDragDrop(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.AppointmentsDragDropEventArgs) Handles TimelineView1.AppointmentsDragDrop
        ' The count is the number of appointments dropped in this operation.
        LogEvent(TimelineView1, String.Format("AppointmentsDragDrop : {0}", e.Appointments.Count))
    End Sub

    Private Sub TimelineView1_AppointmentsDragging(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinSchedule.AppointmentsDraggingEventArgs) Handles TimelineView1.AppointmentsDragging
        ' The Timeline View supports a single appointment being dropped on a cell at a time. That is, you cannot drop
        ' multiple appointments onto the Timeline View like you could on the other views where dragging onto a cell target 
        ' can cause the creation of a new Appointment for each owner. Copying is therefore disabled while dragging.

        e.AllowCopy = False
    End Sub

    Private Sub rbnViewDay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnViewDay.CheckedChanged, rbnViewWeek.CheckedChanged, rbnViewMonth.CheckedChanged, rbnViewTimeline.CheckedChanged
        ' Each button's CheckedChanged sets all four views. A view stays visible only if its own
        ' button raised the event and is now checked, so an event from a button being unchecked
        ' hides all four views.
        DayView1.Visible = ReferenceEquals(sender, rbnViewDay) AndAlso rbnViewDay.Checked
        WeekView1.Visible = ReferenceEquals(sender, rbnViewWeek) AndAlso rbnViewWeek.Checked
        MonthView1.Visible = ReferenceEquals(sender, rbnViewMonth) AndAlso rbnViewMonth.Checked
        TimelineView1.Visible = ReferenceEquals(sender, rbnViewTimeline) AndAlso rbnViewTimeline.Checked
    End Sub

    ''' <summary>
    ''' Clear Event List.
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub mnuClearEventList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearEventList.Click
        ' Delete all loaded items.
        ulvwEvents.Items.Clear()
    End Sub

    ''' <summary>
    ''' Create all Appointments for the Calendar.
    ''' </summary>
    Private Sub CreateAppointments()

        ' Wrapping keeps the original exception as InnerException, so ExceptionMessage can list
        ' the whole chain.
        Try

            ' The third argument is the subject. Each owner's entries are grouped by the Employee
            ' value passed last.
            CreateAppointment(AtTime(_TargetDate, "8 am"), AtTime(_TargetDate, "9 am"), "Take Bam-Bam to School", Employee.BarneyR)
            CreateAppointment(AtTime(_TargetDate, "9 am"), AtTime(_TargetDate, "5 pm"), "Crush Rocks at the Quarry", Employee.BarneyR)
            CreateAppointment(AtTime(_TargetDate, "7 pm"), AtTime(_TargetDate, "10 pm"), "Loyal Order of Water Buffaloes Lodge No. 26", Employee.BarneyR)
            ' The end time is built from the target date plus two days, so this is the only sample
            ' that spans several days.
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
            ' The form's type name is prefixed so the message shows where the failure came from.
            Throw New Exception(String.Format("{0}.CreateAppointments Error", Me.GetType().Name), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Create one Appointment.
    ''' </summary>
    ''' <param name="startDate">The starting date for the Appointment to create.</param>
    ''' <param name="endDate">The ending date for the Appointment to create.</param>
    ''' <param name="subject">The subject line item.</param>
    ''' <param name="ownerKey">The Appointment owner.</param>
    Private Sub CreateAppointment(ByVal startDate As Date, ByVal endDate As Date, ByVal subject As String, ByVal ownerKey As Employee)

        ' An owner key that is not in Owners leaves Owner unset instead of failing. The
        ' appointment is still added.
        Try

            ' The Appointment.
            Dim App As New Infragistics.Win.UltraWinSchedule.Appointment(startDate, endDate)

            ' Set the subject.
            App.Subject = subject

            ' Set the description.
            App.Description = String.Empty

            ' Add the owner for the Appointment.
            If UltraCalendarInfo1.Owners.Exists(ownerKey.ToString) Then

                ' Assign the owner.
                App.Owner = UltraCalendarInfo1.Owners(ownerKey.ToString)

            End If

            ' Set the Appointment in the collection.
            UltraCalendarInfo1.Appointments.Add(App)

        Catch ex As Exception
            Throw New Exception(String.Format("{0}.CreateAppointments Error", Me.GetType().Name), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Get a message from the Exception and Inner Exception.
    ''' </summary>
    ''' <param name="ex">The Exception.</param>
    ''' <param name="subMsgIndent">Sub Message Start Indentation: default is '0'.</param>
    ''' <param name="showBullet">Show Exception Message Bullet Indicator: default is 'true'.</param>
    ''' <returns>String - The concatenated error message from the Exception and Inner Exception (if any).</returns>
    Private Function ExceptionMessage(ByVal ex As Exception, Optional ByVal subMsgIndent As Short = 0, Optional ByVal showBullet As Boolean = True) As String

        ' The error message text.
        Dim strErrMsg As New StringBuilder

        ' A failure while building the text is shown in its own message box, and whatever text was
        ' built so far is still returned.
        Try

            ' Make sure that the caller actually passed-in an Exception.
            If ex Is Nothing Then
                Throw New ArgumentNullException("Exception cannot be null ( Nothing in Visual Basic )")
            End If

            ' Chop off the negative.
            If subMsgIndent < 0 Then
                ' Space throws on a negative count, so the indent is clamped to zero first.
                subMsgIndent = 0
            End If

            ' Add a blank line if this is a Sub Message.
            If subMsgIndent > 0 Then
                ' A nested (indented) message starts with a blank line to separate it from the
                ' text before it.
                strErrMsg.AppendLine("")
            End If

            ' Get the Exception Message text's.
            strErrMsg.AppendLine(String.Format("{0}{1}{2}", Space(subMsgIndent), IIf(showBullet, "=> ", ""), ex.Message))

            ' Make sure that we have not reached the end of the rabbit hole.
            While ex.InnerException IsNot Nothing

                ' Get the next nested Inner Exception Message text.
                ex = ex.InnerException
                ' Each level gets the same indent and bullet. For indent 2, an outer message "A"
                ' and an inner message "B", the result is a blank line, then "  => A", then "  =>
                ' B".
                strErrMsg.AppendLine(String.Format("{0}{1}{2}", Space(subMsgIndent), IIf(showBullet, "=> ", ""), ex.Message))

            End While

        Catch ExMessageX As Exception
            MessageBox.Show(ExMessageX.Message, "ExceptionMessage Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' If ex is Nothing, this is an empty string, returned after the error box.
        Return strErrMsg.ToString()
    End Function

    ''' <summary>
    ''' Add the event to the list.
    ''' </summary>
    ''' <param name="ctrl">The control that raised the event.</param>
    ''' <param name="eventName">The text to log for the event.</param>
    Public Sub LogEvent(ByVal ctrl As Control, ByVal eventName As String)
        Try
            ' The Item.
            Dim Item As New UltraListViewItem
            ' The main column holds a 24-hour time with milliseconds, for example 14:05:09.123, so
            ' events within the same second can be told apart.
            Item.Value = Now.ToString("HH:mm:ss.fff")
            ulvwEvents.Items.Add(Item)

            ' Add Control Name.
            With Item.SubItems(LogListViewColumn.Control.ToString())
                ' The control's Name is logged, so the column shows the designer name such as
                ' "DayView1".
                .Value = ctrl.Name
            End With

            ' Add Event Name.
            With Item.SubItems(LogListViewColumn.EventName.ToString())
                .Value = eventName
            End With

            ' Scrolls the list so the newest row is always shown.
            Item.BringIntoView()

            ' HideSelection is off in the designer, so the newest row stays highlighted even when
            ' the list has no focus.
            ulvwEvents.SelectedItems.Add(Item, True)

        Catch ex As Exception
            ' Errors are rethrown with the form's name, which aborts the handler that called
            ' LogEvent.
            Throw New Exception(String.Format("{0}.LogEvent Error", Me.GetType().Name), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prepare the controls.
    ''' </summary>
    Private Sub SetUpCalendar()

        Try
            ' The keys come from Employee.ToString and must match the keys CreateAppointment looks
            ' up.
            With Me.UltraCalendarInfo1

                'Hide the Unassigned Owner.
                .Owners.UnassignedOwner.Visible = False

                ' Add Owners.
                .Owners.Add(Employee.BarneyR.ToString(), "Barney Rubble")
                .Owners.Add(Employee.FredF.ToString(), "Fred Flintstone")
                .Owners.Add(Employee.SylvesterS.ToString(), "Sylvester Slate")

                ' Activate the target date.
                .ActivateDay(_TargetDate)
            End With

            ' DayView1 uses sixty-minute slots (set in the designer), so 8 am is the start of a
            ' slot. If no slot is found, the scroll position is left as it is.
            Dim FirstVisibleTime As TimeSlot = Me.DayView1.GetTimeSlotFromTime(AtTime(_TargetDate, "8 am"))

            ' Scroll to 8 am on the target date.
            If FirstVisibleTime IsNot Nothing Then

                ' Sets the first visible time.
                Me.DayView1.FirstVisibleTimeSlot = FirstVisibleTime

            End If

            ' Turning off the click-to-add indicator keeps empty slots from offering to add an
            ' appointment, in line with blocked editing.
            With Me.DayView1
                ' Do not show ClickToAddIndicator.
                .ShowClickToAddIndicator = Infragistics.Win.DefaultableBoolean.False

                ' Dock the Control into the View.
                .Dock = DockStyle.Fill
            End With

            ' All four views are docked to fill the same panel, so only their Visible flags decide
            ' which one is seen.
            Me.WeekView1.Dock = DockStyle.Fill
            Me.MonthView1.Dock = DockStyle.Fill
            Me.TimelineView1.Dock = DockStyle.Fill

            ' Show the Day View.
            rbnViewDay.Checked = True

        Catch ex As Exception
            Throw New Exception(String.Format("{0}.SetUpCalendar Error", Me.GetType().Name), ex)
        End Try
    End Sub

End Class
