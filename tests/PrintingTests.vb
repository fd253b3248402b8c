' Checks sample app 016: a four-phase project plan whose phase rows are read-only headers, with 13
' links between task bars. The print button's output is captured by redirecting Console.Out.
Imports System.IO
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class PrintingTests

    <Fact>
    Public Sub FirstDrawBuildsTheLinkedProjectPlan()
        Dim schedule = Find(Of dbiScheduleSL)(Start("016"), "DbiScheduleSL1")
        Assert.Equal("Project Plan", schedule.ListTitle)
        Assert.Equal({4, 5, 4, 4}, schedule.Items.Select(Function(p) p.Items.Count))
        Assert.All(schedule.Items, Sub(p) Assert.True(p.Header AndAlso p.ReadOnly))
        Dim plan = schedule.Schedules(0)
        ' The plan starts at 9:00 on a Monday.
        Assert.Equal((DayOfWeek.Monday, 9), (plan.Start.DayOfWeek, plan.Start.Hour))
        Dim phase = schedule.Items(0)
        Assert.Equal(13, schedule.Links.Count)
        Assert.Same(phase.Items(0).TimeBars(0), schedule.Links(0).TimeBarFrom)
        Assert.Same(phase.Items(1).TimeBars(0), schedule.Links(0).TimeBarTo)
        ' Twenty-six hours after 9:00 Monday is 11:00 on Tuesday, where the linked second task
        ' begins.
        Assert.Equal(plan.Start.AddHours(26), phase.Items(1).TimeBars(0).Start)
    End Sub

    <Fact>
    Public Sub PrintButtonPrintsWithTitleAndDate()
        Dim page = Start("016")
        Dim out As New StringWriter()
        Dim previous = Console.Out
        ' Console.Out is swapped for a StringWriter and restored in Finally, so later tests keep
        ' the real console even if the click throws.
        Console.SetOut(out)
        Try
            Find(Of Button)(page, "Button1").RaiseClick()
        Finally
            Console.SetOut(previous)
        End Try
        ' The output is split on the platform newline. It reads: the title, then the print date,
        ' then each phase followed by its tasks indented two spaces.
        Dim lines = out.ToString().Split({Environment.NewLine}, StringSplitOptions.None)
        Assert.Equal("dbiScheduleSL Printing Demo", lines(0))
        Assert.Equal("Printed: " & Date.Today.ToLongDateString(), lines(1))
        Assert.Equal("Phase 1", lines(2))
        Assert.Equal("  Task 1", lines(3))
    End Sub

End Class
