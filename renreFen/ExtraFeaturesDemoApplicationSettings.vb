Imports Dbi.SLControl.dbiSchedule

Public Class ExtraFeaturesDemoApplicationSettings

    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        Try

            Dim demoSchedule As New dbiScheduleObject()
            demoSchedule.RulerDivisions = 2

            dbiScheduleToLoad.Schedules.Clear()
            dbiScheduleToLoad.Schedules.Add(demoSchedule)

            ' Midnight today, and with End two days later the ruler covers 48 hours.
            Dim rulerTime As DateTime = New DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day)
            dbiScheduleToLoad.Schedules(0).Start = rulerTime
            dbiScheduleToLoad.Schedules(0).End = rulerTime.AddDays(2)

            ' Bars are added only if at least ten rows already exist. The schedule count check
            ' always holds after the Add above.
            If (dbiScheduleToLoad.Schedules.Count > 0 And dbiScheduleToLoad.Items.Count >= 10) Then
                For i As Integer = 1 To 10
                    ' Bar i runs from hour 4(i-1)+2 to hour 4(i-1)+4 on row i-1. So i=1 gives
                    ' 02:00 to 04:00, and i=10 gives hours 38 to 40, that is 14:00 to 16:00
                    ' tomorrow, inside the ruler.
                    Dim newTimeBar As dbiSchedule.dbiTimeBarItem = New dbiSchedule.dbiTimeBarItem(rulerTime.AddHours(((i - 1) * 4) + 2), rulerTime.AddHours(((i - 1) * 4) + 4))
                    dbiScheduleToLoad.Items(i - 1).TimeBars.Add(newTimeBar)
                Next
            End If

        Catch ex As Exception

        End Try

    End Sub

End Class
