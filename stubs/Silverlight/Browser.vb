' Stand-in for Silverlight's System.Windows.Browser (HtmlPage, HtmlWindow, MouseButtons) (not the real Silverlight); only what this program uses.
Imports System.Collections.Generic

Namespace System.Windows.Browser

    Public Enum MouseButtons
        None = 0
        Left = 1
        Right = 2
        Middle = 4
    End Enum

    ''' <summary>The page's window: a script evaluated here goes to standard error (the page's console).</summary>
    Public Class HtmlWindow
        Private Shared ReadOnly _evaluated As New List(Of String)

        ''' <summary>Each script evaluated, in order.</summary>
        Public Shared ReadOnly Property Evaluated As List(Of String)
            Get
                Return _evaluated
            End Get
        End Property

        Public Function Eval(code As String) As Object
            Console.Error.WriteLine(code)
            _evaluated.Add(code)
            Return Nothing
        End Function
    End Class

    Public NotInheritable Class HtmlPage
        Private Sub New()
        End Sub

        Private Shared ReadOnly _window As New HtmlWindow

        Public Shared ReadOnly Property Window As HtmlWindow
            Get
                Return _window
            End Get
        End Property
    End Class

End Namespace

Namespace System.Windows.Data

    Public Interface IValueConverter
        Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object
        Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object
    End Interface

End Namespace
