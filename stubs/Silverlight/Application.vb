' Stand-in for Silverlight's System.Windows.Application, Deployment, MessageBox and System.Windows.Threading.Dispatcher (not the real Silverlight); only what this program uses.
Imports System.Collections.Generic
Imports System.Windows.Threading

Namespace System.Windows

    Public Class StartupEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub StartupEventHandler(sender As Object, e As StartupEventArgs)

    Public Class ApplicationUnhandledExceptionEventArgs
        Inherits EventArgs

        Private ReadOnly _exception As Exception

        Public Sub New(ex As Exception)
            _exception = ex
        End Sub

        Public ReadOnly Property ExceptionObject As Exception
            Get
                Return _exception
            End Get
        End Property

        Public Property Handled As Boolean
    End Class

    ''' <summary>The application: the host creates it, raises Startup, and shows its RootVisual.</summary>
    Public Class Application
        Private Shared _current As Application
        Private _rootVisual As UIElement
        Private _resources As ResourceDictionary

        Public Event Startup As StartupEventHandler
        Public Event [Exit] As EventHandler
        Public Event UnhandledException As EventHandler(Of ApplicationUnhandledExceptionEventArgs)

        ' The plug-in's size, which the host gives before Startup; the root visual fills it.
        Public Property HostSize As Size

        Public Sub New()
            _current = Me
        End Sub

        Public Shared ReadOnly Property Current As Application
            Get
                Return _current
            End Get
        End Property

        ''' <summary>Setting it shows the element: it enters the tree (Loaded, parents before children).</summary>
        Public Property RootVisual As UIElement
            Get
                Return _rootVisual
            End Get
            Set(value As UIElement)
                Dim oldRoot = TryCast(_rootVisual, FrameworkElement)
                _rootVisual = value
                If oldRoot IsNot Nothing Then oldRoot.LeaveTree()
                Dim newRoot = TryCast(value, FrameworkElement)
                If newRoot IsNot Nothing Then newRoot.EnterTree()
            End Set
        End Property

        Public Property Resources As ResourceDictionary
            Get
                If _resources Is Nothing Then _resources = New ResourceDictionary
                Return _resources
            End Get
            Set(value As ResourceDictionary)
                _resources = value
            End Set
        End Property

        Public Sub RaiseStartup()
            RaiseEvent Startup(Me, New StartupEventArgs)
        End Sub

        Public Sub RaiseExit()
            RaiseEvent [Exit](Me, EventArgs.Empty)
            Global.System.IO.IsolatedStorage.IsolatedStorageSettings.SaveOnExit()
        End Sub

        ''' <summary>Raises UnhandledException for an exception that escaped a handler; returns whether the app handled it.</summary>
        Public Function ReportUnhandledException(ex As Exception) As Boolean
            Dim e As New ApplicationUnhandledExceptionEventArgs(ex)
            RaiseEvent UnhandledException(Me, e)
            Return e.Handled
        End Function

        ''' <summary>Fills the component from the XAML resource that the component URI names.</summary>
        Public Shared Sub LoadComponent(component As Object, resourceLocator As Uri)
            XamlLoader.Load(component, resourceLocator)
        End Sub
    End Class

    Public Class Deployment
        Inherits DependencyObject

        Private Shared ReadOnly _current As New Deployment
        Private ReadOnly _dispatcher As New Dispatcher

        Public Shared ReadOnly Property Current As Deployment
            Get
                Return _current
            End Get
        End Property

        Public ReadOnly Property Dispatcher As Dispatcher
            Get
                Return _dispatcher
            End Get
        End Property
    End Class

    Public Enum MessageBoxButton
        OK = 0
        OKCancel = 1
    End Enum

    Public Enum MessageBoxResult
        None = 0
        OK = 1
        Cancel = 2
        Yes = 6
        No = 7
    End Enum

    ''' <summary>Prints what it shows and answers as the user pressing the button in Answer (OK unless a test sets another).</summary>
    Public NotInheritable Class MessageBox
        Private Sub New()
        End Sub

        Private Shared ReadOnly _shown As New List(Of String)

        ''' <summary>Each message shown, as "caption: text".</summary>
        Public Shared ReadOnly Property Shown As List(Of String)
            Get
                Return _shown
            End Get
        End Property

        Public Shared Property Answer As MessageBoxResult = MessageBoxResult.OK

        Public Shared Function Show(messageBoxText As String) As MessageBoxResult
            Return Show(messageBoxText, "", MessageBoxButton.OK)
        End Function

        Public Shared Function Show(messageBoxText As String, caption As String, button As MessageBoxButton) As MessageBoxResult
            Console.WriteLine("[MessageBox] " & caption & ": " & messageBoxText)
            _shown.Add(caption & ": " & messageBoxText)
            Return Answer
        End Function
    End Class

End Namespace

Namespace System.Windows.Threading

    ''' <summary>The UI thread's queue; here a queued call runs at once.</summary>
    Public Class Dispatcher
        Public Sub BeginInvoke(d As [Delegate], ParamArray args() As Object)
            Try
                d.DynamicInvoke(args)
            Catch ex As Reflection.TargetInvocationException When ex.InnerException IsNot Nothing
                ' The call's own exception, as a direct call would throw it.
                Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            End Try
        End Sub

        Public Sub BeginInvoke(a As Action)
            a.Invoke()
        End Sub
    End Class

End Namespace
