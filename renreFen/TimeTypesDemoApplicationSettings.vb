Imports Dbi.SLControl.dbiSchedule

Public Class TimeTypesDemoApplicationSettings
    ''' <summary>
    ''' The existing schedules are cleared first, so the new day-based schedule becomes the only
    ''' one, at index 0.
    ''' </summary>
    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiScheduleSL)
        Dim mySchedule As New dbiScheduleObject
        dbiScheduleToLoad.Schedules.Clear()
        Dim startDate As Date = Now

        dbiScheduleToLoad.HeaderHeight = 50

        mySchedule.TimeType = enumTimeType.Days

        mySchedule.Start = Today
        ' The schedule spans two years from midnight today. For example, 1 May gives an end of 1
        ' May two years later.
        mySchedule.End = mySchedule.Start.AddYears(2)
        mySchedule.DayLength = 1

        mySchedule.DateFormat = "dddd, MMMM d/yyyy"
        mySchedule.RulerDivisions = 4

        dbiScheduleToLoad.Schedules.Add(mySchedule)
    End Sub
End Class
