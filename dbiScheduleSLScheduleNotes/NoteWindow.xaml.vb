Imports System.Windows
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule


Partial Public Class NoteWindow
    Inherits System.Windows.Controls.ChildWindow

#Region "Class Variables"

    ''' <summary>
    ''' Snapshot of the note's values, taken as each control loads; Cancel writes them back when
    ''' ParentItem is Nothing.
    ''' </summary>
    Private _OriginalText As String
    Private _OriginalImageIndex As Integer
    Private _OriginalLocked As Boolean
    Private _OriginalImageAlignment As Integer

    ''' <summary>
    ''' Set from outside only when the note was newly added to this item's Notes; when it is set,
    ''' Cancel removes the note instead of restoring it.
    ''' </summary>
    Public ParentItem As dbiListItem

#End Region

#Region "Constructors"

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Button Events"

    Private Sub OKButton_Click(ByVal sender As System.Object, _
                               ByVal e As System.Windows.RoutedEventArgs) Handles OKButton.Click
        '-- Accept the modifications made to the 
        '   note and close the dialog.
        DialogResult = True
    End Sub


    Private Sub CancelButton_Click(ByVal sender As System.Object, _
                                   ByVal e As System.Windows.RoutedEventArgs) Handles CancelButton.Click
        '-- Restore the note to its original state
        '   (and abort if the note was created here)
        '   and close the dialog.
        With DirectCast(DataContext, dbiScheduleNote)
            ' A set ParentItem means the note is new, so the restore fields are skipped and the
            ' whole note is discarded.
            If (Not ParentItem Is Nothing) Then
                ParentItem.Notes.Remove(DirectCast(DataContext, dbiScheduleNote))
            Else
                .Text = _OriginalText
                .ImageIndex = _OriginalImageIndex
                .Locked = _OriginalLocked
                .ImageAlignment = _OriginalImageAlignment
            End If
            ' False closes the ChildWindow and tells the caller the edit was abandoned.
            DialogResult = False
        End With
    End Sub

#End Region

#Region "Control Events"

    Private Sub ScheduleNoteText_Loaded(ByVal sender As System.Object, _
                                       ByVal e As System.Windows.RoutedEventArgs) Handles ScheduleNoteText.Loaded
        ' Read from the control rather than the note, so the text binding must already have filled
        ' the control when Loaded fires.
        _OriginalText = ScheduleNoteText.Text
    End Sub

    Private Sub NoteImageCombo_Loaded(ByVal sender As System.Object, _
                                       ByVal e As System.Windows.RoutedEventArgs) Handles NoteImageCombo.Loaded
        _OriginalImageIndex = NoteImageCombo.SelectedIndex
    End Sub

    Private Sub LockedNote_Loaded(ByVal sender As System.Object, _
                                       ByVal e As System.Windows.RoutedEventArgs) Handles LockedNote.Loaded
        ' IsChecked is a nullable Boolean, converted here to the plain Boolean field.
        _OriginalLocked = LockedNote.IsChecked
    End Sub

    Private Sub ImageAlignmentComboBox_Loaded(ByVal sender As System.Object, _
                                               ByVal e As System.Windows.RoutedEventArgs) Handles ImageAlignmentComboBox.Loaded
        '-- Initialize the image alignment combobox to reflect the current 
        '   alignment of the note image.
        _OriginalImageAlignment = DataContext.ImageAlignment
        ' The alignment value doubles as the combo index, so an alignment of 2 selects the third
        ' entry; setting it raises SelectionChanged, which writes the same value back to the note.
        ImageAlignmentComboBox.SelectedIndex = _OriginalImageAlignment
    End Sub

    Private Sub ImageAlignmentComboBox_SelectionChanged(ByVal sender As System.Object, _
                                                        ByVal e As SelectionChangedEventArgs) Handles ImageAlignmentComboBox.SelectionChanged
        '-- Apply the selected image alignment to the note.
        DataContext.ImageAlignment = ImageAlignmentComboBox.SelectedIndex
    End Sub


    ''' <summary>
    ''' Runs whenever a note is assigned, so the title always follows the current note's NoteTime.
    ''' </summary>
    Private Sub NoteWindow_DataContextChanged(ByVal sender As Object, _
                                              ByVal e As DependencyPropertyChangedEventArgs) _
                                              Handles Me.DataContextChanged
        '-- Set the Child Window title bar to reflect the DateTime of the note.
        Title = DataContext.NoteTime.ToLongDateString + "  " + DataContext.NoteTime.ToLongTimeString
    End Sub

#End Region

End Class
