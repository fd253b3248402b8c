Imports System
Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Threading

Partial Public Class App
    Inherits Application
#Region "Verordneter Platzhaltercode"
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shows MainPage as the root visual; the page builds the schedule demo in its constructor
    ''' and when the control first draws.
    ''' </summary>
    Private Sub Application_Startup(o As Object, e As StartupEventArgs) Handles Me.Startup

        ' Die Startsteite aufrufen
        Me.RootVisual = New MainPage()

    End Sub

    Private Sub Application_Exit(o As Object, e As EventArgs) Handles Me.Exit

    End Sub

    ''' <summary>
    ''' The exception is marked handled only when no debugger is attached, so the application
    ''' keeps running. The report is queued on the dispatcher and runs after this handler
    ''' returns. With a debugger attached, the exception stays unhandled.
    ''' </summary>
    Private Sub Application_UnhandledException(sender As Object, e As ApplicationUnhandledExceptionEventArgs) Handles Me.UnhandledException
        If Not System.Diagnostics.Debugger.IsAttached Then
            ' Auf die unten stehende Anweisung kann zur Vermeidung einer Abbruchsmeldung verwiesen werden.
            ' Das Fehlerbericht-Tool überträgt Fehlerdetails an die Webanwendung, die den Fehler an Sie schickt.
            e.Handled = True
            Deployment.Current.Dispatcher.BeginInvoke(New Action(Of ApplicationUnhandledExceptionEventArgs)(AddressOf ReportErrorToDOM), e)
        End If
    End Sub

    Private Sub ReportErrorToDOM(e As ApplicationUnhandledExceptionEventArgs)
        Try
            Dim errorMsg As String = e.ExceptionObject.Message & e.ExceptionObject.StackTrace
            ' Double quotes become single quotes and CRLF becomes a literal \n, so the text
            ' cannot close the double-quoted JavaScript string built below. Any failure while
            ' reporting is swallowed by the empty Catch.
            errorMsg = errorMsg.Replace(""""c, "'"c).Replace(ControlChars.CrLf, "\n")

            HtmlPage.Window.Eval("throw new Error(""Unhandled Error in Silverlight Application " & errorMsg & """);")
        Catch
        End Try
    End Sub

#End Region
End Class
