' Stand-in for Silverlight's System.Windows element base classes (UIElement, FrameworkElement) and basic types (not the real Silverlight); only what this program uses.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows.Input
Imports System.Windows.Media

Namespace System.Windows

    Public Structure Point
        Public Sub New(x As Double, y As Double)
            Me.X = x
            Me.Y = y
        End Sub

        Public Property X As Double
        Public Property Y As Double
    End Structure

    Public Structure Size
        Public Sub New(width As Double, height As Double)
            Me.Width = width
            Me.Height = height
        End Sub

        Public Property Width As Double
        Public Property Height As Double
    End Structure

    Public Structure Rect
        Public Sub New(x As Double, y As Double, width As Double, height As Double)
            Me.X = x
            Me.Y = y
            Me.Width = width
            Me.Height = height
        End Sub

        Public Property X As Double
        Public Property Y As Double
        Public Property Width As Double
        Public Property Height As Double

        Public ReadOnly Property Right As Double
            Get
                Return X + Width
            End Get
        End Property

        Public ReadOnly Property Bottom As Double
            Get
                Return Y + Height
            End Get
        End Property
    End Structure

    Public Enum Visibility
        Visible
        Collapsed
    End Enum

    Public Class RoutedEventArgs
        Inherits EventArgs

        Public Property OriginalSource As Object
    End Class

    Public Delegate Sub RoutedEventHandler(sender As Object, e As RoutedEventArgs)

    Public Class RoutedPropertyChangedEventArgs(Of T)
        Inherits RoutedEventArgs

        Private ReadOnly _oldValue As T
        Private ReadOnly _newValue As T

        Public Sub New(oldValue As T, newValue As T)
            _oldValue = oldValue
            _newValue = newValue
        End Sub

        Public ReadOnly Property OldValue As T
            Get
                Return _oldValue
            End Get
        End Property

        Public ReadOnly Property NewValue As T
            Get
                Return _newValue
            End Get
        End Property
    End Class

    Public Delegate Sub RoutedPropertyChangedEventHandler(Of T)(sender As Object, e As RoutedPropertyChangedEventArgs(Of T))

    ''' <summary>A template as XAML declares it; LoadContent builds its content anew each time.</summary>
    Public Class DataTemplate
        Inherits DependencyObject

        Friend Property Builder As Func(Of DependencyObject)

        Public Function LoadContent() As DependencyObject
            Return If(Builder Is Nothing, Nothing, Builder.Invoke())
        End Function
    End Class

    ''' <summary>A style as XAML declares it, for elements of its target type.</summary>
    Public Class Style
        Inherits DependencyObject

        Public Property TargetType As Type
    End Class

    Public MustInherit Class UIElement
        Inherits DependencyObject

        Public Shared ReadOnly VisibilityProperty As DependencyProperty = DependencyProperty.Register("Visibility", GetType(Visibility), GetType(UIElement), New PropertyMetadata(Visibility.Visible))
        Public Shared ReadOnly ClipProperty As DependencyProperty = DependencyProperty.Register("Clip", GetType(Geometry), GetType(UIElement), Nothing)

        Public Event MouseEnter As MouseEventHandler
        Public Event MouseMove As MouseEventHandler

        Public Property Visibility As Visibility
            Get
                Return CType(GetValue(VisibilityProperty), Visibility)
            End Get
            Set(value As Visibility)
                SetValue(VisibilityProperty, value)
            End Set
        End Property

        Public Property Clip As Geometry
            Get
                Return CType(GetValue(ClipProperty), Geometry)
            End Get
            Set(value As Geometry)
                SetValue(ClipProperty, value)
            End Set
        End Property

        ''' <summary>The mouse entering the element, as a user's mouse would.</summary>
        Public Sub RaiseMouseEnter()
            RaiseEvent MouseEnter(Me, New MouseEventArgs(New Point(0, 0)) With {.OriginalSource = Me})
        End Sub

        ''' <summary>The mouse moving to that position over the element, as a user's mouse would.</summary>
        Public Sub RaiseMouseMove(position As Point)
            RaiseEvent MouseMove(Me, New MouseEventArgs(position) With {.OriginalSource = Me})
        End Sub
    End Class

    Public Class FrameworkElement
        Inherits UIElement

        Public Shared ReadOnly WidthProperty As DependencyProperty = DependencyProperty.Register("Width", GetType(Double), GetType(FrameworkElement), New PropertyMetadata(Double.NaN))
        Public Shared ReadOnly HeightProperty As DependencyProperty = DependencyProperty.Register("Height", GetType(Double), GetType(FrameworkElement), New PropertyMetadata(Double.NaN))
        Public Shared ReadOnly TagProperty As DependencyProperty = DependencyProperty.Register("Tag", GetType(Object), GetType(FrameworkElement), Nothing)
        Public Shared ReadOnly DataContextProperty As DependencyProperty = DependencyProperty.Register("DataContext", GetType(Object), GetType(FrameworkElement), New PropertyMetadata(Nothing, AddressOf OnDataContextChanged))

        Private _parent As DependencyObject
        Private _resources As ResourceDictionary
        Private _nameScope As Dictionary(Of String, Object)
        Private _isLoaded As Boolean

        Public Event Loaded As RoutedEventHandler
        Public Event Unloaded As RoutedEventHandler
        ''' <summary>Raised on the element and on its descendants whose effective DataContext changed.</summary>
        Public Event DataContextChanged As EventHandler(Of DependencyPropertyChangedEventArgs)

        Public Property Name As String = ""

        Public Property Style As Style

        Public Property Tag As Object
            Get
                Return GetValue(TagProperty)
            End Get
            Set(value As Object)
                SetValue(TagProperty, value)
            End Set
        End Property

        Public Property Width As Double
            Get
                Return CDbl(GetValue(WidthProperty))
            End Get
            Set(value As Double)
                SetValue(WidthProperty, value)
            End Set
        End Property

        Public Property Height As Double
            Get
                Return CDbl(GetValue(HeightProperty))
            End Get
            Set(value As Double)
                SetValue(HeightProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' The set width; without one, an element fills the element that holds it, and the root visual the
        ''' plug-in (no other layout runs here). 0 outside the tree.
        ''' </summary>
        Public ReadOnly Property ActualWidth As Double
            Get
                If Not Double.IsNaN(Width) Then Return Width
                If TypeOf _parent Is FrameworkElement Then Return CType(_parent, FrameworkElement).ActualWidth
                Return If(IsRootVisual(), Application.Current.HostSize.Width, 0)
            End Get
        End Property

        Public ReadOnly Property ActualHeight As Double
            Get
                If Not Double.IsNaN(Height) Then Return Height
                If TypeOf _parent Is FrameworkElement Then Return CType(_parent, FrameworkElement).ActualHeight
                Return If(IsRootVisual(), Application.Current.HostSize.Height, 0)
            End Get
        End Property

        Private Function IsRootVisual() As Boolean
            Return Application.Current IsNot Nothing AndAlso Application.Current.RootVisual Is Me
        End Function

        Public ReadOnly Property Parent As DependencyObject
            Get
                Return _parent
            End Get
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

        ''' <summary>The local DataContext, or else the parent's.</summary>
        Public Property DataContext As Object
            Get
                Return GetValue(DataContextProperty)
            End Get
            Set(value As Object)
                SetValue(DataContextProperty, value)
            End Set
        End Property

        Public ReadOnly Property IsLoaded As Boolean
            Get
                Return _isLoaded
            End Get
        End Property

        Friend Overrides Function GetUnsetValue(dp As DependencyProperty) As Object
            If dp Is DataContextProperty Then
                Dim parentElement = TryCast(_parent, FrameworkElement)
                If parentElement IsNot Nothing Then Return parentElement.DataContext
            End If
            Return MyBase.GetUnsetValue(dp)
        End Function

        Private Shared Sub OnDataContextChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim element = CType(d, FrameworkElement)
            element.RaiseDataContextChanged(e)
            For Each child In element.ChildFrameworkElements()
                If Not child.HasLocalValue(DataContextProperty) Then child.RaiseInheritedChange(DataContextProperty, e.OldValue)
            Next
        End Sub

        Private Sub RaiseDataContextChanged(e As DependencyPropertyChangedEventArgs)
            RaiseEvent DataContextChanged(Me, e)
        End Sub

        ''' <summary>The children for walking the tree: panel children, content, child, items.</summary>
        Public Overridable Function GetChildElements() As IEnumerable(Of Object)
            Return New Object() {}
        End Function

        Private Function ChildFrameworkElements() As List(Of FrameworkElement)
            Return GetChildElements().OfType(Of FrameworkElement)().Where(Function(c) c.Parent Is Me).ToList()
        End Function

        ''' <summary>The name scope this element holds (the root a XAML file filled); the loader registers names here.</summary>
        Public Sub RegisterName(name As String, scopedElement As Object)
            If _nameScope Is Nothing Then _nameScope = New Dictionary(Of String, Object)
            _nameScope(name) = scopedElement
        End Sub

        ''' <summary>Looks the name up in the nearest name scope at or above this element.</summary>
        Public Function FindName(name As String) As Object
            Dim element As FrameworkElement = Me
            While element IsNot Nothing
                If element._nameScope IsNot Nothing Then
                    Dim found As Object = Nothing
                    element._nameScope.TryGetValue(name, found)
                    Return found
                End If
                element = TryCast(element._parent, FrameworkElement)
            End While
            Return Nothing
        End Function

        ''' <summary>Makes the container the element's parent; the element enters the tree if the container is shown.</summary>
        Friend Sub Attach(child As Object)
            Dim element = TryCast(child, FrameworkElement)
            If element Is Nothing Then Return
            Dim oldDataContext As Object = element.DataContext
            element._parent = Me
            If Not element.HasLocalValue(DataContextProperty) Then element.RaiseInheritedChange(DataContextProperty, oldDataContext)
            If _isLoaded Then element.EnterTree()
        End Sub

        ''' <summary>Takes the element out of the container; it leaves the tree.</summary>
        Friend Sub Detach(child As Object)
            Dim element = TryCast(child, FrameworkElement)
            If element Is Nothing OrElse element._parent IsNot Me Then Return
            element.LeaveTree()
            Dim oldDataContext As Object = element.DataContext
            element._parent = Nothing
            If Not element.HasLocalValue(DataContextProperty) Then element.RaiseInheritedChange(DataContextProperty, oldDataContext)
        End Sub

        ''' <summary>Raises Loaded here, then in the children (parents before children).</summary>
        Friend Sub EnterTree()
            If _isLoaded Then Return
            _isLoaded = True
            RaiseEvent Loaded(Me, New RoutedEventArgs With {.OriginalSource = Me})
            For Each child In ChildFrameworkElements()
                If _isLoaded AndAlso child.Parent Is Me Then child.EnterTree()
            Next
        End Sub

        ''' <summary>Raises Unloaded here, then in the children.</summary>
        Friend Sub LeaveTree()
            If Not _isLoaded Then Return
            _isLoaded = False
            RaiseEvent Unloaded(Me, New RoutedEventArgs With {.OriginalSource = Me})
            For Each child In ChildFrameworkElements()
                child.LeaveTree()
            Next
        End Sub
    End Class

End Namespace
