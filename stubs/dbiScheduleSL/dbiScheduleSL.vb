' Stand-in for the schedule control dbiScheduleSL (not the real control); only what this program uses.
'
' The user's mouse gestures, as public methods for the host and the tests:
'   UserInsertTimeBar(row, start, end)       drag out a new bar on a row       -> AfterTimeBarInserted
'   UserMoveTimeBar(bar, newStart[, toRow])  drag a bar in time or to a row   -> AfterTimeBarMoved
'   UserSizeTimeBar(bar, newStart, newEnd)   drag a bar's start or end        -> AfterTimeBarSized
'   UserRemoveTimeBar(bar)                   erase a bar                      -> AfterTimeBarRemoved
'   UserLinkTimeBars(fromBar, toBar)         drag from one bar to another     (Links, history)
'   UserUnlinkTimeBars(fromBar, toBar)       break the link of two bars       (Links, history)
'   UserClickTimeBar(bar, button, clicks)    click a bar (left selects it)    -> TimeBarClick
'   UserClickNote(note, button, clicks)      click a note                     -> NoteClick
'   UserClickSchedule(position)              click in the schedule (adds a guide line in guide line modes) -> GuideLineClick
'   UserClickGuideLine(line)                 click a guide line               -> GuideLineClick
'   UserClickLineArrow(row, direction, btn)  click a row's arrow              -> LineArrowClick
'   UserMouseMove(position)                  move the mouse                   -> MouseMove, ScheduleMouseMove
'   UserRightClick(position)                 right-click (note or bar click, then the context menu opens)
'   PositionOf(row, time)                    the point where a row shows that time
' Every edit gesture adds history (UndoHistory) and raises HistoryChange.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Shapes

Namespace Dbi.SLControl.dbiSchedule

    Public Class dbiScheduleSL
        Inherits Control

        Public Shared ReadOnly ItemsProperty As DependencyProperty = DependencyProperty.Register("Items", GetType(dbiListItemCollection), GetType(dbiScheduleSL), New PropertyMetadata(Nothing))
        Public Shared ReadOnly SchedulesProperty As DependencyProperty = DependencyProperty.Register("Schedules", GetType(dbiScheduleObjectCollection), GetType(dbiScheduleSL), New PropertyMetadata(Nothing))
        Public Shared ReadOnly ColumnsProperty As DependencyProperty = DependencyProperty.Register("Columns", GetType(dbiColumnItemCollection), GetType(dbiScheduleSL), New PropertyMetadata(Nothing))
        Public Shared ReadOnly CustomAreasProperty As DependencyProperty = DependencyProperty.Register("CustomAreas", GetType(dbiCustomAreaCollection), GetType(dbiScheduleSL), New PropertyMetadata(Nothing))
        Public Shared ReadOnly LinksProperty As DependencyProperty = DependencyProperty.Register("Links", GetType(dbiLinkItemCollection), GetType(dbiScheduleSL), New PropertyMetadata(Nothing))

        Private Const NoteWidth As Double = 16
        Private _firstDrawn As Boolean
        Private _editMode As enumEditMode = enumEditMode.Edit
        Private _historyGroup As Integer

        Public Event FirstDraw As EventHandler(Of FirstDrawEventArgs)
        Public Event ValuePoint As EventHandler(Of ValuePointEventArgs)
        Public Event UserDrawnLineBefore As EventHandler(Of UserDrawnLineBeforeEventArgs)
        Public Event UserDrawnLineAfter As EventHandler(Of UserDrawnLineAfterEventArgs)
        Public Event UserDrawnBarBefore As EventHandler(Of UserDrawnBarBeforeEventArgs)
        Public Event UserDrawnBarAfter As EventHandler(Of UserDrawnBarAfterEventArgs)
        Public Event AfterTimeBarInserted As EventHandler(Of AfterTimeBarInsertedEventArgs)
        Public Event AfterTimeBarMoved As EventHandler(Of AfterTimeBarMovedEventArgs)
        Public Event AfterTimeBarSized As EventHandler(Of AfterTimeBarSizedEventArgs)
        Public Event AfterTimeBarRemoved As EventHandler(Of AfterTimeBarRemovedEventArgs)
        Public Event TimeBarClick As EventHandler(Of TimeBarClickEventArgs)
        Public Event NoteClick As EventHandler(Of NoteClickEventArgs)
        Public Event GuideLineClick As EventHandler(Of GuideLineClickEventArgs)
        Public Event LineArrowClick As EventHandler(Of LineArrowClickEventArgs)
        Public Event ScheduleMouseMove As EventHandler(Of ScheduleMouseMoveEventArgs)
        Public Event HistoryChange As EventHandler(Of HistoryChangeEventArgs)
        Public Event EditModeChanged As EventHandler(Of EditModeChangedEventArgs)

        Public Sub New()
            SetValue(ItemsProperty, New dbiListItemCollection())
            SetValue(SchedulesProperty, New dbiScheduleObjectCollection())
            SetValue(ColumnsProperty, New dbiColumnItemCollection())
            SetValue(CustomAreasProperty, New dbiCustomAreaCollection())
            SetValue(LinksProperty, New dbiLinkItemCollection())
            AddHandler Me.Loaded, AddressOf ControlLoaded
        End Sub

