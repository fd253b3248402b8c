' Stand-in for the Silverlight browser plug-in (not the real plug-in); it starts one app of this program and prints its page as text.
Imports System.Globalization
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule

''' <summary>
''' Usage: SilverlightHost &lt;app&gt;, where app is the app's number ("001" ... "018") or its
''' assembly name (dbiScheduleSLListFeatures, ..., renneLio, valdaZo, lorleNix).
''' </summary>
Public Module Host

    ''' <summary>
    ''' App number to assembly name. 004, 006 and 017 have no App: 004 and 017 run inside the
    ''' demo browser (008), 006 is the settings library.
    ''' </summary>
    Private ReadOnly AppAssemblies As New Dictionary(Of String, String) From {
        {"001", "dbiScheduleSLListFeatures"},
        {"002", "dbiScheduleSLTimeBarCustomDialog"},
        {"003", "dbiScheduleSLScheduleColors"},
        {"004", "dbiScheduleSLTimeBarFeatures"},
        {"005", "dbiScheduleSLXMLData"},
        {"006", "renreFen"},
        {"007", "dbiScheduleSLScheduleNotes"},
        {"008", "renneLio"},
        {"009", "valdaZo"},
        {"010", "dbiScheduleSLMultipleSchedules"},
        {"011", "dbiScheduleSLUserDrawn"},
        {"012", "dbiScheduleSLThemes"},
        {"013", "dbiScheduleSLGuidelines"},
        {"014", "dbiScheduleSLActionHistory"},
        {"015", "dbiScheduleSLExtraFeatures"},
        {"016", "dbiScheduleSLPrinting"},
        {"017", "dbiScheduleSLTimeTypes"},
        {"018", "lorleNix"}}

    ''' <summary>
    ''' The plug-in's place on the web page, which it gives to every app's page.
    ''' </summary>
    Private ReadOnly PluginSize As New Size(1024, 768)

    Public Sub Main(ByVal args As String())

        If args.Length < 1 Then
            Console.Error.WriteLine("Usage: SilverlightHost <app>   (001 ... 018, or the app's assembly name)")
            Environment.ExitCode = 2
            Return
        End If

        Dim app As Application
        Try
            app = StartApp(args(0))
        Catch ex As Exception
            Console.Error.WriteLine(ex.GetType().Name & ": " & ex.Message)
            Environment.ExitCode = 1
            Return
        End Try

        Console.Write(Describe(app.RootVisual))
        UserAction(AddressOf app.RaiseExit)

    End Sub

    ''' <summary>
    ''' Loads the app's assembly, creates its App, gives it the plug-in's size and raises Startup, as
    ''' the plug-in does when the page opens. Startup sets RootVisual, which brings the page into the tree.
    ''' </summary>
    Public Function StartApp(ByVal name As String) As Application

        Dim assemblyName As String = name
        If AppAssemblies.ContainsKey(name) Then
            assemblyName = AppAssemblies(name)
        End If

        Dim appAssembly As Assembly = Assembly.Load(New AssemblyName(assemblyName))
        Dim appType As Type = Nothing
        For Each candidate As Type In appAssembly.GetTypes()
            If candidate.Name = "App" AndAlso GetType(Application).IsAssignableFrom(candidate) Then
                appType = candidate
                Exit For
            End If
        Next
        If appType Is Nothing Then
            Throw New InvalidOperationException(assemblyName & " has no App to start; its pages run inside the demo browser (008).")
        End If

        Dim app As Application = Nothing
        UserAction(Sub()
                       Try
                           app = CType(Activator.CreateInstance(appType), Application)
                       Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                           ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                       End Try
                       app.HostSize = PluginSize
                       app.RaiseStartup()
                   End Sub)
        Return app

    End Function

    ''' <summary>
    ''' Runs what a user's gesture starts. An exception that escapes goes to the application's
    ''' UnhandledException, as in the plug-in; if the application does not handle it, it is thrown on.
    ''' </summary>
    Public Sub UserAction(ByVal action As Action)

        Try
            action()
        Catch ex As Exception
            Dim current As Application = Application.Current
            If current Is Nothing OrElse Not current.ReportUnhandledException(ex) Then
                Throw
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The page as text, one line per element, indented by depth, followed by the open child
    ''' windows. A schedule control is shown by its content: schedules, columns, rows, links,
    ''' custom areas and guide lines.
    ''' </summary>
    Public Function Describe(ByVal root As Object) As String

        Dim text As New StringBuilder()
        DescribeElement(root, 0, text)
        For Each window As ChildWindow In ChildWindow.OpenWindows
            text.AppendLine("Open window:")
            DescribeElement(window, 1, text)
        Next
        Return text.ToString()

    End Function

    Private Sub DescribeElement(ByVal element As Object, ByVal depth As Integer, ByVal text As StringBuilder)

        Dim indent As New String(" "c, depth * 2)

        If element Is Nothing Then
            text.AppendLine(indent & "(nothing)")
            Return
        End If
        If TypeOf element Is String Then
            text.AppendLine(indent & Quote(CStr(element)))
            Return
        End If

        Dim line As New StringBuilder(indent & TypeName(element))
        Dim value As Object = Nothing
        Dim shown As New List(Of Object)

        If ReadProperty(element, "Name", value) AndAlso Not String.IsNullOrEmpty(TryCast(value, String)) Then
            line.Append(" #" & CStr(value))
        End If
        For Each textProperty As String In {"Text", "Content", "Header"}
            If ReadProperty(element, textProperty, value) AndAlso TypeOf value Is String Then
                line.Append(" " & textProperty & "=" & Quote(CStr(value)))
                shown.Add(value)
            End If
        Next
        If ReadProperty(element, "IsChecked", value) Then
            line.Append(" IsChecked=" & If(value Is Nothing, "null", value.ToString()))
        End If
        If ReadProperty(element, "SelectedIndex", value) Then
            line.Append(" SelectedIndex=" & value.ToString())
        End If
        If ReadProperty(element, "IsEnabled", value) AndAlso TypeOf value Is Boolean AndAlso Not CBool(value) Then
            line.Append(" IsEnabled=False")
        End If
        text.AppendLine(line.ToString())

        If TypeOf element Is dbiScheduleSL Then
            DescribeSchedule(CType(element, dbiScheduleSL), depth + 1, text)
        ElseIf TypeOf element Is FrameworkElement Then
            ' A string content or header is on the element's line already.
            For Each child As Object In CType(element, FrameworkElement).GetChildElements()
                If Not shown.Contains(child) Then
                    DescribeElement(child, depth + 1, text)
                End If
            Next
        End If

    End Sub

    Private Sub DescribeSchedule(ByVal control As dbiScheduleSL, ByVal depth As Integer, ByVal text As StringBuilder)

        Dim indent As New String(" "c, depth * 2)

        For Each schedule As dbiScheduleObject In control.Schedules
            text.AppendLine(indent & "Schedule " & Stamp(schedule.Start) & " - " & Stamp(schedule.End) & " " & schedule.TimeType.ToString())
            For Each guideLine As dbiGuideLine In schedule.GuideLines
                text.AppendLine(indent & "  GuideLine " & Stamp(guideLine.LineTime))
            Next
        Next

        For Each column As dbiColumnItem In control.Columns
            text.AppendLine(indent & "Column " & Quote(column.Text))
        Next

        For Each item As dbiListItem In control.Items
            DescribeRow(item, depth, text)
        Next

        For Each link As dbiLinkItem In control.Links
            text.AppendLine(indent & "Link " & BarName(link.TimeBarFrom) & " -> " & BarName(link.TimeBarTo))
        Next

        For Each area As dbiCustomArea In control.CustomAreas
            text.AppendLine(indent & "CustomArea " & Stamp(area.Start) & " - " & Stamp(area.End))
        Next

    End Sub

    Private Sub DescribeRow(ByVal item As dbiListItem, ByVal depth As Integer, ByVal text As StringBuilder)

        Dim indent As New String(" "c, depth * 2)
        Dim cells As New List(Of String)
        For Each cell As dbiListCell In item.Cells
            cells.Add(Quote(cell.Text))
        Next
        text.AppendLine(indent & "Row " & String.Join(" | ", cells))

        For Each bar As dbiTimeBarItem In item.TimeBars
            text.AppendLine(indent & "  Bar " & Stamp(bar.Start) & " - " & Stamp(bar.End) & " " & Quote(bar.Text))
        Next
        For Each note As dbiScheduleNote In item.Notes
            text.AppendLine(indent & "  Note " & Stamp(note.NoteTime) & " " & Quote(note.Text))
        Next
        For Each child As dbiListItem In item.Items
            DescribeRow(child, depth + 1, text)
        Next

    End Sub

    Private Function BarName(ByVal bar As dbiTimeBarItem) As String

        If bar Is Nothing Then
            Return "(nothing)"
        End If
        Return Quote(bar.Text) & " (" & Stamp(bar.Start) & " - " & Stamp(bar.End) & ")"

    End Function

    Private Function TypeName(ByVal element As Object) As String

        Dim elementType As Type = element.GetType()
        If elementType.Assembly Is GetType(FrameworkElement).Assembly OrElse elementType.Assembly Is GetType(dbiScheduleSL).Assembly Then
            Return elementType.Name
        End If
        Return elementType.FullName

    End Function

    ''' <summary>
    ''' Reads a public instance property by name, the most derived one first; False when the type
    ''' has none.
    ''' </summary>
    Private Function ReadProperty(ByVal target As Object, ByVal name As String, ByRef value As Object) As Boolean

        Dim currentType As Type = target.GetType()
        Do While currentType IsNot Nothing
            Dim found As PropertyInfo = currentType.GetProperty(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            If found IsNot Nothing AndAlso found.GetIndexParameters().Length = 0 Then
                value = found.GetValue(target)
                Return True
            End If
            currentType = currentType.BaseType
        Loop
        Return False

    End Function

    Private Function Stamp(ByVal time As Date) As String

        Return time.ToString("yyyy-MM-dd HH:mm", CultureInfo.InvariantCulture)

    End Function

    Private Function Quote(ByVal value As String) As String

        If value Is Nothing Then
            Return """"""
        End If
        Return """" & value.Replace(vbCr & vbLf, "\n").Replace(vbLf, "\n").Replace(vbCr, "\n") & """"

    End Function

End Module
