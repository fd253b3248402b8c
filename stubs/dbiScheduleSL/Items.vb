' Stand-in for the schedule control's item classes (not the real control); only what this program uses.
Imports System.Collections.Generic
Imports System.Windows.Media

Namespace Dbi.SLControl.dbiSchedule

    ' A row of the list; its cells show in the list columns, its bars and notes on the schedule.
    Public Class dbiListItem
        Private _parent As dbiListItem

        Public Sub New()
            Items = New dbiListItemCollection(Me)
        End Sub

        Public Sub New(text As String)
            Me.New()
            Cells.Add(New dbiListCell(text))
        End Sub

        Public Property Cells As New List(Of dbiListCell)
        Public ReadOnly Property Items As dbiListItemCollection
        Public Property TimeBars As New List(Of dbiTimeBarItem)
        Public Property Notes As New List(Of dbiScheduleNote)
        Public Property CustomAreas As New dbiCustomAreaCollection
        Public Property Header As Boolean
        Public Property [ReadOnly] As Boolean
        ' The most bars the user may put on the row; 0 for no limit.
        Public Property MaxTimeBars As Integer
        Public Property HorzStroke As Brush
        Public Property HorzStrokeThickness As Double = 1
        Public Property ScheduleHorzStroke As Brush
        Public Property ScheduleHorzStrokeThickness As Double = 1
        Public Property Tag As Object
        Public Property IsExpanded As Boolean

        ' The row whose Items hold this one; Nothing for a top row.
        Public Property Parent As dbiListItem
            Get
                Return _parent
            End Get
            Friend Set(value As dbiListItem)
                _parent = value
            End Set
        End Property

        Public Sub Expand()
            IsExpanded = True
        End Sub

        Public Sub ExpandAll()
            IsExpanded = True
            For Each child As dbiListItem In Items
                child.ExpandAll()
            Next
        End Sub
    End Class

    Public Class dbiListCell
        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Sub New(text As String, value As Double)
            Me.Text = text
            Me.Double = value
        End Sub

        Public Sub New(text As String, value As Date)
            Me.Text = text
            Me.DateTime = value
        End Sub

        Public Property Text As String = ""
        ' The cell's value for sorting by number or by date.
        Public Property [Double] As Double
        Public Property [DateTime] As Date
    End Class

    Public Class dbiTimeBarItem
        Public Sub New()
        End Sub

        Public Sub New(start As Date, [end] As Date)
            Me.Start = start
            Me.End = [end]
        End Sub

        Public Property Start As Date
        Public Property [End] As Date
        Public Property Text As String = ""
        Public Property TextAlign As enumBarTextAlign
        ' Bar height in pixels; 0 fills the row.
        Public Property Height As Double
        Public Property PercentValue As Integer
        Public Property PercentHeight As Integer
        Public Property VerticalOffset As Double
        Public Property Locked As Boolean
        Public Property Background As Brush
        Public Property IsSelected As Boolean
        Public Property Tag As Object
    End Class

    ' One schedule (time ruler) of the control.
    Public Class dbiScheduleObject
        Public Property Start As Date
        Public Property [End] As Date
        Public Property TimeType As enumTimeType
        Public Property RulerDivisions As Integer
        Public Property RulerSplit As Boolean
        Public Property RulerAlign As enumRulerAlign
        Public Property DisplayDays As Boolean
        Public Property DayLength As Integer
        Public Property DateFormat As String = ""
        Public Property TimeFormat As String = ""
        Public Property FirstDayOfWeek As enumFirstDayOfWeek
        Public Property DisplayTimeLines As Boolean
        Public Property TimeLineStroke As Brush
        Public Property AlternateBrushes As Boolean
        Public Property AltEvenBackground As Brush
        Public Property DisplayTimeBarDates As Boolean
        Public Property YearFormat As enumYearFormat
        Public Property MonthFormat As enumMonthFormat
        Public Property MajorTimeLine As Boolean
        Public Property LineMaxSize As Double
        Public Property GuideLines As New List(Of dbiGuideLine)
    End Class

    Public Class dbiColumnItem
        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Sub New(text As String, width As Double)
            Me.Text = text
            Me.Width = width
        End Sub

        Public Enum enumSortBy
            sortAlpha
            sortFloat
            sortDate
        End Enum

        Public Property Text As String = ""
        Public Property Width As Double = 100
        Public Property LockWidth As Boolean
        Public Property SortBy As enumSortBy
        Public Property ListBackground As Brush
        Public Property ListTextAlign As enumAlignment
        Public Property TextAlign As enumAlignment
    End Class

    Public Class dbiLinkItem
        Public Sub New()
        End Sub

        Public Sub New(timeBarFrom As dbiTimeBarItem, timeBarTo As dbiTimeBarItem)
            Me.TimeBarFrom = timeBarFrom
            Me.TimeBarTo = timeBarTo
        End Sub

        Public Enum enumLinkType
            Standard
            Reciprocal
            Direct
            LinkAreaType3
        End Enum

        Public Enum enumLinkDirection
            EndToStart
            StartToStart
            StartToEnd
            EndToEnd
            Down
        End Enum

        Public Property TimeBarFrom As dbiTimeBarItem
        Public Property TimeBarTo As dbiTimeBarItem
        Public Property LinkType As enumLinkType
        Public Property LinkDirection As enumLinkDirection
        Public Property Stroke As Brush
    End Class

    Public Class dbiScheduleNote
        Public Sub New()
        End Sub

        Public Sub New(text As String, noteTime As Date)
            Me.Text = text
            Me.NoteTime = noteTime
        End Sub

        Public Property NoteTime As Date
        Public Property Text As String = ""
        Public Property ImageIndex As Integer
        Public Property ImageAlignment As enumImageAlignment
        Public Property Locked As Boolean
        Public Property Tag As Object
    End Class

    Public Class dbiGuideLine
        Public Property LineTime As Date
        Public Property ImageIndex As Integer
        Public Property Stroke As Brush
        Public Property StrokeThickness As Double = 1
    End Class

    ' A coloured time span on the whole schedule or on one row.
    Public Class dbiCustomArea
        Public Sub New()
        End Sub

        Public Sub New(start As Date, [end] As Date, background As Brush)
            Me.Start = start
            Me.End = [end]
            Me.Background = background
        End Sub

        Public Sub New(start As Date, [end] As Date, daily As Boolean)
            Me.Start = start
            Me.End = [end]
            Me.Daily = daily
        End Sub

        Public Property Start As Date
        Public Property [End] As Date
        Public Property Background As Brush
        Public Property Daily As Boolean
        Public Property DeadZone As Boolean
    End Class

    ' One step of the user's edits, kept for Undo/Redo.
    Public Class dbiHistoryItem
        Public Enum enumActionType
            Create
            Move
            Size
            Remove
            Link
            UnLink
        End Enum

        Public Property Group As Integer
        Public Property ActionType As enumActionType
        Public Property ListItem As dbiListItem
        Public Property Link As dbiLinkItem

        ' What Undo and Redo need to put the step back or do it again.
        Friend TimeBarItem As dbiTimeBarItem
        Friend NewListItem As dbiListItem
        Friend Index As Integer
        Friend OldStart As Date
        Friend OldEnd As Date
        Friend NewStart As Date
        Friend NewEnd As Date
    End Class

End Namespace
