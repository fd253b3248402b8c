Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

Partial Public Class App
    Inherits Application

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' MainPage becomes the root visual at startup; Silverlight accepts the root visual only once,
    ''' so all later view changes happen inside that page.
    ''' </summary>
    Private Sub Application_Startup(ByVal o As Object, ByVal e As StartupEventArgs) Handles Me.Startup
        ' This code is to show the form. Replace with your own, or remove it.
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
            ' With no debugger attached, the error is marked handled so the app keeps running, and
            ' reporting is queued on the dispatcher so it runs after this handler returns; under a
            ' debugger Handled stays False.
            Deployment.Current.Dispatcher.BeginInvoke(New Action(Of ApplicationUnhandledExceptionEventArgs)(AddressOf ReportErrorToDOM), e)
        End If

    End Sub

    Private Sub ReportErrorToDOM(ByVal e As ApplicationUnhandledExceptionEventArgs)
        Try
            Dim errorMsg As String = e.ExceptionObject.Message + e.ExceptionObject.StackTrace
            ' Double quotes become single quotes and CRLF pairs become the two characters \n, so
            ' the message fits inside the double-quoted JavaScript string built below.
            errorMsg = errorMsg.Replace(""""c, "'"c).Replace(ControlChars.CrLf, "\n")

            ' Throwing a script Error in the page hands the text to the browser's own error
            ' reporting; the empty Catch swallows any failure here, so reporting never raises
            ' another error.
            System.Windows.Browser.HtmlPage.Window.Eval("throw new Error(""Unhandled Error in Silverlight Application " + errorMsg + """);")
        Catch
        End Try
    End Sub

End Class
