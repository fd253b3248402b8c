' Opens the date-and-time editor of demo 002 and checks that its date and time pickers combine
' into myValue, which is also written to the bar's start. StartPickerOf returns the clicked bar
' through ByRef so that each test can compare the bar with the picker's value.
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule
Imports renreFen
Imports Xunit

Public Class DateAndTimeTests

    Private Shared Function StartPickerOf(ByRef bar As dbiTimeBarItem) As UCDateAndTime
        Dim s = Find(Of dbiScheduleSL)(Start("002"), "DbiScheduleSL1")
        bar = s.Items(3).TimeBars(0)
        ' A double left click on the first bar of the fourth row opens the editor, and
        ' Assert.Single fails unless exactly one child window is open.
        s.UserClickTimeBar(bar, MouseButtons.Left, 2)
        Return Find(Of UCDateAndTime)(Assert.Single(ChildWindow.OpenWindows), "UCDateAndTime1")
    End Function

    <Fact>
    Public Sub PickedDateAndTimeMakeTheValue()
        Dim bar As dbiTimeBarItem = Nothing
        Dim picker = StartPickerOf(bar)
        Find(Of DatePicker)(picker, "myDate").SelectedDate = Today.AddDays(3)
        Find(Of TimePicker)(picker, "myTime").Value = Today.AddHours(9.75)
        Assert.Equal(Today.AddDays(3).AddHours(9.75), picker.myValue)
        Assert.Equal(picker.myValue, bar.Start)
    End Sub

    <Fact>
    Public Sub MissingDateTakesTheDisplayDate()
        Dim bar As dbiTimeBarItem = Nothing
        Dim picker = StartPickerOf(bar)
        Dim myDate = Find(Of DatePicker)(picker, "myDate")
        myDate.DisplayDate = Today.AddDays(5)
        myDate.SelectedDate = Nothing
        Assert.Equal(Today.AddDays(5), myDate.SelectedDate.Value)
        Assert.Equal(Today.AddDays(5).AddHours(2), picker.myValue)
        Assert.Equal(picker.myValue, bar.Start)
    End Sub

End Class
