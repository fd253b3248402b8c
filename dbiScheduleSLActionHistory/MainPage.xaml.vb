Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Ink
Imports System.Windows.Media.Animation
Imports System.Windows.Shapes


Partial Public Class MainPage
    Inherits UserControl

    ''' <summary>
    ''' Typed as Object, so the ApplySettings call below is bound at run time, and a missing or
    ''' mismatched method only shows up when FirstDraw fires.
    ''' </summary>
    Private SampleData As Object = New renreFen.ActionHistoryDemoApplicationSettings

    ''' <summary>
    ''' Applies the demo settings to the schedule on its first draw.
    ''' </summary>
    Private Sub dbiScheduleSL1_FirstDraw(
            ByVal sender As Object, _
            ByVal e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs) Handles dbiScheduleSL1.FirstDraw

        SampleData.ApplySettings(dbiScheduleSL1)

    End Sub

    ''' <summary>
    ''' Rebuilds both history list boxes and the enabled state of the Undo and Redo buttons from the
    ''' control's current UndoHistory and RedoHistory collections, so the display always reflects
    ''' those collections as they stand.
    ''' </summary>
    Private Sub dbiScheduleSL1_HistoryChange(
            ByVal sender As Object, _
            ByVal e As Dbi.SLControl.dbiSchedule.HistoryChangeEventArgs)

        Dim tstr As String = ""

        ' Both lists are emptied first because every entry is added again below, and without this
        ' each item would be listed again on every change.
        ListBoxUndoHistoryItems.Items.Clear()
        ListBoxRedoHistoryItems.Items.Clear()

        ' A button is enabled only when its history holds at least one item, so Undo or Redo is
        ' never offered with nothing to step through.
        If dbiScheduleSL1.UndoHistory.Count > 0 Then
            btnUndo.IsEnabled = True
        Else
            btnUndo.IsEnabled = False
        End If
        If dbiScheduleSL1.RedoHistory.Count > 0 Then
            btnRedo.IsEnabled = True
        Else
            btnRedo.IsEnabled = False
        End If

        ' Each entry names the item's Group and then its action. Create, Move, Size and Remove
        ' show the first cell text of the affected list item. Link and UnLink show the end of the
        ' source bar and the start of the target bar. Any other action type leaves only the group
        ' prefix.
        For Each h As Dbi.SLControl.dbiSchedule.dbiHistoryItem In dbiScheduleSL1.UndoHistory

            ' The prefix ends with a space and every action text starts with one, so a group 3
            ' create reads "Group 3 .. Action:  Create in" followed by the cell text, with two
            ' spaces after the colon.
            tstr = "Group " & h.Group.ToString & " .. Action: "

            Select Case h.ActionType
                Case Dbi.SLControl.dbiSchedule.dbiHistoryItem.enumActionType.Create
                    tstr &= " Create in " & h.ListItem.Cells(0).Text
                Case Dbi.SLControl.dbiSchedule.dbiHistoryItem.enumActionType.Link
                    tstr &= " Link from " & h.Link.TimeBarFrom.End.ToString & " to " & h.Link.TimeBarTo.Start.ToString
                Case Dbi.SLControl.dbiSchedule.dbiHistoryItem.enumActionType.UnLink
                    tstr &= " UnLink from " & h.Link.TimeBarFrom.End.ToString & " to " & h.Link.TimeBarTo.Start.ToString
                Case Dbi.SLControl.dbiSchedule.dbiHistoryItem.enumActionType.Move
                    tstr &= " Move in " & h.ListItem.Cells(0).Text
                Case Dbi.SLControl.dbiSchedule.dbiHistoryItem.enumActionType.Size
                    tstr &= " Size in " & h.ListItem.Cells(0).Text
                Case Dbi.SLControl.dbiSchedule.dbiHistoryItem.enumActionType.Remove
                    tstr &= " Remove from " & h.ListItem.Cells(0).Text
            End Select

            ' Inserting at index 0 reverses the enumeration order: if the history yields A, B, C,
            ' the list shows C at the top, then B, then A.
            ListBoxUndoHistoryItems.Items.Insert(0, tstr)

        Next
        ' You could walk through the RedoHistory the same way to get an output

        For Each h As Dbi.SLControl.dbiSchedule.dbiHistoryItem In dbiScheduleSL1.RedoHistory

            ' Same formatting as the undo loop, so any change to the entry text has to be made in
            ' both loops to keep the two lists alike.
            tstr = "Group " & h.Group.ToString & " .. Action: "

            Select Case h.ActionType
                Case Dbi.SLControl.dbiSchedule.dbiHistoryItem.enumActionType.Create
                    tstr &= " Create in " & h.ListItem.Cells(0).Text
                Case Dbi.SLControl.dbiSchedule.dbiHistoryItem.enumActionType.Link
                    tstr &= " Link from " & h.Link.TimeBarFrom.End.ToString & " to " & h.Link.TimeBarTo.Start.ToString
                Case Dbi.SLControl.dbiSchedule.dbiHistoryItem.enumActionType.UnLink
                    tstr &= " UnLink from " & h.Link.TimeBarFrom.End.ToString & " to " & h.Link.TimeBarTo.Start.ToString
                Case Dbi.SLControl.dbiSchedule.dbiHistoryItem.enumActionType.Move
                    tstr &= " Move in " & h.ListItem.Cells(0).Text
                Case Dbi.SLControl.dbiSchedule.dbiHistoryItem.enumActionType.Size
                    tstr &= " Size in " & h.ListItem.Cells(0).Text
                Case Dbi.SLControl.dbiSchedule.dbiHistoryItem.enumActionType.Remove
                    tstr &= " Remove from " & h.ListItem.Cells(0).Text
            End Select

            ' Also inserted at the top, so the redo list shows its entries in reverse enumeration
            ' order too.
            ListBoxRedoHistoryItems.Items.Insert(0, tstr)

        Next

    End Sub

    ' Edit Modes 
    ' ------------------------------------------------------

    Private Sub radioButton1_Checked(sender As Object, e As RoutedEventArgs)
        ' Remove Mode
        If Not Me.dbiScheduleSL1 Is Nothing Then
            ' The null check skips the assignment while the schedule field is still unset, so a
            ' Checked event raised before the control exists does not throw.
            dbiScheduleSL1.EditMode = Dbi.SLControl.dbiSchedule.enumEditMode.Remove
        End If
    End Sub
    ''' <summary>
    ''' Each mode handler only sets EditMode, and that mode governs later edits on the schedule
    ''' until another mode button sets a different one.
    ''' </summary>
    Private Sub radioButton2_Checked(sender As Object, e As RoutedEventArgs)
        ' Add Mode - links an empty timebar with other empty timebars
        If Not Me.dbiScheduleSL1 Is Nothing Then
            dbiScheduleSL1.EditMode = Dbi.SLControl.dbiSchedule.enumEditMode.Add
        End If
    End Sub
    Private Sub radioButton3_Checked(sender As Object, e As RoutedEventArgs)
        ' Create Mode - Automatic Create a record in empty space or and move or link (end - < start +)
        If Not Me.dbiScheduleSL1 Is Nothing Then
            dbiScheduleSL1.EditMode = Dbi.SLControl.dbiSchedule.enumEditMode.Create
        End If
    End Sub
    Private Sub radioButton4_Checked(sender As Object, e As RoutedEventArgs)
        ' Link Mode - Automatic creates a link in empty space or move or link(end -< start +)
        If Not Me.dbiScheduleSL1 Is Nothing Then
            dbiScheduleSL1.EditMode = Dbi.SLControl.dbiSchedule.enumEditMode.Link
        End If
    End Sub
    Private Sub radioButton5_Checked(sender As Object, e As RoutedEventArgs)
        ' Height changes mode for single and group - creates a new group if necessary
        If Not Me.dbiScheduleSL1 Is Nothing Then
            dbiScheduleSL1.EditMode = Dbi.SLControl.dbiSchedule.enumEditMode.Change_Height
        End If
    End Sub
    Private Sub radioButton6_Checked(sender As Object, e As RoutedEventArgs)
        '  Action type for single is along a line, for a group it is a drag -> creates a new group if necessary
        If Not Me.dbiScheduleSL1 Is Nothing Then
            dbiScheduleSL1.EditMode = Dbi.SLControl.dbiSchedule.enumEditMode.Move
        End If
    End Sub

    ' ------------------------------------------------------

    ' History Buttons
    ' ------------------------------------------------------

    Private Sub btnUndo_Click(
            ByVal sender As System.Object,
            ByVal e As System.Windows.RoutedEventArgs)
        ' The button calls the undo method of the dbiScheduleSL1 object
        dbiScheduleSL1.Undo()
    End Sub
    ''' <summary>
    ''' Clears the undo history on the control itself, then empties its list box and disables Undo
    ''' right here, so the display matches the now-empty collection.
    ''' </summary>
    Private Sub btnClearUndo_Click(
            ByVal sender As System.Object,
            ByVal e As System.Windows.RoutedEventArgs)
        ' UnDo History can be cleared
        dbiScheduleSL1.UndoHistory.Clear()
        ListBoxUndoHistoryItems.Items.Clear()
        btnUndo.IsEnabled = False
    End Sub
    Private Sub btnRedo_Click(
            ByVal sender As System.Object,
            ByVal e As System.Windows.RoutedEventArgs)
        ' The button calls the redo method of the dbiScheduleSL1 object
        dbiScheduleSL1.Redo()
    End Sub
    ''' <summary>
    ''' Mirrors the undo clear for the redo side, resetting the redo history, its list box and the
    ''' Redo button in the same order.
    ''' </summary>
    Private Sub btnClearRedo_Click(
            ByVal sender As System.Object,
            ByVal e As System.Windows.RoutedEventArgs)
        ' Redo History can be cleared
        dbiScheduleSL1.RedoHistory.Clear()
        ListBoxRedoHistoryItems.Items.Clear()
        btnRedo.IsEnabled = False
    End Sub

    ' ------------------------------------------------------

    Public Sub New()
        InitializeComponent()

    End Sub

End Class
