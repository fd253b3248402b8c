Imports System.Windows
Imports System.Windows.Controls
Imports dbiScheduleSL = Dbi.SLControl.dbiSchedule

Partial Public Class MainPage
    Inherits UserControl

    ' Holds control options for the demos.
    Dim SampleData As New renreFen.TimeTypesDemoApplicationSettings

    ''' <summary>
    ''' Only builds the visual tree; every schedule option is applied later, once the control raises
    ''' FirstDraw.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Applies the stored demo settings first, then checks the option controls so that their
    ''' Checked handlers push the matching values into Schedules(0). The assignments only raise
    ''' Checked when a box was not already checked, and chkDisplayDays is not set here, so
    ''' DisplayDays keeps whatever ApplySettings gave it.
    ''' </summary>
    Private Sub DbiScheduleSL1_FirstDraw(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs) Handles DbiScheduleSL1.FirstDraw


        './Populate control option into dbiScheduleSL.
        SampleData.ApplySettings(DbiScheduleSL1)


        '   Initilize controls according to the first scheduler.
        chkMajorTimeLine.IsChecked = True
        optMonthDates.IsChecked = True
        ' This handler sets TimeDistance to 3, so it must run before optHours, which then replaces
        ' it with 60; reversing these two lines would leave the Hours view with a distance of 3.
        optYearWeeks.IsChecked = True
        optHours.IsChecked = True
        optOver.IsChecked = True
        optYesSnap.IsChecked = True


    End Sub

    ''' <summary>
    ''' Wired through the Checked attribute in the XAML rather than a Handles clause, as are the
    ''' other four time-type handlers.
    ''' </summary>
    Private Sub optHours_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        '1. Time types.
        DbiScheduleSL1.Schedules(0).TimeType = dbiScheduleSL.enumTimeType.Hours
        '2. Initialize control options.
        DbiScheduleSL1.Schedules(0).DateFormat = "dddd, MMMM d/yyyy"
        DbiScheduleSL1.Schedules(0).RulerDivisions = 4
        ' Each time type pairs its own RulerDivisions with a TimeDistance: 4 and 60 here, 2 and 24
        ' for Days and Weeks, 7 and 8 for Months.
        DbiScheduleSL1.TimeDistance = 60

    End Sub

    Private Sub optDays_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        '1. Time types.
        DbiScheduleSL1.Schedules(0).TimeType = dbiScheduleSL.enumTimeType.Days
        '2. Initialize control options.
        DbiScheduleSL1.Schedules(0).DateFormat = "MMMM d/yyyy"
        DbiScheduleSL1.Schedules(0).RulerDivisions = 2
        ' Days and Weeks share the same format string, divisions and distance, so they differ only
        ' in TimeType.
        DbiScheduleSL1.TimeDistance = 24

    End Sub

    Private Sub optWeeks_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        '1. Time types.
        DbiScheduleSL1.Schedules(0).TimeType = dbiScheduleSL.enumTimeType.Weeks
        '2. Initialize control options.
        DbiScheduleSL1.Schedules(0).DateFormat = "MMMM d/yyyy"
        DbiScheduleSL1.Schedules(0).RulerDivisions = 2
        DbiScheduleSL1.TimeDistance = 24

    End Sub

    Private Sub optMonths_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        '1. Time types.
        DbiScheduleSL1.Schedules(0).TimeType = dbiScheduleSL.enumTimeType.Months
        '2. Initialize control options.
        DbiScheduleSL1.Schedules(0).DateFormat = "MMMM/yyyy"
        DbiScheduleSL1.Schedules(0).RulerDivisions = 7
        ' This handler changes only these values; the month and year format settings stay as they
        ' are.
        DbiScheduleSL1.TimeDistance = 8

    End Sub

    ''' <summary>
    ''' The year scale takes its distance from the year format already selected, so switching to
    ''' Years keeps the spacing that format's own handler would have set.
    ''' </summary>
    Private Sub optYears_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        '1. Time types.
        DbiScheduleSL1.Schedules(0).TimeType = dbiScheduleSL.enumTimeType.Years
        '2. Initialize control options.
        DbiScheduleSL1.Schedules(0).DateFormat = "MMMM d/yyyy"
        DbiScheduleSL1.Schedules(0).RulerDivisions = 0
        ' There is no Case Else, so a YearFormat outside these three leaves TimeDistance at its
        ' previous value.
        Select Case DbiScheduleSL1.Schedules(0).YearFormat
            Case dbiScheduleSL.enumYearFormat.Weeks
                DbiScheduleSL1.TimeDistance = 3
            Case dbiScheduleSL.enumYearFormat.Months
                DbiScheduleSL1.TimeDistance = 2
            Case dbiScheduleSL.enumYearFormat.Quarters
                DbiScheduleSL1.TimeDistance = 1
        End Select

    End Sub

    ''' <summary>
    ''' Handles both Checked and Unchecked, so the schedule follows the box in either direction from
    ''' a single assignment.
    ''' </summary>
    Private Sub chkMajorTimeLine_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles chkMajorTimeLine.Checked, chkMajorTimeLine.Unchecked

        DbiScheduleSL1.Schedules(0).MajorTimeLine = chkMajorTimeLine.IsChecked

    End Sub

    Private Sub chkDisplayDays_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles chkDisplayDays.Checked, chkDisplayDays.Unchecked

        DbiScheduleSL1.Schedules(0).DisplayDays = chkDisplayDays.IsChecked

    End Sub

    Private Sub optLeft_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles optLeft.Checked

        DbiScheduleSL1.Schedules(0).RulerAlign = dbiScheduleSL.enumRulerAlign.Left
        ' Left, Right and Center all use a LineMaxSize of 10, while Over uses 4.
        DbiScheduleSL1.Schedules(0).LineMaxSize = 10

    End Sub

    Private Sub optRight_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles optRight.Checked

        DbiScheduleSL1.Schedules(0).RulerAlign = dbiScheduleSL.enumRulerAlign.Right
        DbiScheduleSL1.Schedules(0).LineMaxSize = 10

    End Sub

    Private Sub optCenter_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles optCenter.Checked

        DbiScheduleSL1.Schedules(0).RulerAlign = dbiScheduleSL.enumRulerAlign.Center
        DbiScheduleSL1.Schedules(0).LineMaxSize = 10

    End Sub

    Private Sub optOver_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles optOver.Checked

        DbiScheduleSL1.Schedules(0).RulerAlign = dbiScheduleSL.enumRulerAlign.Over
        DbiScheduleSL1.Schedules(0).LineMaxSize = 4

    End Sub

    ''' <summary>
    ''' The month format handlers change only MonthFormat and leave TimeDistance untouched, unlike
    ''' the year format handlers.
    ''' </summary>
    Private Sub optMonthWeeks_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles optMonthWeeks.Checked

        DbiScheduleSL1.Schedules(0).MonthFormat = dbiScheduleSL.enumMonthFormat.Weeks

    End Sub

    Private Sub optMonthDates_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles optMonthDates.Checked

        DbiScheduleSL1.Schedules(0).MonthFormat = dbiScheduleSL.enumMonthFormat.Days

    End Sub

    Private Sub optYearWeeks_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles optYearWeeks.Checked

        ' The distances 3, 2 and 1 here and in the next two handlers match the Select Case in
        ' optYears_Checked. They are set whatever the current time type is, and the next time-type
        ' handler overwrites them.
        DbiScheduleSL1.Schedules(0).YearFormat = dbiScheduleSL.enumYearFormat.Weeks
        DbiScheduleSL1.TimeDistance = 3

    End Sub

    Private Sub optYearMonths_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles optYearMonths.Checked

        DbiScheduleSL1.Schedules(0).YearFormat = dbiScheduleSL.enumYearFormat.Months
        DbiScheduleSL1.TimeDistance = 2

    End Sub

    Private Sub optYearQuarters_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles optYearQuarters.Checked

        DbiScheduleSL1.Schedules(0).YearFormat = dbiScheduleSL.enumYearFormat.Quarters
        DbiScheduleSL1.TimeDistance = 1

    End Sub

    Private Sub optYesSnap_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles optYesSnap.Checked

        ' Snapping is set on the whole control, not on Schedules(0) like the other options.
        DbiScheduleSL1.SnapToDivisions = dbiScheduleSL.enumSnapToDivisions.Nearest

    End Sub

    Private Sub optNoSnap_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles optNoSnap.Checked

        DbiScheduleSL1.SnapToDivisions = dbiScheduleSL.enumSnapToDivisions.None

    End Sub

    ''' <summary>
    ''' Rewrites each ruler label just before it is shown, but only on the year scale; every other
    ''' time type keeps the text the control supplies.
    ''' </summary>
    Private Sub DbiScheduleSL1_ValuePoint(ByVal sender As System.Object, ByVal e As Dbi.SLControl.dbiSchedule.ValuePointEventArgs) Handles DbiScheduleSL1.ValuePoint

        If DbiScheduleSL1.Schedules(0).TimeType = dbiScheduleSL.enumTimeType.Years And DbiScheduleSL1.Schedules(0).YearFormat = dbiScheduleSL.enumYearFormat.Months Then
            ' On the Months year format, a period is appended to the control's label text.
            e.Text = e.Text + "."
        ElseIf DbiScheduleSL1.Schedules(0).TimeType = dbiScheduleSL.enumTimeType.Years And DbiScheduleSL1.Schedules(0).YearFormat = dbiScheduleSL.enumYearFormat.Quarters Then
            ' On the Quarters format, the label is replaced rather than extended: a Value of 3
            ' gives "3", the leading spaces are trimmed, and the label becomes "3 Qtr".
            e.Text = e.Value.ToString.TrimStart + " Qtr"
        End If

    End Sub

End Class
