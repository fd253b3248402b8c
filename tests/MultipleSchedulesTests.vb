' Checks sample app 010: six rows of three bars each, and five schedules of different time types,
' all running one year from today. The page's slider sets the control's TimeDistance.
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class MultipleSchedulesTests

    <Fact>
    Public Sub FirstDrawGivesEachRowThreeBarsAndFiveSchedules()
        Dim schedule = Find(Of dbiScheduleSL)(Start("010"), "DbiScheduleSL1")
        Assert.Equal(6, schedule.Items.Count)
        Assert.All(schedule.Items, Sub(row) Assert.Equal(3, row.TimeBars.Count))
        ' The first bars of rows 0 and 1 start at midnight and at 10:00 today, so start times
        ' differ from row to row.
        Assert.Equal(Date.Today, schedule.Items(0).TimeBars(0).Start)
        Assert.Equal(Date.Today.AddHours(10), schedule.Items(1).TimeBars(0).Start)
        Assert.Equal({enumTimeType.Online, enumTimeType.Review, enumTimeType.Working, enumTimeType.Multiple, enumTimeType.Optional},
                     schedule.Schedules.Select(Function(s) s.TimeType))
        Assert.All(schedule.Schedules, Sub(s) Assert.Equal({Date.Today, Date.Today.AddYears(1)}, {s.Start, s.End}))
    End Sub

    <Fact>
    Public Sub ZoomSliderSetsTimeDistance()
        Dim page = Start("010")
        Dim schedule = Find(Of dbiScheduleSL)(page, "DbiScheduleSL1")
        Dim slider = Find(Of Slider)(page, "Slider1")
        Dim seen As New List(Of Double)
        ' Slider positions map 4→2, 3→8, 2→24, 1→24 and 0→60. Positions 2 and 1 give the same
        ' distance, so the mapping is a table of steps rather than a formula.
        For Each value In {4.0, 3.0, 2.0, 1.0, 0.0}
            slider.Value = value
            seen.Add(schedule.TimeDistance)
        Next
        Assert.Equal({2.0, 8.0, 24.0, 24.0, 60.0}, seen)
    End Sub

End Class
