Imports System.Windows
Imports System.Windows.Controls
Imports renreFen
Imports System.Windows.Media


Partial Public Class MainPage
    Inherits UserControl


    ' Create an Instance to my data object in the common sample library. 
    Dim SampleData As New ListFeaturesDemoApplicationSettings()

    Public Sub New()
        InitializeComponent()
    End Sub
    'add list Columns
    Private Sub addListColumns()
        ' The three columns are added in order, and each task's cells are added in the same order,
        ' so Cells(1) is always Duration and Cells(2) is always Due By in UpdateListItem.
        Dim newColumn As Dbi.SLControl.dbiSchedule.dbiColumnItem

        newColumn = New Dbi.SLControl.dbiSchedule.dbiColumnItem("Task Name")
        ' The Task Name column can be resized by the user and sorts its text alphabetically.
        newColumn.Width = 150
        newColumn.LockWidth = False
        newColumn.SortBy = Dbi.SLControl.dbiSchedule.dbiColumnItem.enumSortBy.sortAlpha
        '
        DbiScheduleSL1.Columns.Add(newColumn)
        '
        newColumn = New Dbi.SLControl.dbiSchedule.dbiColumnItem("Duration")
        newColumn.Width = 100
        ' The Duration column has a fixed width and a grey background, and it sorts as a number;
        ' its cells carry a numeric value beside the text, which UpdateListItem keeps in step.
        newColumn.LockWidth = True
        newColumn.SortBy = Dbi.SLControl.dbiSchedule.dbiColumnItem.enumSortBy.sortFloat
        newColumn.ListBackground = New SolidColorBrush(Colors.LightGray)
        '
        DbiScheduleSL1.Columns.Add(newColumn)
        '
        newColumn = New Dbi.SLControl.dbiSchedule.dbiColumnItem("Due By", 110)
        ' The Due By column sorts as dates, so its cells carry a DateTime alongside the short date
        ' text.
        newColumn.SortBy = Dbi.SLControl.dbiSchedule.dbiColumnItem.enumSortBy.sortDate
        '
        DbiScheduleSL1.Columns.Add(newColumn)
    End Sub
    'helper function to create project category
    Private Sub addProjectCategory(ByVal categoryLevel As Integer)
        ' Adds one read-only header row whose Tag holds the level, then five child tasks whose due
        ' dates shift later with each level.
        Dim categoryParent As Dbi.SLControl.dbiSchedule.dbiListItem = Nothing
        Dim DayOffset As Integer
        Dim HourOffset As Integer
        '
        categoryParent = New Dbi.SLControl.dbiSchedule.dbiListItem("Category " & categoryLevel.ToString())
        With categoryParent
            .Header = True
            .ReadOnly = True
            .HorzStroke = New SolidColorBrush(Color.FromArgb(255, 181, 196, 143))
            .HorzStrokeThickness = 2
            .Tag = categoryLevel

        End With
        DbiScheduleSL1.Items.Add(categoryParent)
        ' For level 3, DayOffset is 4 and HourOffset is 2, so Task 3.1 is due at schedule start
        ' plus 6 days and 2 hours, and its 2-day bar begins at start plus 4 days and 2 hours.
        DayOffset = (categoryLevel - 1) * 2
        HourOffset = categoryLevel - 1
        ' Indexing Schedules(0) requires the control to hold at least one schedule by the time
        ' FirstDraw runs.
        addTask2Category("Task " & categoryLevel.ToString() & ".1", 2, DbiScheduleSL1.Schedules(0).Start.AddDays(2 + DayOffset).AddHours(HourOffset), True, categoryParent)
        addTask2Category("Task " & categoryLevel.ToString() & ".2", 1, DbiScheduleSL1.Schedules(0).Start.AddDays(1 + DayOffset).AddHours(HourOffset - 1), False, categoryParent)
        addTask2Category("Task " & categoryLevel.ToString() & ".3", 2, DbiScheduleSL1.Schedules(0).Start.AddDays(2 + DayOffset).AddHours(HourOffset + 1), False, categoryParent)
        addTask2Category("Task " & categoryLevel.ToString() & ".4", 3, DbiScheduleSL1.Schedules(0).Start.AddDays(3 + DayOffset).AddHours(HourOffset - 2), False, categoryParent)
        addTask2Category("Task " & categoryLevel.ToString() & ".5", 1, DbiScheduleSL1.Schedules(0).Start.AddDays(1 + DayOffset).AddHours(HourOffset), False, categoryParent)

        ' Expanding after the children are added shows every task under its open header.
        categoryParent.ExpandAll()
    End Sub
    'helper function to create add a simple task to the category
    Private Sub addTask2Category(ByVal taskName As String, ByVal durationOfTask As Integer, ByVal dueByDate As DateTime, ByVal criticalTask As Boolean, ByRef categoryParent As Dbi.SLControl.dbiSchedule.dbiListItem)
        ' Builds one row with a cell per column and a single time bar; MaxTimeBars limits the row
        ' to that one bar.
        Dim newTask As Dbi.SLControl.dbiSchedule.dbiListItem
        Dim taskTimeBar As Dbi.SLControl.dbiSchedule.dbiTimeBarItem
        '
        newTask = New Dbi.SLControl.dbiSchedule.dbiListItem()
        With newTask
            .MaxTimeBars = 1
            .Cells.Add(New Dbi.SLControl.dbiSchedule.dbiListCell(taskName))
            ' The cell text reads, for example, "2 days", while the number 2 is stored as the
            ' cell's value for sorting.
            .Cells.Add(New Dbi.SLControl.dbiSchedule.dbiListCell(durationOfTask.ToString() & " days", durationOfTask))
            .Cells.Add(New Dbi.SLControl.dbiSchedule.dbiListCell(dueByDate.ToShortDateString, dueByDate))
            '
            taskTimeBar = New Dbi.SLControl.dbiSchedule.dbiTimeBarItem()
            '
            taskTimeBar.Start = dueByDate.AddDays(durationOfTask * -1)
            ' The bar ends on the due date and starts durationOfTask days earlier, so a 3-day task
            ' due on the 10th spans from the 7th to the 10th.
            taskTimeBar.End = dueByDate
            '
            .TimeBars.Add(taskTimeBar)
        End With
        ' Adding the row to the category makes it a child node in the tree list.
        categoryParent.Items.Add(newTask)
    End Sub
    'helper function to update the associated listitem after time bar move/size
    Private Sub UpdateListItem(ByVal ChangedTimeBar As Dbi.SLControl.dbiSchedule.dbiTimeBarItem, ByVal ListItemToUpdate As Dbi.SLControl.dbiSchedule.dbiListItem)
        '
        ListItemToUpdate.Cells(1).Double = DateDiff(DateInterval.Day, ChangedTimeBar.Start, ChangedTimeBar.End)
        ' DateDiff by day counts whole days, so a bar 2 days and 20 hours long is shown as 2 days.
        ListItemToUpdate.Cells(1).Text = ListItemToUpdate.Cells(1).Double.ToString & " days"
        '
        ListItemToUpdate.Cells(2).DateTime = ChangedTimeBar.End
        ' The due date follows the bar's new end, and both the DateTime and the text are reset so
        ' date sorting matches what is shown.
        ListItemToUpdate.Cells(2).Text = ChangedTimeBar.End.ToShortDateString
    End Sub


    Private Sub DbiScheduleSL1_AfterTimeBarMoved(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.AfterTimeBarMovedEventArgs) Handles DbiScheduleSL1.AfterTimeBarMoved
        ' After a move, the row the bar was dragged from is recalculated.
        UpdateListItem(e.TimeBarItem, e.ListItemFrom)
    End Sub

    Private Sub DbiScheduleSL1_AfterTimeBarSized(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.AfterTimeBarSizedEventArgs) Handles DbiScheduleSL1.AfterTimeBarSized
        ' After a resize, the bar's own row is recalculated.
        UpdateListItem(e.TimeBarItem, e.ListItem)
    End Sub

    ''' <summary>
    ''' Setup runs on the first draw, when ActualWidth holds the laid-out width.
    ''' </summary>
    Private Sub DbiScheduleSL1_FirstDraw(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs) Handles DbiScheduleSL1.FirstDraw

        ' Shared sample settings are applied first, before the column and colour settings below
        ' and before the tasks read Schedules(0).Start.
        SampleData.ApplySettings(DbiScheduleSL1)

        DbiScheduleSL1.ListWidth = 360
        ' The schedule area takes what remains after the list and a fixed margin of 25, so an
        ' ActualWidth of 1000 gives 1000 - 360 - 25 = 615.
        DbiScheduleSL1.ScheduleAreaWidth = DbiScheduleSL1.ActualWidth - DbiScheduleSL1.ListWidth - 8 - 17
        DbiScheduleSL1.ListType = Dbi.SLControl.dbiSchedule.enumListType.Tree

        ' add list columns
        Me.addListColumns()

        'customize appearance
        DbiScheduleSL1.HeaderFontSize = 12
        DbiScheduleSL1.HeaderHeight = 40
        DbiScheduleSL1.ListBackground = New SolidColorBrush(Colors.White)
        DbiScheduleSL1.ListHorzStroke = New SolidColorBrush(Color.FromArgb(255, 224, 224, 224))
        DbiScheduleSL1.SelectedBackground = New SolidColorBrush(Color.FromArgb(255, 147, 160, 112))
        DbiScheduleSL1.ItemHeaderForeground = New SolidColorBrush(Colors.Black)
        DbiScheduleSL1.ListVertStroke = New SolidColorBrush(Colors.Red)
        DbiScheduleSL1.ListForeground = New SolidColorBrush(Colors.Black)
        DbiScheduleSL1.LineArrowPosition = Dbi.SLControl.dbiSchedule.enumLineArrowPosition.EndFinish

        ' The categories are added last, after the columns exist, so every task's three cells line
        ' up with the three columns.
        addProjectCategory(1)
        addProjectCategory(2)
        addProjectCategory(3)
        addProjectCategory(4)

    End Sub
End Class