#Region "Properties"
        Public Property Items As dbiListItemCollection
            Get
                Return CType(GetValue(ItemsProperty), dbiListItemCollection)
            End Get
            Set(value As dbiListItemCollection)
                SetValue(ItemsProperty, value)
            End Set
        End Property

        Public Property Schedules As dbiScheduleObjectCollection
            Get
                Return CType(GetValue(SchedulesProperty), dbiScheduleObjectCollection)
            End Get
            Set(value As dbiScheduleObjectCollection)
                SetValue(SchedulesProperty, value)
            End Set
        End Property

        Public Property Columns As dbiColumnItemCollection
            Get
                Return CType(GetValue(ColumnsProperty), dbiColumnItemCollection)
            End Get
            Set(value As dbiColumnItemCollection)
                SetValue(ColumnsProperty, value)
            End Set
        End Property

        Public Property CustomAreas As dbiCustomAreaCollection
            Get
                Return CType(GetValue(CustomAreasProperty), dbiCustomAreaCollection)
            End Get
            Set(value As dbiCustomAreaCollection)
                SetValue(CustomAreasProperty, value)
            End Set
        End Property

        Public Property Links As dbiLinkItemCollection
            Get
                Return CType(GetValue(LinksProperty), dbiLinkItemCollection)
            End Get
            Set(value As dbiLinkItemCollection)
                SetValue(LinksProperty, value)
            End Set
        End Property

        ' Layout: the list is ListWidth wide, the schedule area starts 8 pixels after it.
        Public Property ListWidth As Double = 200
        Public Property ListItemHeight As Double = 25
        Public Property HeaderHeight As Double = 40
        ' Width of the visible schedule area; when it is not set, the area fills the control after the list
        ' and a vertical scroll bar of 17.
        Public Property ScheduleAreaWidth As Double
        ' Pixels per hour (TimeType HourMinutes) or per day (other time types).
        Public Property TimeDistance As Double = 60
        ' Scroll position, in hours (HourMinutes) or days from Schedules(0).Start.
        Public Property SchedScrollValue As Double
        Public Property FirstDrawHour As Integer
        Public Property BarHeaderItemWidth As Double
        Public Property ListType As enumListType
        Public Property ListTitle As String = ""
        Public Property HeaderFontSize As Double
        Public Property LineArrowPosition As enumLineArrowPosition
        Public Property GridFrequency As Double
        Public Property SnapToGrid As Boolean
        Public Property SnapToDivisions As enumSnapToDivisions
        Public Property TimeBarTextWrap As Boolean
        Public Property TextIntoView As Boolean
        Public Property CurrentTimeLine As Boolean
        Public Property AltListBrushes As Boolean
        Public Property WeekendDays As New List(Of DayOfWeek)
        ' Minutes that a new guide line snaps to; 0 for none.
        Public Property GuideLineDistance As Integer
        Public Property GuideLinePosition As enumGuideLinePosition
        Public Property PrintTitle As String = ""
        Public Property PrintSubTitle As String = ""
        Public Property PrintTimeDistance As Double

        Public Property ListBackground As Brush
        Public Property ListForeground As Brush
        Public Property ListHorzStroke As Brush
        Public Property ListVertStroke As Brush
        Public Property SelectedBackground As Brush
        Public Property ItemHeaderForeground As Brush
        Public Property ItemHeaderBackground As Brush
        Public Property ScheduleHeaderBackground As Brush
        Public Property AltListEvenBackground As Brush
        Public Property WeekendBackground As Brush
        Public Property CalendarForeground As Brush
        Public Property TimeBarForeground As Brush
        Public Property TimeBarBackground As Brush = New SolidColorBrush(Color.FromArgb(255, 100, 149, 237))
        Public Property TimeBarStroke As Brush = New SolidColorBrush(Color.FromArgb(255, 0, 0, 0))
        Public Property BarSelectBackground As Brush = New SolidColorBrush(Color.FromArgb(255, 255, 165, 0))
        Public Property BarSelectStroke As Brush = New SolidColorBrush(Color.FromArgb(255, 255, 0, 0))

        Public Property Images As New List(Of ImageSource)
        ' The surface that the draw pass paints on.
        Public ReadOnly Property Canvas As New Controls.Canvas
        Public ReadOnly Property SelectedTimeBars As New List(Of dbiTimeBarItem)
        Public ReadOnly Property UndoHistory As New List(Of dbiHistoryItem)
        Public ReadOnly Property RedoHistory As New List(Of dbiHistoryItem)

        Public Property EditMode As enumEditMode
            Get
                Return _editMode
            End Get
            Set(value As enumEditMode)
                If value = _editMode Then Return
                _editMode = value
                RaiseEvent EditModeChanged(Me, New EditModeChangedEventArgs With {.EditMode = value})
            End Set
        End Property
