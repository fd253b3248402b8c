' Checks the extra-features demo from Start("015"), which draws a 48-hour schedule with one
' two-hour bar in each row. A left click on a row's line arrow scrolls the schedule to that row's
' next or previous bar. A right click, or an arrow with no bar beyond it, leaves SchedScrollValue
' at zero.
Imports System.Windows.Browser
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class ExtraFeaturesTests

    <Fact>
    Public Sub FirstDrawGivesTenRowsOneBarEachOver48Hours()
        Dim schedule = Find(Of dbiScheduleSL)(Start("015"), "dbiScheduleSL1")
        Assert.Equal({Today, Today.AddDays(2)}, {schedule.Schedules(0).Start, schedule.Schedules(0).End})
        Assert.All(schedule.Items, Sub(row) Assert.Single(row.TimeBars))
        Assert.Equal({Today.AddHours(2), Today.AddHours(4)}, {schedule.Items(0).TimeBars(0).Start, schedule.Items(0).TimeBars(0).End})
        ' Rows 0 and 9 bracket the pattern: each bar lasts two hours, the first starting at 02:00
        ' and the last at hour 38, on the second day.
        Assert.Equal({Today.AddHours(38), Today.AddHours(40)}, {schedule.Items(9).TimeBars(0).Start, schedule.Items(9).TimeBars(0).End})
    End Sub

    <Fact>
    Public Sub LeftClickOnALineArrowScrollsToTheRowsNextOrPreviousBar()
        Dim schedule = Find(Of dbiScheduleSL)(Start("015"), "dbiScheduleSL1")
        ' The plug-in's 1024 pixels show about 13 of the 48 hours.
        schedule.UserClickLineArrow(schedule.Items(4), enumLineArrowDirection.Down, MouseButtons.Left)
        Assert.Equal(16.0, schedule.SchedScrollValue)
        schedule.UserClickLineArrow(schedule.Items(1), enumLineArrowDirection.Up, MouseButtons.Left)
        Assert.Equal(4.0, schedule.SchedScrollValue)
    End Sub

    <Fact>
    Public Sub OtherButtonOrNoBarBeyondLeavesTheScroll()
        Dim schedule = Find(Of dbiScheduleSL)(Start("015"), "dbiScheduleSL1")
        ' Neither click changes the scroll, because the first uses the right button and the second
        ' asks for a bar above the top row.
        schedule.UserClickLineArrow(schedule.Items(5), enumLineArrowDirection.Down, MouseButtons.Right)
        schedule.UserClickLineArrow(schedule.Items(0), enumLineArrowDirection.Up, MouseButtons.Left)
        Assert.Equal(0.0, schedule.SchedScrollValue)
    End Sub

End Class
