''' <summary>
''' Holds the StartDate that ApplySettings sets when it loads the demo's schedule and rows.
''' </summary>
Public Class UserDrawnDemoApplicationSettings
    Public StartDate As Date

    Public Sub New()

    End Sub

    ''' <summary>
    ''' A four-week ruler of days from today, and two header rows of three child rows each,
    ''' expanded. The page adds its bars to Items(0).Items(2) and Items(1).Items(1).
    ''' </summary>
    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        StartDate = Today.Date

        Dim demoSchedule As New dbiSchedule.dbiScheduleObject()
        demoSchedule.TimeType = dbiSchedule.enumTimeType.Days
        demoSchedule.Start = StartDate
        demoSchedule.End = StartDate.AddDays(28)
        demoSchedule.DisplayDays = True
        dbiScheduleToLoad.Schedules.Add(demoSchedule)

        For groupNumber As Integer = 1 To 2
            Dim group As New dbiSchedule.dbiListItem("Project " & groupNumber.ToString())
            group.Header = True

            For taskNumber As Integer = 1 To 3
                group.Items.Add(New dbiSchedule.dbiListItem("Task " & groupNumber.ToString() & "." & taskNumber.ToString()))
            Next

            group.ExpandAll()
            dbiScheduleToLoad.Items.Add(group)
        Next

    End Sub
End Class