#End Region

        Public Overrides Function GetChildElements() As IEnumerable(Of Object)
            Return New Object() {Canvas}
        End Function

        Private Sub ControlLoaded(sender As Object, e As RoutedEventArgs)
            If _firstDrawn Then Return
            _firstDrawn = True
            RaiseEvent FirstDraw(Me, New FirstDrawEventArgs())
            Invalidate()
        End Sub

#Region "Layout rule"
        Private ReadOnly Property AreaLeft As Double
            Get
                Return ListWidth + 8
            End Get
        End Property

        ' Hours in one TimeDistance step.
        Private ReadOnly Property UnitHours As Double
            Get
                If Schedules.Count > 0 AndAlso Schedules(0).TimeType = enumTimeType.HourMinutes Then Return 1
                Return 24
            End Get
        End Property

        Private ReadOnly Property VisibleStart As Date
            Get
                If Schedules.Count = 0 Then Return Date.Today
                Return Schedules(0).Start.AddHours(SchedScrollValue * UnitHours)
            End Get
        End Property

        Private ReadOnly Property VisibleEnd As Date
            Get
                Dim areaWidth As Double = If(ScheduleAreaWidth > 0, ScheduleAreaWidth, ActualWidth - AreaLeft - 17)
                If areaWidth > 0 AndAlso TimeDistance > 0 Then Return VisibleStart.AddHours(areaWidth / TimeDistance * UnitHours)
                If Schedules.Count = 0 Then Return VisibleStart
                Return Schedules(0).End
            End Get
        End Property

        Private Function XOf(time As Date) As Double
            Return AreaLeft + (time - VisibleStart).TotalHours / UnitHours * TimeDistance
        End Function

        ' The rows shown, depth first, entering the children of expanded rows.
        Private Function VisibleRows() As List(Of dbiListItem)
            Dim rows As New List(Of dbiListItem)
            AddRows(Items, rows, True)
            Return rows
        End Function

        Private Function AllRows() As List(Of dbiListItem)
            Dim rows As New List(Of dbiListItem)
            AddRows(Items, rows, False)
            Return rows
        End Function

        Private Shared Sub AddRows(source As IEnumerable(Of dbiListItem), rows As List(Of dbiListItem), onlyExpanded As Boolean)
            If source Is Nothing Then Return
            For Each row As dbiListItem In source
                rows.Add(row)
                If row.IsExpanded OrElse Not onlyExpanded Then AddRows(row.Items, rows, onlyExpanded)
            Next
        End Sub

        Private Function RowOf(bar As dbiTimeBarItem) As dbiListItem
            Return AllRows().FirstOrDefault(Function(r) r.TimeBars.Contains(bar))
        End Function

        Private Function RowTop(index As Integer) As Double
            Return HeaderHeight + index * ListItemHeight
        End Function

        Private Function BarRect(rowIndex As Integer, bar As dbiTimeBarItem) As Rect
            Dim left As Double = XOf(bar.Start)
            Dim height As Double = If(bar.Height > 0, bar.Height, ListItemHeight)
            Return New Rect(left, RowTop(rowIndex) + bar.VerticalOffset, Math.Max(0, XOf(bar.End) - left), height)
        End Function

        Private Shared Function Inside(r As Rect, position As Point) As Boolean
            Return position.X >= r.X AndAlso position.X <= r.X + r.Width AndAlso position.Y >= r.Y AndAlso position.Y <= r.Y + r.Height
        End Function

        ' The point where a row shows a time (middle of the row).
        Public Function PositionOf(row As dbiListItem, time As Date) As Point
            Return New Point(XOf(time), RowTop(VisibleRows().IndexOf(row)) + ListItemHeight / 2)
        End Function

        Public Function ListItemAt(position As Point) As dbiListItem
            If ListItemHeight <= 0 OrElse position.Y < HeaderHeight Then Return Nothing
            Dim index As Integer = CInt(Math.Floor((position.Y - HeaderHeight) / ListItemHeight))
            Dim rows As List(Of dbiListItem) = VisibleRows()
            If index >= rows.Count Then Return Nothing
            Return rows(index)
        End Function

        ' The bars under a point: with all False only the topmost one, with all True every one.
        Public Function TimeBarsAt(position As Point, Optional all As Boolean = False) As List(Of dbiTimeBarItem)
            Dim found As New List(Of dbiTimeBarItem)
            Dim row As dbiListItem = ListItemAt(position)
            If row Is Nothing Then Return found
            Dim index As Integer = VisibleRows().IndexOf(row)
            For Each bar As dbiTimeBarItem In row.TimeBars
                If Inside(BarRect(index, bar), position) Then found.Add(bar)
            Next
            If Not all AndAlso found.Count > 1 Then found.RemoveRange(0, found.Count - 1)
            Return found
        End Function

        Public Function NotesAt(position As Point) As List(Of dbiScheduleNote)
            Dim found As New List(Of dbiScheduleNote)
            Dim row As dbiListItem = ListItemAt(position)
            If row Is Nothing Then Return found
            For Each note As dbiScheduleNote In row.Notes
                Dim left As Double = XOf(note.NoteTime)
                If position.X >= left AndAlso position.X <= left + NoteWidth Then found.Add(note)
            Next
            Return found
        End Function

        ' The time at x pixels into the schedule area.
        Public Function DateTimeAt(x As Integer) As Date
            If TimeDistance <= 0 Then Return VisibleStart
            Return VisibleStart.AddHours(x / TimeDistance * UnitHours)
        End Function

        ' A row's bars after the visible time window, nearest first.
        Public Function TimeBarsAfterSchedule(row As dbiListItem) As List(Of dbiTimeBarItem)
            Dim windowEnd As Date = VisibleEnd
            Return row.TimeBars.Where(Function(b) b.Start >= windowEnd).OrderBy(Function(b) b.Start).ToList()
        End Function

        ' A row's bars before the visible time window, nearest first.
        Public Function TimeBarsBeforeSchedule(row As dbiListItem) As List(Of dbiTimeBarItem)
            Dim windowStart As Date = VisibleStart
            Return row.TimeBars.Where(Function(b) b.End <= windowStart).OrderByDescending(Function(b) b.End).ToList()
        End Function

        ' Scrolls so that the window starts unitsBefore hours (HourMinutes) or days before the time.
        Public Sub ScrollToDateTime(time As Date, unitsBefore As Integer)
            If Schedules.Count = 0 Then Return
            SchedScrollValue = Math.Max(0, (time - Schedules(0).Start).TotalHours / UnitHours - unitsBefore)
            Invalidate()
        End Sub
