Imports Dbi.SLControl.dbiSchedule

Public Class ScheduleNotesDemoApplicationSettings

    ''' <summary>
    ''' Shared by ApplySettings and the three bar methods. It must be set before they run,
    ''' because every meeting time is an hour offset from it.
    ''' </summary>
    Public StartDate As Date

    Public Sub ApplySettings(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        dbiScheduleToLoad.TimeBarTextWrap = True
        dbiScheduleToLoad.TimeDistance = 120
        dbiScheduleToLoad.ListWidth = 130
        ' The schedule area takes the control's width minus the list width minus 25 more
        ' units, so 800 wide gives 800 - 130 - 25 = 645. ActualWidth is 0 until the control
        ' has been laid out.
        dbiScheduleToLoad.ScheduleAreaWidth = dbiScheduleToLoad.ActualWidth - dbiScheduleToLoad.ListWidth - 8 - 17

        ' Midnight on a Monday 2 to 8 days ahead. Mod binds tighter than minus, so this adds 8
        ' minus the weekday number; a Thursday adds 4 days.
        StartDate = Today.Date.AddDays(7 - Today.DayOfWeek Mod 7 + 1)

        Dim demoSchedule As New dbiScheduleObject()
        ' The ruler covers one 10-hour day, 08:00 to 18:00, and every meeting below falls
        ' inside it.
        demoSchedule.Start = StartDate.AddHours(8)
        demoSchedule.End = StartDate.AddHours(18)

        demoSchedule.DayLength = 3
        demoSchedule.DisplayDays = True
        demoSchedule.DisplayTimeLines = True
        demoSchedule.RulerAlign = enumRulerAlign.WithinTimeBoxView
        demoSchedule.RulerDivisions = 4
        ' In this format h is the 12-hour hour without padding and t is the first letter of
        ' the AM or PM designator, for example 9:00 A.
        demoSchedule.TimeFormat = "h:mm t"

        dbiScheduleToLoad.Schedules.Add(demoSchedule)

        ' Two-line header, 130 wide to match ListWidth.
        Dim newColumn As New dbiColumnItem("Meeting Room" & Chr(13) & Chr(10) & "Schedule", 130)
        dbiScheduleToLoad.Columns.Add(newColumn)

        ' The floors must exist before the bar methods run, because those index rows 0 to 2
        ' and rooms 0 to 4 directly. The control is expected to hold no other rows first, or
        ' the bars land on other rows.
        For i As Integer = 1 To 3
            GenerateFloorData(i, dbiScheduleToLoad)
        Next

        GenerateFirstFloorTimeBars(dbiScheduleToLoad)
        GenerateSecondFloorTimeBars(dbiScheduleToLoad)
        GenerateThirdFloorTimeBars(dbiScheduleToLoad)

    End Sub

    ''' <summary>
    ''' Adds one read-only floor row with five room rows under it. Rooms are named floor, zero,
    ''' index, so floor 2 room 3 is Room 203. Rooms are added before the floor joins the
    ''' control, and the floor is expanded afterwards.
    ''' </summary>
    Private Sub GenerateFloorData(ByVal currentFloorNumber As Integer, ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        Dim item As New dbiListItem("Floor: " & currentFloorNumber.ToString())
        item.ReadOnly = True

        For i As Integer = 1 To 5
            Dim subItem As New dbiListItem("Room " & currentFloorNumber.ToString() & "0" & i.ToString())
            item.Items.Add(subItem)
        Next

        dbiScheduleToLoad.Items.Add(item)
        item.ExpandAll()

    End Sub

    ''' <summary>
    ''' Rooms are addressed by zero-based index, so Items(0).Items(1) is Room 102. Each bar's
    ''' text puts the organiser on the first line and the meeting title on the second, centred.
    ''' </summary>
    Private Sub GenerateFirstFloorTimeBars(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        Dim item As New dbiTimeBarItem()
        item.Start = StartDate.AddHours(9)
        item.End = StartDate.AddHours(12)
        item.Text = "C. Archer" & Chr(13) & Chr(10) & "Weekly Acount Management Meeting"
        item.TextAlign = enumBarTextAlign.Center
        dbiScheduleToLoad.Items(0).Items(0).TimeBars.Add(item)

        item = New dbiTimeBarItem()
        item.Start = StartDate.AddHours(9)
        item.End = StartDate.AddHours(10.5)
        item.Text = "K. Bellamy" & Chr(13) & Chr(10) & "Weekly Sales Meeting"
        item.TextAlign = enumBarTextAlign.Center
        ' Room 102 takes three bookings that do not overlap: 09:00 to 10:30, 11:00 to 13:00
        ' and 14:00 to 17:00. AddHours(10.5) gives the half hour.
        dbiScheduleToLoad.Items(0).Items(1).TimeBars.Add(item)

        item = New dbiTimeBarItem()
        item.Start = StartDate.AddHours(11)
        item.End = StartDate.AddHours(13)
        item.Text = "B. Carver" & Chr(13) & Chr(10) & "Weekly Production Meeting"
        item.TextAlign = enumBarTextAlign.Center
        dbiScheduleToLoad.Items(0).Items(1).TimeBars.Add(item)

        item = New dbiTimeBarItem()
        item.Start = StartDate.AddHours(14)
        item.End = StartDate.AddHours(17)
        item.Text = "L. Dunmore" & Chr(13) & Chr(10) & "Weekly Management Meeting"
        item.TextAlign = enumBarTextAlign.Center
        dbiScheduleToLoad.Items(0).Items(1).TimeBars.Add(item)

        item = New dbiTimeBarItem()
        item.Start = StartDate.AddHours(9)
        item.End = StartDate.AddHours(17)
        item.Text = "D. Ellery" & Chr(13) & Chr(10) & "Charity Committee Kick-Off Meeting"
        item.TextAlign = enumBarTextAlign.Center
        ' Room 103 is booked all day, 09:00 to 17:00. Room 104, at index 3, gets no booking.
        dbiScheduleToLoad.Items(0).Items(2).TimeBars.Add(item)

        item = New dbiTimeBarItem()
        item.Start = StartDate.AddHours(10)
        item.End = StartDate.AddHours(12)
        item.Text = "S. Fairholt" & Chr(13) & Chr(10) & "Strata Project Meeting"
        item.TextAlign = enumBarTextAlign.Center
        dbiScheduleToLoad.Items(0).Items(4).TimeBars.Add(item)

    End Sub

    ''' <summary>
    ''' On the second floor, Room 203 at index 2 stays empty, and bookings start on quarter
    ''' hours through AddMinutes.
    ''' </summary>
    Private Sub GenerateSecondFloorTimeBars(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        Dim item As New dbiTimeBarItem()
        item.Start = StartDate.AddHours(13)
        item.End = StartDate.AddHours(16)
        item.Text = "P. Garland" & Chr(13) & Chr(10) & "TQM Planning Session"
        item.TextAlign = enumBarTextAlign.Center
        dbiScheduleToLoad.Items(1).Items(0).TimeBars.Add(item)

        item = New dbiTimeBarItem()
        item.Start = StartDate.AddHours(10)
        item.End = StartDate.AddHours(12)
        item.Text = "K. Halloway" & Chr(13) & Chr(10) & "RFM Project Meeting"
        item.TextAlign = enumBarTextAlign.Center
        dbiScheduleToLoad.Items(1).Items(1).TimeBars.Add(item)

        item = New dbiTimeBarItem()
        item.Start = StartDate.AddHours(9).AddMinutes(15)
        item.End = StartDate.AddHours(10).AddMinutes(30)
        item.Text = "R. Ivers" & Chr(13) & Chr(10) & "DELTA Planning Meeting"
        item.TextAlign = enumBarTextAlign.Center
        dbiScheduleToLoad.Items(1).Items(3).TimeBars.Add(item)

        item = New dbiTimeBarItem()
        item.Start = StartDate.AddHours(13)
        item.End = StartDate.AddHours(16).AddMinutes(45)
        item.Text = "F. Jasper" & Chr(13) & Chr(10) & "Fortin Strategy Meeting"
        item.TextAlign = enumBarTextAlign.Center
        dbiScheduleToLoad.Items(1).Items(4).TimeBars.Add(item)

    End Sub

    ''' <summary>
    ''' On the third floor, Room 304 at index 3 stays empty, and the longest booking, 09:30 to
    ''' 16:30, fills most of Room 301.
    ''' </summary>
    Private Sub GenerateThirdFloorTimeBars(ByRef dbiScheduleToLoad As dbiSchedule.dbiScheduleSL)

        Dim item As New dbiTimeBarItem()
        item.Start = StartDate.AddHours(9).AddMinutes(30)
        item.End = StartDate.AddHours(16).AddMinutes(30)
        item.Text = "J. Kettering" & Chr(13) & Chr(10) & "Septur Accounting Review Meeting"
        item.TextAlign = enumBarTextAlign.Center
        dbiScheduleToLoad.Items(2).Items(0).TimeBars.Add(item)

        item = New dbiTimeBarItem()
        item.Start = StartDate.AddHours(11).AddMinutes(15)
        item.End = StartDate.AddHours(13)
        item.Text = "B. Lorne" & Chr(13) & Chr(10) & "Project Viridi Meeting"
        item.TextAlign = enumBarTextAlign.Center
        dbiScheduleToLoad.Items(2).Items(1).TimeBars.Add(item)

        item = New dbiTimeBarItem()
        item.Start = StartDate.AddHours(13).AddMinutes(15)
        item.End = StartDate.AddHours(15).AddMinutes(30)
        item.Text = "W. Mayhew" & Chr(13) & Chr(10) & "Pit Strategy Review"
        item.TextAlign = enumBarTextAlign.Center
        dbiScheduleToLoad.Items(2).Items(2).TimeBars.Add(item)

        item = New dbiTimeBarItem()
        item.Start = StartDate.AddHours(10).AddMinutes(45)
        item.End = StartDate.AddHours(12).AddMinutes(45)
        item.Text = "G. Norcott" & Chr(13) & Chr(10) & "Centurian Planning Discussion"
        item.TextAlign = enumBarTextAlign.Center
        dbiScheduleToLoad.Items(2).Items(4).TimeBars.Add(item)

    End Sub

End Class
