Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports System.Runtime.CompilerServices
Imports System.IO.IsolatedStorage
Imports Dbi.SLControl.dbiSchedule

Partial Public Class MainPage
  Inherits UserControl

  ' This variable holds the data used in this demonstration
  Private SampleData As New renreFen.ScheduleNotesDemoApplicationSettings

#Region "Initialize Control Events and Draw Images"

  Public Sub New()
    InitializeComponent()
  End Sub

  Private Sub DbiScheduleSL1_FirstDraw(sender As Object, e As FirstDrawEventArgs) Handles DbiScheduleSL1.FirstDraw

    ' Apply the settings from the Sample Data to the control
    SampleData.ApplySettings(Me.DbiScheduleSL1)

    ' Generate the Notes data for this application
    GenerateNoteData()

  End Sub

  ' This routine generates the sample notes
  Public Sub GenerateNoteData()

    Dim NewNote As New dbiScheduleNote

    ' Add Note 01
    NewNote.NoteTime = SampleData.StartDate.AddHours(8).AddMinutes(30) ' 8:30 am
    NewNote.ImageIndex = 2
    NewNote.Locked = True
    NewNote.ImageAlignment = enumImageAlignment.Left
    NewNote.Text = "Room 103 is being held in reserve for the TQM initiative." & vbCrLf & vbCrLf _
    & "Scheduled meetings are subject to change based upon the TQM Committee's requirements." _
    & vbCrLf & vbCrLf & "For more information contact J. Porter at ext. 716."
    Me.DbiScheduleSL1.Items(0).Items(2).Notes.Add(NewNote)

    ' Add Note 02
    NewNote = New dbiScheduleNote
    NewNote.NoteTime = SampleData.StartDate.AddHours(14.0) ' 2:00 pm
    NewNote.ImageIndex = 0
    NewNote.Locked = False
    NewNote.Text = "The carpet is scheduled for cleaning starting at 2:00 pm."
    Me.DbiScheduleSL1.Items(0).Items(4).Notes.Add(NewNote)

    ' Add Note 03
    NewNote = New dbiScheduleNote
    NewNote.NoteTime = SampleData.StartDate.AddHours(12.0) ' Noon
    NewNote.ImageIndex = 0
    NewNote.Locked = False
    NewNote.Text = "The Laptop Projector will be gone from the room from Noon to 1:00 PM."
    Me.DbiScheduleSL1.Items(1).Items(0).Notes.Add(NewNote)

    ' Add Note 04
    NewNote = New dbiScheduleNote
    NewNote.NoteTime = SampleData.StartDate.AddHours(8).AddMinutes(17)
    NewNote.ImageIndex = 3
    NewNote.Locked = True
    NewNote.ImageAlignment = enumImageAlignment.Left
    NewNote.Text = "The podium is no longer available for this room.  " & vbCrLf & vbCrLf _
    & "Please note that formal meetings are not recommended."
    Me.DbiScheduleSL1.Items(1).Items(2).Notes.Add(NewNote)

    ' Add Note 05
    NewNote = New dbiScheduleNote
    NewNote.NoteTime = SampleData.StartDate.AddHours(8).AddMinutes(14)
    NewNote.ImageIndex = 1
    NewNote.Locked = True
    NewNote.ImageAlignment = enumImageAlignment.Left
    NewNote.Text = "Please Note:  The meeting room requires level three clearance." & vbCrLf & vbCrLf _
    & "At least one attendee must have level three clearance to gain access to the room."
    Me.DbiScheduleSL1.Items(1).Items(4).Notes.Add(NewNote)

  End Sub
#End Region

#Region "Edit Notes"

#Region "Handle Mouse Move"

  Private Sub DbiScheduleSL1_MouseMove(sender As Object, e As MouseEventArgs) Handles DbiScheduleSL1.MouseMove

    ' Get the context menu that is attached to the control
    Me.ScheduleContextMenu = ContextMenuService.GetContextMenu(Me.DbiScheduleSL1)

    ' Clear previously built menu entries from the context menu object
    Me.ScheduleContextMenu.Items.Clear()

    '--------------------------------------------------------------------
    ' Suppose you want the user to be able to add notes with a right 
    ' click.  You will need to menu the List Items in the control and 
    ' display the menu on demand with the "Add Note" option enabled.
    '--------------------------------------------------------------------

    ' Holds the date/time under the mouse
    Dim ActiveTime As Date

    ' Find out what List Item is under the mouse
    Dim LI As dbiListItem = Me.DbiScheduleSL1.ListItemAt(e.GetPosition(Me.DbiScheduleSL1))

    ' Holds the notes under the mouse
    Dim NotesUnderMouse As List(Of dbiScheduleNote)

    ' Find out if there are any Time Bars at this position
    Dim TimeBarsUnderMouse As List(Of dbiTimeBarItem) = Me.DbiScheduleSL1.TimeBarsAt(e.GetPosition(Me.DbiScheduleSL1))

    ' Find out the date/time under the mouse
    ActiveTime = Me.DbiScheduleSL1.DateTimeAt(CInt(e.GetPosition(Me.DbiScheduleSL1).X - Me.DbiScheduleSL1.ListWidth - 8))

    ' Find out if there are any notes under the mouse
    NotesUnderMouse = Me.DbiScheduleSL1.NotesAt(e.GetPosition(Me.DbiScheduleSL1))

    ' If there is a Note under the mouse
    If NotesUnderMouse.Count > 0 Then

      ' Construct Note Specific Menu
      Me.BuildNoteContextMenu(NotesUnderMouse(0))

      ' True if the cursor is not over a timebar and not over the depth of a note
    ElseIf TimeBarsUnderMouse.Count < 1 AndAlso LI IsNot Nothing Then

      ' Generate a New Note
      Dim NewNote As New dbiScheduleNote("", ActiveTime)

      ' Set the default note image to stop sign
      NewNote.ImageIndex = 4

      ' Construct Note Specific Menu
      Me.BuildNewNoteContextMenu(NewNote, LI)

    End If

  End Sub

