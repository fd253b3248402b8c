Imports Dbi.SLControl.dbiSchedule

Public Class ListFeaturesDemoApplicationSettings

    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        Dim demoSchedule As New dbiScheduleObject()
        demoSchedule.TimeType = enumTimeType.Days
        ' Mod binds tighter than minus, so this adds 8 minus the weekday number. The start is
        ' always a Monday 2 to 8 days ahead, at 09:00; a Wednesday adds 5 days.
        demoSchedule.Start = Now.Date.AddDays(7 - Now.DayOfWeek Mod 7 + 1).AddHours(9)
        ' Monday 09:00 plus 13 days and 8 hours ends on Sunday at 17:00 the following week.
        demoSchedule.End = demoSchedule.Start.AddDays(13).AddHours(8)
        demoSchedule.RulerDivisions = 6
        demoSchedule.RulerSplit = True
        demoSchedule.DisplayDays = True
        demoSchedule.DayLength = 3
        demoSchedule.DateFormat = "dddd MMM dd, yyyy"
        demoSchedule.FirstDayOfWeek = enumFirstDayOfWeek.Monday
        demoSchedule.RulerAlign = enumRulerAlign.WithinTimeBoxView

        ' Appended without clearing the existing schedules.
        dbiScheduleToLoad.Schedules.Add(demoSchedule)
        dbiScheduleToLoad.TimeDistance = 120

    End Sub

End Class
