Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Automation
Imports System.Windows.Resources
Imports System.Windows.Printing

Partial Public Class App
    Inherits Application

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs once at launch, and making a new MainPage the root visual is what puts the schedule
    ''' page on screen.
    ''' </summary>
    Private Sub Application_Startup(ByVal o As Object, ByVal e As StartupEventArgs) Handles Me.Startup
        Me.RootVisual = New MainPage()
    End Sub

    Private Sub Application_Exit(ByVal o As Object, ByVal e As EventArgs) Handles Me.Exit

    End Sub

    Private Sub Application_UnhandledException(ByVal sender As Object, ByVal e As ApplicationUnhandledExceptionEventArgs) Handles Me.UnhandledException
        ' If the app is running outside of the debugger then report the exception using
        ' the browser's exception mechanism. On IE this will display it a yellow alert 
        ' icon in the status bar and Firefox will display a script error.
        If Not System.Diagnostics.Debugger.IsAttached Then

            ' NOTE: This will allow the application to continue running after an exception has been thrown
            ' but not handled. 
            ' For production applications this error handling should be replaced with something that will 
            ' report the error to the website and stop the application.
            e.Handled = True
            ' The report is posted to the dispatcher instead of being run inline, so the browser
            ' script error is raised after this handler has returned and marked the exception as
            ' handled.
            Deployment.Current.Dispatcher.BeginInvoke(New Action(Of ApplicationUnhandledExceptionEventArgs)(AddressOf ReportErrorToDOM), e)
        End If
    End Sub
    Private Sub ReportErrorToDOM(ByVal e As ApplicationUnhandledExceptionEventArgs)
        ' Any failure while building or evaluating the script is swallowed, so reporting one error
        ' can never raise a second one.
        Try
            ' The message and the stack trace are joined with no separator between them.
            Dim errorMsg As String = e.ExceptionObject.Message + e.ExceptionObject.StackTrace
            ' Double quotes become single quotes and each CR LF pair becomes the two characters
            ' backslash and n. This lets the text sit inside the double-quoted JavaScript string
            ' built below without ending that string early.
            errorMsg = errorMsg.Replace(""""c, "'"c).Replace(vbCr & vbLf, "\n")

            System.Windows.Browser.HtmlPage.Window.Eval("throw new Error(""Unhandled Error in Silverlight Application " + errorMsg + """);")
        Catch
        End Try
    End Sub
End Class
