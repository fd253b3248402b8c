Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Ink
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Shapes


Partial Public Class MainPage
    Inherits UserControl
    ''' <summary>
    ''' Declared as Object, so the ApplySettings call in FirstDraw is late-bound and resolved only
    ''' at run time.
    ''' </summary>
    Dim SampleData As Object = New renreFen.ScheduleColorsDemoApplicationSettings()

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Settings are applied first, then the header and weekend boxes are checked. Setting IsChecked
    ''' to True raises each box's Checked event, so those two looks start switched on. The header
    ''' handler indexes Items(0) and Items(1), so at least two items must exist by then.
    ''' </summary>
    Private Sub dbiScheduleSL1_FirstDraw(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs)
        SampleData.ApplySettings(dbiScheduleSL1)
        chkHeader.IsChecked = True
        chkWeekend.IsChecked = True
    End Sub

#Region "Alternate Colors"
    ''' <summary>
    ''' Builds two vertical gradients of the same two colors. The list area's even rows run white at
    ''' the top to green at the bottom. The first schedule's even rows run green to white.
    ''' </summary>
    Private Sub chkAltLine_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        dbiScheduleSL1.AltListBrushes = True

        Dim brsh As LinearGradientBrush
        Dim gs As GradientStop
        brsh = New LinearGradientBrush
        gs = New GradientStop()
        gs.Color = Color.FromArgb(255, 255, 255, 255)
        gs.Offset = 0
        brsh.GradientStops.Add(gs)
        gs = New GradientStop()
        gs.Color = Color.FromArgb(255, 78, 183, 154)
        gs.Offset = 1
        brsh.GradientStops.Add(gs)
        ' With both points at x 0.5, the gradient runs straight down, from top (y 0) to bottom (y
        ' 1), rather than along the default diagonal.
        brsh.StartPoint = New Point(0.5, 0)
        brsh.EndPoint = New Point(0.5, 1)
        dbiScheduleSL1.AltListEvenBackground = brsh

        ' The same stops in reverse order, so schedule rows shade opposite to list rows.
        brsh = New LinearGradientBrush
        gs = New GradientStop()
        gs.Color = Color.FromArgb(255, 78, 183, 154)
        gs.Offset = 0
        brsh.GradientStops.Add(gs)
        gs = New GradientStop()
        gs.Color = Color.FromArgb(255, 255, 255, 255)
        gs.Offset = 1
        brsh.GradientStops.Add(gs)
        brsh.StartPoint = New Point(0.5, 0)
        brsh.EndPoint = New Point(0.5, 1)

        ' Only the first schedule gets alternating rows; any other schedule keeps its own setting.
        dbiScheduleSL1.Schedules(0).AlternateBrushes = True
        dbiScheduleSL1.Schedules(0).AltEvenBackground = brsh
    End Sub

    ''' <summary>
    ''' Only the flags are cleared; the brushes stay assigned. Checking again replaces them with
    ''' freshly built ones.
    ''' </summary>
    Private Sub chkAltLine_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        dbiScheduleSL1.AltListBrushes = False
        dbiScheduleSL1.Schedules(0).AlternateBrushes = False
    End Sub

    ''' <summary>
    ''' Each MouseEnter handler overwrites txtNotes, and nothing clears it on leave, so the last
    ''' hovered feature's text stays shown.
    ''' </summary>
    Private Sub chkAltLine_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs)
        txtNotes.Text = "Schedule items can be set up with alternating colors in the List area of the control and in the Schedule area of the control. The dbiScheduleSL control can be set up to alternate colors based on a frequency setting that allows the developer to specify how often (after so many items) the color alternates."
    End Sub

#End Region

#Region "Header Colors"
    ''' <summary>
    ''' Sets a white to blue-grey gradient behind item headers and a grey gradient behind schedule
    ''' headers. It also gives the first two items 2-pixel horizontal lines, navy in the list area
    ''' and teal in the schedule area.
    ''' </summary>
    Private Sub chkHeader_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        Dim brsh As LinearGradientBrush
        Dim gs As GradientStop
        brsh = New LinearGradientBrush
        gs = New GradientStop()
        gs.Color = Color.FromArgb(255, 255, 255, 255)
        gs.Offset = 0
        brsh.GradientStops.Add(gs)
        gs = New GradientStop()
        gs.Color = Color.FromArgb(255, 191, 204, 221)
        gs.Offset = 1
        brsh.GradientStops.Add(gs)
        brsh.StartPoint = New Point(0.5, 0)
        brsh.EndPoint = New Point(0.5, 1)
        dbiScheduleSL1.ItemHeaderBackground = brsh
        ' Only Items(0) and Items(1) are restyled; this throws if fewer than two items exist.
        dbiScheduleSL1.Items(0).HorzStroke = New SolidColorBrush(Color.FromArgb(255, 0, 0, 128))
        dbiScheduleSL1.Items(0).HorzStrokeThickness = 2
        dbiScheduleSL1.Items(0).ScheduleHorzStroke = New SolidColorBrush(Color.FromArgb(255, 0, 128, 128))
        dbiScheduleSL1.Items(0).ScheduleHorzStrokeThickness = 2
        dbiScheduleSL1.Items(1).HorzStroke = New SolidColorBrush(Color.FromArgb(255, 0, 0, 128))
        dbiScheduleSL1.Items(1).HorzStrokeThickness = 2
        dbiScheduleSL1.Items(1).ScheduleHorzStroke = New SolidColorBrush(Color.FromArgb(255, 0, 128, 128))
        dbiScheduleSL1.Items(1).ScheduleHorzStrokeThickness = 2

        brsh = New LinearGradientBrush
        gs = New GradientStop()
        gs.Color = Color.FromArgb(255, 225, 225, 225)
        gs.Offset = 0
        brsh.GradientStops.Add(gs)
        gs = New GradientStop()
        gs.Color = Color.FromArgb(255, 161, 174, 191)
        gs.Offset = 1
        brsh.GradientStops.Add(gs)
        brsh.StartPoint = New Point(0.5, 0)
        brsh.EndPoint = New Point(0.5, 1)
        dbiScheduleSL1.ScheduleHeaderBackground = brsh

    End Sub

    ''' <summary>
    ''' Restores the state this handler treats as default: no header brushes, no line brushes, and
    ''' 1-pixel thickness for the same two items.
    ''' </summary>
    Private Sub chkHeader_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        dbiScheduleSL1.ItemHeaderBackground = Nothing
        dbiScheduleSL1.ScheduleHeaderBackground = Nothing

        dbiScheduleSL1.Items(0).HorzStroke = Nothing
        dbiScheduleSL1.Items(0).HorzStrokeThickness = 1
        dbiScheduleSL1.Items(0).ScheduleHorzStroke = Nothing
        dbiScheduleSL1.Items(0).ScheduleHorzStrokeThickness = 1
        dbiScheduleSL1.Items(1).HorzStroke = Nothing
        dbiScheduleSL1.Items(1).HorzStrokeThickness = 1
        dbiScheduleSL1.Items(1).ScheduleHorzStroke = Nothing
        dbiScheduleSL1.Items(1).ScheduleHorzStrokeThickness = 1

    End Sub

    Private Sub chkHeader_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs)
        txtNotes.Text = "A header color can be applied to those schedule items defined as a header. This helps to distinguish header items from regular items."
    End Sub

