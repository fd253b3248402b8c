' Checks sample app 003, whose check boxes each switch one look of the control on or off, and
' whose notes text explains each option as the mouse enters it. The first draw sets weekend days
' and a weekend brush, a 45-day schedule, a header background and a thicker line under the second
' row. Unticking all five boxes must clear each of these again.
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class ScheduleColorsTests

    <Fact>
    Public Sub FirstDrawSetsWeekendsScheduleAndStartingLooks()
        Dim schedule = Find(Of dbiScheduleSL)(Start("003"), "dbiScheduleSL1")
        Assert.Equal({DayOfWeek.Saturday, DayOfWeek.Sunday}, schedule.WeekendDays)
        Dim s = Assert.Single(schedule.Schedules)
        Assert.Equal(enumTimeType.Days, s.TimeType)
        ' The schedule runs from five days before today to 45 days after that start, which is 40
        ' days past today.
        Assert.Equal(Date.Today.AddDays(-5), s.Start)
        Assert.Equal(s.Start.AddDays(45), s.End)
        Assert.NotNull(schedule.ItemHeaderBackground)
        Assert.Equal(2.0, schedule.Items(1).ScheduleHorzStrokeThickness)
        ' The weekend brush has an alpha of 128, about half opacity.
        Assert.Equal(Color.FromArgb(128, 80, 0, 80), CType(schedule.WeekendBackground, SolidColorBrush).Color)
    End Sub

    <Fact>
    Public Sub EachOptionSetsItsLookAndTakesItOff()
        Dim page = Start("003")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        Dim box = Function(name As String) Find(Of CheckBox)(page, name)

        box("chkAltLine").IsChecked = True
        Assert.True(schedule.AltListBrushes AndAlso schedule.Schedules(0).AlternateBrushes)
        Assert.IsType(Of LinearGradientBrush)(schedule.Schedules(0).AltEvenBackground)
        ' The custom option adds two control-wide areas and one area on each of the first two
        ' rows. The second row's area is daily, from 8:00 to 17:00.
        box("chkCustom").IsChecked = True
        Assert.Equal(2, schedule.CustomAreas.Count)
        Dim daily = Assert.Single(schedule.Items(1).CustomAreas)
        Assert.True(daily.Daily)
        Assert.Equal({8, 17}, {daily.Start.Hour, daily.End.Hour})
        Assert.Single(schedule.Items(0).CustomAreas)
        box("chkLines").IsChecked = True
        Assert.True(schedule.Schedules(0).DisplayTimeLines AndAlso schedule.CurrentTimeLine)

        ' chkHeader and chkWeekend are not ticked by this test. Unticking them clears the header
        ' and weekend looks that the first draw set.
        For Each name In {"chkAltLine", "chkHeader", "chkCustom", "chkWeekend", "chkLines"}
            box(name).IsChecked = False
        Next
        Assert.False(schedule.AltListBrushes OrElse schedule.Schedules(0).AlternateBrushes)
        Assert.Null(schedule.ItemHeaderBackground)
        Assert.Null(schedule.ScheduleHeaderBackground)
        Assert.Null(schedule.Items(0).HorzStroke)
        ' Row 1's line thickness returns from 2.0 to 1.0.
        Assert.Equal(1.0, schedule.Items(1).ScheduleHorzStrokeThickness)
        Assert.Empty(schedule.CustomAreas)
        Assert.Empty(schedule.Items(0).CustomAreas)
        Assert.Empty(schedule.Items(1).CustomAreas)
        Assert.Null(schedule.WeekendBackground)
        Assert.False(schedule.Schedules(0).DisplayTimeLines OrElse schedule.CurrentTimeLine)
    End Sub

    <Fact>
    Public Sub HoveringAnOptionExplainsIt()
        Dim page = Start("003")
        Dim notes = Find(Of TextBlock)(page, "txtNotes")
        ' Each pair holds a box name and the opening of the text expected in txtNotes while the
        ' mouse is over that box.
        For Each pair In {({"chkAltLine", "Schedule items can be set up with alternating"}),
                          ({"chkHeader", "A header color"}), ({"chkCustom", "Custom areas can be"}),
                          ({"chkWeekend", "Any day of the week"}), ({"chkLines", "Time lines can be drawn"})}
            Find(Of CheckBox)(page, pair(0)).RaiseMouseEnter()
            Assert.StartsWith(pair(1), notes.Text)
        Next
    End Sub

End Class
