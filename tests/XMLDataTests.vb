' Tests for page "005", a working-day schedule that saves to and loads from either isolated
' storage or a "*.dbiScheduleSL.xml" file in the Documents folder, with a meeting dialog for bars.
' State survives between tests in the isolated stores, the settings and the Documents folder, so
' each test instance clears it in the constructor and again in Dispose; xUnit creates a fresh
' instance per test and disposes it afterwards. The load buttons and messages are checked against
' that cleared state.
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule
Imports SilverlightHost
Imports Xunit

Public Class XMLDataTests
    Implements IDisposable

    ''' <summary>
    ''' DoNotVerify returns the path even when the folder does not exist yet, so the field is set on
    ''' any machine.
    ''' </summary>
    Private Shared ReadOnly Documents As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments, Environment.SpecialFolderOption.DoNotVerify)

    ''' <summary>
    ''' Recorded before any test runs so Dispose only removes a Documents folder this run created.
    ''' </summary>
    Private ReadOnly _hadDocuments As Boolean = Directory.Exists(Documents)

    Public Sub New()
        Clean()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clean()
        ' The folder is removed only if it was absent before and is now empty, so nothing the user
        ' keeps there is touched.
        If Not _hadDocuments AndAlso Directory.Exists(Documents) AndAlso Not Directory.EnumerateFileSystemEntries(Documents).Any() Then
            Directory.Delete(Documents)
        End If
    End Sub

    ''' <summary>
    ''' Removes the saved schedule from the assembly store, the settings file from the application
    ''' store and every saved schedule file in Documents.
    ''' </summary>
    Private Shared Sub Clean()
        Using store = IsolatedStorageFile.GetUserStoreForAssembly()
            If store.FileExists("dbiScheduleSL.xml") Then store.DeleteFile("dbiScheduleSL.xml")
        End Using
        Using store = IsolatedStorageFile.GetUserStoreForApplication()
            If store.FileExists("__LocalSettings") Then store.DeleteFile("__LocalSettings")
        End Using
        If Directory.Exists(Documents) Then
            ' The pattern limits deletion to saved schedule files; other files in Documents stay.
            For Each saved In Directory.GetFiles(Documents, "*.dbiScheduleSL.xml")
                File.Delete(saved)
            Next
        End If
        ' Settings are read again after the deletions, so the next test starts from the cleared
        ' store.
        IsolatedStorageSettings.Reload()
    End Sub

    Private Shared Function Schedule(page As FrameworkElement) As dbiScheduleSL
        Return Find(Of dbiScheduleSL)(page, "DbiScheduleSL1")
    End Function

    <Fact>
    Public Sub FirstDrawShowsTodaysWorkingDayWithLoadsOff()
        Dim page = Start("005")
        Dim s = Schedule(page)
        ' The window runs from 7:00 to 17:10 today.
        Assert.Equal(Today.AddHours(7), s.Schedules(0).Start)
        Assert.Equal(Today.AddHours(17).AddMinutes(10), s.Schedules(0).End)
        ' A single custom area covers the hour from 12:00 to 13:00.
        Dim area = Assert.Single(s.CustomAreas)
        Assert.Equal((Today.AddHours(12), Today.AddHours(13)), (area.Start, area.End))
        ' Both load buttons start disabled because Clean left nothing saved.
        Assert.False(Find(Of Button)(page, "ButtonLoadFromIsolatedStorage").IsEnabled)
        Assert.False(Find(Of Button)(page, "ButtonLoadFromLocalDirectory").IsEnabled)
    End Sub

    <Fact>
    Public Sub PickedDateOrRangeMovesTheWindow()
        Dim page = Start("005")
        Dim s = Schedule(page)
        Dim calendar = Find(Of Calendar)(page, "Calendar1")
        ' Picking one date moves both the window and the custom area to that day at the same
        ' hours.
        calendar.SelectedDate = Today.AddDays(10)
        Assert.Equal(Today.AddDays(10).AddHours(7), s.Schedules(0).Start)
        Assert.Equal(Today.AddDays(10).AddHours(12), Assert.Single(s.CustomAreas).Start)
        calendar.SelectedDates.Add(Today.AddDays(11))
        calendar.SelectedDates.Add(Today.AddDays(12))
        ' With days 10 to 12 selected, the window starts on day 11.
        Assert.Equal(Today.AddDays(11).AddHours(7), s.Schedules(0).Start)
    End Sub

    <Fact>
    Public Sub InsertedBarOpensTheMeetingDialog()
        Dim s = Schedule(Start("005"))
        ' Inserting a bar centres its text and opens one dialog showing its times.
        Dim bar = s.UserInsertTimeBar(s.Items(0), Today.AddHours(9), Today.AddHours(10))
        Assert.Equal(enumBarTextAlign.Center, bar.TextAlign)
        Dim w = Assert.Single(ChildWindow.OpenWindows)
        Assert.Equal("From " & bar.Start.ToShortTimeString() & " to " & bar.End.ToShortTimeString(), CStr(Find(Of Label)(w, "LabelMeetingTimes").Content))
        Find(Of TextBox)(w, "TextBox1").Text = "Budget"
        ' OK closes the dialog and writes the typed subject into the bar.
        Find(Of Button)(w, "OKButton").RaiseClick()
        Assert.Empty(ChildWindow.OpenWindows)
        Assert.Equal("Budget", bar.Text)
    End Sub

    <Fact>
    Public Sub DoubleClickedMeetingWantsASubjectAndCancelRestoresIt()
        Dim s = Schedule(Start("005"))
        Dim bar As New dbiTimeBarItem(Today.AddHours(9), Today.AddHours(10)) With {.Text = "Budget"}
        s.Items(0).TimeBars.Add(bar)
        s.UserClickTimeBar(bar, MouseButtons.Left, 1)
        Assert.Empty(ChildWindow.OpenWindows)
        ' Only the double click opens the dialog, bound to the bar itself.
        s.UserClickTimeBar(bar, MouseButtons.Left, 2)
        Dim w = Assert.Single(ChildWindow.OpenWindows)
        Assert.Same(bar, w.DataContext)
        ' A subject of spaces only is rejected with a message and the dialog stays open.
        Find(Of TextBox)(w, "TextBox1").Text = "  "
        Find(Of Button)(w, "OKButton").RaiseClick()
        Assert.Equal({"Data Validation Error: Please enter a meeting subject ..."}, MessageBox.Shown)
        Assert.Same(w, Assert.Single(ChildWindow.OpenWindows))
        Find(Of Button)(w, "CancelButton").RaiseClick()
        Assert.Empty(ChildWindow.OpenWindows)
        ' Cancel leaves the bar with the subject it had before the dialog.
        Assert.Equal("Budget", bar.Text)
    End Sub

    <Fact>
    Public Sub SavedScheduleLoadsBackFromEitherStore()
        ' The same save, change and load round trip runs once per store, each on a fresh page.
        For Each kind In {"IsolatedStorage", "LocalDirectory"}
            Dim page = Start("005")
            Dim s = Schedule(page)
            s.Items(0).TimeBars.Add(New dbiTimeBarItem(Today.AddHours(8), Today.AddHours(9.5)) With {.Text = "Budget"})
            s.Items(1).TimeBars.Add(New dbiTimeBarItem(Today.AddHours(13), Today.AddHours(14)) With {.Text = "Review", .TextAlign = enumBarTextAlign.Center})
            s.Items(1).Items.Add(New dbiListItem("Projector"))
            ' Snapshot taken after adding bars and a sub-item, so the load below must bring all of
            ' them back.
            Dim saved = Host.Describe(s)
            Click(page, "ButtonSave2" & kind)
            Assert.True(Find(Of Button)(page, "ButtonLoadFrom" & kind).IsEnabled)

            ' Removing a bar, clearing sub-items and moving the date all differ from the snapshot,
            ' so an equal result proves the load restored them.
            s.UserRemoveTimeBar(s.Items(0).TimeBars(0))
            s.Items(1).Items.Clear()
            Find(Of Calendar)(page, "Calendar1").SelectedDate = Today.AddDays(3)
            Click(page, "ButtonLoadFrom" & kind)
            Assert.Empty(MessageBox.Shown)
            Assert.Equal(saved, Host.Describe(s))
            ' Text alignment is checked on its own as well, since it is set only on this bar.
            Assert.Equal(enumBarTextAlign.Center, s.Items(1).TimeBars(0).TextAlign)
        Next
    End Sub

    <Fact>
    Public Sub LoadingWhatWasNeverSavedShowsTheMessageAndChangesNothing()
        ' Both flags claim a save exists while Clean removed every saved file, so each load must
        ' fail.
        IsolatedStorageSettings.ApplicationSettings.Add("Save2Isolated", True)
        IsolatedStorageSettings.ApplicationSettings.Add("Save2Local", True)
        IsolatedStorageSettings.ApplicationSettings.Save()
        Dim page = Start("005")
        Dim before = Host.Describe(Schedule(page))
        Click(page, "ButtonLoadFromIsolatedStorage")
        Click(page, "ButtonLoadFromLocalDirectory")
        ' Each failure shows one message; the local one names the Documents path searched.
        Assert.Equal({": No schedule has been saved to isolated storage yet.",
                      ": No saved schedule (*.dbiScheduleSL.xml) was found in " & Documents & "."}, MessageBox.Shown)
        ' A failed load leaves the schedule exactly as it was.
        Assert.Equal(before, Host.Describe(Schedule(page)))
    End Sub

    <Fact>
    Public Sub NextStartEnablesTheLoadButtonOfTheKindSaved()
        Click(Start("005"), "ButtonSave2IsolatedStorage")
        ' Raising Exit and reloading settings stand in for closing and reopening the application.
        Host.UserAction(AddressOf Application.Current.RaiseExit)
        IsolatedStorageSettings.Reload()
        Dim page = Start("005")
        ' Only the button of the store saved to is enabled on the next start.
        Assert.True(Find(Of Button)(page, "ButtonLoadFromIsolatedStorage").IsEnabled)
        Assert.False(Find(Of Button)(page, "ButtonLoadFromLocalDirectory").IsEnabled)
    End Sub

End Class
