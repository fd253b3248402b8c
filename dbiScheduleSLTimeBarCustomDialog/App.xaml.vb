Imports System
Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports System.Diagnostics


Public Partial Class App
    Inherits Application

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Replaces the default root with MainPage, so the schedule page is the application's only
    ''' visual.
    ''' </summary>
    Private Sub Application_Startup(o As Object, e As StartupEventArgs) Handles Me.Startup
        Me.RootVisual = New MainPage()
    End Sub

    Private Sub Application_Exit(o As Object, e As EventArgs) Handles Me.Exit

    End Sub

    Private Sub Application_UnhandledException(sender As Object, e As System.Windows.ApplicationUnhandledExceptionEventArgs) Handles Me.UnhandledException

        ' With a debugger attached the exception stays unhandled so the debugger can break on it;
        ' otherwise it is marked handled so the application keeps running, and the report is
        ' queued on the dispatcher.
        If Not Debugger.IsAttached Then
            e.Handled = True
            Deployment.Current.Dispatcher.BeginInvoke(New Action(Of ApplicationUnhandledExceptionEventArgs)(AddressOf ReportErrorToDOM), e)
        End If
    End Sub

    Private Sub ReportErrorToDOM(e As ApplicationUnhandledExceptionEventArgs)
        Try
            Dim errorMsg As String = e.ExceptionObject.Message & e.ExceptionObject.StackTrace
            ' Double quotes become single quotes and CRLF becomes a \n escape, so the message can
            ' sit inside the double-quoted script string built below.
            errorMsg = errorMsg.Replace(""""c, "'"c).Replace(ChrW(13) + ChrW(10), "\n")

            ' Any failure of this script call is swallowed, so reporting one error never raises a
            ' second one.
            HtmlPage.Window.Eval("throw new Error(""Unhandled Error in Silverlight Application " & errorMsg & """);")
        Catch
        End Try
    End Sub
End Class
