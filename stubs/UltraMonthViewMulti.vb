' Stand-in for Infragistics' WinForms controls, not the controls themselves: a plain replacement
' written from this repository's callers alone, so that both calendar test programs build and run.

Namespace Global.Infragistics.Win.UltraWinSchedule

    ''' <summary>
    ''' A WinForms MonthCalendar showing MonthDimensions months around the calendar's active day.
    ''' A day picked here is activated and selected in the calendar. The look settings are kept and
    ''' change nothing.
    ''' </summary>
    Public Class UltraMonthViewMulti
        Inherits MonthCalendar
        Implements ISupportInitialize

        Private _calendarInfo As UltraCalendarInfo

        Public Sub New()
            ' Mono's MonthCalendar draws no day numbers in its default 8.25 point font.
            Font = New Font(Font.FontFamily, 8)
        End Sub

        Public Property CalendarInfo As UltraCalendarInfo
            Get
                Return _calendarInfo
            End Get
            Set(value As UltraCalendarInfo)
                If _calendarInfo IsNot Nothing Then RemoveHandler _calendarInfo.Changed, AddressOf OnCalendarChanged
                _calendarInfo = value
                If _calendarInfo IsNot Nothing Then AddHandler _calendarInfo.Changed, AddressOf OnCalendarChanged
            End Set
        End Property

        Public Property CalendarLook As UltraCalendarLook

        Public Property BorderStyle As UIElementBorderStyle

        Public Property MonthDimensions As Size
            Get
                Return CalendarDimensions
            End Get
            Set(value As Size)
                CalendarDimensions = value
            End Set
        End Property

        Public Property ResizeMode As ResizeMode

        Public Property UseOsThemes As DefaultableBoolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Sub OnCalendarChanged(sender As Object, e As EventArgs)
            If SelectionStart <> _calendarInfo.ActiveDay Then SetDate(_calendarInfo.ActiveDay)
        End Sub

        Protected Overrides Sub OnDateSelected(e As DateRangeEventArgs)
            MyBase.OnDateSelected(e)
            If _calendarInfo IsNot Nothing Then _calendarInfo.SelectDays(e.Start, e.End)
        End Sub

    End Class

End Namespace