#End Region

#Region "Draw pass"
        ' Runs the draw pass again.
        Public Sub Invalidate()
            Canvas.Children.Clear()
            If Schedules.Count > 0 Then DrawRuler(Schedules(0))
            Dim rows As List(Of dbiListItem) = VisibleRows()
            Dim width As Double = Math.Max(0, XOf(VisibleEnd) - AreaLeft)
            For index As Integer = 0 To rows.Count - 1
                DrawRow(rows(index), index, width)
            Next
        End Sub

        Private Sub DrawRuler(schedule As dbiScheduleObject)
            Dim windowEnd As Date = VisibleEnd
            Dim t As Date = VisibleStart
            Select Case RulerStep(schedule)
                Case "h" : t = New Date(t.Year, t.Month, t.Day, t.Hour, 0, 0)
                Case "d", "w" : t = t.Date
                Case "m" : t = New Date(t.Year, t.Month, 1)
                Case "q" : t = New Date(t.Year, ((t.Month - 1) \ 3) * 3 + 1, 1)
            End Select
            Do While t < windowEnd
                If t >= VisibleStart Then
                    Dim e As New ValuePointEventArgs()
                    Select Case schedule.TimeType
                        Case enumTimeType.HourMinutes, enumTimeType.Hours
                            e.Value = t.Hour
                            e.Text = t.ToString(If(String.IsNullOrEmpty(schedule.TimeFormat), "HH:mm", schedule.TimeFormat))
                        Case enumTimeType.Weeks
                            e.Value = (t.DayOfYear - 1) \ 7 + 1
                            e.Text = t.ToString(If(String.IsNullOrEmpty(schedule.DateFormat), "d", schedule.DateFormat))
                        Case enumTimeType.Months
                            e.Value = t.Month
                            e.Text = t.ToString(If(String.IsNullOrEmpty(schedule.DateFormat), "MMMM yyyy", schedule.DateFormat))
                        Case enumTimeType.Years
                            Select Case schedule.YearFormat
                                Case enumYearFormat.Weeks
                                    e.Value = (t.DayOfYear - 1) \ 7 + 1
                                    e.Text = e.Value.ToString()
                                Case enumYearFormat.Months
                                    e.Value = t.Month
                                    e.Text = t.ToString("MMM")
                                Case Else
                                    e.Value = (t.Month - 1) \ 3 + 1
                                    e.Text = "Q" & e.Value.ToString()
                            End Select
                        Case Else
                            e.Value = t.Day
                            e.Text = t.ToString(If(String.IsNullOrEmpty(schedule.DateFormat), "d", schedule.DateFormat))
                    End Select
                    RaiseEvent ValuePoint(Me, e)
                    Dim label As New TextBlock()
                    label.Text = e.Text
                    Controls.Canvas.SetLeft(label, XOf(t))
                    Controls.Canvas.SetTop(label, 0)
                    Canvas.Children.Add(label)
                End If
                Select Case RulerStep(schedule)
                    Case "h" : t = t.AddHours(1)
                    Case "d" : t = t.AddDays(1)
                    Case "w" : t = t.AddDays(7)
                    Case "m" : t = t.AddMonths(1)
                    Case Else : t = t.AddMonths(3)
                End Select
            Loop
        End Sub

        ' The ruler's label step: hour, day, week, month or quarter.
        Private Shared Function RulerStep(schedule As dbiScheduleObject) As String
            Select Case schedule.TimeType
                Case enumTimeType.HourMinutes, enumTimeType.Hours : Return "h"
                Case enumTimeType.Weeks : Return "w"
                Case enumTimeType.Months : Return "m"
                Case enumTimeType.Years
                    Select Case schedule.YearFormat
                        Case enumYearFormat.Weeks : Return "w"
                        Case enumYearFormat.Months : Return "m"
                        Case Else : Return "q"
                    End Select
                Case Else : Return "d"
            End Select
        End Function

        Private Sub DrawRow(row As dbiListItem, index As Integer, width As Double)
            Dim lineRect As New Rect(AreaLeft, RowTop(index), width, ListItemHeight)
            Dim schedule As dbiScheduleObject = If(Schedules.Count > 0, Schedules(0), Nothing)
            Dim before As New UserDrawnLineBeforeEventArgs With {.ListItem = row, .LineRect = lineRect, .LineStart = VisibleStart, .Schedule = schedule, .Canvas = Canvas}
            RaiseEvent UserDrawnLineBefore(Me, before)
            If before.PaintLine Then
                Dim line As New Rectangle()
                line.Width = lineRect.Width
                line.Height = lineRect.Height
                line.Stroke = If(row.ScheduleHorzStroke, ListHorzStroke)
                Place(line, lineRect.X, lineRect.Y)
            End If
            For Each bar As dbiTimeBarItem In row.TimeBars.ToList()
                Dim r As Rect = BarRect(index, bar)
                Dim barBefore As New UserDrawnBarBeforeEventArgs With {.ListItem = row, .TimeBarItem = bar, .BarRect = r, .Canvas = Canvas}
                RaiseEvent UserDrawnBarBefore(Me, barBefore)
                If barBefore.PaintBar Then
                    Dim shape As New Rectangle()
                    shape.Width = r.Width
                    shape.Height = r.Height
                    shape.Fill = If(bar.IsSelected, BarSelectBackground, If(bar.Background, TimeBarBackground))
                    shape.Stroke = If(bar.IsSelected, BarSelectStroke, TimeBarStroke)
                    Place(shape, r.X, r.Y)
                    If Not String.IsNullOrEmpty(bar.Text) Then
                        Dim text As New TextBlock()
                        text.Text = bar.Text
                        Place(text, r.X, r.Y)
                    End If
                End If
                RaiseEvent UserDrawnBarAfter(Me, New UserDrawnBarAfterEventArgs With {.ListItem = row, .TimeBarItem = bar, .BarRect = r, .Canvas = Canvas})
            Next
            RaiseEvent UserDrawnLineAfter(Me, New UserDrawnLineAfterEventArgs With {.ListItem = row, .LineRect = lineRect, .LineStart = VisibleStart, .Schedule = schedule, .Canvas = Canvas})
        End Sub

        Private Sub Place(element As UIElement, x As Double, y As Double)
            Controls.Canvas.SetLeft(element, x)
            Controls.Canvas.SetTop(element, y)
            Canvas.Children.Add(element)
        End Sub
