Imports System.Windows
Imports System.Windows.Controls
Imports renreFen
Imports Dbi.SLControl.dbiSchedule
Partial Public Class TimeBarDialog
    Inherits ChildWindow

    ''' <summary>
    ''' When set, Cancel treats the bar in DataContext as newly added and removes it from this
    ''' item's TimeBars; when Nothing, Cancel writes the saved values back instead.
    ''' </summary>
    Public TimeBarListItem As dbiListItem

    ''' <summary>
    ''' Snapshots of the bar's values taken in the controls' Loaded handlers, so they hold what was
    ''' shown when the dialog opened; Cancel copies them back onto DataContext.
    ''' </summary>
    Private _OriginalStart As Date
    Private _OriginalEnd As Date
    Private _OriginalPercentValue As Integer
    Private _OriginalPercentHeight As Integer
    Private _OriginalText As String
    Private _OriginalTextAlignment As Integer
    Private _OriginalHeight As Integer
    Private _OriginalVOffset As Integer
    Private _OriginalLocked As Boolean
    Public Sub New()
        InitializeComponent()
        ' Starts as Nothing, so Cancel restores values unless the caller sets this after
        ' construction.
        TimeBarListItem = Nothing
    End Sub

    'OK button handler
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles OKButton.Click
        ' Edits already reached DataContext while the dialog was open, so closing with True is all
        ' OK needs to do to keep them.
        Me.DialogResult = True
    End Sub

    'Cancel button handler
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CancelButton.Click
        Me.DialogResult = False
        ' if listitem is not nothing then this is a new timebar, return changes to original.
        If TimeBarListItem IsNot Nothing Then
            ' Removes the DataContext object itself, so that same instance must be the one held in
            ' this item's TimeBars.
            TimeBarListItem.TimeBars.Remove(Me.DataContext) ' delete new timebar.
        Else
            ' DataContext is typed Object, so these property assignments are late-bound and
            ' resolved at run time.
            Me.DataContext.End = _OriginalEnd
            Me.DataContext.Height = _OriginalHeight
            Me.DataContext.Locked = _OriginalLocked
            Me.DataContext.PercentHeight = _OriginalPercentHeight
            Me.DataContext.PercentValue = _OriginalPercentValue
            Me.DataContext.Start = _OriginalStart
            Me.DataContext.Text = _OriginalText
            Me.DataContext.TextAlign = _OriginalTextAlignment
            Me.DataContext.VerticalOffset = _OriginalVOffset
        End If
    End Sub
    Private Sub ComboBoxTextAlignment_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ComboBoxTextAlignment.Loaded
        ' Alignment is read from DataContext rather than from the control; setting SelectedIndex
        ' then shows it, e.g. TextAlign 2 selects "Right".
        _OriginalTextAlignment = CInt(Me.DataContext.TextAlign)
        ComboBoxTextAlignment.SelectedIndex = _OriginalTextAlignment
    End Sub

    Private Sub TextBox1_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles TextBox1.Loaded
        ' Reads the control, so the snapshot is only right if the control already shows the bar's
        ' value when it loads.
        _OriginalText = TextBox1.Text
    End Sub

    Private Sub TimeBarHeight_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles TimeBarHeight.Loaded
        ' CInt rounds the control's Double value to even, so 12.5 is stored as 12.
        _OriginalHeight = CInt(TimeBarHeight.Value)
    End Sub

    Private Sub TimeBarLocked_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles TimeBarLocked.Loaded
        _OriginalLocked = CBool(TimeBarLocked.IsChecked)
    End Sub

    Private Sub TimeBarPercentHeight_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles TimeBarPercentHeight.Loaded
        _OriginalPercentHeight = CInt(TimeBarPercentHeight.Value)
    End Sub

    Private Sub TimeBarPercentValue_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles TimeBarPercentValue.Loaded
        _OriginalPercentValue = CInt(TimeBarPercentValue.Value)
    End Sub

    Private Sub TimeBarVOffset_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles TimeBarVOffset.Loaded
        _OriginalVOffset = CInt(TimeBarVOffset.Value)
    End Sub
    Private Sub UCDateAndTime1_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles UCDateAndTime1.Loaded
        ' Start and end snapshots come from each UCDateAndTime's myValue when that control loads.
        _OriginalStart = UCDateAndTime1.myValue
    End Sub

    Private Sub UCDateAndTime2_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles UCDateAndTime2.Loaded
        _OriginalEnd = UCDateAndTime2.myValue
    End Sub

    Private Sub ComboBoxTextAlignment_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ComboBoxTextAlignment.SelectionChanged
        ' Index maps to TextAlign by item order: Left 0, Center 1, Right 2; the change is live,
        ' which is why Cancel restores it.
        Me.DataContext.TextAlign = ComboBoxTextAlignment.SelectedIndex
    End Sub

End Class
