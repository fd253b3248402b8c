Imports Dbi.SLControl.dbiSchedule

Public Class PrintingDemoApplicationSettings
    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        ' Weekly ruler from next Monday at 09:00 (8 minus the weekday number, 2 to 8 days
        ' ahead) to Friday at 17:00 three weeks later, 25 days and 8 hours on.
        Dim myProject As New dbiScheduleObject()
        myProject.TimeType = enumTimeType.Weeks
        myProject.Start = Now.Date.AddDays(7 - Now.DayOfWeek Mod 7 + 1).AddHours(9)
        myProject.End = myProject.Start.AddDays(25).AddHours(8)
        myProject.RulerDivisions = 6
        myProject.RulerSplit = True
        myProject.RulerAlign = enumRulerAlign.WithinTimeBoxView

        dbiScheduleToLoad.Schedules.Add(myProject)
        dbiScheduleToLoad.TimeDistance = 120
        ' 120 / 24 gives a grid frequency of 5.
        dbiScheduleToLoad.GridFrequency = (dbiScheduleToLoad.TimeDistance / 24)
        dbiScheduleToLoad.SnapToGrid = True

        ' Each phase is a read-only header row whose children are task rows. Tasks must be
        ' added before linking, because the linker reads each child's first bar.
        Dim newPhase As New dbiSchedule.dbiListItem("Phase 1")

        newPhase.ReadOnly = True
        newPhase.Header = True

        For taskCounter As Integer = 1 To 4
            ' Task n starts 26(n-1) hours after the phase start and lasts 26-n hours, so it
            ' ends at hour 25n and leaves an n-hour gap before the next task. Task 1 runs
            ' Monday 09:00 to Tuesday 10:00, and task 2 starts Tuesday 11:00.
            addTask2Phase(newPhase, taskCounter, myProject.Start.AddHours(26 * (taskCounter - 1)), 26 - taskCounter)
        Next
        linkTimeBarsInPhase(newPhase, dbiScheduleToLoad)

        newPhase.ExpandAll()
        dbiScheduleToLoad.Items.Add(newPhase)

        Dim newPhase2 As New dbiSchedule.dbiListItem("Phase 2")

        newPhase2.ReadOnly = True
        newPhase2.Header = True

        For taskCounter As Integer = 1 To 5
            ' Phases 2 to 4 repeat the pattern, offset by 7, 14 and 21 days. Phase 2 has five
            ' tasks, so it gets four links.
            addTask2Phase(newPhase2, taskCounter, myProject.Start.AddDays(7).AddHours(26 * (taskCounter - 1)), 26 - taskCounter)
        Next
        linkTimeBarsInPhase(newPhase2, dbiScheduleToLoad)

        newPhase2.ExpandAll()
        dbiScheduleToLoad.Items.Add(newPhase2)

        Dim newPhase3 As New dbiSchedule.dbiListItem("Phase 3")

        newPhase3.ReadOnly = True
        newPhase3.Header = True

        For taskCounter As Integer = 1 To 4
            addTask2Phase(newPhase3, taskCounter, myProject.Start.AddDays(14).AddHours(26 * (taskCounter - 1)), 26 - taskCounter)
        Next
        linkTimeBarsInPhase(newPhase3, dbiScheduleToLoad)

        newPhase3.ExpandAll()
        dbiScheduleToLoad.Items.Add(newPhase3)

        Dim newPhase4 As New dbiSchedule.dbiListItem("Phase 4")

        newPhase4.ReadOnly = True
        newPhase4.Header = True

        For taskCounter As Integer = 1 To 4
            ' Phase 4's last task starts 78 hours after day 21 at 09:00 and lasts 22 hours. It
            ' ends at 13:00 on day 25, before the ruler ends at 17:00.
            addTask2Phase(newPhase4, taskCounter, myProject.Start.AddDays(21).AddHours(26 * (taskCounter - 1)), 26 - taskCounter)
        Next
        linkTimeBarsInPhase(newPhase4, dbiScheduleToLoad)

        newPhase4.ExpandAll()
        dbiScheduleToLoad.Items.Add(newPhase4)

        dbiScheduleToLoad.ListTitle = "Project Plan"

    End Sub

    ''' <summary>
    ''' Builds one task row labelled with its number, gives it a single bar of taskHours
    ''' starting at startTime, and appends the row to the phase.
    ''' </summary>
    Private Sub addTask2Phase(ByRef phase2Populate As dbiSchedule.dbiListItem, ByVal taskNumber As Integer, ByVal startTime As DateTime, ByVal taskHours As Integer)
        Dim currentItem As New dbiSchedule.dbiListItem("Task " & taskNumber.ToString())
        currentItem.MaxTimeBars = 1
        Dim currentTimeBar As New dbiSchedule.dbiTimeBarItem
        currentTimeBar.Start = startTime
        currentTimeBar.End = currentTimeBar.Start.AddHours(taskHours)
        ' The label is two lines joined by CR LF: the three-letter day name and short time of
        ' the start, then the same for the end. In an en-US culture this reads Mon 9:00 AM
        ' over Tue 10:00 AM.
        currentTimeBar.Text = currentTimeBar.Start.DayOfWeek.ToString.Substring(0, 3) & " " & currentTimeBar.Start.ToShortTimeString & Chr(13) & Chr(10) & _
        currentTimeBar.End.DayOfWeek.ToString.Substring(0, 3) & " " & currentTimeBar.End.ToShortTimeString

        currentItem.TimeBars.Add(currentTimeBar)
        phase2Populate.Items.Add(currentItem)
    End Sub

    ''' <summary>
    ''' Chains consecutive children with downward links, first bar to first bar. So n tasks
    ''' yield n-1 links, and zero or one task yields none. Each child must already hold a bar,
    ''' since TimeBars(0) is read. Links go into the control-wide collection, not into the
    ''' phase.
    ''' </summary>
    Private Sub linkTimeBarsInPhase(ByRef phase2Link As dbiSchedule.dbiListItem, ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)
        Dim listItemCount As Integer = phase2Link.Items.Count
        For i As Integer = 1 To listItemCount - 1
            Dim newLink As New dbiSchedule.dbiLinkItem
            Dim itemFrom As dbiSchedule.dbiListItem = phase2Link.Items(i - 1)
            Dim itemTo As dbiSchedule.dbiListItem = phase2Link.Items(i)
            Dim timebarFrom As dbiSchedule.dbiTimeBarItem = itemFrom.TimeBars(0)
            Dim timebarTo As dbiSchedule.dbiTimeBarItem = itemTo.TimeBars(0)

            newLink.TimeBarFrom = timebarFrom
            newLink.TimeBarTo = timebarTo
            newLink.LinkDirection = dbiSchedule.dbiLinkItem.enumLinkDirection.Down
            newLink.LinkType = dbiSchedule.dbiLinkItem.enumLinkType.LinkAreaType3

            dbiScheduleToLoad.Links.Add(newLink)
        Next
    End Sub
End Class
