Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports Dbi.SLControl
Imports Dbi.SLControl.dbiSchedule
Imports System.Windows
Imports System.Windows.Controls

Imports System.ComponentModel
Imports System.Windows.Data

Namespace valdaZo.valdaZo
''' <summary>
''' View model for the scheduling screen. Each bindable collection is a dependency property whose
''' identifier is shared by every instance, so the first constructor must register every
''' identifier before any getter or setter runs. Time-bar and combo handlers keep each resource's
''' Hours Committed cell in step with the day shown.
''' </summary>
Public Class MainPageViewModel
    Inherits DependencyObject


    ''' <summary>
    ''' The getter casts GetValue to the collection type. The setter stores the value through
    ''' SetValue, which routes changes to SchedulePropertyChanged.
    ''' </summary>
    Public Property ScheduleItems() As dbiSchedule.dbiListItemCollection
        Get
            Return DirectCast(GetValue(ScheduleItemsProperty), dbiSchedule.dbiListItemCollection)
        End Get
        Set(value As dbiSchedule.dbiListItemCollection)
            SetValue(ScheduleItemsProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' Holds the identifier returned by DependencyProperty.Register in the first constructor. It
    ''' stays Nothing until then, so ScheduleItems cannot be read or written earlier.
    ''' </summary>
    Public Shared Property ScheduleItemsProperty As DependencyProperty

    Public Property Schedules() As dbiSchedule.dbiScheduleObjectCollection
        Get
            Return DirectCast(GetValue(SchedulesProperty), dbiSchedule.dbiScheduleObjectCollection)
        End Get
        Set(value As dbiSchedule.dbiScheduleObjectCollection)
            SetValue(SchedulesProperty, value)
        End Set
    End Property

    Public Shared Property SchedulesProperty As DependencyProperty


    Public Property ListColumns() As dbiSchedule.dbiColumnItemCollection
        Get
            Return DirectCast(GetValue(ListColumnsProperty), dbiSchedule.dbiColumnItemCollection)
        End Get
        Set(value As dbiSchedule.dbiColumnItemCollection)
            SetValue(ListColumnsProperty, value)
        End Set
    End Property


    Public Shared Property ListColumnsProperty As DependencyProperty


    Public Property CustomAreas() As dbiSchedule.dbiCustomAreaCollection
        Get
            Return DirectCast(GetValue(CustomAreasProperty), dbiSchedule.dbiCustomAreaCollection)
        End Get
        Set(value As dbiSchedule.dbiCustomAreaCollection)
            SetValue(CustomAreasProperty, value)
        End Set
    End Property

    Public Shared Property CustomAreasProperty As DependencyProperty


    Public Property Links() As dbiSchedule.dbiLinkItemCollection
        Get
            Return DirectCast(GetValue(LinksProperty), dbiSchedule.dbiLinkItemCollection)
        End Get
        Set(value As dbiSchedule.dbiLinkItemCollection)
            SetValue(LinksProperty, value)
        End Set
    End Property

    Public Shared Property LinksProperty As DependencyProperty

    ''' <summary>
    ''' Index into Schedules, 0 to 4, for Monday to Friday. The time-bar handlers and the combo
    ''' handler use it to pick the day whose hours are totalled.
    ''' </summary>
    Public Property SelectedSchedule() As Integer
        Get
            Return CInt(GetValue(SelectedScheduleProperty))
        End Get
        Set(value As Integer)
            SetValue(SelectedScheduleProperty, value)
        End Set
    End Property

    Public Shared Property SelectedScheduleProperty As DependencyProperty


    ''' <summary>
    ''' Index selected in the day-of-week combo. It starts at 0 (Monday), set in
    ''' LoadScheduleObjects.
    ''' </summary>
    Public Property ComboDOWSelectedIndex() As Integer
        Get
            Return CInt(GetValue(ComboDOWSelectedIndexProperty))
        End Get
        Set(value As Integer)
            SetValue(ComboDOWSelectedIndexProperty, value)
        End Set
    End Property

    Public Shared Property ComboDOWSelectedIndexProperty As DependencyProperty


    ''' <summary>
    ''' Labels for the day combo. They are added in the same order as Schedules, so a combo index is
    ''' also a schedule index.
    ''' </summary>
    Public Property DaysOfTheWeek As List(Of String) = New List(Of String)

    Public Event PropertyChanged As PropertyChangedEventHandler

    ''' <summary>
    ''' Raises PropertyChanged with the given name so bindings listening for that name refresh.
    ''' </summary>
    Protected Sub NotifyPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Change callback shared by every registered property. It finds which one changed by comparing
    ''' e.Property by reference with the stored identifiers, then raises PropertyChanged
    ''' with a matching name.
    ''' </summary>
    Private Shared Sub SchedulePropertyChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim mpvm = CType(d, MainPageViewModel)
        If e.Property Is mpvm.ScheduleItemsProperty Then
            mpvm.NotifyPropertyChanged("ScheduleItems")
        End If

        If e.Property Is mpvm.SchedulesProperty Then
            mpvm.NotifyPropertyChanged("Schedules")
        End If

        If e.Property Is mpvm.ListColumnsProperty Then
            mpvm.NotifyPropertyChanged("ListColumns")
        End If

        If e.Property Is mpvm.CustomAreasProperty Then
            mpvm.NotifyPropertyChanged("CustomAreas")
        End If

        If e.Property Is mpvm.LinksProperty Then
            mpvm.NotifyPropertyChanged("Links")
        End If

        If e.Property Is mpvm.SelectedScheduleProperty Then
            mpvm.NotifyPropertyChanged("SelectedSchedule")
        End If

        If e.Property Is mpvm.ComboDOWSelectedIndexProperty Then
            mpvm.NotifyPropertyChanged("ComboDOWSelectedIndex")
        End If

    End Sub

    Public Sub New()
        ' Registration must come first: the Load calls below reach these properties through
        ' GetValue and SetValue, which need the identifiers set. A name registers once per type,
        ' so later instances use the identifiers of the first.
        If ScheduleItemsProperty Is Nothing Then
            ScheduleItemsProperty = DependencyProperty.Register("ScheduleItems", GetType(dbiSchedule.dbiListItemCollection), GetType(MainPageViewModel), New PropertyMetadata(New dbiSchedule.dbiListItemCollection(), New PropertyChangedCallback(AddressOf SchedulePropertyChanged)))
            SchedulesProperty = DependencyProperty.Register("Schedules", GetType(dbiSchedule.dbiScheduleObjectCollection), GetType(MainPageViewModel), New PropertyMetadata(New dbiSchedule.dbiScheduleObjectCollection(), New PropertyChangedCallback(AddressOf SchedulePropertyChanged)))

            ListColumnsProperty = DependencyProperty.Register("ListColumns", GetType(dbiSchedule.dbiColumnItemCollection), GetType(MainPageViewModel), New PropertyMetadata(New dbiSchedule.dbiColumnItemCollection(), New PropertyChangedCallback(AddressOf SchedulePropertyChanged)))

            CustomAreasProperty = DependencyProperty.Register("CustomAreas", GetType(dbiSchedule.dbiCustomAreaCollection), GetType(MainPageViewModel), New PropertyMetadata(New dbiSchedule.dbiCustomAreaCollection(), New PropertyChangedCallback(AddressOf SchedulePropertyChanged)))

            LinksProperty = DependencyProperty.Register("Links", GetType(dbiSchedule.dbiLinkItemCollection), GetType(MainPageViewModel), New PropertyMetadata(New dbiSchedule.dbiLinkItemCollection(), New PropertyChangedCallback(AddressOf SchedulePropertyChanged)))

            ' Integer properties default to 0, so SelectedSchedule and ComboDOWSelectedIndex both
            ' start on Monday.
            SelectedScheduleProperty = DependencyProperty.Register("SelectedSchedule", GetType(Integer), GetType(MainPageViewModel), New PropertyMetadata(0, New PropertyChangedCallback(AddressOf SchedulePropertyChanged)))

            ComboDOWSelectedIndexProperty = DependencyProperty.Register("ComboDOWSelectedIndex", GetType(Integer), GetType(MainPageViewModel), New PropertyMetadata(0, New PropertyChangedCallback(AddressOf SchedulePropertyChanged)))
        End If

        ' Each collection gets its own local instance: the metadata defaults are shared by every
        ' instance, and the Load methods fill these in place.
        ScheduleItems = New dbiSchedule.dbiListItemCollection
        Schedules = New dbiSchedule.dbiScheduleObjectCollection
        ListColumns = New dbiSchedule.dbiColumnItemCollection
        CustomAreas = New dbiSchedule.dbiCustomAreaCollection
        Links = New dbiSchedule.dbiLinkItemCollection
        Me.LoadListColumns()
        ' Schedules must be filled before LoadCustomAreas, which places one dead zone per
        ' schedule.
        Me.LoadScheduleObjects()
        Me.LoadScheduleItems()
        Me.LoadCustomAreas()
    End Sub


    ''' <summary>
    ''' Running count used only to label new bars. It only goes up and is never reset or lowered on
    ''' removal, so the third insert is labelled "TimeBar 3" even if earlier bars were deleted.
    ''' </summary>
    Private _timeBarCountr As Integer = 0
    Public Sub AfterTimeBarInserted(sender As Object, e As AfterTimeBarInsertedEventArgs)
        _timeBarCountr += 1
        e.TimeBarItem.Text = "TimeBar " & _timeBarCountr.ToString
        ' e.ListItem is the row that received the bar. Its Parent is the resource row whose
        ' sub-resource bars are summed for the day selected in the combo.
        updateHoursCommitted(e.ListItem.Parent, Me.Schedules(Me.SelectedSchedule).Start.Date)
    End Sub

    Public Sub AfterTimeBarSized(sender As Object, e As AfterTimeBarSizedEventArgs)
        updateHoursCommitted(e.ListItem.Parent, Me.Schedules(Me.SelectedSchedule).Start.Date)
    End Sub

    Public Sub AfterTimeBarMoved(sender As Object, e As AfterTimeBarMovedEventArgs)
        ' Both the source and destination resources are recalculated for the selected day. If
        ' ListItemTo is Nothing, no total changes.
        If e.ListItemTo IsNot Nothing Then
            updateHoursCommitted(e.ListItemFrom.Parent, Me.Schedules(Me.SelectedSchedule).Start.Date)
            updateHoursCommitted(e.ListItemTo.Parent, Me.Schedules(Me.SelectedSchedule).Start.Date)
        End If
    End Sub

    Public Sub AfterTimeBarRemoved(sender As Object, e As AfterTimeBarRemovedEventArgs)
        ' As for the other bar edits, the total is recomputed for the day of the schedule currently
        ' selected.
        updateHoursCommitted(e.ListItem.Parent, Me.Schedules(Me.SelectedSchedule).Start.Date)
    End Sub

    Public Sub comboBoxDayOfWeek_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        Dim cBox As ComboBox = CType(sender, ComboBox)

        ' The combo index becomes the schedule index. This works because DaysOfTheWeek and
        ' Schedules share the same Monday-to-Friday order.
        Me.SelectedSchedule = cBox.SelectedIndex

        ' The Hours Committed cell shows a per-day figure, so every top-level resource is
        ' recalculated for the newly chosen day.
        For Each itm As dbiListItem In Me.ScheduleItems
            updateHoursCommitted(itm, Me.Schedules(Me.SelectedSchedule).Start.Date)
        Next
    End Sub

    ''' <summary>
    ''' Adds a resource to the ViewModel
    ''' </summary>
    Public Sub AddResource(ByVal sender As Object, ByVal e As RoutedEventArgs)

        ' The starting cell text "0.00" matches what updateHoursCommitted writes for zero minutes.
        Dim itm As New dbiSchedule.dbiListItem("New Resource")
        Dim cell1 As New dbiSchedule.dbiListCell("0.00", 0)
        itm.Cells.Add(cell1)
        itm.ReadOnly = True
        ' Inserted at index 0, so the newest resource is the one RemoveResource, AddSubResource
        ' and the note methods act on next.
        Me.ScheduleItems.Insert(0, itm)
    End Sub

    ''' <summary>
    ''' Removes a resource from the ViewModel
    ''' </summary>
    Public Sub RemoveResource(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Does nothing when the list is empty. Otherwise it removes the first row, which is the
        ' most recently added resource, or "Resource 1" if none were added.
        If Me.ScheduleItems.Count > 0 Then
            Dim itm As dbiSchedule.dbiListItem = Me.ScheduleItems(0)
            Me.ScheduleItems.Remove(itm)
        End If
    End Sub

    ''' <summary>
    ''' Adds a sub-resource to the ViewModel
    ''' </summary>
    Public Sub AddSubResource(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Like the other handlers, this one does nothing when there is no top-level resource.
        If Me.ScheduleItems.Count > 0 Then
            Dim workItem As dbiSchedule.dbiListItem = Me.ScheduleItems(0)
            Dim newItm As New dbiSchedule.dbiListItem("New Sub-Resource")
            workItem.Items.Add(newItm)
            ' Expands the parent so the new child row shows right away.
            workItem.Expand()
        End If
    End Sub

    ''' <summary>
    ''' Removes a sub-resource from the ViewModel
    ''' </summary>
    Public Sub RemoveSubResource(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Both counts are checked before indexing. The last child of the first resource is
        ' removed, which is the most recent sub-resource added there.
        If Me.ScheduleItems.Count > 0 AndAlso Me.ScheduleItems(0).Items.Count > 0 Then
            Dim itm As dbiSchedule.dbiListItem = Me.ScheduleItems(0).Items(Me.ScheduleItems(0).Items.Count - 1)
            Me.ScheduleItems(0).Items.Remove(itm)
        End If
    End Sub

    ''' <summary>
    ''' Adds a note to the dbiScheduleSL control
    ''' </summary>
    Public Sub AddNote(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If Me.ScheduleItems.Count > 0 Then
            ' Notes are added only when the first resource has none. One click adds a full set,
            ' and repeat clicks show a message instead of adding duplicates.
            If Me.ScheduleItems(0).Notes.Count = 0 Then
                For Each sch As dbiSchedule.dbiScheduleObject In Me.Schedules
                    Dim note1 As New dbiSchedule.dbiScheduleNote
                    ' Schedules start at midnight, so adding 6 hours places each note at 06:00 on
                    ' its day. For example, a Tuesday schedule gives a note at Tuesday 06:00 with
                    ' text "New Note Tuesday".
                    note1.NoteTime = sch.Start.AddHours(6)
                    note1.Text = "New Note " & sch.Start.DayOfWeek.ToString
                    note1.Locked = False
                    Me.ScheduleItems(0).Notes.Add(note1)
                Next
            Else
                MessageBox.Show("Please Remove Note before selecting to Add a Note.", "dbiScheduleSL MVVM Sample", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes a note from the dbiScheduleSL control
    ''' </summary>
    Public Sub RemoveNote(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If Me.ScheduleItems.Count > 0 Then
            If Me.ScheduleItems(0).Notes.Count > 0 Then
                ' Clears every note on the first resource, so one click removes the whole set that
                ' AddNote created.
                Me.ScheduleItems(0).Notes.Clear()
            Else
                MessageBox.Show("Please Add a Note before selecting to Remove a Note.", "dbiScheduleSL MVVM Sample", MessageBoxButton.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a dbiScheduleSL Guideline
    ''' </summary>
    Public Sub AddGuideline(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Adds one guideline at 14:00 to each of the five days. There is no guard, so each click
        ' adds another line at the same time.
        For Each sch As dbiSchedule.dbiScheduleObject In Me.Schedules
            Dim gl As New dbiSchedule.dbiGuideLine
            gl.LineTime = sch.Start.AddHours(14)
            sch.GuideLines.Add(gl)
        Next
    End Sub

    ''' <summary>
    ''' Removes a dbiScheduleSL Guideline
    ''' </summary>
    Public Sub RemoveGuideline(ByVal sender As Object, ByVal e As RoutedEventArgs)
        For Each sch As dbiSchedule.dbiScheduleObject In Me.Schedules
            ' Clears every guideline on every day, including stacked duplicates from repeated
            ' AddGuideline clicks.
            sch.GuideLines.Clear()
        Next
    End Sub
    
    ''' <summary>
    ''' Loads the ListColumns collection with the appropriate columns
    ''' </summary>
    Private Sub LoadListColumns()
        ' Column order matters: index 1 is Hours Committed, the column whose cell
        ' updateHoursCommitted writes.
        ListColumns.Add(New dbiSchedule.dbiColumnItem("Description", 180))
        ListColumns.Add(New dbiSchedule.dbiColumnItem("Hours Committed"))
        ' Right alignment is set for both the list text and the header text so the hour totals
        ' line up.
        ListColumns(1).ListTextAlign = dbiSchedule.enumAlignment.Right
        ListColumns(1).TextAlign = dbiSchedule.enumAlignment.Right
    End Sub


    ''' <summary>
    ''' Loads the Schedules collection with the appropriate schedules
    ''' </summary>
    Private Sub LoadScheduleObjects()
        Dim firstDayOfWeek As DateTime = getFirstMonday()
        ' Builds five schedules, Monday to Friday, for the week that contains today. Each one runs
        ' from midnight to the next midnight.
        For i = 0 To 4
            Dim sch As New dbiSchedule.dbiScheduleObject
            sch.Start = firstDayOfWeek.AddDays(i)
            sch.End = firstDayOfWeek.AddDays(i).AddHours(24)
            Me.Schedules.Add(sch)
        Next
        Me.DaysOfTheWeek.Add("Monday")
        Me.DaysOfTheWeek.Add("Tuesday")
        Me.DaysOfTheWeek.Add("Wednesday")
        Me.DaysOfTheWeek.Add("Thursday")
        Me.DaysOfTheWeek.Add("Friday")
        ' Selects Monday in the combo to match SelectedSchedule's default of 0.
        Me.ComboDOWSelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Adds elements to the ViewModel
    ''' </summary>
    Private Sub LoadScheduleItems()
        ' Each resource gets one cell showing "0.00" and is made read-only. Its three
        ' sub-resources are the rows whose time bars are summed into that cell.
        Dim item1 As New dbiSchedule.dbiListItem("Resource 1")
        Dim c1 As New dbiSchedule.dbiListCell("0.00", 0)
        item1.Cells.Add(c1)
        item1.ReadOnly = True
        item1.ExpandAll()
        Dim subitem1 As New dbiSchedule.dbiListItem("Sub-Resource 1-1")
        Dim subitem2 As New dbiSchedule.dbiListItem("Sub-Resource 1-2")
        Dim subitem3 As New dbiSchedule.dbiListItem("Sub-Resource 1-3")
        item1.Items.Add(subitem1)
        item1.Items.Add(subitem2)
        item1.Items.Add(subitem3)
        Me.ScheduleItems.Add(item1)

        Dim item2 As New dbiSchedule.dbiListItem("Resource 2")
        Dim c2 As New dbiSchedule.dbiListCell("0.00", 0)
        item2.Cells.Add(c2)
        item2.ReadOnly = True
        item2.ExpandAll()
        Dim subitem4 As New dbiSchedule.dbiListItem("Sub-Resource 2-1")
        Dim subitem5 As New dbiSchedule.dbiListItem("Sub-Resource 2-2")
        Dim subitem6 As New dbiSchedule.dbiListItem("Sub-Resource 2-3")
        item2.Items.Add(subitem4)
        item2.Items.Add(subitem5)
        item2.Items.Add(subitem6)
        Me.ScheduleItems.Add(item2)

        Dim item3 As New dbiSchedule.dbiListItem("Resource 3")
        Dim c3 As New dbiSchedule.dbiListCell("0.00", 0)
        item3.Cells.Add(c3)
        item3.ReadOnly = True
        item3.ExpandAll()
        Dim subitem7 As New dbiSchedule.dbiListItem("Sub-Resource 3-1")
        Dim subitem8 As New dbiSchedule.dbiListItem("Sub-Resource 3-2")
        Dim subitem9 As New dbiSchedule.dbiListItem("Sub-Resource 3-3")
        item3.Items.Add(subitem7)
        item3.Items.Add(subitem8)
        item3.Items.Add(subitem9)
        Me.ScheduleItems.Add(item3)

        Dim item4 As New dbiSchedule.dbiListItem("Resource 4")
        Dim c4 As New dbiSchedule.dbiListCell("0.00", 0)
        item4.Cells.Add(c4)
        item4.ReadOnly = True
        item4.ExpandAll()
        Dim subitem10 As New dbiSchedule.dbiListItem("Sub-Resource 4-1")
        Dim subitem11 As New dbiSchedule.dbiListItem("Sub-Resource 4-2")
        Dim subitem12 As New dbiSchedule.dbiListItem("Sub-Resource 4-3")
        item4.Items.Add(subitem10)
        item4.Items.Add(subitem11)
        item4.Items.Add(subitem12)
        Me.ScheduleItems.Add(item4)

        Dim item5 As New dbiSchedule.dbiListItem("Resource 5")
        Dim c5 As New dbiSchedule.dbiListCell("0.00", 0)
        item5.Cells.Add(c5)
        item5.ReadOnly = True
        item5.ExpandAll()
        Dim subitem13 As New dbiSchedule.dbiListItem("Sub-Resource 5-1")
        Dim subitem14 As New dbiSchedule.dbiListItem("Sub-Resource 5-2")
        Dim subitem15 As New dbiSchedule.dbiListItem("Sub-Resource 5-3")
        item5.Items.Add(subitem13)
        item5.Items.Add(subitem14)
        item5.Items.Add(subitem15)
        Me.ScheduleItems.Add(item5)
    End Sub

    ''' <summary>
    ''' Adds CustomAreas objects
    ''' </summary>
    Private Sub LoadCustomAreas()
        For Each sch As dbiSchedule.dbiScheduleObject In Me.Schedules
            Dim customArea1 As New dbiSchedule.dbiCustomArea
            ' One dead zone per day, from 12:00 to 13:00, measured from the schedule's midnight
            ' start.
            customArea1.Start = sch.Start.AddHours(12)
            customArea1.End = sch.Start.AddHours(13)
            customArea1.DeadZone = True
            Me.CustomAreas.Add(customArea1)
        Next
    End Sub


    ''' <summary>
    ''' Returns the Monday on or before the current date
    ''' </summary>
    Private Function getFirstMonday() As DateTime
        ' DateTime.Today is at midnight, so the returned Monday is also at midnight. Example: on a
        ' Thursday the loop steps back three days, and on a Monday it returns today unchanged. It
        ' never runs more than six steps.
        Dim d As DateTime = DateTime.Today
        Do Until d.DayOfWeek = DayOfWeek.Monday
            d = d.AddDays(-1)
        Loop
        Return d
    End Function

    ''' <summary>
    ''' Updates the Hours Committed cell of a resource
    ''' </summary>
    Private Sub updateHoursCommitted(Resource2Update As dbiSchedule.dbiListItem, dateOfScheduleObject As DateTime)
        ' Totals minutes only over the direct children's time bars, so bars on the resource row
        ' itself are not counted.
        Dim sum As Double = 0
        For Each sitem As dbiSchedule.dbiListItem In Resource2Update.Items
            For Each titem As dbiSchedule.dbiTimeBarItem In sitem.TimeBars
                ' Only bars that start on the given day are counted. Callers pass a value from
                ' .Date, so both sides are midnight values.
                If titem.Start.Date = dateOfScheduleObject Then
                    ' For example, a 09:00 to 10:30 bar adds 90 minutes.
                    sum = sum + (titem.End - titem.Start).TotalMinutes
                End If
            Next
        Next
        ' Minutes are converted to hours with two decimals. For example, bars of 90 and 45 minutes
        ' give 135 / 60 = 2.25, shown as "2.25", and no bars shows "0.00".
        Resource2Update.Cells(1).Text = (sum / 60).ToString("#0.00")
    End Sub

End Class

''' <summary>
''' One-way converter that turns a link into a readable label for display.
''' </summary>
Public Class Link2StringConverter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, _
                        ByVal targetType As Type, _
                        ByVal parameter As Object, _
                        ByVal culture As System.Globalization.CultureInfo) As Object _
                    Implements IValueConverter.Convert
        Dim str As String = ""
        ' The type test is an exact match, so anything other than a dbiLinkItem itself, including
        ' Nothing, converts to an empty string.
        If value IsNot Nothing AndAlso value.GetType Is GetType(dbiSchedule.dbiLinkItem) Then
            Dim link As dbiSchedule.dbiLinkItem = CType(value, dbiSchedule.dbiLinkItem)
            ' Produces text such as "Monday ... TimeBar 1 to TimeBar 2", taking the day from the
            ' source bar's start.
            str = link.TimeBarFrom.Start.DayOfWeek.ToString & " ... " & link.TimeBarFrom.Text & " to " & link.TimeBarTo.Text
        End If
        Return str
    End Function

    Public Function ConvertBack(ByVal value As Object, _
                                ByVal targetType As Type, _
                                ByVal parameter As Object, _
                                ByVal culture As System.Globalization.CultureInfo) _
                            As Object Implements IValueConverter.ConvertBack
        ' Returning Nothing means edits in the bound control are never written back to a link.
        Return Nothing
    End Function
End Class
End Namespace
