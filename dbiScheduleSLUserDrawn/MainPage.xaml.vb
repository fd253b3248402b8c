Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Shapes
Imports System.Windows.Documents
Imports System.Windows.Media
Imports Dbi.SLControl.dbiSchedule
Partial Public Class MainPage
    Inherits UserControl

    ''' <summary>
    ''' Declared As Object, so the ApplySettings call below is late-bound and resolved only at run
    ''' time.
    ''' </summary>
    Private SampleData As Object = New renreFen.UserDrawnDemoApplicationSettings

    Private Sub dbiScheduleSL1_FirstDraw(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs)
        ' Settings are applied first; the indexing below then expects Schedules(0), a third child
        ' under Items(0) and a second child under Items(1) to exist, and throws otherwise.
        SampleData.ApplySettings(dbiScheduleSL1)

        Dim tb As dbiTimeBarItem

        tb = New dbiTimeBarItem
        ' Starts 7 days after the first schedule's start and lasts 2 days, covering days 7 to 9.
        tb.Start = dbiScheduleSL1.Schedules(0).Start.AddDays(7)
        tb.End = tb.Start.AddDays(2)
        dbiScheduleSL1.Items(0).Items(2).TimeBars.Add(tb)

        tb = New dbiTimeBarItem
        ' Runs from day 6 to day 10; as a child of Items(1), this row also gets the dot marker
        ' from UserDrawnBarAfter.
        tb.Start = dbiScheduleSL1.Schedules(0).Start.AddDays(6)
        tb.End = tb.Start.AddDays(4)
        dbiScheduleSL1.Items(1).Items(1).TimeBars.Add(tb)
    End Sub

    Private Sub dbiScheduleSL1_UserDrawnBarAfter(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.UserDrawnBarAfterEventArgs)
        ' The Count check keeps Items(1) from being indexed out of range; only bars of direct
        ' children of the second top-level row get a marker.
        If dbiScheduleSL1.Items.Count > 1 Then
            If e.ListItem.Parent Is dbiScheduleSL1.Items(1) Then
                If e.BarRect.Width > 0 Then
                    Dim el As New Shapes.Ellipse
                    Dim MarkerCanvas As New Canvas
                    MarkerCanvas.Width = e.BarRect.Width
                    MarkerCanvas.Height = e.BarRect.Height
                    ' Alpha 0 makes the container fully transparent, so only the dot shows over
                    ' the bar.
                    MarkerCanvas.Background = New SolidColorBrush(Color.FromArgb(0, 0, 0, 0))
                    el.Width = 8
                    el.Height = 8

                    If e.TimeBarItem.IsSelected Then
                        el.Fill = New SolidColorBrush(Colors.Red)
                        el.Stroke = New SolidColorBrush(Colors.Black)
                    Else
                        el.Fill = dbiScheduleSL1.TimeBarBackground
                        el.Stroke = dbiScheduleSL1.TimeBarStroke
                    End If

                    ' The 8 by 8 dot sits 4 pixels in from the container's top-left corner.
                    Canvas.SetLeft(el, 4)
                    Canvas.SetTop(el, 4)

                    MarkerCanvas.Children.Add(el)

                    Dim rg As New RectangleGeometry
                    rg.Rect = New Rect(0, 0, e.BarRect.Width, e.BarRect.Height)
                    ' Clipping to the bar's size keeps the dot inside narrow bars: on a 6 pixel
                    ' wide bar the dot spans 4 to 12 and only 4 to 6 stays visible.
                    MarkerCanvas.Clip = rg

                    Canvas.SetLeft(MarkerCanvas, e.BarRect.X)
                    Canvas.SetTop(MarkerCanvas, e.BarRect.Y)

                    e.Canvas.Children.Add(MarkerCanvas)
                End If
            End If
        End If
    End Sub
    Private Sub dbiScheduleSL1_UserDrawnBarBefore(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.UserDrawnBarBeforeEventArgs)
        ' draw time bar as ellipse; dont paint the bar for list item 1 (index 0)
        If e.ListItem.Parent Is dbiScheduleSL1.Items(0) Then
            ' Suppresses the built-in bar only for children of the first top-level row; the
            ' ellipse below is still added for every bar of positive width in any row.
            e.PaintBar = False
        End If

        If e.BarRect.Width > 0 Then
            Dim el As Ellipse
            el = New Ellipse
            el.Width = e.BarRect.Width
            el.Height = e.BarRect.Height
            If e.TimeBarItem.IsSelected Then
                el.Fill = dbiScheduleSL1.BarSelectBackground
                el.Stroke = dbiScheduleSL1.BarSelectStroke
            Else
                el.Fill = dbiScheduleSL1.TimeBarBackground
                el.Stroke = dbiScheduleSL1.TimeBarStroke
            End If
            Canvas.SetLeft(el, e.BarRect.X)
            Canvas.SetTop(el, e.BarRect.Y)
            e.Canvas.Children.Add(el)
        End If
    End Sub

    Private Sub dbiScheduleSL1_UserDrawnLineBefore(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.UserDrawnLineBeforeEventArgs)
        ' add something to the line before the default line is drawn
        If e.ListItem.Header Then
            ' dont paint the normal list
            e.PaintLine = False
            Dim j As Integer
            Dim k As Integer
            Dim HasAny As Boolean = False
            ' Seeded with the opposite edges of the line, so Min2 never ends right of
            ' LineRect.Right and Max2 never left of LineRect.X; together they track the span of
            ' all bookings.
            Dim Min2 As Double = e.LineRect.Right
            Dim Max2 As Double = e.LineRect.X
            Dim MinutesRight As Double
            Dim MinutesLeft As Double
            Dim Minute As Integer
            Dim CurrentDate As Date
            Dim s As TimeSpan
            Dim li As dbiListItem
            Dim tr As dbiTimeBarItem
            ' Walks the time bars of the header's child rows, not the header's own, turning each
            ' start and end time into a pixel position on this line.
            For j = 0 To e.ListItem.Items.Count - 1
                li = e.ListItem.Items(j)
                For k = 0 To li.TimeBars.Count - 1
                    tr = li.TimeBars(k)
                    If e.Schedule.TimeType = enumTimeType.HourMinutes Then
                        Minute = tr.Start.Minute
                        ' In hour mode each hour is TimeDistance pixels: the time is cut to its
                        ' hour, whole days and hours from LineStart are scaled, then minutes add a
                        ' fraction. With TimeDistance 14, a start 2 hours 30 minutes after
                        ' LineStart lands at X + 28 + 7.
                        CurrentDate = New Date(tr.Start.Year, tr.Start.Month, tr.Start.Day, tr.Start.Hour, 0, 0)
                        s = CurrentDate - e.LineStart
                        MinutesLeft = e.LineRect.X + ((s.Days * 24) * dbiScheduleSL1.TimeDistance) + (s.Hours * dbiScheduleSL1.TimeDistance)
                        MinutesLeft = MinutesLeft + ((Minute * dbiScheduleSL1.TimeDistance) / 60)

                        Minute = tr.End.Minute
                        CurrentDate = New Date(tr.End.Year, tr.End.Month, tr.End.Day, tr.End.Hour, 0, 0)
                        s = CurrentDate - e.LineStart
                        MinutesRight = e.LineRect.X + ((s.Days * 24) * dbiScheduleSL1.TimeDistance) + (s.Hours * dbiScheduleSL1.TimeDistance)
                        ' One pixel is added to every right edge, so a bar whose start equals its
                        ' end still gets a width of 1.
                        MinutesRight += ((Minute * dbiScheduleSL1.TimeDistance) / 60) + 1
                    Else
                        Minute = tr.Start.Hour * 60 + tr.Start.Minute
                        ' Otherwise each day is TimeDistance pixels and the minute of the day adds
                        ' a share of 1440: at 14 pixels per day, 1 day 6 hours after LineStart
                        ' gives X + 14 + 3.5.
                        CurrentDate = New Date(tr.Start.Year, tr.Start.Month, tr.Start.Day, 0, 0, 0)
                        s = CurrentDate - e.LineStart
                        MinutesLeft = e.LineRect.X + ((s.Days * dbiScheduleSL1.TimeDistance))
                        MinutesLeft = MinutesLeft + ((Minute * dbiScheduleSL1.TimeDistance) / 1440)
                        Minute = tr.End.Hour * 60 + tr.End.Minute
                        CurrentDate = New Date(tr.End.Year, tr.End.Month, tr.End.Day, 0, 0, 0)
                        s = CurrentDate - e.LineStart
                        MinutesRight = e.LineRect.X + ((s.Days * dbiScheduleSL1.TimeDistance))
                        MinutesRight += ((Minute * dbiScheduleSL1.TimeDistance) / 1440) + 1
                    End If


                    HasAny = True
                    Min2 = Math.Min(Min2, MinutesLeft)
                    Max2 = Math.Max(Max2, MinutesRight)
                    ' A booking bar is drawn only when it overlaps the line's horizontal range,
                    ' though every booking still widens the overall span.
                    If MinutesRight >= e.LineRect.X And MinutesLeft <= e.LineRect.Right Then
                        Dim rc As New Shapes.Rectangle
                        rc.Height = 10
                        ' Math.Max keeps the width from going negative if a bar ends before it
                        ' starts.
                        rc.Width = Math.Max(0, MinutesRight - MinutesLeft)
                        If tr.IsSelected Then
                            rc.Fill = New SolidColorBrush(Color.FromArgb(255, 192, 0, 192))
                        Else
                            rc.Fill = New SolidColorBrush(Colors.Purple)
                        End If
                        Canvas.SetLeft(rc, MinutesLeft)
                        ' Booking bars are 10 pixels tall, their top 16 pixels above the line's
                        ' bottom edge.
                        Canvas.SetTop(rc, e.LineRect.Bottom - 16)
                        e.Canvas.Children.Add(rc)
                    End If
                Next
            Next
            ' The span bar needs at least one booking and a positive width, and runs from the
            ' earliest left edge to the latest right edge found.
            If HasAny And Max2 > Min2 Then
                If Max2 >= e.LineRect.X And Min2 <= e.LineRect.Right Then
                    Dim rc As New Shapes.Rectangle
                    rc.Height = 6
                    rc.Width = Math.Max(0, Max2 - Min2)
                    rc.Fill = New SolidColorBrush(Colors.Blue)
                    Canvas.SetLeft(rc, Min2)
                    Canvas.SetTop(rc, e.LineRect.Y + 6)
                    e.Canvas.Children.Add(rc)
                End If
            End If
        End If
    End Sub

    Private Sub dbiScheduleSL1_UserDrawnLineAfter(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.UserDrawnLineAfterEventArgs)
        ' add something to the line after the Line was drawn
        If e.ListItem.TimeBars.Count > 0 Then
            Dim tb As New TextBlock
            tb.Foreground = New SolidColorBrush(Color.FromArgb(128, 0, 0, 0))
            ' Every row that owns bars, header or not, is labelled with its count, drawn
            ' half-transparent 5 pixels from the canvas's left edge.
            tb.Text = "There are " & e.ListItem.TimeBars.Count.ToString & " time bar(s) in this list item."
            Canvas.SetLeft(tb, 5)
            Canvas.SetTop(tb, e.LineRect.Y + 2)
            e.Canvas.Children.Add(tb)
        End If
    End Sub
End Class
