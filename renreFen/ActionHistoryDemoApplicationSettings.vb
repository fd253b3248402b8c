Imports Dbi.SLControl.dbiSchedule

Public Class ActionHistoryDemoApplicationSettings

    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        ' Any exception below is caught and discarded, and the steps that already ran stay
        ' applied.
        Try

            Dim demoSchedule As New dbiScheduleObject()
            demoSchedule.RulerDivisions = 2

            ' Clearing first makes the new schedule the only one, so Schedules(0) below is
            ' this object.
            dbiScheduleToLoad.Schedules.Clear()
            dbiScheduleToLoad.Schedules.Add(demoSchedule)

            ' Midnight today, so the ruler spans exactly 24 hours.
            Dim rulerTime As DateTime = New DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day)
            dbiScheduleToLoad.Schedules(0).Start = rulerTime
            dbiScheduleToLoad.Schedules(0).End = rulerTime.AddDays(1)

        Catch ex As Exception

        End Try

    End Sub

End Class
