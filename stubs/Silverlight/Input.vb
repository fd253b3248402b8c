' Stand-in for Silverlight's System.Windows.Input mouse event types (not the real Silverlight); only what this program uses.
Namespace System.Windows.Input

    Public Class MouseEventArgs
        Inherits RoutedEventArgs

        Private ReadOnly _position As Point

        Public Sub New(position As Point)
            _position = position
        End Sub

        ''' <summary>The mouse position; no layout runs here, so it is the same for every element.</summary>
        Public Function GetPosition(relativeTo As UIElement) As Point
            Return _position
        End Function
    End Class

    Public Class MouseButtonEventArgs
        Inherits MouseEventArgs

        Private ReadOnly _clickCount As Integer

        Public Sub New(position As Point, clickCount As Integer)
            MyBase.New(position)
            _clickCount = clickCount
        End Sub

        Public ReadOnly Property ClickCount As Integer
            Get
                Return _clickCount
            End Get
        End Property
    End Class

    Public Delegate Sub MouseEventHandler(sender As Object, e As MouseEventArgs)

End Namespace
