' Stand-in for the schedule control's enumerations and collections (not the real control); only what this program uses.
Imports System.Collections.ObjectModel

Namespace Dbi.SLControl.dbiSchedule

    Public Enum enumEditMode
        Edit
        SelectWithoutGuideLine
        GuideLinesEdit
        Remove
        Add
        Create
        Link
        Change_Height
        Move
        EditMode
        SelectMode
        EraseMode
        SplitMode
        LinkMode
        UnlinkMode
        Guidelines
    End Enum

    Public Enum enumTimeType
        HourMinutes
        Hours
        Days
        Weeks
        Months
        Years
        Online
        Review
        Working
        Multiple
        [Optional]
    End Enum

    Public Enum enumRulerAlign
        WithinTimeBoxView
        BottomCenter
        AlignMiddle
        Left
        Right
        Center
        Over
    End Enum

    Public Enum enumYearFormat
        Weeks
        Months
        Quarters
    End Enum

    Public Enum enumMonthFormat
        Weeks
        Days
    End Enum

    Public Enum enumSnapToDivisions
        None
        Nearest
    End Enum

    Public Enum enumFirstDayOfWeek
        Sunday
        Monday
    End Enum

    Public Enum enumListType
        List
        Tree
    End Enum

    Public Enum enumLineArrowPosition
        EndFinish
    End Enum

    Public Enum enumLineArrowDirection
        Up
        Down
    End Enum

    Public Enum enumBrushType
        Solid
        RightDiagonal
    End Enum

    ' Left, Center and Right are the indexes of the custom dialog's alignment list (002).
    Public Enum enumBarTextAlign
        Left
        Center
        Right
        LoTL
        LoTC
        LoTR
        LiBL
        LiBR
    End Enum

    Public Enum enumAlignment
        Left
        Center
        Right
    End Enum

    Public Enum enumImageAlignment
        Left
        Right
    End Enum

    Public Enum enumGuideLinePosition
        Behind
        Over
    End Enum

    ' Rows; adding a row to another row's Items makes that row its Parent.
    Public Class dbiListItemCollection
        Inherits ObservableCollection(Of dbiListItem)

        Private ReadOnly _owner As dbiListItem

        Public Sub New()
        End Sub

        Friend Sub New(owner As dbiListItem)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As dbiListItem)
            item.Parent = _owner
            MyBase.InsertItem(index, item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As dbiListItem)
            Me(index).Parent = Nothing
            item.Parent = _owner
            MyBase.SetItem(index, item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Parent = Nothing
            MyBase.RemoveItem(index)
        End Sub
    End Class

    Public Class dbiScheduleObjectCollection
        Inherits ObservableCollection(Of dbiScheduleObject)
    End Class

    Public Class dbiColumnItemCollection
        Inherits ObservableCollection(Of dbiColumnItem)
    End Class

    Public Class dbiCustomAreaCollection
        Inherits ObservableCollection(Of dbiCustomArea)
    End Class

    Public Class dbiLinkItemCollection
        Inherits ObservableCollection(Of dbiLinkItem)
    End Class

End Namespace
