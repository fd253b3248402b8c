Imports Dbi.SLControl.dbiSchedule

Public Class ThemesDemoApplicationSettings

    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        Dim demoSchedule As New dbiScheduleObject()
        demoSchedule.Start = Today
        demoSchedule.End = Today.AddDays(1)
        dbiScheduleToLoad.Schedules.Add(demoSchedule)

        dbiScheduleToLoad.TimeDistance = 120

        ' Only the child rows of each top-level row get bars. Child i gets a one-hour bar from
        ' hour 2i, so child 0 runs 00:00 to 01:00 and child 3 runs 06:00 to 07:00. A child at
        ' index 12 or later starts at or past the ruler's end.
        For Each CurrentItem As dbiSchedule.dbiListItem In dbiScheduleToLoad.Items
            For i As Integer = 0 To CurrentItem.Items.Count - 1
                Dim currentTimeBar As New dbiSchedule.dbiTimeBarItem
                currentTimeBar.Start = demoSchedule.Start.AddHours(i * 2)
                currentTimeBar.End = currentTimeBar.Start.AddHours(1)

                CurrentItem.Items(i).TimeBars.Add(currentTimeBar)
            Next
        Next

        Dim tmpStartTime As DateTime = Today
        ' A custom area from 02:00 to 03:00 today, the same hour as child 1's bar.
        Dim customAreaRed As New dbiSchedule.dbiCustomArea(tmpStartTime.AddHours(2), Today.AddHours(3), False)

        dbiScheduleToLoad.CustomAreas.Add(customAreaRed)

    End Sub

End Class
