' Tests for page "011", whose schedule draws extra shapes for its time bars: an ellipse per bar, a
' marker canvas holding a dot, booking rectangles, outline rectangles and a text giving each
' item's bar count. Drawn lists the canvas children of one type in canvas order, and At reads an
' element's left and top, so the expected positions follow the ruler scale noted in the second
' test.
Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class UserDrawnTests

    ''' <summary>
    ''' Order follows the canvas children, so the index-based picks in the tests depend on the order
    ''' things are drawn.
    ''' </summary>
    Private Shared Function Drawn(Of T As UIElement)(schedule As dbiScheduleSL) As List(Of T)
        Return schedule.Canvas.Children.OfType(Of T)().ToList()
    End Function

    ''' <summary>
    ''' An element with no Left or Top set yields NaN here, which would not equal any expected
    ''' point.
    ''' </summary>
    Private Shared Function At(element As UIElement) As Point
        Return New Point(Canvas.GetLeft(element), Canvas.GetTop(element))
    End Function

    <Fact>
    Public Sub FirstDrawAppliesSettingsAndAddsTwoBars()
        Dim schedule = Find(Of dbiScheduleSL)(Start("011"), "dbiScheduleSL1")
        ' The schedule spans four weeks from today.
        Assert.Equal({Date.Today, Date.Today.AddDays(28)}, {schedule.Schedules(0).Start, schedule.Schedules(0).End})
        Assert.Equal({"Project 1", "Project 2"}, schedule.Items.Select(Function(r) r.Cells(0).Text))
        Dim bar1 = Assert.Single(schedule.Items(0).Items(2).TimeBars)
        Assert.Equal({Date.Today.AddDays(7), Date.Today.AddDays(9)}, {bar1.Start, bar1.End})
        Dim bar2 = Assert.Single(schedule.Items(1).Items(1).TimeBars)
        Assert.Equal({Date.Today.AddDays(6), Date.Today.AddDays(10)}, {bar2.Start, bar2.End})
    End Sub

    <Fact>
    Public Sub DrawPassPaintsEllipsesMarkersBookingsAndCounts()
        Dim schedule = Find(Of dbiScheduleSL)(Start("011"), "dbiScheduleSL1")
        ' Rows: 0 Project 1, 3 Task 1.3 (bar from day 7), 4 Project 2, 6 Task 2.2 (bar from day 6); 14 px a day from x 208.
        Assert.Equal({New Point(306, 115), New Point(292, 190)}, Drawn(Of Ellipse)(schedule).Select(AddressOf At))
        Dim rects = Drawn(Of Rectangle)(schedule)
        ' Only the bar of Task 2.2 gets a rectangle painted with the time bar background.
        Dim painted = Assert.Single(rects, Function(r) r.Fill Is schedule.TimeBarBackground)
        Assert.Equal(New Point(292, 190), At(painted))
        Assert.Equal(6, rects.Where(Function(r) r.Fill Is Nothing).Count())
        Dim marker = Assert.Single(Drawn(Of Canvas)(schedule))
        Assert.Equal(New Point(292, 190), At(marker))
        Assert.Equal(8.0, Assert.IsType(Of Ellipse)(Assert.Single(marker.Children)).Width)
        ' Booking rectangles are 10 high, at y 49 and 149.
        Assert.Equal({New Point(306, 49), New Point(292, 149)}, rects.Where(Function(r) r.Height = 10).Select(AddressOf At))
        ' Widths are the bar length plus one pixel: the two-day bar gives 2 × 14 + 1 = 29 and the
        ' four-day bar 4 × 14 + 1 = 57.
        Assert.Equal({29.0, 57.0}, rects.Where(Function(r) r.Height = 10).Select(Function(r) r.Width))
        ' The six-high rectangles sit 3 px above each booking, at the same x.
        Assert.Equal({New Point(306, 46), New Point(292, 146)}, rects.Where(Function(r) r.Height = 6).Select(AddressOf At))
        Dim counts = Drawn(Of TextBlock)(schedule).Where(Function(t) t.Text = "There are 1 time bar(s) in this list item.")
        ' Each count text sits 2 px below its item's ellipse top (115 and 190).
        Assert.Equal({117.0, 192.0}, counts.Select(Function(t) Canvas.GetTop(t)))
    End Sub

    <Fact>
    Public Sub RedrawShowsSelectionAndKeepsBookingsUnderTheBars()
        Dim schedule = Find(Of dbiScheduleSL)(Start("011"), "dbiScheduleSL1")
        Dim bar = schedule.Items(1).Items(1).TimeBars(0)
        ' A single left click selects the bar, and the second ellipse in draw order belongs to it.
        schedule.UserClickTimeBar(bar, MouseButtons.Left, 1)
        Assert.Same(schedule.BarSelectBackground, Drawn(Of Ellipse)(schedule)(1).Fill)
        ' After selection the marker's dot is drawn red.
        Dim dot = CType(Drawn(Of Canvas)(schedule)(0).Children(0), Ellipse)
        Assert.Equal(Colors.Red, CType(dot.Fill, SolidColorBrush).Color)
        ' The selected bar's booking is found by its height and its top of 149.
        Dim booking = Drawn(Of Rectangle)(schedule).First(Function(r) r.Height = 10 AndAlso Canvas.GetTop(r) = 149)
        Assert.Equal(Color.FromArgb(255, 192, 0, 192), CType(booking.Fill, SolidColorBrush).Color)

        ' A 150-minute move leaves the bar off day boundaries, so the later checks compare
        ' fractional positions.
        schedule.UserMoveTimeBar(bar, bar.Start.AddMinutes(150))
        ' Wide enough to show the four weeks in hours as well.
        schedule.ScheduleAreaWidth = 28 * 24 * schedule.TimeDistance
        For Each timeType In {enumTimeType.Days, enumTimeType.HourMinutes}
            schedule.Schedules(0).TimeType = timeType
            schedule.Invalidate()
            Dim ellipses = Drawn(Of Ellipse)(schedule)
            Dim bookings = Drawn(Of Rectangle)(schedule).Where(Function(r) r.Height = 10).ToList()
            ' In both views each booking starts exactly where its ellipse starts; rounding to six
            ' places absorbs floating-point noise.
            Assert.Equal(ellipses.Select(Function(e) Math.Round(Canvas.GetLeft(e), 6)), bookings.Select(Function(r) Math.Round(Canvas.GetLeft(r), 6)))
            ' The booking is always one pixel wider than its ellipse, as in the widths 29 and 57
            ' above.
            Assert.Equal(ellipses.Select(Function(e) Math.Round(e.Width + 1, 6)), bookings.Select(Function(r) Math.Round(r.Width, 6)))
        Next
    End Sub

End Class
