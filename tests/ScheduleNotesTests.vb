' Tests sample app 007, a floors-and-rooms schedule with meetings and notes, through the context
' menu the control attaches and the note window. The menu offers different items under the mouse,
' and the note window opens from that menu or from a double click. The helpers read that menu,
' pick an item by header, and press a button in the single open ChildWindow. Edits reach the note
' while the window is open: Cancel puts back the earlier values and OK keeps them.
' MessageBox.Answer decides the delete confirmation.
Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class ScheduleNotesTests

    ''' <summary>
    ''' Each call starts the app afresh, so no two tests share a schedule.
    ''' </summary>
    Private Shared Function Schedule() As dbiScheduleSL
        Return Find(Of dbiScheduleSL)(Start("007"), "DbiScheduleSL1")
    End Function

    Private Shared Function Menu(s As dbiScheduleSL) As ContextMenu
        Return ContextMenuService.GetContextMenu(s)
    End Function

    ''' <summary>
    ''' The menu's items change as the mouse moves, so the headers are read again on every call, in
    ''' menu order.
    ''' </summary>
    Private Shared Function Headers(s As dbiScheduleSL) As String()
        Return Menu(s).Items.Select(Function(m) CStr(CType(m, MenuItem).Header)).ToArray()
    End Function

    Private Shared Sub Choose(s As dbiScheduleSL, header As String)
        ' Array.IndexOf over the same header list gives the item's position in Menu(s).Items.
        CType(Menu(s).Items(Array.IndexOf(Headers(s), header)), MenuItem).RaiseClick()
    End Sub

    Private Shared Sub Press(button As String)
        ' Exactly one window must be open, and pressing the button must close it.
        Find(Of Button)(Assert.Single(ChildWindow.OpenWindows), button).RaiseClick()
        Assert.Empty(ChildWindow.OpenWindows)
    End Sub

    <Fact>
    Public Sub FirstDrawBuildsFloorsMeetingsAndNotes()
        Dim s = Schedule()
        Assert.Equal({"Floor: 1", "Floor: 2", "Floor: 3"}, s.Items.Select(Function(f) f.Cells(0).Text))
        Assert.Equal("Room 305", s.Items(2).Items(4).Cells(0).Text)
        Dim rooms = s.Items.SelectMany(Function(f) f.Items).ToList()
        ' Fourteen meeting bars and five notes in all, summed over every room on every floor.
        Assert.Equal(14, rooms.Sum(Function(r) r.TimeBars.Count))
        Assert.Equal(5, rooms.Sum(Function(r) r.Notes.Count))
        ' The plug-in's 1024 pixels less the list's 130 and 25.
        Assert.Equal(869.0, s.ScheduleAreaWidth)
    End Sub

    <Fact>
    Public Sub MouseOffersTheMenuOfWhatIsUnderIt()
        Dim s = Schedule()
        Dim room105 = s.Items(0).Items(4)
        ' Over a note the menu offers edit and delete; over empty space it offers only add; over a
        ' bar it is empty, and a right click does not open it.
        s.UserMouseMove(s.PositionOf(room105, room105.Notes(0).NoteTime))
        Assert.Equal({"Edit Note", "Delete Note"}, Headers(s))
        s.UserMouseMove(s.PositionOf(s.Items(0).Items(3), s.Schedules(0).Start.AddHours(2)))
        Assert.Equal({"Add Note"}, Headers(s))
        Dim overBar = s.PositionOf(s.Items(0).Items(0), s.Schedules(0).Start.AddHours(2))
        s.UserMouseMove(overBar)
        Assert.Empty(Headers(s))
        s.UserRightClick(overBar)
        Assert.False(Menu(s).IsOpen)
    End Sub

    <Fact>
    Public Sub NoteWindowCancelRestoresEveryValueOkKeeps()
        Dim s = Schedule()
        Dim room105 = s.Items(0).Items(4)
        Dim note = room105.Notes(0)
        ' Captures the four values the window edits as one tuple, so before and after compare in a
        ' single assertion.
        Dim values = Function() (note.Text, note.ImageIndex, note.Locked, note.ImageAlignment)
        Dim before = values()
        s.UserMouseMove(s.PositionOf(room105, note.NoteTime))
        Choose(s, "Edit Note")
        Dim w = Assert.Single(ChildWindow.OpenWindows)
        Assert.Same(note, w.DataContext)
        ' The window title is the note's long date and long time, separated by two spaces.
        Assert.Equal(note.NoteTime.ToLongDateString() & "  " & note.NoteTime.ToLongTimeString(), CStr(w.Title))
        Find(Of TextBox)(w, "ScheduleNoteText").Text = "Moved"
        Find(Of ComboBox)(w, "NoteImageCombo").SelectedIndex = 3
        Find(Of CheckBox)(w, "LockedNote").IsChecked = True
        Find(Of ComboBox)(w, "ImageAlignmentComboBox").SelectedIndex = 1
        ' The edits show on the note before any button is pressed; ImageAlignment index 1 is
        ' Right.
        Assert.Equal(("Moved", 3, True, enumImageAlignment.Right), values())
        Press("CancelButton")
        Assert.Equal(before, values())

        ' A single left click opens nothing; only a double click opens the window.
        s.UserClickNote(note, MouseButtons.Left, 1)
        Assert.Empty(ChildWindow.OpenWindows)
        s.UserClickNote(note, MouseButtons.Left, 2)
        Find(Of TextBox)(Assert.Single(ChildWindow.OpenWindows), "ScheduleNoteText").Text = "Moved"
        Press("OKButton")
        Assert.Equal("Moved", note.Text)
    End Sub

    <Fact>
    Public Sub DeleteNoteWhenConfirmedAddNoteAtTheMouseTime()
        Dim s = Schedule()
        Dim room105 = s.Items(0).Items(4)
        Dim onNote = s.PositionOf(room105, room105.Notes(0).NoteTime)
        s.UserMouseMove(onNote)
        s.UserRightClick(onNote)
        Assert.True(Menu(s).IsOpen)
        ' The answer is set before the menu choice: Cancel keeps the note and OK deletes it.
        MessageBox.Answer = MessageBoxResult.Cancel
        Choose(s, "Delete Note")
        Assert.Single(room105.Notes)
        MessageBox.Answer = MessageBoxResult.OK
        Choose(s, "Delete Note")
        ' Shown(1) is the second confirmation, the one answered OK.
        Assert.Equal("Delete Note: Are you sure you want to delete the Note?", MessageBox.Shown(1))
        Assert.Empty(room105.Notes)

        Dim room104 = s.Items(0).Items(3)
        Dim time = s.Schedules(0).Start.AddHours(2)
        s.UserMouseMove(s.PositionOf(room104, time))
        ' Add Note creates the note at the mouse time as soon as it is chosen. Cancel then removes
        ' it again, while OK keeps it with image index 4.
        Choose(s, "Add Note")
        Assert.Equal(time, Assert.Single(room104.Notes).NoteTime)
        Press("CancelButton")
        Assert.Empty(room104.Notes)
        s.UserMouseMove(s.PositionOf(room104, time))
        Choose(s, "Add Note")
        Press("OKButton")
        Assert.Equal(4, Assert.Single(room104.Notes).ImageIndex)
    End Sub

End Class
