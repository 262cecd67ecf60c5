' Stand-in for Infragistics' WinForms controls, not the controls themselves: a plain replacement
' written from this repository's callers alone, so that both calendar test programs build and run.

Namespace Global.Infragistics.Win.UltraWinSchedule

    ''' <summary>
    ''' The weeks of the active day's month: a week number for each on the left, then a cell for
    ''' each day listing its appointments.
    ''' </summary>
    Public Class UltraMonthViewSingle
        Inherits CalendarViewBase

        Private Const WeekNumberWidth As Integer = 24

        Private _gridStart As Date
        Private _weeks As Integer
        Private _cellSize As New Size(1, 1)

        ''' <summary>
        ''' Kept, and changes nothing: no appointment dialog is shown.
        ''' </summary>
        Public Property AutoAppointmentDialog As Boolean = True

        Friend Overrides Function DateTimeFromPoint(point As Point) As Date?
            Dim column As Integer = (point.X - WeekNumberWidth) \ _cellSize.Width
            Dim row As Integer = point.Y \ _cellSize.Height
            If point.X < WeekNumberWidth OrElse column > 6 OrElse point.Y < 0 OrElse row >= _weeks Then Return Nothing
            Return _gridStart.AddDays(7 * row + column)
        End Function

        Protected Overrides Sub BuildElements(root As UIElement, info As UltraCalendarInfo)
            Dim first As New Date(info.ActiveDay.Year, info.ActiveDay.Month, 1)
            _gridStart = WeekStart(first)
            _weeks = CInt(Math.Ceiling((first.AddMonths(1) - _gridStart).TotalDays / 7))
            _cellSize = New Size(Math.Max(1, (root.Rect.Width - WeekNumberWidth) \ 7), Math.Max(1, root.Rect.Height \ _weeks))
            Dim preWeekArea As UIElement = root.Add(New MonthViewSingle.PreWeekAreaUIElement(New Rectangle(0, 0, WeekNumberWidth, root.Rect.Height)))
            Dim monthArea As UIElement = root.Add(New MonthViewSingle.MonthAreaUIElement(Rectangle.FromLTRB(WeekNumberWidth, 0, root.Rect.Right, root.Rect.Bottom)))
            For row As Integer = 0 To _weeks - 1
                Dim top As Integer = row * _cellSize.Height
                preWeekArea.Add(New MonthViewSingle.WeekNumberUIElement(New Rectangle(0, top, WeekNumberWidth, _cellSize.Height), New Week(_gridStart.AddDays(7 * row))))
                For column As Integer = 0 To 6
                    Dim day As Date = _gridStart.AddDays(7 * row + column)
                    Dim cell As New UIElement(New Rectangle(WeekNumberWidth + column * _cellSize.Width, top, _cellSize.Width, _cellSize.Height), Nothing, day.ToString(If(day.Day = 1, "d MMM", "%d")))
                    ListAppointments(monthArea.Add(cell), info, day)
                Next
            Next
        End Sub

    End Class

End Namespace
