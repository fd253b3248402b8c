Imports Dbi.SLControl.dbiSchedule

Public Class GuidelinesDemoApplicationSettings

    ''' <summary>
    ''' Stays at the Date default, midnight 1 January 0001, until assigned.
    ''' </summary>
    Public StartDate As Date

    ''' <summary>
    ''' One day from today's midnight in hours and minutes, so the page's guide lines at 2:06 to
    ''' 12:00 fall inside it, and five plain rows for the user's bars.
    ''' </summary>
    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        StartDate = Today.Date

        Dim demoSchedule As New dbiScheduleObject()
        demoSchedule.TimeType = enumTimeType.HourMinutes
        demoSchedule.Start = StartDate
        demoSchedule.End = StartDate.AddDays(1)
        dbiScheduleToLoad.Schedules.Add(demoSchedule)

        dbiScheduleToLoad.TimeDistance = 60

        For i As Integer = 1 To 5
            dbiScheduleToLoad.Items.Add(New dbiListItem("Resource " & i.ToString()))
        Next

    End Sub

End Class
