Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media.Animation
Imports System.Windows.Interop
Imports System.Runtime.InteropServices
Imports System.Windows.Threading

Partial Public Class App
    Inherits Application

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Startup is where the page is created; RootVisual is assigned here, once, and gives the
    ''' application its visible content.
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
            ' The report is queued on the UI dispatcher instead of running here, so it happens
            ' after this handler returns with the exception already marked as handled.
            Deployment.Current.Dispatcher.BeginInvoke(New Action(Of ApplicationUnhandledExceptionEventArgs)(AddressOf ReportErrorToDOM), e)
        End If
    End Sub
    Private Sub ReportErrorToDOM(ByVal e As ApplicationUnhandledExceptionEventArgs)
        ' The empty Catch swallows any failure while building or sending the message, so reporting
        ' cannot raise a further unhandled exception of its own.
        Try
            Dim errorMsg As String = e.ExceptionObject.Message + e.ExceptionObject.StackTrace
            ' Double quotes become single quotes and CR-LF pairs become the two characters \n, so
            ' the text fits inside the double-quoted JavaScript string below; a message He said
            ' "no" becomes He said 'no'.
            errorMsg = errorMsg.Replace(""""c, "'"c).Replace(vbCr & vbLf, "\n")

            System.Windows.Browser.HtmlPage.Window.Eval("throw new Error(""Unhandled Error in Silverlight Application " + errorMsg + """);")
        Catch
        End Try
    End Sub

End Class
