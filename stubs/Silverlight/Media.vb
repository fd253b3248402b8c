' Stand-in for Silverlight's System.Windows.Media, Media.Imaging, Media.Animation and Shapes types (not the real Silverlight); only what this program uses.
Imports System.Collections.ObjectModel

Namespace System.Windows.Media

    Public Structure Color
        Public Property A As Byte
        Public Property R As Byte
        Public Property G As Byte
        Public Property B As Byte

        Public Shared Function FromArgb(a As Byte, r As Byte, g As Byte, b As Byte) As Color
            Return New Color With {.A = a, .R = r, .G = g, .B = b}
        End Function
    End Structure

    ''' <summary>The named colours Silverlight's Colors class has.</summary>
    Public NotInheritable Class Colors
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Black As Color = Color.FromArgb(255, 0, 0, 0)
        Public Shared ReadOnly Property Blue As Color = Color.FromArgb(255, 0, 0, 255)
        Public Shared ReadOnly Property Brown As Color = Color.FromArgb(255, 165, 42, 42)
        Public Shared ReadOnly Property Cyan As Color = Color.FromArgb(255, 0, 255, 255)
        Public Shared ReadOnly Property DarkGray As Color = Color.FromArgb(255, 169, 169, 169)
        Public Shared ReadOnly Property Gray As Color = Color.FromArgb(255, 128, 128, 128)
        Public Shared ReadOnly Property Green As Color = Color.FromArgb(255, 0, 128, 0)
        Public Shared ReadOnly Property LightGray As Color = Color.FromArgb(255, 211, 211, 211)
        Public Shared ReadOnly Property Magenta As Color = Color.FromArgb(255, 255, 0, 255)
        Public Shared ReadOnly Property Orange As Color = Color.FromArgb(255, 255, 165, 0)
        Public Shared ReadOnly Property Purple As Color = Color.FromArgb(255, 128, 0, 128)
        Public Shared ReadOnly Property Red As Color = Color.FromArgb(255, 255, 0, 0)
        Public Shared ReadOnly Property Transparent As Color = Color.FromArgb(0, 255, 255, 255)
        Public Shared ReadOnly Property White As Color = Color.FromArgb(255, 255, 255, 255)
        Public Shared ReadOnly Property Yellow As Color = Color.FromArgb(255, 255, 255, 0)
    End Class

    Public MustInherit Class Brush
        Inherits DependencyObject
    End Class

    Public Class SolidColorBrush
        Inherits Brush

        Public Sub New()
        End Sub

        Public Sub New(color As Color)
            Me.Color = color
        End Sub

        ''' <summary>
        ''' A plain property in this stub, not a dependency property as SolidColorBrush.Color is in
        ''' Silverlight. Setting it therefore goes through no SetValue and raises no ValueChanged.
        ''' </summary>
        Public Property Color As Color
    End Class

    Public Class GradientStop
        Inherits DependencyObject

        Public Property Color As Color
        Public Property Offset As Double
    End Class

    Public Class GradientStopCollection
        Inherits Collection(Of GradientStop)
    End Class

    Public Class LinearGradientBrush
        Inherits Brush

        Public Property GradientStops As New GradientStopCollection
        Public Property StartPoint As New Point(0, 0)
        Public Property EndPoint As New Point(1, 1)
    End Class

    Public MustInherit Class ImageSource
        Inherits DependencyObject
    End Class

    Public Class ImageBrush
        Inherits Brush

        Public Property ImageSource As ImageSource
    End Class

    Public MustInherit Class Geometry
        Inherits DependencyObject
    End Class

    Public Class RectangleGeometry
        Inherits Geometry

        Public Property Rect As Rect
    End Class

End Namespace

Namespace System.Windows.Media.Imaging

    ''' <summary>An image named by its URI; nothing is decoded here.</summary>
    Public Class BitmapImage
        Inherits ImageSource

        Public Sub New()
        End Sub

        Public Sub New(uriSource As Uri)
            Me.UriSource = uriSource
        End Sub

        Public Property UriSource As Uri
    End Class

End Namespace

Namespace System.Windows.Media.Animation

    Public Enum ClockState
        Active
        Filling
        Stopped
    End Enum

    ''' <summary>A storyboard as XAML declares it; nothing is animated here, so Begin completes at once and holds the end.</summary>
    Public Class Storyboard
        Inherits DependencyObject

        Private _state As ClockState = ClockState.Stopped

        Public Event Completed As EventHandler

        Public Sub Begin()
            _state = ClockState.Filling
            ' Completed is raised inside Begin, before it returns, so its handlers run within the
            ' caller's call. In Silverlight the event comes later, after the timeline has run its
            ' duration.
            RaiseEvent Completed(Me, EventArgs.Empty)
        End Sub

        Public Sub [Stop]()
            _state = ClockState.Stopped
        End Sub

        Public Function GetCurrentState() As ClockState
            Return _state
        End Function
    End Class

End Namespace

Namespace System.Windows.Shapes

    Public MustInherit Class Shape
        Inherits FrameworkElement

        Public Shared ReadOnly FillProperty As DependencyProperty = DependencyProperty.Register("Fill", GetType(Media.Brush), GetType(Shape), Nothing)
        Public Shared ReadOnly StrokeProperty As DependencyProperty = DependencyProperty.Register("Stroke", GetType(Media.Brush), GetType(Shape), Nothing)

        Public Property Fill As Media.Brush
            Get
                Return CType(GetValue(FillProperty), Media.Brush)
            End Get
            Set(value As Media.Brush)
                SetValue(FillProperty, value)
            End Set
        End Property

        Public Property Stroke As Media.Brush
            Get
                Return CType(GetValue(StrokeProperty), Media.Brush)
            End Get
            Set(value As Media.Brush)
                SetValue(StrokeProperty, value)
            End Set
        End Property

        Public Property StrokeThickness As Double = 1
    End Class

    Public Class Rectangle
        Inherits Shape
    End Class

    Public Class Ellipse
        Inherits Shape
    End Class

End Namespace
