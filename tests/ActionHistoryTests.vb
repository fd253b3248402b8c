' Drives the action-history demo page from Start("014") through the schedule control's user-action
' methods and checks what the page shows. Each user action becomes a numbered group entry in the
' undo list box, newest first. Undo moves the top entry to the redo list and reverts the bar, and
' redo moves it back. The button enabled states are checked alongside the lists, and the clear
' buttons empty both the control's history collection and its list box. Lines reads a list box as
' strings so that a whole list can be compared at once.
Imports System.Windows
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class ActionHistoryTests

    ''' <summary>
    ''' Items are converted with CStr in list order, so the newest entry is first in the returned
    ''' array.
    ''' </summary>
    Private Shared Function Lines(page As FrameworkElement, name As String) As String()
        Return Find(Of ListBox)(page, name).Items.Cast(Of Object)().Select(Function(i) CStr(i)).ToArray()
    End Function

    <Fact>
    Public Sub StartShowsTheRowsOverToday()
        Dim schedule = Find(Of dbiScheduleSL)(Start("014"), "dbiScheduleSL1")
        Assert.Equal(5, schedule.Items.Count)
        ' The first schedule spans exactly one day, from midnight today to midnight tomorrow.
        Assert.Equal({Today, Today.AddDays(1)}, {schedule.Schedules(0).Start, schedule.Schedules(0).End})
    End Sub

    <Fact>
    Public Sub UndoRedoAndClearKeepTheListsAndButtonsInStep()
        Dim page = Start("014")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        Dim undo = Find(Of Button)(page, "btnUndo")
        Dim redo = Find(Of Button)(page, "btnRedo")
        ' Items(1) is the second row, which the history text reports as Row 2, and the new bar
        ' runs from 02:00 to 04:00.
        Dim bar = schedule.UserInsertTimeBar(schedule.Items(1), Today.AddHours(2), Today.AddHours(4))
        ' Moving the bar to 06:00 adds group 2 above the create entry from group 1.
        schedule.UserMoveTimeBar(bar, Today.AddHours(6))
        Assert.Equal({"Group 2 .. Action:  Move in Row 2", "Group 1 .. Action:  Create in Row 2"}, Lines(page, "ListBoxUndoHistoryItems"))
        Assert.True(undo.IsEnabled)
        Assert.False(redo.IsEnabled)
        ' Undo reverts only the most recent group, so the bar returns to 02:00 and the create
        ' entry stays in the undo list.
        undo.RaiseClick()
        Assert.Equal(Today.AddHours(2), bar.Start)
        Assert.Equal({"Group 1 .. Action:  Create in Row 2"}, Lines(page, "ListBoxUndoHistoryItems"))
        Assert.Equal({"Group 2 .. Action:  Move in Row 2"}, Lines(page, "ListBoxRedoHistoryItems"))
        Assert.True(redo.IsEnabled)
        redo.RaiseClick()
        Assert.Equal(Today.AddHours(6), bar.Start)
        Assert.Empty(Lines(page, "ListBoxRedoHistoryItems"))
        Assert.False(redo.IsEnabled)
        ' This undo puts the move back on the redo list, so each list holds one entry when its
        ' clear button is pressed.
        undo.RaiseClick()
        Find(Of Button)(page, "btnClearUndo").RaiseClick()
        Assert.Empty(schedule.UndoHistory)
        Assert.Empty(Lines(page, "ListBoxUndoHistoryItems"))
        Assert.False(undo.IsEnabled)
        Find(Of Button)(page, "btnClearRedo").RaiseClick()
        Assert.Empty(schedule.RedoHistory)
        Assert.Empty(Lines(page, "ListBoxRedoHistoryItems"))
        Assert.False(redo.IsEnabled)
    End Sub

    <Fact>
    Public Sub EntriesNameSizeLinkAndRemove()
        Dim page = Start("014")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        ' Rows 0 and 2 appear as Row 1 and Row 3 in the entry text, and the two inserts take
        ' groups 1 and 2.
        Dim first = schedule.UserInsertTimeBar(schedule.Items(0), Today.AddHours(1), Today.AddHours(2))
        Dim second = schedule.UserInsertTimeBar(schedule.Items(2), Today.AddHours(3), Today.AddHours(4))
        ' Resizing moves the first bar's end from 02:00 to 02:30, and the link entry below uses
        ' that time as its from time.
        schedule.UserSizeTimeBar(first, Today.AddHours(1), Today.AddHours(2.5))
        schedule.UserLinkTimeBars(first, second)
        schedule.UserRemoveTimeBar(second)
        ' Take(3) keeps only the three newest entries, and the link text formats the first bar's
        ' end and the second bar's start with ToString.
        Assert.Equal({"Group 5 .. Action:  Remove from Row 3",
                      "Group 4 .. Action:  Link from " & Today.AddHours(2.5).ToString() & " to " & Today.AddHours(3).ToString(),
                      "Group 3 .. Action:  Size in Row 1"}, Lines(page, "ListBoxUndoHistoryItems").Take(3))
    End Sub

    <Fact>
    Public Sub ModeRadiosSetTheEditMode()
        Dim page = Start("014")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        ' Index i pairs with the radio named i + 1, so this order maps radioButton1 through
        ' radioButton6 to their modes.
        Dim modes = {enumEditMode.Remove, enumEditMode.Add, enumEditMode.Create, enumEditMode.Link, enumEditMode.Change_Height, enumEditMode.Move}
        For i = 0 To 5
            Find(Of RadioButton)(page, "radioButton" & (i + 1)).IsChecked = True
            Assert.Equal(modes(i), schedule.EditMode)
        Next
    End Sub

End Class
