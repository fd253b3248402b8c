Option Strict On
Option Explicit On

#Region "Imports statements"

Imports System.Windows
Imports System.Windows.Browser

#End Region

Partial Public Class App
    Inherits Application

#Region "Constructor"

    Public Sub New()

        Me.InitializeComponent()

    End Sub

#End Region

#Region "Application events"

    Private Sub Application_Startup(ByVal o As Object, ByVal e As StartupEventArgs) Handles Me.Startup

        ' RootVisual can be set only once, so assigning the main page here, when the application
        ' starts, makes it the single content the plug-in shows.
        Me.RootVisual = New MainPage

    End Sub

    Private Sub Application_Exit(ByVal o As Object, ByVal e As EventArgs) Handles Me.[Exit]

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
            ' App.xaml.vb Modification used for debug of unhandled exception.
            ' The above comment made me do the following
            e.Handled = True
            ' Reporting is posted to the dispatcher, so it runs after this event returns and on
            ' the UI thread where HtmlPage can be used. Marking the event handled first keeps the
            ' application running.
            System.Windows.Deployment.Current.Dispatcher.BeginInvoke(New Action(Of ApplicationUnhandledExceptionEventArgs)(AddressOf ReportErrorToDOM), e)

        End If

    End Sub


    ' If the application has encountered an unhandled exception your code will be called 
    ' from the Application_UnhandledException event. 
    ' This calls your function to report the actual message and call stack.
    Private Sub ReportErrorToDOM(ByVal e As ApplicationUnhandledExceptionEventArgs)
        Try
            Dim errorMsg As String = e.ExceptionObject.Message + e.ExceptionObject.StackTrace
            ' The message must become valid text inside the double-quoted JavaScript string below.
            ' Backslashes are doubled first, so the \n escapes added afterwards are not doubled
            ' too. Double quotes become apostrophes. CRLF is replaced before a lone LF or CR, so
            ' each line break yields one \n; for example a"b followed by CRLF becomes a'b\n.
            errorMsg = errorMsg.Replace("\", "\\").Replace(""""c, "'"c).Replace(ControlChars.CrLf, "\n").Replace(vbLf, "\n").Replace(vbCr, "\n")
            HtmlPage.Window.Eval("throw new Error(""Unhandled Error in Silverlight Application " + errorMsg + """);")
        Catch
        End Try
    End Sub


#End Region

End Class
