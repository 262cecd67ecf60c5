' Stand-in for Infragistics' WinForms controls, not the controls themselves: a plain replacement
' written from this repository's callers alone, so that both calendar test programs build and run.

Namespace Global.Infragistics.Win.UltraWinSchedule

    ''' <summary>
    ''' The seven days of the active day's week side by side, each listing its appointments.
    ''' </summary>
    Public Class UltraWeekView
        Inherits CalendarViewBase

        Private _weekStart As Date
        Private _dayWidth As Integer = 1

        ''' <summary>
        ''' Kept, and changes nothing: no appointment dialog is shown.
        ''' </summary>
        Public Property AutoAppointmentDialog As Boolean = True

        Friend Overrides Function DateTimeFromPoint(point As Point) As Date?
            If point.X < 0 OrElse point.X >= 7 * _dayWidth Then Return Nothing
            Return _weekStart.AddDays(point.X \ _dayWidth)
        End Function

        Protected Overrides Sub BuildElements(root As UIElement, info As UltraCalendarInfo)
            _weekStart = WeekStart(info.ActiveDay)
            _dayWidth = Math.Max(1, root.Rect.Width \ 7)
            Dim area As UIElement = root.Add(New WeekView.WeekAreaUIElement(root.Rect))
            For i As Integer = 0 To 6
                Dim day As Date = _weekStart.AddDays(i)
                ListAppointments(area.Add(New UIElement(New Rectangle(i * _dayWidth, 0, _dayWidth, root.Rect.Height), Nothing, day.ToString("ddd d MMM"))), info, day)
            Next
        End Sub

    End Class

End Namespace