#End Region

#Region "Other members"
        ' Puts the bar first in its row, so that the others draw over it.
        Public Sub BarToBack(bar As dbiTimeBarItem)
            Dim row As dbiListItem = RowOf(bar)
            If row Is Nothing Then Return
            row.TimeBars.Remove(bar)
            row.TimeBars.Insert(0, bar)
            Invalidate()
        End Sub

        ' A brush of the two colours: the second one alone for Solid, a gradient of both otherwise.
        Public Function CustomBrush(color1 As Color, color2 As Color, brushType As enumBrushType) As Brush
            If brushType = enumBrushType.Solid Then Return New SolidColorBrush(color2)
            Dim brush As New LinearGradientBrush()
            Dim stop1 As New GradientStop()
            stop1.Color = color1
            stop1.Offset = 0
            brush.GradientStops.Add(stop1)
            Dim stop2 As New GradientStop()
            stop2.Color = color2
            stop2.Offset = 1
            brush.GradientStops.Add(stop2)
            brush.StartPoint = New Point(0, 0)
            brush.EndPoint = New Point(1, 1)
            Return brush
        End Function

        ' The printer's stand-in: a plain text page on standard output.
        Public Sub Print()
            Dim title As String = If(String.IsNullOrEmpty(PrintTitle), ListTitle, PrintTitle)
            Console.WriteLine(title)
            If Not String.IsNullOrEmpty(PrintSubTitle) Then Console.WriteLine(PrintSubTitle)
            For Each row As dbiListItem In VisibleRows()
                Dim depth As Integer = 0
                Dim p As dbiListItem = row.Parent
                While p IsNot Nothing
                    depth += 1
                    p = p.Parent
                End While
                Console.WriteLine(New String(" "c, depth * 2) & String.Join(" | ", row.Cells.Select(Function(c) c.Text)))
                For Each bar As dbiTimeBarItem In row.TimeBars
                    Console.WriteLine(New String(" "c, depth * 2 + 4) & bar.Start.ToString("g") & " - " & bar.End.ToString("g") & "  " & If(bar.Text, "").Replace(vbCrLf, " "))
                Next
            Next
        End Sub
