' Tests sample app 002, where inserting or double-clicking a bar opens a custom ChildWindow whose
' DataContext is that bar. For an inserted bar, Cancel removes it and OK keeps it with the typed
' text. For an edited bar, changes reach the bar at once, yet Cancel puts back all nine values the
' dialog can set. The dialog also opens when the app runs inside demo browser 008 through Hosted.
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule
Imports renreFen
Imports Xunit

Public Class TimeBarCustomDialogTests

    Private Shared Function Schedule() As dbiScheduleSL
        Return Find(Of dbiScheduleSL)(Start("002"), "DbiScheduleSL1")
    End Function

    Private Shared Function Dialog() As ChildWindow
        Return Assert.Single(ChildWindow.OpenWindows)
    End Function

    <Fact>
    Public Sub FirstDrawAddsResourcesAndActivities()
        Dim s = Schedule()
        ' There are 21 rows, and row 20 is named "Resource - 20", so the names follow the row
        ' index.
        Assert.Equal(21, s.Items.Count)
        Assert.Equal("Resource - 20", s.Items(20).Cells(0).Text)
        Assert.Equal("Activity 1", Assert.Single(s.Items(3).TimeBars).Text)
        Assert.Equal("Activity 2", Assert.Single(s.Items(6).TimeBars).Text)
        Assert.Equal("Resources", s.ListTitle)
    End Sub

    <Fact>
    Public Sub InsertedBarOpensDialogCancelRemovesItOkKeepsIt()
        Dim s = Schedule()
        Dim row = s.Items(0)
        Dim bar = s.UserInsertTimeBar(row, Today.AddHours(1), Today.AddHours(2))
        ' An inserted bar's height is 10 less than the list row height.
        Assert.Equal(s.ListItemHeight - 10, bar.Height)
        Assert.Same(bar, Dialog().DataContext)
        Find(Of Button)(Dialog(), "CancelButton").RaiseClick()
        Assert.Empty(ChildWindow.OpenWindows)
        ' Cancel removes the inserted bar from its row.
        Assert.Empty(row.TimeBars)

        bar = s.UserInsertTimeBar(row, Today.AddHours(1), Today.AddHours(2))
        Find(Of TextBox)(Dialog(), "TextBox1").Text = "Meeting"
        Find(Of Button)(Dialog(), "OKButton").RaiseClick()
        Assert.Empty(ChildWindow.OpenWindows)
        Assert.Same(bar, Assert.Single(row.TimeBars))
        Assert.Equal("Meeting", bar.Text)
    End Sub

    <Fact>
    Public Sub InsideTheDemoBrowserAnInsertedBarOpensTheDialog()
        Dim s = Find(Of dbiScheduleSL)(Hosted("TimeBarCustomDialog"), "DbiScheduleSL1")
        Dim bar = s.UserInsertTimeBar(s.Items(0), Today.AddHours(1), Today.AddHours(2))
        Assert.Same(bar, Dialog().DataContext)
    End Sub

    <Fact>
    Public Sub DoubleClickEditsTheBarAndCancelRestoresEveryValue()
        Dim s = Schedule()
        Dim bar = s.Items(3).TimeBars(0)
        ' Captures the nine values the dialog can change as one tuple.
        Dim values = Function() (bar.Start, bar.End, bar.Text, bar.TextAlign, bar.Height, bar.PercentValue, bar.PercentHeight, bar.VerticalOffset, bar.Locked)
        Dim before = values()
        ' A single left click and a right double click open nothing; only a left double click
        ' opens the dialog.
        s.UserClickTimeBar(bar, MouseButtons.Left, 1)
        s.UserClickTimeBar(bar, MouseButtons.Right, 2)
        Assert.Empty(ChildWindow.OpenWindows)

        s.UserClickTimeBar(bar, MouseButtons.Left, 2)
        Dim w = Dialog()
        ' Opening the dialog alone changes none of the values.
        Assert.Equal(before, values())
        Assert.Equal("Activity 1", Find(Of TextBox)(w, "TextBox1").Text)
        Assert.Equal(bar.End, Find(Of UCDateAndTime)(w, "UCDateAndTime2").myValue)
        Find(Of TextBox)(w, "TextBox1").Text = "Changed"
        ' The end is set through the time picker inside the second date-and-time control, which
        ' moves the bar's end to 6:00 today.
        Find(Of TimePicker)(Find(Of UCDateAndTime)(w, "UCDateAndTime2"), "myTime").Value = Today.AddHours(6)
        Find(Of ComboBox)(w, "ComboBoxTextAlignment").SelectedIndex = 2
        Find(Of NumericUpDown)(w, "TimeBarPercentValue").Value = 40
        Find(Of NumericUpDown)(w, "TimeBarPercentHeight").Value = 50
        Find(Of NumericUpDown)(w, "TimeBarHeight").Value = 12
        Find(Of NumericUpDown)(w, "TimeBarVOffset").Value = 3
        Find(Of CheckBox)(w, "TimeBarLocked").IsChecked = True
        ' All edits reach the bar at once while the start stays put; alignment index 2 is Right.
        Assert.Equal((before.Start, Today.AddHours(6), "Changed", enumBarTextAlign.Right, 12.0, 40, 50, 3.0, True), values())

        Find(Of Button)(w, "CancelButton").RaiseClick()
        Assert.Empty(ChildWindow.OpenWindows)
        Assert.Equal(before, values())
    End Sub

End Class
