Imports Dbi.SLControl.dbiSchedule

Public Class MultipleSchedulesDemoApplicationSettings

    Public StartDate As Date
    Public EndDate As Date

    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        ' Midnight today anchors every bar offset below.
        StartDate = Today
        EndDate = StartDate.AddYears(1)

        ' Walks the rows already in the control, and with no rows nothing happens. Each row's
        ' bars are cleared first, so calling this again does not stack duplicates.
        For i As Integer = 0 To dbiScheduleToLoad.Items.Count() - 1
            Dim tmpTb As New dbiTimeBarItem
            dbiScheduleToLoad.Items(i).TimeBars.Clear()

            ' Even rows get three bars: a 6-hour bar at hour i, a 6-day bar from day 14+i, and
            ' a 22-day bar starting two months plus i days ahead. Row 0's first bar runs 00:00
            ' to 06:00.
            If i Mod 2 = 0 Then
                tmpTb.Start = StartDate.AddHours(i)
                tmpTb.End = tmpTb.Start.AddHours(6)
                dbiScheduleToLoad.Items(i).TimeBars.Add(tmpTb)

                ' A new instance for each bar, so the three bars added to a row are separate
                ' objects.
                tmpTb = New dbiTimeBarItem
                tmpTb.Start = StartDate.AddDays(14 + i)
                tmpTb.End = tmpTb.Start.AddDays(6)
                dbiScheduleToLoad.Items(i).TimeBars.Add(tmpTb)

                tmpTb = New dbiTimeBarItem
                tmpTb.Start = StartDate.AddMonths(2).AddDays(i)
                tmpTb.End = tmpTb.Start.AddDays(22)
                dbiScheduleToLoad.Items(i).TimeBars.Add(tmpTb)

            Else
                ' Odd rows shift the first bar by 9 hours, so row 1 runs 10:00 to 16:00. Their
                ' last bar starts three months ahead and lasts six months.
                tmpTb.Start = StartDate.AddHours(i + 9)
                tmpTb.End = tmpTb.Start.AddHours(6)
                dbiScheduleToLoad.Items(i).TimeBars.Add(tmpTb)

                tmpTb = New dbiTimeBarItem
                tmpTb.Start = StartDate.AddMonths(1).AddDays(i)
                tmpTb.End = tmpTb.Start.AddDays(6)
                dbiScheduleToLoad.Items(i).TimeBars.Add(tmpTb)

                tmpTb = New dbiTimeBarItem
                tmpTb.Start = StartDate.AddMonths(3).AddDays(i)
                tmpTb.End = tmpTb.Start.AddMonths(6)
                dbiScheduleToLoad.Items(i).TimeBars.Add(tmpTb)
            End If
        Next

    End Sub

End Class
