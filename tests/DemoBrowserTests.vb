' Checks the demo browser page from Start("008"): its list box offers sixteen demos. Selecting an
' entry hosts that demo's MainPage as the only child of the AppHolder grid, and the previous page
' is unloaded and detached. The last test checks three things after an exception is thrown inside
' a user action: the application marks it handled, the browser receives a script that throws an
' Error, and the hosted page keeps working.
Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports Xunit

Public Class DemoBrowserTests

    <Fact>
    Public Sub StartListsSixteenDemosAndHostsTheFirst()
        Dim browser = Start("008")
        Dim list = Find(Of ListBox)(browser, "ListBox1")
        Assert.Equal(16, list.Items.Count)
        Assert.Equal("Action History", CStr(CType(list.SelectedItem, ListBoxItem).Content))
        Dim page = Assert.IsType(Of dbiScheduleSLActionHistory.MainPage)(Assert.Single(Find(Of Grid)(browser, "AppHolder").Children))
        Assert.True(page.IsLoaded)
    End Sub

    <Fact>
    Public Sub EachEntryHostsItsPageAloneAndUnloadsThePrevious()
        Dim browser = Start("008")
        Dim holder = Find(Of Grid)(browser, "AppHolder")
        Dim previous = CType(holder.Children(0), FrameworkElement)
        Dim list = Find(Of ListBox)(browser, "ListBox1")
        ' Walking the entries in reverse means the first selection differs from the initially
        ' hosted entry, so every selection replaces a different page.
        For Each entry In list.Items.Cast(Of ListBoxItem)().Reverse().ToList()
            list.SelectedItem = entry
            Dim page = CType(Assert.Single(holder.Children), FrameworkElement)
            ' Most entry names map to dbiScheduleSL plus the name, while MVVM and EditModes map to
            ' their own namespaces, and the match ignores case.
            Dim expected = If(entry.Name = "MVVM", "valdaZo", If(entry.Name = "EditModes", "lorleNix", "dbiScheduleSL" & entry.Name))
            Assert.Equal(expected & ".MainPage", page.GetType().FullName, ignoreCase:=True)
            Assert.True(page.IsLoaded, entry.Name)
            Assert.False(previous.IsLoaded, entry.Name)
            Assert.Null(previous.Parent)
            previous = page
        Next
    End Sub

    <Fact>
    Public Sub AnEscapingExceptionIsHandledAndReportedToThePage()
        Dim mvvm = Hosted("MVVM")
        Dim escaped As ApplicationUnhandledExceptionEventArgs = Nothing
        AddHandler Application.Current.UnhandledException, Sub(s, e) escaped = e
        SilverlightHost.Host.UserAction(Sub() Throw New InvalidOperationException("A handler failed."))
        Assert.True(escaped.Handled)
        Dim script = Assert.Single(HtmlWindow.Evaluated)
        Assert.StartsWith("throw new Error(""Unhandled Error in Silverlight Application A handler failed.", script)
        Find(Of Button)(mvvm, "buttonAddResource").RaiseClick()
        Assert.Equal("New Resource", Find(Of Dbi.SLControl.dbiSchedule.dbiScheduleSL)(mvvm, "dbiScheduleSL1").Items(0).Cells(0).Text)
    End Sub

End Class
