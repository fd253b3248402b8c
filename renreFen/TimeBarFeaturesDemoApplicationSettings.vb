Imports Dbi.SLControl.dbiSchedule
''' <summary>
''' Each Apply method writes sample dates into the given dbiScheduleSL relative to StartDate, so
''' StartDate must be set before any of them is called.
''' </summary>
Public Class TimeBarFeaturesDemoApplicationSettings
    Public StartDate As Date

    ''' <summary>
    ''' This method assumes at least one schedule and four items. An out-of-range index throws, and
    ''' the empty Catch then ends the method quietly, keeping whatever changes were already made.
    ''' </summary>
    Sub ApplyTimeBarTabSettings(ByRef dbiScheduleToLoad As dbiScheduleSL)
        Try
            'Update the 1st schedule to run for one month from the start date
            dbiScheduleToLoad.Schedules(0).Start = StartDate
            ' AddMonths clamps to the last valid day, so a StartDate of 31 January ends on 28 or
            ' 29 February.
            dbiScheduleToLoad.Schedules(0).End = StartDate.AddMonths(1)

            'Add a schedule item for a simple time bar on the 2nd item
            Dim myTimeBarItem As New dbiTimeBarItem
            ' Days count from StartDate as day 1. For a StartDate of 15 March, the schedule spans
            ' 15 March to 15 April, and this bar runs from 21 to 24 March.
            myTimeBarItem.Start = StartDate.AddDays(6)
            myTimeBarItem.End = StartDate.AddDays(9)
            myTimeBarItem.Text = "This is the main text"
            dbiScheduleToLoad.Items(1).TimeBars.Add(myTimeBarItem)

            'Add a schedule item for a time bar to demonstrate the text into view feature on the 4th item
            myTimeBarItem = New dbiTimeBarItem
            myTimeBarItem.Start = StartDate.AddDays(1)
            myTimeBarItem.End = StartDate.AddDays(6)
            myTimeBarItem.Text = "This is for the text into view demo"
            dbiScheduleToLoad.Items(3).TimeBars.Add(myTimeBarItem)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' This method needs at least four items, although only items 0 and 2 receive bars and a link.
    ''' </summary>
    Sub ApplyLinksTabSettings(ByRef dbiScheduleToLoad As dbiScheduleSL)
        Try
            'Update the 1st schedule to run for one month from the start date
            dbiScheduleToLoad.Schedules(0).Start = StartDate
            dbiScheduleToLoad.Schedules(0).End = StartDate.AddMonths(1)

            If dbiScheduleToLoad.Items.Count > 3 Then
                'Add a schedule item for a simple time bar on the 1st item
                Dim myTimeBarItem As New dbiTimeBarItem
                myTimeBarItem.Start = StartDate.AddDays(2)
                myTimeBarItem.End = StartDate.AddDays(4)
                dbiScheduleToLoad.Items(0).TimeBars.Add(myTimeBarItem)

                'Add a schedule item for a time bar on the 3rd item
                myTimeBarItem = New dbiTimeBarItem
                myTimeBarItem.Start = StartDate.AddDays(7)
                myTimeBarItem.End = StartDate.AddDays(9)
                dbiScheduleToLoad.Items(2).TimeBars.Add(myTimeBarItem)

                'Add a schedule item to link
                If dbiScheduleToLoad.Items(0).TimeBars.Count > 0 And dbiScheduleToLoad.Items(2).TimeBars.Count > 0 Then
                    ' The link joins the first bar of item 0, which runs from day 3 to day 5, to
                    ' the first bar of item 2, which runs from day 8 to day 10.
                    Dim myLink As New dbiLinkItem(dbiScheduleToLoad.Items(0).TimeBars(0), dbiScheduleToLoad.Items(2).TimeBars(0))
                    dbiScheduleToLoad.Links.Add(myLink)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' This method moves every bar in the whole item tree onto the StartDate day and keeps each
    ''' bar's time of day.
    ''' </summary>
    Sub ApplyVisualStylesTabSettings(ByRef dbiScheduleToLoad As dbiScheduleSL)
        Try
            'Update the 1st schedule to run for one month from the start date
            dbiScheduleToLoad.Schedules(0).Start = StartDate
            dbiScheduleToLoad.Schedules(0).End = StartDate.AddMonths(1)

            'update all dates on all bars
            For Each myItem As dbiListItem In dbiScheduleToLoad.Items
                updateDatesOnBars(myItem)
            Next


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The method recurses through Items, so nested sub items at any depth are updated as well.
    ''' </summary>
    Private Sub updateDatesOnBars(ByVal ListItemToUpdate As dbiListItem)
        'Update the start and end dates of the bar items on the list item
        For Each myTimeBar As dbiTimeBarItem In ListItemToUpdate.TimeBars
            ' Only the hour, minute and second are copied, so milliseconds are dropped. For
            ' example, with StartDate 15 March, a bar from 09:30 to 17:00 on any date becomes 15
            ' March 09:30 to 15 March 17:00.
            myTimeBar.Start = New Date(StartDate.Year, StartDate.Month, StartDate.Day, myTimeBar.Start.Hour, myTimeBar.Start.Minute, myTimeBar.Start.Second)
            myTimeBar.End = New Date(StartDate.Year, StartDate.Month, StartDate.Day, myTimeBar.End.Hour, myTimeBar.End.Minute, myTimeBar.End.Second)
        Next

        'Check for sub items and update them
        For Each mySubItem As dbiListItem In ListItemToUpdate.Items
            updateDatesOnBars(mySubItem)
        Next
    End Sub

    ''' <summary>
    ''' The first two bars on item 1 are placed on days 3 to 8 and days 5 to 10, so they overlap on
    ''' days 5 to 8.
    ''' </summary>
    Sub ApplyConflictsTabSettings(ByRef dbiScheduleToLoad As dbiScheduleSL)
        Try
            'Update the 1st schedule to run for one month from the start date
            dbiScheduleToLoad.Schedules(0).Start = StartDate
            dbiScheduleToLoad.Schedules(0).End = StartDate.AddMonths(1)

            'Add a schedule item for a simple time bar on the 2nd item
            If dbiScheduleToLoad.Items.Count > 1 Then
                ' If item 1 has fewer than two bars, they are left unchanged.
                If dbiScheduleToLoad.Items(1).TimeBars.Count >= 2 Then
                    dbiScheduleToLoad.Items(1).TimeBars.Item(0).Start = StartDate.AddDays(2)
                    dbiScheduleToLoad.Items(1).TimeBars.Item(0).End = StartDate.AddDays(7)

                    dbiScheduleToLoad.Items(1).TimeBars.Item(1).Start = StartDate.AddDays(4)
                    dbiScheduleToLoad.Items(1).TimeBars.Item(1).End = StartDate.AddDays(9)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
End Class
