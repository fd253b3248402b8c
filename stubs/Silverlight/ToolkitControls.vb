' Stand-in for the Silverlight SDK and Toolkit controls in System.Windows.Controls (Label, TabControl, date and time pickers, Calendar, NumericUpDown, ContextMenu, ChildWindow) (not the real Silverlight); only what this program uses.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Linq
Imports System.Windows.Controls.Primitives

Namespace System.Windows.Controls

    Public Class Label
        Inherits ContentControl
    End Class

    Public Class TabControl
        Inherits ItemsControl
    End Class

    Public Class TabItem
        Inherits ContentControl

        ''' <summary>
        ''' A plain property in this stub, unlike Silverlight's TabItem, where Header is a
        ''' dependency property. Setting it raises no ValueChanged and runs no callback.
        ''' </summary>
        Public Property Header As Object
    End Class

    Public Class NumericUpDown
        Inherits RangeBase

        Public Sub New()
            Maximum = 100
        End Sub
    End Class

    Public Class DatePicker
        Inherits Control

        Public Shared ReadOnly SelectedDateProperty As DependencyProperty = DependencyProperty.Register("SelectedDate", GetType(Date?), GetType(DatePicker), New PropertyMetadata(Nothing, AddressOf OnSelectedDateChanged))
        Public Shared ReadOnly DisplayDateProperty As DependencyProperty = DependencyProperty.Register("DisplayDate", GetType(Date), GetType(DatePicker), New PropertyMetadata(Date.Today))

        Public Event SelectedDateChanged As EventHandler(Of SelectionChangedEventArgs)

        Public Property SelectedDate As Date?
            Get
                Return CType(GetValue(SelectedDateProperty), Date?)
            End Get
            Set(value As Date?)
                SetValue(SelectedDateProperty, value)
            End Set
        End Property

        Public Property DisplayDate As Date
            Get
                Return CDate(GetValue(DisplayDateProperty))
            End Get
            Set(value As Date)
                SetValue(DisplayDateProperty, value)
            End Set
        End Property

        Private Shared Sub OnSelectedDateChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, DatePicker).RaiseSelectedDateChanged(e.OldValue, e.NewValue)
        End Sub

        Private Sub RaiseSelectedDateChanged(oldValue As Object, newValue As Object)
            Dim removed As IList = If(oldValue Is Nothing, New List(Of Object), New List(Of Object) From {oldValue})
            Dim added As IList = If(newValue Is Nothing, New List(Of Object), New List(Of Object) From {newValue})
            RaiseEvent SelectedDateChanged(Me, New SelectionChangedEventArgs(removed, added) With {.OriginalSource = Me})
        End Sub
    End Class

    Public Class TimePicker
        Inherits Control

        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Date?), GetType(TimePicker), New PropertyMetadata(Nothing, AddressOf OnValueChanged))

        Public Shadows Event ValueChanged As RoutedPropertyChangedEventHandler(Of Date?)

        Public Property Value As Date?
            Get
                Return CType(GetValue(ValueProperty), Date?)
            End Get
            Set(value As Date?)
                SetValue(ValueProperty, value)
            End Set
        End Property

        Private Shared Sub OnValueChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, TimePicker).RaiseValueChanged(CType(e.OldValue, Date?), CType(e.NewValue, Date?))
        End Sub

        Private Sub RaiseValueChanged(oldValue As Date?, newValue As Date?)
            RaiseEvent ValueChanged(Me, New RoutedPropertyChangedEventArgs(Of Date?)(oldValue, newValue) With {.OriginalSource = Me})
        End Sub
    End Class

    Public Class CalendarDateChangedEventArgs
        Inherits RoutedEventArgs

        Private ReadOnly _removedDate As Date?
        Private ReadOnly _addedDate As Date?

        Public Sub New(removedDate As Date?, addedDate As Date?)
            _removedDate = removedDate
            _addedDate = addedDate
        End Sub

        Public ReadOnly Property RemovedDate As Date?
            Get
                Return _removedDate
            End Get
        End Property

        Public ReadOnly Property AddedDate As Date?
            Get
                Return _addedDate
            End Get
        End Property
    End Class

    ''' <summary>A calendar's selected dates; a change here is a change of the calendar's selection.</summary>
    Public Class SelectedDatesCollection
        Inherits ObservableCollection(Of Date)
    End Class

    ''' <summary>SelectedDate and SelectedDates are kept in step; each change of the selection raises SelectedDatesChanged once.</summary>
    Public Class Calendar
        Inherits Control

        Public Shared ReadOnly SelectedDateProperty As DependencyProperty = DependencyProperty.Register("SelectedDate", GetType(Date?), GetType(Calendar), New PropertyMetadata(Nothing, AddressOf OnSelectedDateChanged))
        Public Shared ReadOnly DisplayDateProperty As DependencyProperty = DependencyProperty.Register("DisplayDate", GetType(Date), GetType(Calendar), New PropertyMetadata(Date.Today, AddressOf OnDisplayDateChanged))

        Private ReadOnly _selectedDates As New SelectedDatesCollection
        Private _syncing As Boolean

        Public Event SelectedDatesChanged As EventHandler(Of SelectionChangedEventArgs)
        Public Event DisplayDateChanged As EventHandler(Of CalendarDateChangedEventArgs)

        Public Sub New()
            AddHandler _selectedDates.CollectionChanged, AddressOf SelectedDatesCollectionChanged
        End Sub

        Public ReadOnly Property SelectedDates As SelectedDatesCollection
            Get
                Return _selectedDates
            End Get
        End Property

        Public Property SelectedDate As Date?
            Get
                Return CType(GetValue(SelectedDateProperty), Date?)
            End Get
            Set(value As Date?)
                SetValue(SelectedDateProperty, value)
            End Set
        End Property

        Public Property DisplayDate As Date
            Get
                Return CDate(GetValue(DisplayDateProperty))
            End Get
            Set(value As Date)
                SetValue(DisplayDateProperty, value)
            End Set
        End Property

        Private Shared Sub OnSelectedDateChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim owner = CType(d, Calendar)
            If owner._syncing Then Return
            Dim removed As IList = owner._selectedDates.Cast(Of Object)().ToList()
            Dim added As IList = New List(Of Object)
            owner._syncing = True
            Try
                owner._selectedDates.Clear()
                If e.NewValue IsNot Nothing Then
                    owner._selectedDates.Add(CDate(e.NewValue))
                    added.Add(e.NewValue)
                End If
            Finally
                owner._syncing = False
            End Try
            owner.RaiseSelectedDatesChanged(removed, added)
        End Sub

        Private Sub SelectedDatesCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            If _syncing Then Return
            _syncing = True
            Try
                SetValue(SelectedDateProperty, If(_selectedDates.Count = 0, Nothing, CType(_selectedDates(0), Date?)))
            Finally
                _syncing = False
            End Try
            RaiseSelectedDatesChanged(If(e.OldItems, New List(Of Object)), If(e.NewItems, New List(Of Object)))
        End Sub

        Private Sub RaiseSelectedDatesChanged(removed As IList, added As IList)
            RaiseEvent SelectedDatesChanged(Me, New SelectionChangedEventArgs(removed, added) With {.OriginalSource = Me})
        End Sub

        Private Shared Sub OnDisplayDateChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, Calendar).RaiseDisplayDateChanged(CDate(e.OldValue), CDate(e.NewValue))
        End Sub

        Private Sub RaiseDisplayDateChanged(oldValue As Date, newValue As Date)
            RaiseEvent DisplayDateChanged(Me, New CalendarDateChangedEventArgs(oldValue, newValue) With {.OriginalSource = Me})
        End Sub
    End Class

    Public Class ContextMenu
        Inherits ItemsControl

        Public Shared ReadOnly IsOpenProperty As DependencyProperty = DependencyProperty.Register("IsOpen", GetType(Boolean), GetType(ContextMenu), New PropertyMetadata(False, AddressOf OnIsOpenChanged))

        Public Event Opened As RoutedEventHandler
        Public Event Closed As RoutedEventHandler

        Public Property IsOpen As Boolean
            Get
                Return CBool(GetValue(IsOpenProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsOpenProperty, value)
            End Set
        End Property

        Private Shared Sub OnIsOpenChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            CType(d, ContextMenu).RaiseOpenedOrClosed(CBool(e.NewValue))
        End Sub

        Private Sub RaiseOpenedOrClosed(isOpen As Boolean)
            Dim args As New RoutedEventArgs With {.OriginalSource = Me}
            If isOpen Then
                RaiseEvent Opened(Me, args)
            Else
                RaiseEvent Closed(Me, args)
            End If
        End Sub
    End Class

    Public Class MenuItem
        Inherits ItemsControl

        Public Shared ReadOnly HeaderProperty As DependencyProperty = DependencyProperty.Register("Header", GetType(Object), GetType(MenuItem), Nothing)

        Public Event Click As RoutedEventHandler

        Public Property Header As Object
            Get
                Return GetValue(HeaderProperty)
            End Get
            Set(value As Object)
                SetValue(HeaderProperty, value)
            End Set
        End Property

        ''' <summary>A user's click: a disabled item ignores it; the menu holding the item closes, then Click is raised.</summary>
        Public Sub RaiseClick()
            If Not IsEnabled Then Return
            Dim menu = TryCast(Parent, ContextMenu)
            If menu IsNot Nothing Then menu.IsOpen = False
            RaiseEvent Click(Me, New RoutedEventArgs With {.OriginalSource = Me})
        End Sub
    End Class

    Public NotInheritable Class ContextMenuService
        Private Sub New()
        End Sub

        Public Shared ReadOnly ContextMenuProperty As DependencyProperty = DependencyProperty.RegisterAttached("ContextMenu", GetType(ContextMenu), GetType(ContextMenuService), Nothing)

        Public Shared Function GetContextMenu(element As DependencyObject) As ContextMenu
            Return CType(element.GetValue(ContextMenuProperty), ContextMenu)
        End Function

        Public Shared Sub SetContextMenu(element As DependencyObject, value As ContextMenu)
            element.SetValue(ContextMenuProperty, value)
        End Sub
    End Class

    ''' <summary>A dialog: Show() opens it (it joins OpenWindows and enters the tree); setting DialogResult closes it.</summary>
    Public Class ChildWindow
        Inherits ContentControl

        Private Shared ReadOnly _openWindows As New List(Of ChildWindow)
        Private _dialogResult As Boolean?

        Public Event Closed As EventHandler

        ''' <summary>The windows shown and not yet closed, oldest first.</summary>
        Public Shared ReadOnly Property OpenWindows As List(Of ChildWindow)
            Get
                Return _openWindows
            End Get
        End Property

        ''' <summary>
        ''' A plain property in this stub, unlike Silverlight's ChildWindow, where Title is a
        ''' dependency property. Setting it raises no ValueChanged.
        ''' </summary>
        Public Property Title As Object

        Public Property DialogResult As Boolean?
            Get
                Return _dialogResult
            End Get
            Set(value As Boolean?)
                _dialogResult = value
                Close()
            End Set
        End Property

        Public Sub Show()
            If _openWindows.Contains(Me) Then Return
            _openWindows.Add(Me)
            EnterTree()
        End Sub

        ''' <summary>
        ''' No Closing event is raised, so nothing can cancel the close. Silverlight's ChildWindow
        ''' raises a cancellable Closing before it closes.
        ''' </summary>
        Public Sub Close()
            If Not _openWindows.Remove(Me) Then Return
            RaiseEvent Closed(Me, EventArgs.Empty)
            LeaveTree()
        End Sub
    End Class

End Namespace
