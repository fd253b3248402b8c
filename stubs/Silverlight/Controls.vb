' Stand-in for Silverlight's System.Windows.Controls and Controls.Primitives core controls (panels, content, items, buttons, text) (not the real Silverlight); only what this program uses.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Linq
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media

Namespace System.Windows.Controls

    ''' <summary>A panel's children; adding makes the panel their parent, removing takes them out of the tree.</summary>
    Public Class UIElementCollection
        Inherits Collection(Of UIElement)

        Private ReadOnly _owner As FrameworkElement

        Friend Sub New(owner As FrameworkElement)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As UIElement)
            MyBase.InsertItem(index, item)
            _owner.Attach(item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As UIElement)
            Dim old As UIElement = Me(index)
            MyBase.SetItem(index, item)
            _owner.Detach(old)
            _owner.Attach(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim old As UIElement = Me(index)
            MyBase.RemoveItem(index)
            _owner.Detach(old)
        End Sub

        Protected Overrides Sub ClearItems()
            Dim olds As List(Of UIElement) = Me.ToList()
            MyBase.ClearItems()
            For Each old In olds
                _owner.Detach(old)
            Next
        End Sub
    End Class

    ''' <summary>An items control's items; element items get the control as parent.</summary>
    Public Class ItemCollection
        Inherits Collection(Of Object)

        Private ReadOnly _owner As ItemsControl

        Friend Sub New(owner As ItemsControl)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Object)
            MyBase.InsertItem(index, item)
            _owner.Attach(item)
            _owner.Generate(index, item)
            TryCast(_owner, Selector)?.OnItemsChanged()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As Object)
            Dim old As Object = Me(index)
            MyBase.SetItem(index, item)
            _owner.Detach(old)
            _owner.Attach(item)
            _owner.Ungenerate(index)
            _owner.Generate(index, item)
            TryCast(_owner, Selector)?.OnItemsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim old As Object = Me(index)
            MyBase.RemoveItem(index)
            _owner.Detach(old)
            _owner.Ungenerate(index)
            TryCast(_owner, Selector)?.OnItemsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            Dim olds As List(Of Object) = Me.ToList()
            MyBase.ClearItems()
            For Each old In olds
                _owner.Detach(old)
            Next
            _owner.UngenerateAll()
            TryCast(_owner, Selector)?.OnItemsChanged()
        End Sub
    End Class

    Public MustInherit Class Panel
        Inherits FrameworkElement

        Public Shared ReadOnly BackgroundProperty As DependencyProperty = DependencyProperty.Register("Background", GetType(Brush), GetType(Panel), Nothing)

        Private ReadOnly _children As UIElementCollection

        Protected Sub New()
            _children = New UIElementCollection(Me)
        End Sub

        Public ReadOnly Property Children As UIElementCollection
            Get
                Return _children
            End Get
        End Property

        Public Property Background As Brush
            Get
                Return CType(GetValue(BackgroundProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(BackgroundProperty, value)
            End Set
        End Property

        Public Overrides Function GetChildElements() As IEnumerable(Of Object)
            Return _children.Cast(Of Object)()
        End Function
    End Class

    Public Class RowDefinition
        Inherits DependencyObject
    End Class

    Public Class ColumnDefinition
        Inherits DependencyObject
    End Class

    Public Class RowDefinitionCollection
        Inherits Collection(Of RowDefinition)
    End Class

    Public Class ColumnDefinitionCollection
        Inherits Collection(Of ColumnDefinition)
    End Class

    Public Class Grid
        Inherits Panel

        Public ReadOnly Property RowDefinitions As New RowDefinitionCollection
        Public ReadOnly Property ColumnDefinitions As New ColumnDefinitionCollection
    End Class

    Public Class StackPanel
        Inherits Panel
    End Class

    Public Class Canvas
        Inherits Panel

        Public Shared ReadOnly LeftProperty As DependencyProperty = DependencyProperty.RegisterAttached("Left", GetType(Double), GetType(Canvas), New PropertyMetadata(0.0))
        Public Shared ReadOnly TopProperty As DependencyProperty = DependencyProperty.RegisterAttached("Top", GetType(Double), GetType(Canvas), New PropertyMetadata(0.0))

        Public Shared Function GetLeft(element As UIElement) As Double
            Return CDbl(element.GetValue(LeftProperty))
        End Function

        Public Shared Sub SetLeft(element As UIElement, length As Double)
            element.SetValue(LeftProperty, length)
        End Sub

        Public Shared Function GetTop(element As UIElement) As Double
            Return CDbl(element.GetValue(TopProperty))
        End Function

        Public Shared Sub SetTop(element As UIElement, length As Double)
            element.SetValue(TopProperty, length)
        End Sub
    End Class

    Public Class Border
        Inherits FrameworkElement

        Public Shared ReadOnly ChildProperty As DependencyProperty = DependencyProperty.Register("Child", GetType(UIElement), GetType(Border), New PropertyMetadata(Nothing, AddressOf OnChildChanged))
        Public Shared ReadOnly BackgroundProperty As DependencyProperty = DependencyProperty.Register("Background", GetType(Brush), GetType(Border), Nothing)

        Public Property Child As UIElement
            Get
                Return CType(GetValue(ChildProperty), UIElement)
            End Get
            Set(value As UIElement)
                SetValue(ChildProperty, value)
            End Set
        End Property

        Public Property Background As Brush
            Get
                Return CType(GetValue(BackgroundProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(BackgroundProperty, value)
            End Set
        End Property

        Private Shared Sub OnChildChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim border = CType(d, Border)
            border.Detach(e.OldValue)
            border.Attach(e.NewValue)
        End Sub

        Public Overrides Function GetChildElements() As IEnumerable(Of Object)
            Return If(Child Is Nothing, New Object() {}, New Object() {Child})
        End Function
    End Class

    Public Class TextBlock
        Inherits FrameworkElement

        Public Shared ReadOnly TextProperty As DependencyProperty = DependencyProperty.Register("Text", GetType(String), GetType(TextBlock), New PropertyMetadata(""))
        Public Shared ReadOnly ForegroundProperty As DependencyProperty = DependencyProperty.Register("Foreground", GetType(Brush), GetType(TextBlock), Nothing)

        Public Property Text As String
            Get
                Return CStr(GetValue(TextProperty))
            End Get
            Set(value As String)
                SetValue(TextProperty, value)
            End Set
        End Property

        Public Property Foreground As Brush
            Get
                Return CType(GetValue(ForegroundProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(ForegroundProperty, value)
            End Set
        End Property
    End Class

    Public Class Image
        Inherits FrameworkElement

        Public Shared ReadOnly SourceProperty As DependencyProperty = DependencyProperty.Register("Source", GetType(ImageSource), GetType(Image), Nothing)

        Public Property Source As ImageSource
            Get
                Return CType(GetValue(SourceProperty), ImageSource)
            End Get
            Set(value As ImageSource)
                SetValue(SourceProperty, value)
            End Set
        End Property
    End Class

    Public Class Control
        Inherits FrameworkElement

        ''' <summary>
        ''' IsEnabled here is a plain value that defaults to True and is never affected by any
        ''' parent. In Silverlight, a control placed inside a disabled control also reports
        ''' IsEnabled as False, and this stub does not do that.
        ''' </summary>
        Public Shared ReadOnly IsEnabledProperty As DependencyProperty = DependencyProperty.Register("IsEnabled", GetType(Boolean), GetType(Control), New PropertyMetadata(True))
        Public Shared ReadOnly BackgroundProperty As DependencyProperty = DependencyProperty.Register("Background", GetType(Brush), GetType(Control), Nothing)
        Public Shared ReadOnly ForegroundProperty As DependencyProperty = DependencyProperty.Register("Foreground", GetType(Brush), GetType(Control), Nothing)
        Public Shared ReadOnly BorderBrushProperty As DependencyProperty = DependencyProperty.Register("BorderBrush", GetType(Brush), GetType(Control), Nothing)

        Public Property IsEnabled As Boolean
            Get
                Return CBool(GetValue(IsEnabledProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsEnabledProperty, value)
            End Set
        End Property

        Public Property Background As Brush
            Get
                Return CType(GetValue(BackgroundProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(BackgroundProperty, value)
            End Set
        End Property

        Public Property Foreground As Brush
            Get
                Return CType(GetValue(ForegroundProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(ForegroundProperty, value)
            End Set
        End Property

        Public Property BorderBrush As Brush
            Get
                Return CType(GetValue(BorderBrushProperty), Brush)
            End Get
            Set(value As Brush)
                SetValue(BorderBrushProperty, value)
            End Set
        End Property
    End Class

    Public Class UserControl
        Inherits Control

        Public Shared ReadOnly ContentProperty As DependencyProperty = DependencyProperty.Register("Content", GetType(UIElement), GetType(UserControl), New PropertyMetadata(Nothing, AddressOf OnContentChanged))

        Public Property Content As UIElement
            Get
                Return CType(GetValue(ContentProperty), UIElement)
            End Get
            Set(value As UIElement)
                SetValue(ContentProperty, value)
            End Set
        End Property

        Private Shared Sub OnContentChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim owner = CType(d, UserControl)
            owner.Detach(e.OldValue)
            owner.Attach(e.NewValue)
        End Sub

        Public Overrides Function GetChildElements() As IEnumerable(Of Object)
            Return If(Content Is Nothing, New Object() {}, New Object() {Content})
        End Function
    End Class

    Public Class ContentControl
        Inherits Control

        Public Shared ReadOnly ContentProperty As DependencyProperty = DependencyProperty.Register("Content", GetType(Object), GetType(ContentControl), New PropertyMetadata(Nothing, AddressOf OnContentChanged))

        Public Property Content As Object
            Get
                Return GetValue(ContentProperty)
            End Get
            Set(value As Object)
                SetValue(ContentProperty, value)
            End Set
        End Property

        Private Shared Sub OnContentChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim owner = CType(d, ContentControl)
            owner.Detach(e.OldValue)
            owner.Attach(e.NewValue)
        End Sub

        Public Overrides Function GetChildElements() As IEnumerable(Of Object)
            Return If(Content Is Nothing, New Object() {}, New Object() {Content})
        End Function
    End Class

    Public Class ItemsControl
        Inherits Control

        Public Shared ReadOnly ItemsSourceProperty As DependencyProperty = DependencyProperty.Register("ItemsSource", GetType(IEnumerable), GetType(ItemsControl), New PropertyMetadata(Nothing, AddressOf OnItemsSourceChanged))

        Private ReadOnly _items As ItemCollection
        Private ReadOnly _generated As New List(Of Object)
        Private _itemTemplate As DataTemplate

        Public Sub New()
            _items = New ItemCollection(Me)
        End Sub

        ''' <summary>
        ''' Items stays writable here even while ItemsSource is set, and direct changes simply sit
        ''' beside the copied source items. Silverlight's ItemsControl throws
        ''' InvalidOperationException when Items is modified while ItemsSource is in use.
        ''' </summary>
        Public ReadOnly Property Items As ItemCollection
            Get
                Return _items
            End Get
        End Property

        ''' <summary>Setting it fills Items from the sequence; a sequence that reports changes fills them again on each change.</summary>
        Public Property ItemsSource As IEnumerable
            Get
                Return CType(GetValue(ItemsSourceProperty), IEnumerable)
            End Get
            Set(value As IEnumerable)
                SetValue(ItemsSourceProperty, value)
            End Set
        End Property

        Public Property ItemTemplate As DataTemplate
            Get
                Return _itemTemplate
            End Get
            Set(value As DataTemplate)
                UngenerateAll()
                _itemTemplate = value
                For i = 0 To _items.Count - 1
                    Generate(i, _items(i))
                Next
            End Set
        End Property

        ''' <summary>With an ItemTemplate, builds it for the item at that index, with the item as its DataContext.</summary>
        Friend Sub Generate(index As Integer, item As Object)
            If _itemTemplate Is Nothing Then Return
            Dim element = CType(_itemTemplate.LoadContent(), FrameworkElement)
            element.DataContext = item
            _generated.Insert(index, element)
            Attach(element)
        End Sub

        Friend Sub Ungenerate(index As Integer)
            If _itemTemplate Is Nothing Then Return
            Detach(_generated(index))
            _generated.RemoveAt(index)
        End Sub

        Friend Sub UngenerateAll()
            For i = _generated.Count - 1 To 0 Step -1
                Ungenerate(i)
            Next
        End Sub

        Private Shared Sub OnItemsSourceChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim owner = CType(d, ItemsControl)
            Dim oldNotifier = TryCast(e.OldValue, INotifyCollectionChanged)
            If oldNotifier IsNot Nothing Then RemoveHandler oldNotifier.CollectionChanged, AddressOf owner.SourceCollectionChanged
            Dim newNotifier = TryCast(e.NewValue, INotifyCollectionChanged)
            If newNotifier IsNot Nothing Then AddHandler newNotifier.CollectionChanged, AddressOf owner.SourceCollectionChanged
            owner.FillFromSource()
        End Sub

        Private Sub SourceCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            FillFromSource()
        End Sub

        Private Sub FillFromSource()
            ' Every change the source reports rebuilds Items from scratch by clearing and then
            ' re-adding. On a Selector, the clear runs OnItemsChanged with the selected item gone,
            ' so even adding one element to an observable source clears the selection and raises
            ' SelectionChanged. Silverlight applies such changes one by one and keeps the
            ' selection when the selected item stays in the collection.
            _items.Clear()
            If ItemsSource Is Nothing Then Return
            For Each item In ItemsSource
                _items.Add(item)
            Next
        End Sub

        ''' <summary>What the items control shows: the items, or what their template built.</summary>
        Public Overrides Function GetChildElements() As IEnumerable(Of Object)
            ' No item containers are made here. A ListBox or ComboBox shows its raw items, or the
            ' elements its ItemTemplate built, as direct children. Silverlight wraps each item
            ' that is not already a container in a generated item container such as ListBoxItem,
            ' and applies the template inside that container.
            Return If(_itemTemplate Is Nothing, _items, _generated)
        End Function
    End Class

    Public Class SelectionChangedEventArgs
        Inherits RoutedEventArgs

        Private ReadOnly _removedItems As IList
        Private ReadOnly _addedItems As IList

        Public Sub New(removedItems As IList, addedItems As IList)
            _removedItems = removedItems
            _addedItems = addedItems
        End Sub

        Public ReadOnly Property AddedItems As IList
            Get
                Return _addedItems
            End Get
        End Property

        Public ReadOnly Property RemovedItems As IList
            Get
                Return _removedItems
            End Get
        End Property
    End Class

    Public Delegate Sub SelectionChangedEventHandler(sender As Object, e As SelectionChangedEventArgs)

    Public Class ListBox
        Inherits Selector
    End Class

    Public Class ListBoxItem
        Inherits ContentControl
    End Class

    Public Class ComboBox
        Inherits Selector
    End Class

    Public Class ComboBoxItem
        Inherits ListBoxItem
    End Class

    Public Class Button
        Inherits ButtonBase
    End Class

    Public Class CheckBox
        Inherits ToggleButton
    End Class

    Public Class RadioButton
        Inherits ToggleButton

        Public Property GroupName As String = ""

        ''' <summary>A click checks a radio button; it does not uncheck it.</summary>
        Protected Overrides Sub OnToggle()
            IsChecked = True
        End Sub

        ''' <summary>Unchecks the others of its group (same GroupName in the same tree, or same parent when it has none), then raises Checked.</summary>
        Protected Overrides Sub OnChecked(e As RoutedEventArgs)
            Dim root As FrameworkElement = Me
            While TypeOf root.Parent Is FrameworkElement
                root = CType(root.Parent, FrameworkElement)
            End While
            For Each other In Descendants(root).OfType(Of RadioButton)().ToList()
                If other IsNot Me AndAlso other.IsChecked = True AndAlso InGroup(other) Then other.IsChecked = False
            Next
            MyBase.OnChecked(e)
        End Sub

        Private Function InGroup(other As RadioButton) As Boolean
            If String.IsNullOrEmpty(GroupName) Then
                Return String.IsNullOrEmpty(other.GroupName) AndAlso other.Parent Is Parent
            End If
            Return other.GroupName = GroupName
        End Function

        Private Shared Iterator Function Descendants(element As FrameworkElement) As IEnumerable(Of FrameworkElement)
            For Each child In element.GetChildElements().OfType(Of FrameworkElement)().ToList()
                Yield child
                For Each below In Descendants(child)
                    Yield below
                Next
            Next
        End Function
    End Class

    Public Class TextBox
        Inherits Control

        Public Shared ReadOnly TextProperty As DependencyProperty = DependencyProperty.Register("Text", GetType(String), GetType(TextBox), New PropertyMetadata(""))

        Public Property Text As String
            Get
                Return CStr(GetValue(TextProperty))
            End Get
            Set(value As String)
                SetValue(TextProperty, value)
            End Set
        End Property
    End Class

    Public Class Slider
        Inherits RangeBase

        Public Sub New()
            Maximum = 10
        End Sub
    End Class

End Namespace

Namespace System.Windows.Controls.Primitives

    ''' <summary>Keeps SelectedIndex and SelectedItem in step and raises SelectionChanged when the selection changes.</summary>
    Public Class Selector
        Inherits ItemsControl

        Public Shared ReadOnly SelectedIndexProperty As DependencyProperty = DependencyProperty.Register("SelectedIndex", GetType(Integer), GetType(Selector), New PropertyMetadata(-1, AddressOf OnSelectedIndexChanged))
        Public Shared ReadOnly SelectedItemProperty As DependencyProperty = DependencyProperty.Register("SelectedItem", GetType(Object), GetType(Selector), New PropertyMetadata(Nothing, AddressOf OnSelectedItemChanged))

        Private _syncing As Boolean

        Public Event SelectionChanged As SelectionChangedEventHandler

        Public Property SelectedIndex As Integer
            Get
                Return CInt(GetValue(SelectedIndexProperty))
            End Get
            Set(value As Integer)
                SetValue(SelectedIndexProperty, value)
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Return GetValue(SelectedItemProperty)
            End Get
            Set(value As Object)
                SetValue(SelectedItemProperty, value)
            End Set
        End Property

        Private Shared Sub OnSelectedIndexChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim owner = CType(d, Selector)
            If owner._syncing Then Return
            Dim index = CInt(e.NewValue)
            If index < -1 OrElse index >= owner.Items.Count Then
                owner.SetSilently(SelectedIndexProperty, e.OldValue)
                Throw New ArgumentException("Value does not fall within the expected range.")
            End If
            owner.Select(If(index = -1, Nothing, owner.Items(index)), index, owner.SelectedItem)
        End Sub

        Private Shared Sub OnSelectedItemChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim owner = CType(d, Selector)
            If owner._syncing Then Return
            Dim index = If(e.NewValue Is Nothing, -1, owner.Items.IndexOf(e.NewValue))
            If e.NewValue IsNot Nothing AndAlso index < 0 Then
                ' Not one of the items: the selection stays as it was.
                owner.SetSilently(SelectedItemProperty, e.OldValue)
                Return
            End If
            owner.Select(e.NewValue, index, e.OldValue)
        End Sub

        Private Sub SetSilently(dp As DependencyProperty, value As Object)
            _syncing = True
            Try
                SetValue(dp, value)
            Finally
                _syncing = False
            End Try
        End Sub

        Private Sub [Select](item As Object, index As Integer, oldItem As Object)
            SetSilently(SelectedIndexProperty, index)
            SetSilently(SelectedItemProperty, item)
            Dim removed As IList = If(oldItem Is Nothing, New List(Of Object), New List(Of Object) From {oldItem})
            Dim added As IList = If(item Is Nothing, New List(Of Object), New List(Of Object) From {item})
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(removed, added) With {.OriginalSource = Me})
        End Sub

        ''' <summary>A removed selected item clears the selection; a moved one keeps it at its new index.</summary>
        Friend Sub OnItemsChanged()
            Dim item As Object = SelectedItem
            If item Is Nothing Then Return
            Dim index = Items.IndexOf(item)
            If index < 0 Then
                [Select](Nothing, -1, item)
            ElseIf index <> SelectedIndex Then
                SetSilently(SelectedIndexProperty, index)
            End If
        End Sub
    End Class

    Public Class ButtonBase
        Inherits ContentControl

        Public Event Click As RoutedEventHandler

        ''' <summary>A user's click: a disabled button ignores it.</summary>
        Public Sub RaiseClick()
            ' Silverlight's ButtonBase has no public method like this, because its clicks come
            ' from mouse or keyboard input. Here callers use it to simulate a click, which runs
            ' the overridable OnClick chain.
            If Not IsEnabled Then Return
            OnClick()
        End Sub

        Protected Overridable Sub OnClick()
            RaiseEvent Click(Me, New RoutedEventArgs With {.OriginalSource = Me})
        End Sub
    End Class

    Public Class ToggleButton
        Inherits ButtonBase

        Public Shared ReadOnly IsCheckedProperty As DependencyProperty = DependencyProperty.Register("IsChecked", GetType(Boolean?), GetType(ToggleButton), New PropertyMetadata(False, AddressOf OnIsCheckedChanged))

        Public Event Checked As RoutedEventHandler
        Public Event Unchecked As RoutedEventHandler

        Public Property IsChecked As Boolean?
            Get
                Return CType(GetValue(IsCheckedProperty), Boolean?)
            End Get
            Set(value As Boolean?)
                SetValue(IsCheckedProperty, value)
            End Set
        End Property

        Private Shared Sub OnIsCheckedChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim owner = CType(d, ToggleButton)
            Dim args As New RoutedEventArgs With {.OriginalSource = owner}
            Dim value = CType(e.NewValue, Boolean?)
            ' A null IsChecked raises no event here, because this stub has no Indeterminate event.
            ' Silverlight's ToggleButton raises Indeterminate when IsChecked becomes null.
            If value Is Nothing Then Return
            If value.Value Then
                owner.OnChecked(args)
            Else
                owner.OnUnchecked(args)
            End If
        End Sub

        Protected Overridable Sub OnChecked(e As RoutedEventArgs)
            RaiseEvent Checked(Me, e)
        End Sub

        Protected Overridable Sub OnUnchecked(e As RoutedEventArgs)
            RaiseEvent Unchecked(Me, e)
        End Sub

        ''' <summary>A click toggles the state, then raises Click.</summary>
        Protected Overrides Sub OnClick()
            OnToggle()
            MyBase.OnClick()
        End Sub

        Protected Overridable Sub OnToggle()
            ' There is no IsThreeState here, so a click moves True to False and both False and
            ' null to True, and a click never produces null. Silverlight's ToggleButton, with
            ' IsThreeState set, moves from True to null before returning to False.
            IsChecked = Not (IsChecked = True)
        End Sub
    End Class

    Public Class RangeBase
        Inherits Control

        Public Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Double), GetType(RangeBase), New PropertyMetadata(0.0, AddressOf OnValueChanged))

        Public Shadows Event ValueChanged As RoutedPropertyChangedEventHandler(Of Double)

        ''' <summary>
        ''' Minimum and Maximum are plain properties here. Setting them neither raises events nor
        ''' adjusts Value or each other.
        ''' </summary>
        Public Property Minimum As Double = 0
        Public Property Maximum As Double = 1

        Public Property Value As Double
            Get
                Return CDbl(GetValue(ValueProperty))
            End Get
            Set(value As Double)
                ' Value is stored exactly as given, even when it lies outside Minimum and Maximum.
                ' Silverlight's RangeBase coerces Value into that range, so a Slider set to 15
                ' with Maximum 10 reports 10 there but 15 here.
                SetValue(ValueProperty, value)
            End Set
        End Property

        Private Shared Sub OnValueChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim owner = CType(d, RangeBase)
            owner.RaiseValueChanged(CDbl(e.OldValue), CDbl(e.NewValue))
        End Sub

        Private Sub RaiseValueChanged(oldValue As Double, newValue As Double)
            RaiseEvent ValueChanged(Me, New RoutedPropertyChangedEventArgs(Of Double)(oldValue, newValue) With {.OriginalSource = Me})
        End Sub
    End Class

End Namespace
