Imports Dbi.SLControl.dbiSchedule

Public Class TimeBarCustomDialogDemoApplicationSettings

    Public StartDate As Date
    Public EndDate As Date


    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        ' The ruler spans seven days from midnight today.
        StartDate = Today
        EndDate = StartDate.AddDays(7)

        Dim demoSchedule As New dbiScheduleObject()
        demoSchedule.Start = StartDate
        demoSchedule.End = EndDate
        demoSchedule.TimeType = enumTimeType.Hours
        dbiScheduleToLoad.Schedules.Add(demoSchedule)

        ' Adds 21 rows, Resource - 0 through Resource - 20, after any rows already present.
        For counter As Integer = 0 To 20
            Dim currentItem As New dbiSchedule.dbiListItem("Resource - " & counter.ToString())
            dbiScheduleToLoad.Items().Add(currentItem)
        Next

        Dim currentTimeBar As New dbiSchedule.dbiTimeBarItem
        currentTimeBar.Start = StartDate.AddHours(2)
        currentTimeBar.End = currentTimeBar.Start.AddHours(2)
        currentTimeBar.Text = "Activity 1"
        ' The bar is 10 units shorter than a row, so a row height of 30 gives 20.
        currentTimeBar.Height = dbiScheduleToLoad.ListItemHeight - 10

        ' Index 3 is Resource - 3 only if the control held no rows before the loop. Activity 1
        ' runs 02:00 to 04:00 here, and Activity 2, on row 6, runs 03:00 to 05:00, so they
        ' overlap in time on separate rows.
        dbiScheduleToLoad.Items(3).TimeBars.Add(currentTimeBar)

        currentTimeBar = New dbiSchedule.dbiTimeBarItem
        currentTimeBar.Start = StartDate.AddHours(3)
        currentTimeBar.End = currentTimeBar.Start.AddHours(2)
        currentTimeBar.Text = "Activity 2"
        currentTimeBar.Height = dbiScheduleToLoad.ListItemHeight - 10

        dbiScheduleToLoad.Items(6).TimeBars.Add(currentTimeBar)

        dbiScheduleToLoad.ListTitle = "Resources"
        dbiScheduleToLoad.TimeDistance = 120

    End Sub

End Class
