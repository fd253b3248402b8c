' Exercises view-model sample app 009: Start binds a view model to the control, and buttons, bar
' edits and a day combo change its rows, notes, guide lines and the Hours Committed cell. Each
' resource has three sub-rows, and there is one schedule per weekday from Monday to Friday. Hours
' are summed from the bars in a resource's sub-rows on the chosen day and shown with two decimals.
' Misuse of the buttons raises messages that are read back through MessageBox.Shown.
Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class MvvmTests

    <Fact>
    Public Sub StartBindsTheViewModelToTheControl()
        ' A second start builds a second view model, which must fill collections of its own.
        Start("009")
        ' The counts below are those of a single fill, so they show that the second view model did
        ' not add to the rows of the first.
        Dim page = Start("009")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        Assert.Equal("Resource 5", schedule.Items.Last().Cells(0).Text)
        Assert.Equal(5, schedule.Items.Count)
        Assert.All(schedule.Items, Sub(r) Assert.Equal(3, r.Items.Count))
        Assert.Equal({"Description", "Hours Committed"}, schedule.Columns.Select(Function(c) c.Text))
        ' DayOfWeek values 1 to 5 are Monday to Friday, one schedule each.
        Assert.Equal({1, 2, 3, 4, 5}, schedule.Schedules.Select(Function(s) CInt(s.Start.DayOfWeek)))
        ' Each dead zone starts 12 hours after its schedule's start, which is noon of that day.
        Assert.Equal(schedule.Schedules.Select(Function(s) s.Start.AddHours(12)), schedule.CustomAreas.Where(Function(a) a.DeadZone).Select(Function(a) a.Start))
    End Sub

    <Fact>
    Public Sub ButtonsAddAndRemoveResourcesNotesAndGuideLines()
        Dim page = Start("009")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        ' The new resource is inserted at index 0 with zero hours, shown as "0.00".
        Click(page, "buttonAddResource")
        Assert.Equal({"New Resource", "0.00"}, schedule.Items(0).Cells.Select(Function(c) c.Text))
        Click(page, "buttonAddSubResource")
        Assert.Equal("New Sub-Resource", schedule.Items(0).Items.Single().Cells(0).Text)
        Click(page, "buttonRemoveSubResource")
        Assert.Empty(schedule.Items(0).Items)
        ' Removing the resource drops that new top row, so Resource 1 is first again.
        Click(page, "buttonRemoveResource")
        Assert.Equal("Resource 1", schedule.Items(0).Cells(0).Text)
        ' Remove with no note, and a second Add while a note exists, each raise one message, so
        ' only one set of notes can exist at a time.
        Click(page, "buttonRemoveNote")
        Click(page, "buttonAddNote")
        Click(page, "buttonAddNote")
        Assert.Equal({"dbiScheduleSL MVVM Sample: Please Add a Note before selecting to Remove a Note.",
                      "dbiScheduleSL MVVM Sample: Please Remove Note before selecting to Add a Note."}, MessageBox.Shown)
        ' One note per schedule is placed on the first row, at 6:00 of that schedule's day.
        Assert.Equal(schedule.Schedules.Select(Function(s) s.Start.AddHours(6)), schedule.Items(0).Notes.Select(Function(n) n.NoteTime))
        Click(page, "buttonRemoveNote")
        Assert.Empty(schedule.Items(0).Notes)
        ' One guide line per schedule is placed at 14:00 of its day.
        Click(page, "buttonAddGuideLine")
        Assert.All(schedule.Schedules, Sub(s) Assert.Equal(s.Start.AddHours(14), s.GuideLines.Single().LineTime))
        Click(page, "buttonRemoveGuideLine")
        Assert.All(schedule.Schedules, Sub(s) Assert.Empty(s.GuideLines))
        ' Five removals empty the list of the original resources; adding a sub-resource then
        ' creates nothing.
        For i = 1 To 5
            Click(page, "buttonRemoveResource")
        Next
        Click(page, "buttonAddSubResource")
        Assert.Empty(schedule.Items)
    End Sub

    <Fact>
    Public Sub BarEditsAndTheChosenDayRecomputeHoursCommitted()
        Dim page = Start("009")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        Dim r1 = schedule.Items(0)
        Dim r2 = schedule.Items(1)
        Dim monday = schedule.Schedules(0).Start
        ' Monday bars of 1.5 and 0.75 hours on two sub-rows of the first resource sum to 2.25.
        Dim bar1 = schedule.UserInsertTimeBar(r1.Items(0), monday.AddHours(9), monday.AddHours(10.5))
        Dim bar2 = schedule.UserInsertTimeBar(r1.Items(1), monday.AddHours(13), monday.AddHours(13.75))
        Assert.Equal("2.25", r1.Cells(1).Text)
        ' Sizing the first bar to 9:00–11:00 makes it 2 hours long: 2 + 0.75 = 2.75.
        schedule.UserSizeTimeBar(bar1, monday.AddHours(9), monday.AddHours(11))
        Assert.Equal("2.75", r1.Cells(1).Text)
        ' Moving the second bar to a sub-row of the second resource takes its 0.75 along: the
        ' first resource drops to 2.00 and the second shows 0.75.
        schedule.UserMoveTimeBar(bar2, monday.AddHours(14), r2.Items(0))
        Assert.Equal("2.00", r1.Cells(1).Text)
        Assert.Equal("0.75", r2.Cells(1).Text)
        Dim tuesday = schedule.Schedules(1).Start
        ' A Tuesday bar is not counted while Monday is the chosen day.
        schedule.UserInsertTimeBar(r2.Items(2), tuesday.AddHours(8), tuesday.AddHours(9))
        Assert.Equal("0.75", r2.Cells(1).Text)
        Dim days = Find(Of ComboBox)(page, "comboBoxDayOfWeek")
        ' Index 1 picks Tuesday; the first resource has no Tuesday bars, so it shows 0.00.
        days.SelectedIndex = 1
        Assert.Equal("0.00", r1.Cells(1).Text)
        ' With bar2 removed, only the one-hour Tuesday bar counts for the second resource, giving
        ' 1.00.
        schedule.UserRemoveTimeBar(bar2)
        Assert.Equal("1.00", r2.Cells(1).Text)
        ' Back on Monday, the first resource shows its 2-hour bar again, and the second resource
        ' has no Monday bars left.
        days.SelectedIndex = 0
        Assert.Equal("2.00", r1.Cells(1).Text)
        Assert.Equal("0.00", r2.Cells(1).Text)
    End Sub

    <Fact>
    Public Sub LinkListShowsEachLinkByDayAndBars()
        Dim page = Start("009")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        Dim monday = schedule.Schedules(0).Start
        ' All three bars are on Monday, each in the first sub-row of a different resource.
        Dim first = schedule.UserInsertTimeBar(schedule.Items(0).Items(0), monday, monday.AddHours(1))
        Dim second = schedule.UserInsertTimeBar(schedule.Items(1).Items(0), monday, monday.AddHours(1))
        Dim third = schedule.UserInsertTimeBar(schedule.Items(2).Items(0), monday, monday.AddHours(1))
        schedule.UserLinkTimeBars(first, second)
        schedule.UserLinkTimeBars(third, first)
        ' Reads the list box's text blocks each time it is called, so every assertion sees the
        ' current links.
        Dim shown = Function() Find(Of ListBox)(page, "listBox1").GetChildElements().Cast(Of TextBlock)().Select(Function(t) t.Text)
        ' Each entry shows the day and then the bars, in from-to order; here the bar numbers match
        ' the insertion order.
        Assert.Equal({"Monday ... TimeBar 1 to TimeBar 2", "Monday ... TimeBar 3 to TimeBar 1"}, shown())
        ' Unlinking removes only that link's entry.
        schedule.UserUnlinkTimeBars(first, second)
        Assert.Equal({"Monday ... TimeBar 3 to TimeBar 1"}, shown())
    End Sub

End Class
