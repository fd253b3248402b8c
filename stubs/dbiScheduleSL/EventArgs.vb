' Stand-in for the schedule control's event arguments (not the real control); only what this program uses.
Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports System.Windows.Input

Namespace Dbi.SLControl.dbiSchedule

    Public Class FirstDrawEventArgs
        Inherits EventArgs
    End Class

    Public Class HistoryChangeEventArgs
        Inherits EventArgs
    End Class

    Public Class AfterTimeBarInsertedEventArgs
        Inherits EventArgs
        Public Property TimeBarItem As dbiTimeBarItem
        Public Property ListItem As dbiListItem
    End Class

    Public Class AfterTimeBarMovedEventArgs
        Inherits EventArgs
        Public Property TimeBarItem As dbiTimeBarItem
        Public Property ListItemFrom As dbiListItem
        Public Property ListItemTo As dbiListItem
    End Class

    Public Class AfterTimeBarSizedEventArgs
        Inherits EventArgs
        Public Property TimeBarItem As dbiTimeBarItem
        Public Property ListItem As dbiListItem
    End Class

    Public Class AfterTimeBarRemovedEventArgs
        Inherits EventArgs
        Public Property TimeBarItem As dbiTimeBarItem
        Public Property ListItem As dbiListItem
    End Class

    Public Class TimeBarClickEventArgs
        Inherits EventArgs
        Public Property TimeBarItem As dbiTimeBarItem
        Public Property ListItem As dbiListItem
        Public Property Button As MouseButtons
        Public Property MouseEvent As MouseButtonEventArgs
    End Class

    Public Class NoteClickEventArgs
        Inherits EventArgs
        Public Property ScheduleNote As dbiScheduleNote
        Public Property ListItem As dbiListItem
        Public Property Button As MouseButtons
        Public Property MouseEvent As MouseButtonEventArgs
    End Class

    Public Class GuideLineClickEventArgs
        Inherits EventArgs
        Public Property GuideLine As dbiGuideLine
        ' True when the click placed this guide line.
        Public Property NewGuideLine As Boolean
    End Class

    Public Class LineArrowClickEventArgs
        Inherits EventArgs
        Public Property ListItem As dbiListItem
        Public Property Direction As enumLineArrowDirection
        Public Property Button As MouseButtons
    End Class

    Public Class ScheduleMouseMoveEventArgs
        Inherits EventArgs
        Public Property Position As Point
    End Class

    Public Class EditModeChangedEventArgs
        Inherits EventArgs
        Public Property EditMode As enumEditMode
    End Class

    ' A ruler label about to be drawn; a handler may change its Text.
    Public Class ValuePointEventArgs
        Inherits EventArgs
        Public Property Text As String
        Public Property Value As Integer
    End Class

    Public Class UserDrawnLineBeforeEventArgs
        Inherits EventArgs
        Public Property ListItem As dbiListItem
        Public Property LineRect As Rect
        Public Property LineStart As Date
        Public Property Schedule As dbiScheduleObject
        Public Property Canvas As Canvas
        ' Set False to leave the row's own painting out.
        Public Property PaintLine As Boolean = True
    End Class

    Public Class UserDrawnLineAfterEventArgs
        Inherits EventArgs
        Public Property ListItem As dbiListItem
        Public Property LineRect As Rect
        Public Property LineStart As Date
        Public Property Schedule As dbiScheduleObject
        Public Property Canvas As Canvas
    End Class

    Public Class UserDrawnBarBeforeEventArgs
        Inherits EventArgs
        Public Property ListItem As dbiListItem
        Public Property TimeBarItem As dbiTimeBarItem
        Public Property BarRect As Rect
        Public Property Canvas As Canvas
        ' Set False to leave the bar's own painting out.
        Public Property PaintBar As Boolean = True
    End Class

    Public Class UserDrawnBarAfterEventArgs
        Inherits EventArgs
        Public Property ListItem As dbiListItem
        Public Property TimeBarItem As dbiTimeBarItem
        Public Property BarRect As Rect
        Public Property Canvas As Canvas
    End Class

End Namespace
