Imports Dbi.SLControl.dbiSchedule

Public Class ScheduleColorsDemoApplicationSettings

    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        ' Any exception is caught and ignored, and by then the weekend days may already have
        ' been added.
        Try

            dbiScheduleToLoad.WeekendDays.Add(DayOfWeek.Saturday)
            dbiScheduleToLoad.WeekendDays.Add(DayOfWeek.Sunday)

            Dim demoSchedule As New dbiScheduleObject()
            demoSchedule.TimeType = enumTimeType.Days
            demoSchedule.DateFormat = "MMMM yyyy"
            demoSchedule.RulerSplit = True
            demoSchedule.DisplayDays = True

            ' Starts at midnight five days before today, so the 45-day span ends 40 days after
            ' today.
            demoSchedule.Start = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, 0, 0, 0).AddDays(-5)
            demoSchedule.End = demoSchedule.Start.AddDays(45)

            ' Clearing first leaves this month-labelled, day-split schedule as the only one.
            dbiScheduleToLoad.Schedules.Clear()
            dbiScheduleToLoad.Schedules.Add(demoSchedule)

        Catch ex As Exception

        End Try

    End Sub

End Class
