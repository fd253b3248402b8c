Imports System
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports System.Windows.Shapes

Imports Dbi.SLControl.dbiSchedule

Partial Public Class MainPage
    Inherits UserControl
    ''' <summary>
    ''' Declared without a type, so it is Object and ApplySettings below is bound late at run time.
    ''' It is assigned in the constructor before InitializeComponent, so it already exists when the
    ''' schedule raises FirstDraw.
    ''' </summary>
    Private SampleData

    Public Sub New()
        ' Demoanwendung
        SampleData = New renreFen.EditModesDemoApplicationSettings
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs when the schedule first draws. The settings are applied before Schedules(0) is read, so
    ''' that index needs at least one schedule to exist by then.
    ''' </summary>
    Private Sub dbiScheduleSL1_FirstDraw(sender As System.Object, e As FirstDrawEventArgs)

        ' Daten anwenden
        SampleData.ApplySettings(dbiScheduleSL1)

        ' Middle alignment is set on the first schedule only; any further schedules keep their
        ' existing ruler alignment.
        dbiScheduleSL1.Schedules(0).RulerAlign = enumRulerAlign.AlignMiddle

        ' Shows the EDIT text at start, although no radio button is checked until the user picks
        ' one or the control reports a mode change.
        Me.EditModeInfo(1)

    End Sub

    ''' <summary>
    ''' Keeps the radio buttons in step with the control when its mode changes. The button numbers
    ''' do not follow the enum order; for example, SplitMode maps to radioButton2 and EraseMode to
    ''' radioButton5. Checking a button that was unchecked raises its Checked handler, which writes
    ''' the same mode back and refreshes the text. Modes not listed here leave the buttons as they
    ''' are.
    ''' </summary>
    Private Sub dbiScheduleSL1_EditModeChanged(sender As System.Object, e As EditModeChangedEventArgs)

        Select Case e.EditMode
            Case enumEditMode.EditMode
                Me.radioButton1.IsChecked = True
            Case enumEditMode.SelectMode
                Me.radioButton3.IsChecked = True
            Case enumEditMode.EraseMode
                Me.radioButton5.IsChecked = True
            Case enumEditMode.SplitMode
                Me.radioButton2.IsChecked = True
            Case enumEditMode.LinkMode
                Me.radioButton6.IsChecked = True
            Case enumEditMode.UnlinkMode
                Me.radioButton4.IsChecked = True
            Case enumEditMode.Guidelines
                Me.radioButton7.IsChecked = True
        End Select

    End Sub

    ''' <summary>
    ''' Each Checked handler sets the matching mode and passes its own button number to
    ''' EditModeInfo. The Nothing check covers a call made before the schedule field is assigned;
    ''' the description text is still updated in that case.
    ''' </summary>
    Private Sub radioButton1_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs)

        If Not Me.dbiScheduleSL1 Is Nothing Then
            Me.dbiScheduleSL1.EditMode = enumEditMode.EditMode
        End If

        Me.EditModeInfo(1)

    End Sub

    Private Sub radioButton2_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs)

        If Not Me.dbiScheduleSL1 Is Nothing Then
            Me.dbiScheduleSL1.EditMode = enumEditMode.SplitMode
        End If

        Me.EditModeInfo(2)

    End Sub

    Private Sub radioButton3_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs)

        If Not Me.dbiScheduleSL1 Is Nothing Then
            Me.dbiScheduleSL1.EditMode = enumEditMode.SelectMode
        End If

        Me.EditModeInfo(3)

    End Sub

    Private Sub radioButton4_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs)

        If Not Me.dbiScheduleSL1 Is Nothing Then
            Me.dbiScheduleSL1.EditMode = enumEditMode.UnlinkMode
        End If

        Me.EditModeInfo(4)

    End Sub

    Private Sub radioButton5_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs)

        If Not Me.dbiScheduleSL1 Is Nothing Then
            Me.dbiScheduleSL1.EditMode = enumEditMode.EraseMode
        End If

        Me.EditModeInfo(5)

    End Sub

    Private Sub radioButton6_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs)

        If Not Me.dbiScheduleSL1 Is Nothing Then
            Me.dbiScheduleSL1.EditMode = enumEditMode.LinkMode
        End If

        Me.EditModeInfo(6)

    End Sub

        ''' <summary>
        ''' The guide-lines handler follows the same pattern as the six above, with message 7.
        ''' </summary>
        Private Sub radioButton7_Checked(sender As Object, e As System.Windows.RoutedEventArgs)

            If Not Me.dbiScheduleSL1 Is Nothing Then
                Me.dbiScheduleSL1.EditMode = enumEditMode.Guidelines
            End If

            Me.EditModeInfo(7)

        End Sub

    ''' <summary>
    ''' Maps a radio-button number to the description shown in txtInfo: 1 edit, 2 split, 3 select, 4
    ''' unlink, 5 erase, 6 link, 7 guide lines. A number outside 1 to 7 leaves the previous text in
    ''' place, and nothing happens while txtInfo is Nothing.
    ''' </summary>
    Private Sub EditModeInfo(nMessage As Integer)

        If Not Me.txtInfo Is Nothing Then
            Select Case nMessage
                Case 1
                    Me.txtInfo.Text = "EDIT : This edit mode allows the user to create new time bars, or move/size existing time bars. To create a new time bar, left click and drag along an empty area in the schedule. To move a time bar, left click and drag left/right/up/down. To size a time bar, left click and drag the start or end."
                Case 3
                    Me.txtInfo.Text = "SELECT : This edit mode allows the user to select multiple time bars. Left click and drag an area in the schedule. A rectangle from the origin of the click to the current mouse point will be drawn. When the mouse button is released, all time bars intersecting that area will be selected."
                Case 5
                    Me.txtInfo.Text = "ERASE : This edit mode allows the user to erase time bars from the schedule. To erase a time bar, left click on it when this edit mode is active."
                Case 2
                    Me.txtInfo.Text = "SPLIT : This edit mode allows the user to break a single time bar into two time bars with different start or end times. To split a time bar, left click on a time bar where you want the break to occur."
                Case 6
                    Me.txtInfo.Text = "LINK : This edit mode allows the user to create a link object linking two time bars. To create a link between two time bars, left click on one time bar, drag over to another time bar and release the mouse button."
                Case 4
                    Me.txtInfo.Text = "UNLINK : This edit mode allows the user to break an existing link between two time bars. To unlink two time bars, left click on a time bar with an existing link and drag to the other time bar that is part of the link."
                Case 7
                    Me.txtInfo.Text = "GUIDE LINES : This edit mode allows the user to place guide lines in the schedule. Guide lines can be used to identify important points in the schedule and to set up a snap point to make it easy to align a time bar to that point. To create a guide line, simply click on a spot in the schedule. To erase a guide line, click and drag the guide line out of the schedule."
            End Select
        End If

    End Sub

End Class
