Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class ListFeaturesTests

    <Fact>
    Public Sub FirstDrawBuildsTheTaskTree()
        Dim schedule = Find(Of dbiScheduleSL)(Start("001"), "DbiScheduleSL1")
        Assert.Equal({"Task Name", "Duration", "Due By"}, schedule.Columns.Select(Function(c) c.Text))
        Assert.Equal(4, schedule.Items.Count)
        Dim task = schedule.Items(2).Items(3)
        Assert.Equal("Task 3.4", task.Cells(0).Text)
        Assert.Equal("3 days", task.Cells(1).Text)
        Assert.Equal(task.Cells(2).DateTime, task.TimeBars(0).End)
    End Sub

End Class
