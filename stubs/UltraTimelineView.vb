' Stand-in for Infragistics' WinForms controls, not the controls themselves: a plain replacement
' written from this repository's callers alone, so that both calendar test programs build and run.

Namespace Global.Infragistics.Win.UltraWinSchedule

    ''' <summary>
    ''' The active day in columns of PrimaryInterval minutes under a date header, with a row for
    ''' each visible owner holding its appointments as bars.
    ''' </summary>
    Public Class UltraTimelineView
        Inherits CalendarViewBase

        Private Const OwnerWidth As Integer = 100

        Private _day As Date
        Private _columns As Integer
        Private _columnPixels As Integer = 1
        Private _rowsTop As Integer

        Public ReadOnly Property AdditionalIntervals As New List(Of DateInterval)

        ''' <summary>
        ''' A column's width in pixels; 0 shares the view's width among the columns.
        ''' </summary>
        Public Property ColumnWidth As Integer

        Public Property PrimaryInterval As New TimeInterval

        Friend Overrides Function IsEndEdge(element As UIElement, point As Point) As Boolean
            Return point.X >= element.Rect.Right - 5
        End Function

        Friend Overrides Function DateTimeFromPoint(point As Point) As Date?
            Dim column As Integer = (point.X - OwnerWidth) \ _columnPixels
            If point.X < OwnerWidth OrElse column >= _columns OrElse point.Y < _rowsTop Then Return Nothing
            Return _day.AddMinutes(PrimaryInterval.Interval * column)
        End Function

        Protected Overrides Sub BuildElements(root As UIElement, info As UltraCalendarInfo)
            _day = info.ActiveDay
            ' The columns cover only the active day, 1440 minutes split by PrimaryInterval, so a
            ' 60-minute interval gives 24 columns; there is no scrolling past that day, unlike the
            ' Infragistics timeline.
            _columns = 1440 \ PrimaryInterval.Interval
            _columnPixels = If(ColumnWidth > 0, ColumnWidth, Math.Max(1, (root.Rect.Width - OwnerWidth) \ _columns))
            Dim right As Integer = OwnerWidth + _columns * _columnPixels
            _rowsTop = LineHeight * (AdditionalIntervals.Count + 1)
            ' Each additional interval adds a header showing the active day's long date, whatever
            ' its interval, and every one is laid in the same top row; in Infragistics each
            ' additional interval gets its own header row at its own granularity.
            For Each interval As DateInterval In AdditionalIntervals
                root.Add(New UIElement(Rectangle.FromLTRB(OwnerWidth, 0, right, LineHeight), Nothing, _day.ToLongDateString()))
            Next
            For column As Integer = 0 To _columns - 1
                root.Add(New UIElement(New Rectangle(OwnerWidth + column * _columnPixels, _rowsTop - LineHeight, _columnPixels, LineHeight), Nothing, _day.AddMinutes(PrimaryInterval.Interval * column).ToString("%H")))
            Next

            Dim owners As List(Of Owner) = info.VisibleOwners()
            Dim rowHeight As Integer = Math.Max(LineHeight, (root.Rect.Height - _rowsTop) \ Math.Max(1, owners.Count))
            For i As Integer = 0 To owners.Count - 1
                Dim row As UIElement = root.Add(New UIElement(New Rectangle(0, _rowsTop + i * rowHeight, right, rowHeight), Nothing, owners(i).Name))
                Dim shown As List(Of Appointment) = info.AppointmentsOf(owners(i), _day, _day.AddDays(1))
                Dim lane() As Integer = Lanes(shown)
                Dim laneHeight As Integer = (rowHeight - LineHeight) \ (lane.DefaultIfEmpty(0).Max() + 1)
                For j As Integer = 0 To shown.Count - 1
                    Dim left As Integer = OwnerWidth + CInt((shown(j).StartDateTime - _day).TotalMinutes * _columnPixels / PrimaryInterval.Interval)
                    Dim width As Integer = CInt((shown(j).EndDateTime - shown(j).StartDateTime).TotalMinutes * _columnPixels / PrimaryInterval.Interval)
                    Dim bar As Rectangle = Rectangle.Intersect(New Rectangle(left, row.Rect.Top + LineHeight + lane(j) * laneHeight, width, laneHeight - 2), Rectangle.FromLTRB(OwnerWidth, row.Rect.Top, right, row.Rect.Bottom))
                    If bar.Width > 0 Then row.Add(New UIElement(bar, shown(j), shown(j).Subject))
                Next
            Next
        End Sub

    End Class

End Namespace