#End Region

  Private Sub DbiScheduleSL1_NoteClick(sender As Object, e As NoteClickEventArgs) Handles DbiScheduleSL1.NoteClick

    ' turn on showing forms in the note window with a 'right click'
    If e.Button = Browser.MouseButtons.Right Then

      ' Note  This is important to set when using the Note Click Event, 
      ' because otherwise the Note Window will be picking up the active notes 
      ' in the control, which will not be the same as the note you just clicked on

      ' Hoewever when creating a new note you can pass in the Note Window the right click
      ' but if you have the double click event set to show the note, especially if you
      ' are not using the Note Click, the active note in the Schedule control will be 
      ' held in the Active note unless the right click change takes place for notes.
      e.ScheduleNote.Tag = e.ListItem

    End If

    If e.MouseEvent.ClickCount = 2 Then
      ' Call Edit Window when the user double-clicks on the note
      Dim NoteEditWindow As New NoteWindow
      ' Remember to set the data context 
      NoteEditWindow.DataContext = e.ScheduleNote
      ' Show the Edit Window
      NoteEditWindow.Show()

    End If

  End Sub

  Public Sub BuildNoteContextMenu(ByVal ScheduleNote As dbiScheduleNote)

    Dim MI As New MenuItem
    MI.Header = "Edit Note"
    AddHandler MI.Click, AddressOf ScheduleContextMenuItemClick
    Me.ScheduleContextMenu.Items.Add(MI)

    MI = New MenuItem
    MI.Header = "Delete Note"
    AddHandler MI.Click, AddressOf ScheduleContextMenuItemClick
    Me.ScheduleContextMenu.Items.Add(MI)

    Me.ScheduleContextMenu.Tag = ScheduleNote

  End Sub

  Public Sub BuildNewNoteContextMenu(ByVal ScheduleNote As dbiScheduleNote, ByVal ParentItem As dbiListItem)

    Dim MI As New MenuItem
    MI.Header = "Add Note"
    AddHandler MI.Click, AddressOf ScheduleContextMenuItemClick
    MI.Tag = ParentItem
    Me.ScheduleContextMenu.Items.Add(MI)

    Me.ScheduleContextMenu.Tag = ScheduleNote

  End Sub

  Private Sub ScheduleContextMenuItemClick(sender As Object, e As RoutedEventArgs)

    If sender.header.contains("Edit") = True Then
      ' Call Edit Window when the user selects the menu item
      Dim NoteEditWindow As New NoteWindow
      ' Remember to set the data context 
      NoteEditWindow.DataContext = Me.ScheduleContextMenu.Tag
      ' Show the Edit Window
      NoteEditWindow.Show()

    ElseIf sender.header.contains("Delete") = True Then
      If MessageBox.Show("Are you sure you want to delete the Note?", "Delete Note", MessageBoxButton.OKCancel) _
       = MessageBoxResult.OK Then
        ' This is where you would place code to remove the note 
        ' from the underlying data table.

        ' Since this is just a demo application we will remove the note from the 
        ' control, but not from the underlying dasta table again...
        Dim LI As dbiListItem
        ' Assign the Event Column to work with
        LI = DirectCast(Me.ScheduleContextMenu.Tag.tag, dbiListItem)
        ' Remove the note from the List Item
        LI.Notes.Remove(Me.ScheduleContextMenu.Tag)

      End If

    ElseIf sender.header.contains("Add") = True Then
      ' Call Edit Window when the user selects the menu item
      Dim NoteEditWindow As New NoteWindow
      ' Remember to set the data context 
      NoteEditWindow.DataContext = Me.ScheduleContextMenu.Tag

      ' Add the new note to the parent item
      sender.tag.notes.add(Me.ScheduleContextMenu.Tag)

      ' Set the parent item for the note window
      NoteEditWindow.ParentItem = sender.tag
      ' Show the Edit Window
      NoteEditWindow.Show()

    End If

  End Sub

  Private Sub ScheduleContextMenu_Opened(sender As Object, e As RoutedEventArgs) Handles ScheduleContextMenu.Opened
    ' This needs to reset the menu so that it will drop down on demand.
    If Me.ScheduleContextMenu.Items.Count > 0 Then
    Else
      Me.ScheduleContextMenu.IsOpen = False
    End If
  End Sub

#End Region

End Class
