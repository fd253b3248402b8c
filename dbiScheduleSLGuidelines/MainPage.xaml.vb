Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports Dbi.SLControl.dbiSchedule

Partial Public Class MainPage
    Inherits UserControl

    ''' <summary>
    ''' Late-bound settings object, created in the constructor so it already exists when the
    ''' FirstDraw handler reads its StartDate and applies its settings.
    ''' </summary>
    Dim SampleData 'as renreFen.GuidelinesDemoApplicationSettings

    Sub New()
        SampleData = New renreFen.GuidelinesDemoApplicationSettings
        InitializeComponent()
    End Sub
    
    ''' <summary>
    ''' Settings are applied first, and then four guide lines are added to the first schedule, all
    ''' on the calendar day of SampleData.StartDate at fixed times: 2:06, 4:08, 10:30 and 12:00.
    ''' </summary>
    Private Sub dbiScheduleSL1_FirstDraw(sender As Object, e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs)
        'load settings into the schedule control
        SampleData.ApplySettings(dbiScheduleSL1)

        'center the ruler at the bottom
        dbiScheduleSL1.Schedules(0).RulerAlign = enumRulerAlign.BottomCenter

        'add an unformatted dbiGuideLine to the first schedule
        Dim GuideLine As New Dbi.SLControl.dbiSchedule.dbiGuideLine
        '(Note:  GuideLines are aligned based on the starttime, current zoom level the control, and time deviation that is set for the control)
        GuideLine.LineTime = New DateTime(SampleData.StartDate.Year, SampleData.StartDate.Month, SampleData.StartDate.Day, 2, 6, 0)
        GuideLine.ImageIndex = 0
        dbiScheduleSL1.Schedules(0).GuideLines.Add(GuideLine)

        'add a GuideLine formatted with color and an image in the left header
        GuideLine = New Dbi.SLControl.dbiSchedule.dbiGuideLine
        GuideLine.LineTime = New DateTime(SampleData.StartDate.Year, SampleData.StartDate.Month, SampleData.StartDate.Day, 4, 8, 0)
        GuideLine.ImageIndex = 3
        GuideLine.Stroke = New SolidColorBrush(Colors.Blue)
        dbiScheduleSL1.Schedules(0).GuideLines.Add(GuideLine)

        'add a GuideLine formatted with color, thickness, and an image in the left header
        GuideLine = New Dbi.SLControl.dbiSchedule.dbiGuideLine
        GuideLine.LineTime = New DateTime(SampleData.StartDate.Year, SampleData.StartDate.Month, SampleData.StartDate.Day, 10, 30, 0)
        GuideLine.ImageIndex = 1
        GuideLine.Stroke = New SolidColorBrush(Colors.Orange)
        GuideLine.StrokeThickness = 1.25
        dbiScheduleSL1.Schedules(0).GuideLines.Add(GuideLine)

        'add a GuideLine formatted with color and an image in the left header
        GuideLine = New Dbi.SLControl.dbiSchedule.dbiGuideLine
        GuideLine.LineTime = New DateTime(SampleData.StartDate.Year, SampleData.StartDate.Month, SampleData.StartDate.Day, 12, 0, 0)
        GuideLine.ImageIndex = 2
        GuideLine.Stroke = New SolidColorBrush(Colors.Green)
        dbiScheduleSL1.Schedules(0).GuideLines.Add(GuideLine)

    End Sub

    ''' <summary>
    ''' The same label rule runs after insert, move and resize, so a bar's text always shows its
    ''' current start and end times.
    ''' </summary>
    Private Sub dbiScheduleSL1_AfterTimeBarInserted(sender As Object, e As Dbi.SLControl.dbiSchedule.AfterTimeBarInsertedEventArgs)
        'Set the text value in the inserted timebar...
        e.TimeBarItem.Text = setText(e.TimeBarItem.Start, e.TimeBarItem.End)
    End Sub

    Private Sub dbiScheduleSL1_AfterTimeBarMoved(sender As Object, e As Dbi.SLControl.dbiSchedule.AfterTimeBarMovedEventArgs)
        'Set the text value again after timebar is moved...
        e.TimeBarItem.Text = setText(e.TimeBarItem.Start, e.TimeBarItem.End)
    End Sub

    Private Sub dbiScheduleSL1_AfterTimeBarSized(sender As Object, e As Dbi.SLControl.dbiSchedule.AfterTimeBarSizedEventArgs)
        'Set the text value again after timebar is resized...
        e.TimeBarItem.Text = setText(e.TimeBarItem.Start, e.TimeBarItem.End)
    End Sub

    ''' <summary>
    ''' Only a guide line that this click has just created is recoloured; clicks on existing guide
    ''' lines leave them as they are.
    ''' </summary>
    Private Sub dbiScheduleSL1_GuideLineClick(sender As Object, e As Dbi.SLControl.dbiSchedule.GuideLineClickEventArgs)
        'set the stroke and image index of the newly inserted GuideLine to purple 
        If e.NewGuideLine Then
            e.GuideLine.Stroke = New SolidColorBrush(Colors.Purple)
            ' Index 4 is set only when the control holds at least five images, so the index never
            ' points past the list.
            If dbiScheduleSL1.Images.Count > 4 Then
                e.GuideLine.ImageIndex = 4
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Nothing guard covers the case where this handler runs before the schedule control field
    ''' has been assigned.
    ''' </summary>
    Private Sub optEdit_Checked(sender As Object, e As RoutedEventArgs)
        'set the schedule edit mode so the timebars can be created and moved
        If Not dbiScheduleSL1 Is Nothing Then
            dbiScheduleSL1.EditMode = enumEditMode.Edit
        End If
    End Sub

    Private Sub optSelect_Checked(sender As Object, e As RoutedEventArgs)
        'set the schedule edit mode so the GuideLines cannot be moved or clicked when personnel or timebars are
        If Not dbiScheduleSL1 Is Nothing Then
            dbiScheduleSL1.EditMode = enumEditMode.SelectWithoutGuideLine
        End If
    End Sub

    Private Sub optGuide_Checked(sender As Object, e As RoutedEventArgs)
        'set the schedule edit mode so the GuideLines can be clicked to insert, remove or move them but the 
        'timebars cannot be selected, moved or sized
        If Not dbiScheduleSL1 Is Nothing Then
            dbiScheduleSL1.EditMode = enumEditMode.GuideLinesEdit
        End If
    End Sub

    ''' <summary>
    ''' Convert.ToInt32 rounds the Double to the nearest whole number, with halves going to the even
    ''' number, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Private Sub numericUpDown1_ValueChanged(sender As Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of Double))
        'set the distance in minutes between snapping GuideLines inserted via the GuideLineClick event of the schedule
        If Not numericUpDown1 Is Nothing Then
            dbiScheduleSL1.GuideLineDistance = Convert.ToInt32(numericUpDown1.Value)
        End If
    End Sub

    Private Sub optBehind_Checked(sender As Object, e As RoutedEventArgs)
        'set the schedule GuideLinePosition to draw GuideLines behind
        If Not dbiScheduleSL1 Is Nothing Then
            dbiScheduleSL1.GuideLinePosition = enumGuideLinePosition.Behind
        End If
    End Sub

    Private Sub optOver_Checked(sender As Object, e As RoutedEventArgs)
        'set the schedule GuideLinePosition to draw GuideLines over everything in the schedule
        If Not dbiScheduleSL1 Is Nothing Then
            dbiScheduleSL1.GuideLinePosition = enumGuideLinePosition.Over
        End If
    End Sub

    ''' <summary>
    ''' Finds the earliest start among the selected bars, picks the guide line at or before it with
    ''' the smallest gap, and moves every selected bar so that it starts on that line. For example,
    ''' bars starting at 3:00 and 5:00 give 3:00; the guide lines at 2:06 and 4:08 give gaps of 54
    ''' and minus 68 minutes, so 2:06 wins.
    ''' </summary>
    Private Sub btnLeft_Click(sender As Object, e As RoutedEventArgs)
        Dim target As dbiGuideLine
        Dim timeDelta As TimeSpan
        Dim smallest As TimeSpan
        Dim rPoint As DateTime

        ' The search starts from the schedule end, so any selected start lowers it.
        rPoint = dbiScheduleSL1.Schedules(0).End
        'find the guideline left of the timebars' leftmost point
        'first find leftmost point of selected timebars 

        target = Nothing

        If dbiScheduleSL1.SelectedTimeBars.Count > 0 Then
            For Each t In dbiScheduleSL1.SelectedTimeBars
                If t.Start < rPoint Then rPoint = t.Start
            Next
            ' The starting limit is the gap back to the schedule start, so only guide lines
            ' strictly closer than the schedule start can be chosen.
            smallest = rPoint.Subtract(dbiScheduleSL1.Schedules(0).Start)

            'then find the guideline nearest to that point
            For Each g In dbiScheduleSL1.Schedules(0).GuideLines
                ' A negative gap means the guide line lies to the right of the point, and the
                ' check below skips it.
                timeDelta = rPoint.Subtract(g.LineTime) ' this is no good because it gives negative numbers

                If timeDelta.TotalSeconds >= 0 Then
                    ' The comparison is strict, so on a tie the guide line found first is kept.
                    If smallest.TotalSeconds > timeDelta.TotalSeconds Then
                        target = g
                        smallest = timeDelta
                    End If
                End If
            Next

            'then move the timebar there
            If Not target Is Nothing Then
                For Each t In dbiScheduleSL1.SelectedTimeBars
                    ' The duration is captured before Start changes, so End keeps the bar's
                    ' length. A 5:00–6:00 bar aligned to 2:06 becomes 2:06–3:06; all selected bars
                    ' end up starting at the same time.
                    Dim d As TimeSpan = t.End.Subtract(t.Start)
                    t.Start = target.LineTime
                    t.End = t.Start.Add(d)
                    t.Text = setText(t.Start, t.End)
                Next
            Else
                MessageBox.Show("There are no guidelines to left align the selected bars to.  Please place a guideline to the left of the selected time bars.", "Unable to left align Time Bars", MessageBoxButton.OK)
            End If
        Else
            MessageBox.Show("There are no time bars selected.  Please select at least one time bar before selecting to left align.", "Unable to left align Time Bars", MessageBoxButton.OK)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the left alignment. It takes the latest end among the selected bars and picks the
    ''' nearest guide line at or after it. With ends at 9:00 and 11:00, the point is 11:00; the
    ''' 10:30 line gives minus 30 minutes and is skipped, and the 12:00 line gives 60 minutes and is
    ''' chosen.
    ''' </summary>
    Private Sub btnRight_Click(sender As Object, e As RoutedEventArgs)
        Dim target As dbiGuideLine
        Dim timeDelta As TimeSpan
        Dim smallest As TimeSpan
        Dim lPoint As DateTime

        ' The search starts from the schedule start, so any selected end raises it.
        lPoint = dbiScheduleSL1.Schedules(0).Start
        target = Nothing

        If dbiScheduleSL1.SelectedTimeBars.Count > 0 Then
            'find the guideline right of the timebars' rightmost point
            'first find the rightmost point of the timebars
            For Each t In dbiScheduleSL1.SelectedTimeBars
                If t.End > lPoint Then lPoint = t.End
            Next
            ' Only guide lines strictly closer than the schedule end can be chosen.
            smallest = dbiScheduleSL1.Schedules(0).End.Subtract(lPoint)

            'then find the guideline nearest to that point
            For Each g In dbiScheduleSL1.Schedules(0).GuideLines
                timeDelta = g.LineTime.Subtract(lPoint) ' this is no good because it gives negative numbers

                If timeDelta.TotalSeconds >= 0 Then
                    If smallest.TotalSeconds > timeDelta.TotalSeconds Then
                        target = g
                        smallest = timeDelta
                    End If
                End If
            Next

            'then move the timebars there
            If Not target Is Nothing Then
                For Each t In dbiScheduleSL1.SelectedTimeBars
                    Dim d As TimeSpan = t.End.Subtract(t.Start)
                    ' End is set first and Start is derived back from it by the saved duration, so
                    ' an 8:00–9:00 bar aligned to 12:00 becomes 11:00–12:00.
                    t.End = target.LineTime
                    t.Start = t.End.Subtract(d)
                    t.Text = setText(t.Start, t.End)
                Next
            Else
                MessageBox.Show("There are no guidelines to right align the selected bars to.  Please place a guideline to the right of the selected time bars.", "Unable to right align Time Bars", MessageBoxButton.OK)
            End If
        Else
            MessageBox.Show("There are no time bars selected.  Please select at least one time bar before selecting to right align.", "Unable to right align Time Bars", MessageBoxButton.OK)
        End If
    End Sub

    Private Sub btnClear_Click(sender As Object, e As RoutedEventArgs)
        ' Invalidate follows the clear so the control redraws without the removed lines.
        dbiScheduleSL1.Schedules(0).GuideLines.Clear()
        dbiScheduleSL1.Invalidate()
    End Sub

    Private Function setText(ByVal startDateTime As Date, ByVal endDateTime As Date) As String

        ' ToShortTimeString uses the current culture and drops the date, so a bar spanning several
        ' days shows only its two times of day, for example "2:06 AM - 3:06 AM" under en-US.
        Return startDateTime.ToShortTimeString & " - " & endDateTime.ToShortTimeString
    End Function


End Class