#End Region

#Region "History"
        Private Sub AddHistory(item As dbiHistoryItem)
            item.Group = _historyGroup
            UndoHistory.Add(item)
            RedoHistory.Clear()
        End Sub

        ' Reverts the last group of edits and moves it to RedoHistory.
        Public Sub Undo()
            If UndoHistory.Count = 0 Then Return
            Dim group As Integer = UndoHistory(UndoHistory.Count - 1).Group
            Dim items As List(Of dbiHistoryItem) = UndoHistory.Where(Function(h) h.Group = group).ToList()
            For i As Integer = items.Count - 1 To 0 Step -1
                Apply(items(i), False)
                UndoHistory.Remove(items(i))
            Next
            RedoHistory.AddRange(items)
            AfterHistoryMove()
        End Sub

        ' Does the last undone group again and moves it back to UndoHistory.
        Public Sub Redo()
            If RedoHistory.Count = 0 Then Return
            Dim group As Integer = RedoHistory(RedoHistory.Count - 1).Group
            Dim items As List(Of dbiHistoryItem) = RedoHistory.Where(Function(h) h.Group = group).ToList()
            For Each item As dbiHistoryItem In items
                Apply(item, True)
                RedoHistory.Remove(item)
            Next
            UndoHistory.AddRange(items)
            AfterHistoryMove()
        End Sub

        Private Sub AfterHistoryMove()
            RaiseEvent HistoryChange(Me, New HistoryChangeEventArgs())
            If _firstDrawn Then Invalidate()
        End Sub

        ' Puts one step's data as after it (redo True) or as before it (redo False).
        Private Sub Apply(h As dbiHistoryItem, redo As Boolean)
            Select Case h.ActionType
                Case dbiHistoryItem.enumActionType.Create, dbiHistoryItem.enumActionType.Remove
                    Dim present As Boolean = (h.ActionType = dbiHistoryItem.enumActionType.Create) = redo
                    If present Then
                        h.ListItem.TimeBars.Insert(Math.Min(h.Index, h.ListItem.TimeBars.Count), h.TimeBarItem)
                    Else
                        h.ListItem.TimeBars.Remove(h.TimeBarItem)
                        SelectedTimeBars.Remove(h.TimeBarItem)
                    End If
                Case dbiHistoryItem.enumActionType.Move, dbiHistoryItem.enumActionType.Size
                    Dim fromRow As dbiListItem = If(redo, h.ListItem, h.NewListItem)
                    Dim toRow As dbiListItem = If(redo, h.NewListItem, h.ListItem)
                    If fromRow IsNot toRow Then
                        fromRow.TimeBars.Remove(h.TimeBarItem)
                        toRow.TimeBars.Add(h.TimeBarItem)
                    End If
                    h.TimeBarItem.Start = If(redo, h.NewStart, h.OldStart)
                    h.TimeBarItem.End = If(redo, h.NewEnd, h.OldEnd)
                Case dbiHistoryItem.enumActionType.Link, dbiHistoryItem.enumActionType.UnLink
                    If (h.ActionType = dbiHistoryItem.enumActionType.Link) = redo Then
                        Links.Add(h.Link)
                    Else
                        Links.Remove(h.Link)
                    End If
            End Select
        End Sub

        Private Sub AfterGesture()
            RaiseEvent HistoryChange(Me, New HistoryChangeEventArgs())
            If _firstDrawn Then Invalidate()
        End Sub
