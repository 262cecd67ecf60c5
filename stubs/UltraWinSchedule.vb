' Stand-in for Infragistics' WinForms controls, not the controls themselves: a plain replacement
' written from this repository's callers alone, so that both calendar test programs build and run.
Imports System.Collections.ObjectModel

Namespace Global.Infragistics.Win.UltraWinSchedule

    Public Enum DayViewGroupingStyle
        VerticalGrouping
        OwnerWithinDate
    End Enum

    ''' <summary>
    ''' The length of a Day View time slot; the value is in minutes.
    ''' </summary>
    Public Enum TimeSlotInterval
        SixtyMinutes = 60
    End Enum

    Public Enum ViewStyle
        Office2010
    End Enum

    Public Enum ResizeMode
        CalendarSize
        Lazy
    End Enum

    ''' <summary>
    ''' The calendar's data: owners, appointments, the selected appointments and days and the
    ''' active day. Every view bound to it lays out again and repaints when these change.
    ''' </summary>
    Public Class UltraCalendarInfo
        Inherits Component

        Public Sub New(container As IContainer)
            container.Add(Me)
            Owners = New OwnersCollection(Me)
            Appointments = New CalendarCollection(Of Appointment)(Me)
            SelectedAppointments = New CalendarCollection(Of Appointment)(Me)
            SelectedDateRanges = New CalendarCollection(Of DateRange)(Me)
        End Sub

        Public ReadOnly Property Owners As OwnersCollection

        Public ReadOnly Property Appointments As CalendarCollection(Of Appointment)

        Public ReadOnly Property SelectedAppointments As CalendarCollection(Of Appointment)

        Public ReadOnly Property SelectedDateRanges As CalendarCollection(Of DateRange)

        Public ReadOnly Property DataBindingsForAppointments As New CalendarDataBindings

        Public ReadOnly Property DataBindingsForOwners As New CalendarDataBindings

        Public Property SettingsKey As String

        Friend ReadOnly Property ActiveDay As Date = Date.Today

        ''' <summary>
        ''' Raised whenever something that the views show changes.
        ''' </summary>
        Friend Event Changed As EventHandler

        Public Sub ActivateDay(day As Date)
            _ActiveDay = day.Date
            OnChanged()
        End Sub

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Selects the days from first to last and activates the first.
        ''' </summary>
        Friend Sub SelectDays(first As Date, last As Date)
            SelectedDateRanges.Clear()
            SelectedDateRanges.Add(New DateRange(first.Date, last.Date))
            ActivateDay(first)
        End Sub

        ''' <summary>
        ''' The owners shown, the unassigned owner first while it is visible.
        ''' </summary>
        Friend Function VisibleOwners() As List(Of Owner)
            Return {Owners.UnassignedOwner}.Concat(Owners).Where(Function(o) o.Visible).ToList()
        End Function

        ''' <summary>
        ''' The appointments shown under the owner that overlap the time from start to finish,
        ''' earliest first. Appointments without an owner belong to the unassigned owner.
        ''' </summary>
        Friend Function AppointmentsOf(owner As Owner, start As Date, finish As Date) As List(Of Appointment)
            Return Appointments.Where(Function(a) If(a.Owner, Owners.UnassignedOwner) Is owner AndAlso a.StartDateTime < finish AndAlso a.EndDateTime > start).OrderBy(Function(a) a.StartDateTime).ToList()
        End Function

    End Class

    ''' <summary>
    ''' A list of the calendar's items that tells the calendar whenever it changes.
    ''' </summary>
    Public Class CalendarCollection(Of T)
        Inherits Collection(Of T)

        Private ReadOnly _info As UltraCalendarInfo

        Friend Sub New(info As UltraCalendarInfo)
            _info = info
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            _info.OnChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _info.OnChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _info.OnChanged()
        End Sub

    End Class

    ''' <summary>
    ''' The owners by key, and the owner of the appointments that have none.
    ''' </summary>
    Public Class OwnersCollection
        Inherits CalendarCollection(Of Owner)

        Friend Sub New(info As UltraCalendarInfo)
            MyBase.New(info)
        End Sub

        Public ReadOnly Property UnassignedOwner As New Owner(String.Empty, "Unassigned")

        Public Overloads Function Add(key As String, name As String) As Owner
            Dim owner As New Owner(key, name)
            Add(owner)
            Return owner
        End Function

        Public Function Exists(key As String) As Boolean
            Return Me.Any(Function(o) o.Key = key)
        End Function

        Default Public Overloads ReadOnly Property Item(key As String) As Owner
            Get
                Return Me.First(Function(o) o.Key = key)
            End Get
        End Property

    End Class

    Public Class Owner

        Friend Sub New(key As String, name As String)
            Me.Key = key
            Me.Name = name
        End Sub

        Friend ReadOnly Property Key As String

        Friend ReadOnly Property Name As String

        Public Property Visible As Boolean = True

        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class

    ''' <summary>
    ''' An appointment. Its properties are public, so a property grid shows them.
    ''' </summary>
    Public Class Appointment

        Public Sub New(startDateTime As Date, endDateTime As Date)
            Me.StartDateTime = startDateTime
            Me.EndDateTime = endDateTime
        End Sub

        Public Property StartDateTime As Date

        Public Property EndDateTime As Date

        Public Property Subject As String

        Public Property Description As String

        Public Property Owner As Owner

    End Class

    Public Class DateRange

        Friend Sub New(startDate As Date, endDate As Date)
            Me.StartDate = startDate
            Me.EndDate = endDate
        End Sub

        Friend ReadOnly Property StartDate As Date

        Friend ReadOnly Property EndDate As Date

    End Class

    ''' <summary>
    ''' One Day View time slot, from its start.
    ''' </summary>
    Public Class TimeSlot

        Friend Sub New(startTime As Date)
            Me.StartTime = startTime
        End Sub

        Friend ReadOnly Property StartTime As Date

    End Class

    ''' <summary>
    ''' The seven days from FirstDay.
    ''' </summary>
    Public Class Week

        Friend Sub New(firstDay As Date)
            Me.FirstDay = firstDay
        End Sub

        Friend ReadOnly Property FirstDay As Date

    End Class

    ''' <summary>
    ''' A Timeline View header row showing the date.
    ''' </summary>
    Public Class DateInterval
    End Class

    ''' <summary>
    ''' The Timeline View's columns: Interval is the minutes each column spans.
    ''' </summary>
    Public Class TimeInterval

        Public Property Interval As Integer = 60

    End Class

    ''' <summary>
    ''' Keeps the control that data bindings would take their binding context from; changes nothing.
    ''' </summary>
    Public Class CalendarDataBindings

        Public Property BindingContextControl As Control

    End Class

    ''' <summary>
    ''' The views' look. Kept, and changes nothing: the views draw plain rectangles and text.
    ''' </summary>
    Public Class UltraCalendarLook
        Inherits Component

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property SettingsKey As String

        Public Property ViewStyle As ViewStyle

    End Class

    Public Class AppointmentEventArgs
        Inherits EventArgs
    End Class

    Public Class CancelableAppointmentEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class BeforeAppointmentEditEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class AppointmentResizingEventArgs
        Inherits EventArgs
    End Class

    Public Class AppointmentResizedEventArgs
        Inherits EventArgs
    End Class

    Public Class AfterAppointmentsMovedEventArgs
        Inherits EventArgs
    End Class

    Public Class AppointmentsDragCompleteEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Raised while appointments are dragged: a drop with Ctrl held copies them while AllowCopy
    ''' stays True.
    ''' </summary>
    Public Class AppointmentsDraggingEventArgs
        Inherits EventArgs

        Public Property AllowCopy As Boolean = True

    End Class

    Public Class AppointmentsDragDropEventArgs
        Inherits EventArgs

        Friend Sub New(appointments As List(Of Appointment))
            Me.Appointments = appointments
        End Sub

        Public ReadOnly Property Appointments As List(Of Appointment)

    End Class

End Namespace
