' Drives sample app 013 through its schedule control and page controls, then checks guide lines,
' bar times and edit modes. Each test calls Start, which clears the shared MessageBox and
' ChildWindow records and builds a fresh page, so MessageBox.Shown holds only messages raised
' within that test. Named page controls are reached with Find. User input is simulated with the
' control's User methods and with button RaiseClick. The checks read back what the control holds
' afterwards.
Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class GuidelinesTests

    ''' <summary>
    ''' Builds the text a bar is expected to show: both times in short time format joined by " - ".
    ''' The assertions therefore follow the current culture's time format, not a fixed one.
    ''' </summary>
    Private Shared Function Span(a As Date, b As Date) As String
        Return a.ToShortTimeString() & " - " & b.ToShortTimeString()
    End Function

    <Fact>
    Public Sub FirstDrawAddsFourGuideLines()
        Dim schedule = Find(Of dbiScheduleSL)(Start("013"), "dbiScheduleSL1")
        Assert.Equal({"Resource 1", "Resource 5"}, {schedule.Items(0).Cells(0).Text, schedule.Items(4).Cells(0).Text})
        Assert.Equal(enumRulerAlign.BottomCenter, schedule.Schedules(0).RulerAlign)
        Dim lines = schedule.Schedules(0).GuideLines
        ' The four lines sit today at 2:06, 4:08, 10:30 and noon (126, 248 and 630 minutes, then
        ' 12 hours), in that list order.
        Assert.Equal({Today.AddMinutes(126), Today.AddMinutes(248), Today.AddMinutes(630), Today.AddHours(12)}, lines.Select(Function(g) g.LineTime))
        ' Only the last three strokes are checked by colour, so the first line's brush is never
        ' cast to SolidColorBrush.
        Assert.Equal({Colors.Blue, Colors.Orange, Colors.Green}, lines.Skip(1).Select(Function(g) CType(g.Stroke, SolidColorBrush).Color))
    End Sub

    <Fact>
    Public Sub InsertMoveAndSizeWriteTheBarsTimes()
        Dim schedule = Find(Of dbiScheduleSL)(Start("013"), "dbiScheduleSL1")
        ' Insert, move and size each rewrite the bar's text from its new start and end.
        Dim bar = schedule.UserInsertTimeBar(schedule.Items(0), Today.AddHours(1), Today.AddHours(2))
        Assert.Equal(Span(Today.AddHours(1), Today.AddHours(2)), bar.Text)
        ' Moving to 3:00 keeps the one-hour length, so the end becomes 4:00.
        schedule.UserMoveTimeBar(bar, Today.AddHours(3))
        Assert.Equal(Span(Today.AddHours(3), Today.AddHours(4)), bar.Text)
        schedule.UserSizeTimeBar(bar, Today.AddHours(3), Today.AddHours(5.5))
        Assert.Equal(Span(Today.AddHours(3), Today.AddHours(5.5)), bar.Text)
    End Sub

    <Fact>
    Public Sub ClickInGuideLineModeAddsASnappedPurpleLine()
        Dim page = Start("013")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        ' The guide radio switches the control to GuideLinesEdit, and the numeric box sets the
        ' 15-minute step that the click below lands on.
        Find(Of RadioButton)(page, "optGuide").IsChecked = True
        Find(Of NumericUpDown)(page, "numericUpDown1").Value = 15
        Assert.Equal(enumEditMode.GuideLinesEdit, schedule.EditMode)
        ' A click at 428 minutes (7:08) lands on 435 minutes (7:15), which is 29 × 15, the
        ' 15-minute mark just after 428.
        schedule.UserClickSchedule(schedule.PositionOf(schedule.Items(1), Today.AddMinutes(428)))
        Dim added = schedule.Schedules(0).GuideLines.Last()
        Assert.Equal(Today.AddMinutes(435), added.LineTime)
        Assert.Equal(Colors.Purple, CType(added.Stroke, SolidColorBrush).Color)
        Assert.Equal(0, added.ImageIndex)
        ' Clicking an existing line in this mode leaves its blue stroke as it was; only the newly
        ' added line is purple.
        Dim existing = schedule.Schedules(0).GuideLines(1)
        schedule.UserClickGuideLine(existing)
        Assert.Equal(Colors.Blue, CType(existing.Stroke, SolidColorBrush).Color)
    End Sub

    <Fact>
    Public Sub ModeAndPositionOptionsSetTheControl()
        Dim page = Start("013")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        Find(Of RadioButton)(page, "optSelect").IsChecked = True
        Assert.Equal(enumEditMode.SelectWithoutGuideLine, schedule.EditMode)
        Find(Of RadioButton)(page, "optEdit").IsChecked = True
        Assert.Equal(enumEditMode.Edit, schedule.EditMode)
        Find(Of RadioButton)(page, "optOver").IsChecked = True
        Assert.Equal(enumGuideLinePosition.Over, schedule.GuideLinePosition)
        Find(Of RadioButton)(page, "optBehind").IsChecked = True
        Assert.Equal(enumGuideLinePosition.Behind, schedule.GuideLinePosition)
    End Sub

    <Fact>
    Public Sub AlignMovesTheSelectedBarToTheNearestGuideLine()
        Dim page = Start("013")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        Dim bar = schedule.UserInsertTimeBar(schedule.Items(2), Today.AddHours(5), Today.AddHours(6))
        schedule.UserClickTimeBar(bar, MouseButtons.Left, 1)
        ' The bar runs from 300 to 360 minutes. Left align puts its start on 248, the line before
        ' 300, and keeps the 60-minute length, so the end becomes 308.
        Find(Of Button)(page, "btnLeft").RaiseClick()
        Assert.Equal(Span(Today.AddMinutes(248), Today.AddMinutes(308)), bar.Text)
        Assert.Equal(Today.AddMinutes(308), bar.End)
        ' Right align then puts the end on 630, the line after 308, and keeps the length, so the
        ' start becomes 570.
        Find(Of Button)(page, "btnRight").RaiseClick()
        Assert.Equal(Today.AddMinutes(570), bar.Start)
        Assert.Equal(Span(Today.AddMinutes(570), Today.AddMinutes(630)), bar.Text)
        ' Both alignments found a line, so no message was shown.
        Assert.Empty(MessageBox.Shown)
    End Sub

    <Fact>
    Public Sub AlignExplainsWhenNothingIsSelectedOrNoLineFits()
        Dim page = Start("013")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        ' With nothing selected, both buttons report that and move nothing.
        Find(Of Button)(page, "btnLeft").RaiseClick()
        Find(Of Button)(page, "btnRight").RaiseClick()
        ' This bar starts at 60 minutes, earlier than every line (the first is at 126), so left
        ' align finds no line to use.
        Dim bar = schedule.UserInsertTimeBar(schedule.Items(0), Today.AddHours(1), Today.AddHours(2))
        schedule.UserClickTimeBar(bar, MouseButtons.Left, 1)
        Find(Of Button)(page, "btnLeft").RaiseClick()
        ' Clear removes every guide line, so right align finds none either and the bar keeps its
        ' 1:00 start.
        Find(Of Button)(page, "btnClear").RaiseClick()
        Assert.Empty(schedule.Schedules(0).GuideLines)
        Find(Of Button)(page, "btnRight").RaiseClick()
        Assert.Equal(Today.AddHours(1), bar.Start)
        ' The four messages are checked in the order raised, and by prefix only.
        Assert.Collection(MessageBox.Shown,
            Sub(m) Assert.StartsWith("Unable to left align Time Bars: There are no time bars selected.", m),
            Sub(m) Assert.StartsWith("Unable to right align Time Bars: There are no time bars selected.", m),
            Sub(m) Assert.StartsWith("Unable to left align Time Bars: There are no guidelines to left align", m),
            Sub(m) Assert.StartsWith("Unable to right align Time Bars: There are no guidelines to right align", m))
    End Sub

End Class
