' Checks sample app 001, a task tree of four top rows with three columns. Moving or sizing a bar
' rewrites the duration and due-date cells of its row from the bar's new times.
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class ListFeaturesTests

    <Fact>
    Public Sub FirstDrawBuildsTheTaskTree()
        Dim schedule = Find(Of dbiScheduleSL)(Start("001"), "DbiScheduleSL1")
        Assert.Equal({"Task Name", "Duration", "Due By"}, schedule.Columns.Select(Function(c) c.Text))
        Assert.Equal(4, schedule.Items.Count)
        ' This is the fourth task of the third top row; its Due By cell holds the same date as its
        ' bar's end.
        Dim task = schedule.Items(2).Items(3)
        Assert.Equal("Task 3.4", task.Cells(0).Text)
        Assert.Equal("3 days", task.Cells(1).Text)
        Assert.Equal(task.Cells(2).DateTime, task.TimeBars(0).End)
    End Sub

    <Fact>
    Public Sub MovingOrSizingABarRewritesItsRowsCells()
        Dim schedule = Find(Of dbiScheduleSL)(Start("001"), "DbiScheduleSL1")
        Dim task = schedule.Items(1).Items(0)
        Dim bar = task.TimeBars(0)
        ' After the move, the duration reads two days. Both the DateTime and the short-date text
        ' of the due cell follow the bar's new end.
        schedule.UserMoveTimeBar(bar, bar.Start.AddDays(3))
        Assert.Equal("2 days", task.Cells(1).Text)
        Assert.Equal(bar.End, task.Cells(2).DateTime)
        Assert.Equal(bar.End.ToShortDateString(), task.Cells(2).Text)
        ' Sizing to 5 days 20 hours shows "5 days" and a Double of 5.0, so the part day is
        ' dropped, not rounded up.
        schedule.UserSizeTimeBar(bar, bar.Start, bar.Start.AddDays(5).AddHours(20))
        Assert.Equal("5 days", task.Cells(1).Text)
        Assert.Equal(5.0, task.Cells(1).Double)
        Assert.Equal(bar.End, task.Cells(2).DateTime)
    End Sub

End Class
