' Stand-in for Silverlight's data binding (System.Windows.Data.Binding and its engine) (not the real Silverlight); only what this program uses.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection

Namespace System.Windows

    ''' <summary>
    ''' The path of a binding: property names separated by dots ("" or "." is the source itself).
    ''' </summary>
    Public Class PropertyPath
        Public Sub New(path As String)
            Me.Path = path
        End Sub

        Public ReadOnly Property Path As String
    End Class

End Namespace

Namespace System.Windows.Data

    Public Enum BindingMode
        OneWay
        TwoWay
        OneTime
    End Enum

    ''' <summary>
    ''' Describes a binding; BindingOperations.SetBinding (or the XAML loader for {Binding ...}) makes it work.
    ''' </summary>
    Public Class Binding
        Public Sub New()
        End Sub

        Public Sub New(path As String)
            Me.Path = New PropertyPath(path)
        End Sub

        Public Property Path As PropertyPath
        Public Property Mode As BindingMode = BindingMode.OneWay
        Public Property Converter As IValueConverter
        Public Property ElementName As String
    End Class

    Public NotInheritable Class BindingOperations
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Binds the target's dependency property to the binding's path on the target's effective DataContext.
        ''' </summary>
        Public Shared Sub SetBinding(target As DependencyObject, dp As DependencyProperty, binding As Binding)
            Dim expression As New BindingExpression(target, dp, binding)
            expression.Refresh()
        End Sub
    End Class

    ''' <summary>
    ''' One working binding: reads the source into the target, and for TwoWay writes the target's changes back.
    ''' </summary>
    Friend Class BindingExpression
        Private ReadOnly _target As DependencyObject
        Private ReadOnly _property As DependencyProperty
        Private ReadOnly _binding As Binding
        Private ReadOnly _names As String()
        Private _source As Object
        Private _updating As Boolean

        Friend Sub New(target As DependencyObject, dp As DependencyProperty, binding As Binding)
            _target = target
            _property = dp
            _binding = binding
            Dim path As String = If(binding.Path Is Nothing, "", binding.Path.Path)
            If path Is Nothing OrElse path.Trim() = "" OrElse path.Trim() = "." Then
                _names = New String() {}
            Else
                _names = path.Trim().Split("."c)
            End If
            Dim element = TryCast(target, FrameworkElement)
            If element IsNot Nothing Then
                AddHandler element.DataContextChanged, Sub(sender, e) Refresh()
                ' Entering a tree may give the element another inherited DataContext.
                AddHandler element.Loaded, Sub(sender, e)
                                               If element.DataContext IsNot _source Then Refresh()
                                           End Sub
            End If
            If binding.Mode = BindingMode.TwoWay Then
                AddHandler target.ValueChanged, AddressOf TargetValueChanged
            End If
        End Sub

        ''' <summary>
        ''' Takes the target's effective DataContext as the source, listens to it, and updates the target.
        ''' </summary>
        Friend Sub Refresh()
            Dim element = TryCast(_target, FrameworkElement)
            Dim newSource As Object = If(element Is Nothing, Nothing, element.DataContext)
            If newSource IsNot _source Then
                Listen(_source, False)
                _source = newSource
                If _binding.Mode <> BindingMode.OneTime Then Listen(_source, True)
            End If
            UpdateTarget()
        End Sub

        Private Sub Listen(source As Object, attach As Boolean)
            Dim notifier = TryCast(source, INotifyPropertyChanged)
            Dim dependencySource = TryCast(source, DependencyObject)
            If notifier IsNot Nothing Then
                If attach Then
                    AddHandler notifier.PropertyChanged, AddressOf SourcePropertyChanged
                Else
                    RemoveHandler notifier.PropertyChanged, AddressOf SourcePropertyChanged
                End If
            ElseIf dependencySource IsNot Nothing Then
                If attach Then
                    AddHandler dependencySource.ValueChanged, AddressOf SourceValueChanged
                Else
                    RemoveHandler dependencySource.ValueChanged, AddressOf SourceValueChanged
                End If
            End If
        End Sub

        Private Sub SourcePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            If String.IsNullOrEmpty(e.PropertyName) OrElse _names.Length = 0 OrElse e.PropertyName = _names(0) Then
                UpdateTarget()
            End If
        End Sub

        Private Sub SourceValueChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
            ' A dependency object source: re-read when the property the path starts with changed.
            If _names.Length = 0 OrElse e.Property.Name = _names(0) Then UpdateTarget()
        End Sub

        Private Sub UpdateTarget()
            If _updating OrElse _source Is Nothing Then Return
            ' Walk the path from the source; a missing property leaves the target as it is.
            Dim value As Object = _source
            For Each name In _names
                If value Is Nothing Then Return
                Dim pi = FindProperty(value.GetType(), name)
                If pi Is Nothing Then Return
                value = pi.GetValue(value)
            Next
            If _binding.Converter IsNot Nothing Then
                value = _binding.Converter.Convert(value, _property.PropertyType, Nothing, CultureInfo.CurrentCulture)
            End If
            Dim converted As Object = Nothing
            If Not TryConvert(value, _property.PropertyType, converted) Then Return
            _updating = True
            Try
                _target.SetValue(_property, converted)
            Finally
                _updating = False
            End Try
        End Sub

        Private Sub TargetValueChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
            If _updating OrElse e.Property IsNot _property OrElse _source Is Nothing OrElse _names.Length = 0 Then Return
            ' Find the object that holds the last property of the path.
            Dim owner As Object = _source
            For i = 0 To _names.Length - 2
                Dim link = FindProperty(owner.GetType(), _names(i))
                If link Is Nothing Then Return
                owner = link.GetValue(owner)
                If owner Is Nothing Then Return
            Next
            Dim pi = FindProperty(owner.GetType(), _names(_names.Length - 1))
            If pi Is Nothing OrElse Not pi.CanWrite Then Return
            Dim value As Object = _target.GetValue(_property)
            If _binding.Converter IsNot Nothing Then
                value = _binding.Converter.ConvertBack(value, pi.PropertyType, Nothing, CultureInfo.CurrentCulture)
            End If
            Dim converted As Object = Nothing
            If Not TryConvert(value, pi.PropertyType, converted) Then Return
            _updating = True
            Try
                pi.SetValue(owner, converted)
            Finally
                _updating = False
            End Try
        End Sub

        ''' <summary>
        ''' The public instance property of that name, the most derived one when a class shadows it.
        ''' </summary>
        Friend Shared Function FindProperty(type As Type, name As String) As PropertyInfo
            Dim t = type
            While t IsNot Nothing
                For Each pi In t.GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                    If pi.Name = name AndAlso pi.GetIndexParameters().Length = 0 Then Return pi
                Next
                t = t.BaseType
            End While
            Return Nothing
        End Function

        ''' <summary>
        ''' Converts a value between the types bindings meet: Date and Nullable(Of Date), Integer and Double,
        ''' Boolean and Nullable(Of Boolean), enums and numbers, anything to String.
        ''' </summary>
        Friend Shared Function TryConvert(value As Object, type As Type, ByRef result As Object) As Boolean
            Dim underlying = If(Nullable.GetUnderlyingType(type), type)
            If value Is Nothing Then
                result = Nothing
                Return Not type.IsValueType OrElse underlying IsNot type
            End If
            If underlying.IsInstanceOfType(value) Then
                result = value
                Return True
            End If
            Try
                If underlying.IsEnum Then
                    If TypeOf value Is String Then
                        result = [Enum].Parse(underlying, CStr(value), True)
                    Else
                        result = [Enum].ToObject(underlying, Convert.ToInt64(value))
                    End If
                ElseIf underlying Is GetType(String) Then
                    result = value.ToString()
                ElseIf TypeOf value Is [Enum] Then
                    result = Convert.ChangeType(Convert.ToInt64(value), underlying)
                ElseIf TypeOf value Is IConvertible Then
                    result = Convert.ChangeType(value, underlying, CultureInfo.CurrentCulture)
                Else
                    Return False
                End If
                Return True
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse
                                       TypeOf ex Is OverflowException OrElse TypeOf ex Is ArgumentException
                Return False
            End Try
        End Function
    End Class

End Namespace