#End Region

#Region "Custom Colors"
    ''' <summary>
    ''' All areas are anchored to midnight today. For example, if today is the 10th, the
    ''' whole-control hatched area spans the 12th 00:00 to the 13th 00:00. The blue area starts and
    ''' ends at the 15th 04:00. Items(0) gets magenta from the 11th 10:00 to 20:00. Items(1) gets a
    ''' blue band from 08:00 to 17:00 that repeats every day.
    ''' </summary>
    Private Sub chkCustom_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim dte As DateTime = DateTime.Now()
        ' Rebuilding with zero hours, minutes and seconds truncates the current time to midnight,
        ' so every offset below is measured from the start of today.
        dte = New DateTime(dte.Year, dte.Month, dte.Day, 0, 0, 0)
        Dim ca As Dbi.SLControl.dbiSchedule.dbiCustomArea

        ca = New Dbi.SLControl.dbiSchedule.dbiCustomArea(dte.AddDays(2), dte.AddDays(3), dbiScheduleSL1.CustomBrush(Colors.Red, Color.FromArgb(40, 255, 255, 0), Dbi.SLControl.dbiSchedule.enumBrushType.RightDiagonal))
        dbiScheduleSL1.CustomAreas.Add(ca)

        ' Start and End are equal here, and both are shifted by the same four hours, so this area
        ' has zero duration.
        ca = New Dbi.SLControl.dbiSchedule.dbiCustomArea(dte.AddDays(5), dte.AddDays(5), New SolidColorBrush(Color.FromArgb(255, 51, 153, 255)))
        ca.Start = ca.Start.AddHours(4)
        ca.End = ca.End.AddHours(4)
        dbiScheduleSL1.CustomAreas.Add(ca)

        ' The offsets of 34 and 44 hours land at 10:00 and 20:00 tomorrow, and only Items(0) is
        ' colored.
        ca = New Dbi.SLControl.dbiSchedule.dbiCustomArea(dte.AddHours(34), dte.AddHours(44), New SolidColorBrush(Colors.Magenta))
        dbiScheduleSL1.Items(0).CustomAreas.Add(ca)

        ca = New Dbi.SLControl.dbiSchedule.dbiCustomArea(dte, dte, dbiScheduleSL1.CustomBrush(Colors.White, Color.FromArgb(255, 51, 153, 255), Dbi.SLControl.dbiSchedule.enumBrushType.Solid))
        ca.Start = ca.Start.AddHours(8)
        ca.End = ca.End.AddHours(17)
        ' Daily makes the 08:00 to 17:00 band repeat each day instead of covering only today.
        ca.Daily = True
        dbiScheduleSL1.Items(1).CustomAreas.Add(ca)
    End Sub

    ''' <summary>
    ''' Clear empties all three collections entirely, not just the areas added above. Checking again
    ''' rebuilds all four areas from the current date.
    ''' </summary>
    Private Sub chkCustom_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        dbiScheduleSL1.CustomAreas.Clear()
        dbiScheduleSL1.Items(0).CustomAreas.Clear()
        dbiScheduleSL1.Items(1).CustomAreas.Clear()
    End Sub

    Private Sub chkCustom_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs)
        txtNotes.Text = "Custom areas can be applied to all schedule items and/or to individual schedule items. If a custom area is applied to the schedule as a whole, all schedule items will be colored. If custom area is applied to a schedule item discretely, then only that schedule item will be colored. Custom Areas can be set up as blocks of color, or lines of color. Custom Areas can also be set up to repeat themselves daily."
    End Sub
