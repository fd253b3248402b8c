Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports Xunit

' The apps share Application.Current, open windows and isolated storage: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts apps as the plug-in host does and finds what their pages show.
''' </summary>
Public Module Apps

    ''' <summary>
    ''' Starts the app named by its number or assembly name and returns its page.
    ''' </summary>
    Public Function Start(ByVal name As String) As FrameworkElement
        MessageBox.Shown.Clear()
        MessageBox.Answer = MessageBoxResult.OK
        HtmlWindow.Evaluated.Clear()
        ChildWindow.OpenWindows.Clear()
        Return CType(SilverlightHost.Host.StartApp(name).RootVisual, FrameworkElement)
    End Function

    ''' <summary>
    ''' Starts the demo browser, picks the named entry and returns the page it hosts.
    ''' </summary>
    Public Function Hosted(ByVal entry As String) As FrameworkElement
        Dim browser = Start("008")
        CType(browser.FindName("ListBox1"), ListBox).SelectedItem = browser.FindName(entry)
        Return CType(CType(browser.FindName("AppHolder"), Grid).Children(0), FrameworkElement)
    End Function

    Public Function Find(Of T)(ByVal page As FrameworkElement, ByVal name As String) As T
        Return CType(page.FindName(name), T)
    End Function

    Public Sub Click(ByVal page As FrameworkElement, ByVal name As String)
        Find(Of Button)(page, name).RaiseClick()
    End Sub

    Public Sub Check(ByVal page As FrameworkElement, ByVal name As String, Optional ByVal value As Boolean = True)
        Find(Of Primitives.ToggleButton)(page, name).IsChecked = value
    End Sub

End Module
