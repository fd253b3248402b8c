Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Browser


Namespace valdaZo
Partial Public Class App
    Inherits Application

    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub Application_Startup(o As [Object], e As StartupEventArgs) Handles Me.Startup
        ' Sets the root visual once at startup; the view model is attached later, when the page
        ' loads.
        Me.RootVisual = New MainPage()
    End Sub
    Private Sub Application_Exit(o As [Object], e As EventArgs) Handles Me.Exit
    End Sub
    Private Sub Application_UnhandledException(sender As Object, e As ApplicationUnhandledExceptionEventArgs) Handles Me.UnhandledException
        ' With a debugger attached the exception is left unhandled so it breaks there; otherwise
        ' it is marked handled and passed to the page.
        If Not Debugger.IsAttached Then
            e.Handled = True
            Deployment.Current.Dispatcher.BeginInvoke(Sub() ReportErrorToDOM(e))
        End If
    End Sub
    Private Sub ReportErrorToDOM(e As ApplicationUnhandledExceptionEventArgs)
        Try
            Dim errorMsg As String = e.ExceptionObject.Message + e.ExceptionObject.StackTrace
            ' Double quotes become single quotes and CRLF becomes a literal backslash-n, so the
            ' message fits inside the JavaScript string literal built below.
            errorMsg = errorMsg.Replace("""", "'").Replace(ControlChars.CrLf, "\n")

            ' Throws a JavaScript Error in the hosting page; any failure in building or evaluating
            ' it is swallowed by the empty Catch.
            HtmlPage.Window.Eval("throw new Error(""Unhandled Error in Silverlight Application " + errorMsg + """);")
        Catch
        End Try
    End Sub
End Class
End Namespace