#End Region

#Region "Weekend Colors"
    Private Sub chkWeekend_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' An alpha of 128 makes the purple shading about half transparent, so content beneath
        ' weekend days stays visible.
        dbiScheduleSL1.WeekendBackground = New SolidColorBrush(Color.FromArgb(128, 80, 0, 80))
    End Sub

    Private Sub chkWeekend_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        dbiScheduleSL1.WeekendBackground = Nothing
    End Sub

    Private Sub chkWeekend_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs)
        txtNotes.Text = "Any day of the week can be defined as a weekend day. Weekend days can have a unique background color assigned to them to differentiate them from non-weekend days in the schedule."
    End Sub

#End Region

#Region "Time Lines"
    ''' <summary>
    ''' Time lines are shown only on the first schedule, drawn in a dark navy stroke. The
    ''' current-time line is switched on for the whole control.
    ''' </summary>
    Private Sub chkLines_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        dbiScheduleSL1.Schedules(0).DisplayTimeLines = True
        dbiScheduleSL1.Schedules(0).TimeLineStroke = New SolidColorBrush(Color.FromArgb(255, 0, 0, 80))
        dbiScheduleSL1.CurrentTimeLine = True
    End Sub

    ''' <summary>
    ''' The stroke set when checking stays assigned, so it is reused as-is if the lines are shown
    ''' again.
    ''' </summary>
    Private Sub chkLines_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        dbiScheduleSL1.Schedules(0).DisplayTimeLines = False
        dbiScheduleSL1.CurrentTimeLine = False

    End Sub

    Private Sub chkLines_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs)
        txtNotes.Text = "Time lines can be drawn along the major time segments of the schedule. Times lines can be solid or dotted. A time line representing the current date and time can also be optionally displayed."
    End Sub
#End Region

End Class
