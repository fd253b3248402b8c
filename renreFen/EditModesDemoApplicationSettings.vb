Imports Dbi.SLControl.dbiSchedule

Public Class EditModesDemoApplicationSettings

    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        ' Any exception is swallowed here, so setup ends quietly with earlier steps kept.
        Try

            Dim demoSchedule As New dbiScheduleObject()
            demoSchedule.RulerDivisions = 2

            ' With the list cleared first, the added schedule becomes Schedules(0).
            dbiScheduleToLoad.Schedules.Clear()
            dbiScheduleToLoad.Schedules.Add(demoSchedule)

            ' Midnight of the current day; start to end is one full day.
            Dim rulerTime As DateTime = New DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day)
            dbiScheduleToLoad.Schedules(0).Start = rulerTime
            dbiScheduleToLoad.Schedules(0).End = rulerTime.AddDays(1)

        Catch ex As Exception

        End Try

    End Sub

End Class