#End Region

#Region "User gestures"
        Public Function UserInsertTimeBar(row As dbiListItem, start As Date, [end] As Date) As dbiTimeBarItem
            If Not TakesBar(row) Then Return Nothing
            Dim bar As New dbiTimeBarItem(start, [end])
            row.TimeBars.Add(bar)
            _historyGroup += 1
            AddHistory(New dbiHistoryItem With {.ActionType = dbiHistoryItem.enumActionType.Create, .ListItem = row, .TimeBarItem = bar, .Index = row.TimeBars.Count - 1})
            RaiseEvent AfterTimeBarInserted(Me, New AfterTimeBarInsertedEventArgs With {.TimeBarItem = bar, .ListItem = row})
            AfterGesture()
            Return bar
        End Function

        ''' <summary>A read-only row, or one holding MaxTimeBars bars, takes no new bar.</summary>
        Private Shared Function TakesBar(row As dbiListItem) As Boolean
            Return Not row.ReadOnly AndAlso (row.MaxTimeBars <= 0 OrElse row.TimeBars.Count < row.MaxTimeBars)
        End Function

        Public Sub UserMoveTimeBar(bar As dbiTimeBarItem, newStart As Date, Optional toRow As dbiListItem = Nothing)
            Dim fromRow As dbiListItem = RowOf(bar)
            If fromRow Is Nothing OrElse bar.Locked Then Return
            If toRow Is Nothing Then toRow = fromRow
            If toRow IsNot fromRow AndAlso Not TakesBar(toRow) Then Return
            Dim h As New dbiHistoryItem With {.ActionType = dbiHistoryItem.enumActionType.Move, .ListItem = fromRow, .NewListItem = toRow,
                .TimeBarItem = bar, .OldStart = bar.Start, .OldEnd = bar.End}
            Dim duration As TimeSpan = bar.End - bar.Start
            bar.Start = newStart
            bar.End = newStart + duration
            If toRow IsNot fromRow Then
                fromRow.TimeBars.Remove(bar)
                toRow.TimeBars.Add(bar)
            End If
            h.NewStart = bar.Start
            h.NewEnd = bar.End
            _historyGroup += 1
            AddHistory(h)
            RaiseEvent AfterTimeBarMoved(Me, New AfterTimeBarMovedEventArgs With {.TimeBarItem = bar, .ListItemFrom = fromRow, .ListItemTo = toRow})
            AfterGesture()
        End Sub

        Public Sub UserSizeTimeBar(bar As dbiTimeBarItem, newStart As Date, newEnd As Date)
            Dim row As dbiListItem = RowOf(bar)
            If row Is Nothing OrElse bar.Locked Then Return
            Dim h As New dbiHistoryItem With {.ActionType = dbiHistoryItem.enumActionType.Size, .ListItem = row, .NewListItem = row,
                .TimeBarItem = bar, .OldStart = bar.Start, .OldEnd = bar.End, .NewStart = newStart, .NewEnd = newEnd}
            bar.Start = newStart
            bar.End = newEnd
            _historyGroup += 1
            AddHistory(h)
            RaiseEvent AfterTimeBarSized(Me, New AfterTimeBarSizedEventArgs With {.TimeBarItem = bar, .ListItem = row})
            AfterGesture()
        End Sub

        Public Sub UserRemoveTimeBar(bar As dbiTimeBarItem)
            Dim row As dbiListItem = RowOf(bar)
            If row Is Nothing OrElse bar.Locked Then Return
            Dim index As Integer = row.TimeBars.IndexOf(bar)
            row.TimeBars.Remove(bar)
            SelectedTimeBars.Remove(bar)
            bar.IsSelected = False
            _historyGroup += 1
            AddHistory(New dbiHistoryItem With {.ActionType = dbiHistoryItem.enumActionType.Remove, .ListItem = row, .TimeBarItem = bar, .Index = index})
            RaiseEvent AfterTimeBarRemoved(Me, New AfterTimeBarRemovedEventArgs With {.TimeBarItem = bar, .ListItem = row})
            AfterGesture()
        End Sub

        Public Function UserLinkTimeBars(fromBar As dbiTimeBarItem, toBar As dbiTimeBarItem) As dbiLinkItem
            Dim link As New dbiLinkItem(fromBar, toBar)
            Links.Add(link)
            _historyGroup += 1
            AddHistory(New dbiHistoryItem With {.ActionType = dbiHistoryItem.enumActionType.Link, .ListItem = RowOf(fromBar), .Link = link})
            AfterGesture()
            Return link
        End Function

        Public Sub UserUnlinkTimeBars(fromBar As dbiTimeBarItem, toBar As dbiTimeBarItem)
            Dim link As dbiLinkItem = Links.FirstOrDefault(Function(l) (l.TimeBarFrom Is fromBar AndAlso l.TimeBarTo Is toBar) OrElse (l.TimeBarFrom Is toBar AndAlso l.TimeBarTo Is fromBar))
            If link Is Nothing Then Return
            Links.Remove(link)
            _historyGroup += 1
            AddHistory(New dbiHistoryItem With {.ActionType = dbiHistoryItem.enumActionType.UnLink, .ListItem = RowOf(link.TimeBarFrom), .Link = link})
            AfterGesture()
        End Sub

        ' A left click selects the bar alone.
        Public Sub UserClickTimeBar(bar As dbiTimeBarItem, button As MouseButtons, clickCount As Integer)
            Dim row As dbiListItem = RowOf(bar)
            If button = MouseButtons.Left Then
                For Each other As dbiTimeBarItem In SelectedTimeBars
                    other.IsSelected = False
                Next
                SelectedTimeBars.Clear()
                bar.IsSelected = True
                SelectedTimeBars.Add(bar)
            End If
            Dim position As Point = If(row Is Nothing, New Point(0, 0), PositionOf(row, bar.Start))
            RaiseEvent TimeBarClick(Me, New TimeBarClickEventArgs With {.TimeBarItem = bar, .ListItem = row, .Button = button,
                .MouseEvent = New MouseButtonEventArgs(position, clickCount)})
            If _firstDrawn Then Invalidate()
        End Sub

        Public Sub UserClickNote(note As dbiScheduleNote, button As MouseButtons, clickCount As Integer)
            Dim row As dbiListItem = AllRows().FirstOrDefault(Function(r) r.Notes.Contains(note))
            Dim position As Point = If(row Is Nothing, New Point(0, 0), PositionOf(row, note.NoteTime))
            RaiseEvent NoteClick(Me, New NoteClickEventArgs With {.ScheduleNote = note, .ListItem = row, .Button = button,
                .MouseEvent = New MouseButtonEventArgs(position, clickCount)})
        End Sub

        ' In the guide line modes a click adds a guide line at that time, snapped to GuideLineDistance minutes.
        Public Sub UserClickSchedule(position As Point)
            If EditMode <> enumEditMode.GuideLinesEdit AndAlso EditMode <> enumEditMode.Guidelines Then Return
            If Schedules.Count = 0 Then Return
            Dim time As Date = DateTimeAt(CInt(position.X - AreaLeft))
            If GuideLineDistance > 0 Then
                Dim minutes As Double = Math.Round(time.TimeOfDay.TotalMinutes / GuideLineDistance) * GuideLineDistance
                time = time.Date.AddMinutes(minutes)
            End If
            Dim line As New dbiGuideLine With {.LineTime = time}
            Schedules(0).GuideLines.Add(line)
            RaiseEvent GuideLineClick(Me, New GuideLineClickEventArgs With {.GuideLine = line, .NewGuideLine = True})
            If _firstDrawn Then Invalidate()
        End Sub

        Public Sub UserClickGuideLine(line As dbiGuideLine)
            RaiseEvent GuideLineClick(Me, New GuideLineClickEventArgs With {.GuideLine = line, .NewGuideLine = False})
        End Sub

        Public Sub UserClickLineArrow(row As dbiListItem, direction As enumLineArrowDirection, button As MouseButtons)
            RaiseEvent LineArrowClick(Me, New LineArrowClickEventArgs With {.ListItem = row, .Direction = direction, .Button = button})
        End Sub

        Public Sub UserMouseMove(position As Point)
            RaiseMouseMove(position)
            RaiseEvent ScheduleMouseMove(Me, New ScheduleMouseMoveEventArgs With {.Position = position})
        End Sub

        ' A right-click on a note or bar clicks it with the right button; then the attached context menu opens.
        Public Sub UserRightClick(position As Point)
            Dim notes As List(Of dbiScheduleNote) = NotesAt(position)
            If notes.Count > 0 Then
                UserClickNote(notes(0), MouseButtons.Right, 1)
            Else
                Dim bars As List(Of dbiTimeBarItem) = TimeBarsAt(position)
                If bars.Count > 0 Then UserClickTimeBar(bars(0), MouseButtons.Right, 1)
            End If
            Dim menu As ContextMenu = ContextMenuService.GetContextMenu(Me)
            If menu IsNot Nothing Then menu.IsOpen = True
        End Sub
#End Region

    End Class

End Namespace
