Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media.Animation
Imports System.Windows.Browser

Partial Public Class App
    Inherits System.Windows.Application

    Public Sub New()

        InitializeComponent()

    End Sub

    Private Sub Application_Startup(ByVal o As Object, ByVal e As StartupEventArgs) Handles Me.Startup
        ' This is where your application starts for Silverlight
        Me.RootVisual = New MainPage()
    End Sub

    Private Sub Application_Exit(ByVal o As Object, ByVal e As EventArgs) Handles Me.Exit
        ' This code is called when the Silverlight plug-in is shut down. For example, when you end the sample
        ' by exiting the browser window.
    End Sub

    Private Sub Application_UnhandledException(ByVal sender As Object, ByVal e As ApplicationUnhandledExceptionEventArgs) Handles Me.UnhandledException
        ' Under an attached debugger the exception is left unhandled so the debugger sees it;
        ' otherwise marking it handled keeps the plug-in from shutting down.
        If Not System.Diagnostics.Debugger.IsAttached Then
            ' Outside the debugger, report the exception through the browser
            e.Handled = True
            ' The report is queued on the dispatcher instead of being made inline, so it runs
            ' after this handler returns, on the UI thread.
            Deployment.Current.Dispatcher.BeginInvoke(New Action(Of ApplicationUnhandledExceptionEventArgs)(AddressOf ReportErrorToDOM), e)
        End If
    End Sub

    Private Sub ReportErrorToDOM(ByVal e As ApplicationUnhandledExceptionEventArgs)
        Try
            Dim errorMsg As String = e.ExceptionObject.Message + e.ExceptionObject.StackTrace
            ' VB strings have no escapes, so "\n" here is a literal backslash-n. Swapping double
            ' quotes for single quotes and CRLF for that backslash-n keeps the text valid inside
            ' the JavaScript string literal built below; for example, say "hi" becomes say 'hi'.
            errorMsg = errorMsg.Replace(""""c, "'"c).Replace(vbCrLf, "\n")

            ' Throwing a JavaScript Error hands the text to the browser's error reporting; any
            ' exception while building or evaluating it is swallowed.
            System.Windows.Browser.HtmlPage.Window.Eval("throw new Error(""Unhandled Error in Silverlight Application " + errorMsg + """);")
        Catch
        End Try
    End Sub
End Class
