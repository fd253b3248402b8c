#Region " Imports "

Imports System.Windows
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule
Imports System.IO.IsolatedStorage

#End Region


Partial Class MainPage

#Region " Class Level Variables "

    ''' <summary>
    ''' These are per-application isolated storage settings. The keys "Save2Isolated" and
    ''' "Save2Local" record whether each kind of save has succeeded. Changes stay in memory until
    ''' Save is called.
    ''' </summary>
    Private appSettings As IsolatedStorageSettings = IsolatedStorageSettings.ApplicationSettings

    ''' <summary>
    ''' This object wraps the schedule control for every save and load. Each call reports failure by
    ''' returning an Exception, and returns Nothing on success.
    ''' </summary>
    Private WithEvents myScheduleIsolatedDB As dbiScheduleSLDB.dbiScheduleSLDB

#End Region

#Region " Constructor "

    Public Sub New()

        InitializeComponent()

        ' This must follow InitializeComponent, because that call is what assigns DbiScheduleSL1.
        myScheduleIsolatedDB = New dbiScheduleSLDB.dbiScheduleSLDB(DbiScheduleSL1, "")

    End Sub

#End Region

#Region " Mainpage Loaded "

    Private Sub MainPage_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        'Setup our application settings if they were not found
        If appSettings.Keys.Count = 0 Then
            ' On first run, when no keys exist, both flags are seeded as False and saved at once.
            appSettings.Add("Save2Isolated", False)
            appSettings.Add("Save2Local", False)
            appSettings.Save()
        End If

        ' A load button is enabled only if a save of that kind was recorded in an earlier session.
        ButtonLoadFromIsolatedStorage.IsEnabled = CBool(appSettings.Item("Save2Isolated"))
        ButtonLoadFromLocalDirectory.IsEnabled = CBool(appSettings.Item("Save2Local"))

    End Sub

#End Region

#Region " Calendar1 Routines "

    Private Sub Calendar1_SelectedDatesChanged(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles Calendar1.SelectedDatesChanged

        'Call our procedure to build our schedule object(s)
        If Calendar1.SelectedDates.Count > 1 Then
            ' When a range is selected, the second entry of SelectedDates drives the schedule
            ' instead of SelectedDate.
            setScheduleObject(Calendar1.SelectedDates.Item(1))
        ElseIf Calendar1.SelectedDate.HasValue Then
            ' A cleared selection keeps the schedule as it is.
            setScheduleObject(Calendar1.SelectedDate)
        End If

    End Sub

#End Region

#Region " Button Routines "

    Private Sub ButtonSave2IsolatedStorage_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles ButtonSave2IsolatedStorage.Click

        Dim myError As Exception = Nothing

        'Save our data to Isolated storage
        myError = myScheduleIsolatedDB.SaveAll2IsolatedStorage
        If myError IsNot Nothing Then
            MessageBox.Show(myError.Message)
            Exit Sub
        End If

        'Setup out app settings
        appSettings.Item("Save2Isolated") = True
        ' The flag set above is written to disk only when MainPage_Unloaded calls Save. Enabling
        ' the button now lets this session reload the save at once.
        ButtonLoadFromIsolatedStorage.IsEnabled = True

    End Sub

    Private Sub ButtonSave2LocalDirectory_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles ButtonSave2LocalDirectory.Click

        Dim myError As Exception = Nothing
        ' The name is the month abbreviation, two-digit day and four-digit year, then a dash, hour
        ' and minute. Hour and minute are not zero padded, so 14:05 gives the suffix "-145".
        Dim fileName As String = "Meetings" & Now.ToString("MMMddyyyy") & "-" & Now.Hour.ToString() & Now.Minute.ToString()

        myError = myScheduleIsolatedDB.SaveAll2LocalDirectory(fileName)
        If myError IsNot Nothing Then
            MessageBox.Show(myError.Message)
            Exit Sub
        End If

        'Setup out app settings
        appSettings.Item("Save2Local") = True
        ButtonLoadFromLocalDirectory.IsEnabled = True

    End Sub

    Private Sub ButtonLoadFromLocalDirectory_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles ButtonLoadFromLocalDirectory.Click

        Dim myError As Exception = Nothing

        myError = myScheduleIsolatedDB.LoadAllFromLocalDirectory
        If myError IsNot Nothing Then
            MessageBox.Show(myError.Message)
            Exit Sub
        End If

        ' The calendar jumps to the first schedule's start date. Setting SelectedDate raises
        ' SelectedDatesChanged, which rebuilds the schedule window for that day.
        Calendar1.SelectedDate = DbiScheduleSL1.Schedules.Item(0).Start.Date
        Calendar1.DisplayDate = DbiScheduleSL1.Schedules.Item(0).Start.Date

    End Sub


    Private Sub ButtonLoadFromIsolatedStorage_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles ButtonLoadFromIsolatedStorage.Click

        Dim myError As Exception = Nothing

        myError = myScheduleIsolatedDB.LoadAllFromIsolatedStorage
        If myError IsNot Nothing Then
            MessageBox.Show(myError.Message)
            Exit Sub
        End If

        ' Here DisplayDate is set first. Calendar1_DisplayDateChanged copies it into SelectedDate,
        ' so the line after repeats a value that may already be set.
        Calendar1.DisplayDate = DbiScheduleSL1.Schedules.Item(0).Start.Date
        Calendar1.SelectedDate = DbiScheduleSL1.Schedules.Item(0).Start.Date

    End Sub

#End Region

#Region " Schedule Event Handling Routines "

    Private Sub DbiScheduleSL1_AfterTimeBarInserted(sender As System.Object, e As Dbi.SLControl.dbiSchedule.AfterTimeBarInsertedEventArgs) Handles DbiScheduleSL1.AfterTimeBarInserted

        'This event is fired immediately after a TimeBarItem has been inserted 

        'Center our text .. All other props have been defaulted to our standard look and feel
        e.TimeBarItem.TextAlign = enumBarTextAlign.Center

        'Show the dialog to insert our meeting detail
        Dim tmpDialog As New MeetingDialog
        ' The new item itself is the dialog's DataContext, so the dialog edits it directly. Show
        ' returns immediately, while the dialog is still open.
        tmpDialog.DataContext = e.TimeBarItem
        tmpDialog.Show()

    End Sub

    ''' <summary>
    ''' This builds the initial view for today before the user picks any date.
    ''' </summary>
    Private Sub DbiScheduleSL1_FirstDraw(sender As System.Object, e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs) Handles DbiScheduleSL1.FirstDraw

        'This event is fired upon the initial load of the control and should be used to setup our initial startup parms
        'such as ScrollStart, ScrollStart, ScrollEnd, etc

        'Build our main Schedule object
        setScheduleObject(Date.Today)

    End Sub

    ''' <summary>
    ''' Moving the calendar's displayed date also selects it. That selection re-runs
    ''' setScheduleObject through SelectedDatesChanged.
    ''' </summary>
    Private Sub Calendar1_DisplayDateChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.CalendarDateChangedEventArgs) Handles Calendar1.DisplayDateChanged

        'Insure the date is updated ...
        Calendar1.SelectedDate = Calendar1.DisplayDate

    End Sub

    Private Sub DbiScheduleSL1_TimeBarClick(sender As System.Object, e As Dbi.SLControl.dbiSchedule.TimeBarClickEventArgs) Handles DbiScheduleSL1.TimeBarClick

        'Insure we have double clicked 
        If e.MouseEvent.ClickCount <> 2 Then
            ' Single clicks are ignored; only a double click opens the editor.
            Exit Sub
        End If

        'This event is fired upon a user actually double clicking on a time-bar item.
        Dim tmpDialog As New MeetingDialog
        tmpDialog.DataContext = e.TimeBarItem
        tmpDialog.Show()

    End Sub

    ''' <summary>
    ''' This is the only place the save flags are persisted after the first-run seed.
    ''' </summary>
    Private Sub MainPage_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded

        'Save our custom settings
        appSettings.Save()

    End Sub

    ''' <summary>
    ''' The visible window is built from the given date. For a date at midnight, Start is 07:00 and
    ''' End is 17:10. The custom area then runs from 12:00 to 13:00.
    ''' </summary>
    Private Sub setScheduleObject(ByVal scheduleDisplayDate As Date)

        'Declare our needed variables
        Dim tmpCustomArea As dbiCustomArea
        Dim baseDate As New Date

        'Set the start/end dates (start with our selected date)
        baseDate = scheduleDisplayDate
        baseDate = baseDate.AddHours(7)

        DbiScheduleSL1.Schedules.Item(0).Start = baseDate
        DbiScheduleSL1.Schedules.Item(0).End = baseDate.AddHours(10).AddMinutes(10)

        'Let's add a custom area in our schedule as well
        DbiScheduleSL1.CustomAreas.Clear()
        tmpCustomArea = New dbiCustomArea(baseDate.AddHours(5), baseDate.AddHours(6), False)
        DbiScheduleSL1.CustomAreas.Add(tmpCustomArea)

    End Sub

#End Region


End Class
