' Stand-in for Silverlight's System.Windows dependency property system (not the real Silverlight); only what this program uses.
Imports System.Collections.Generic

Namespace System.Windows

    Public Delegate Sub PropertyChangedCallback(d As DependencyObject, e As DependencyPropertyChangedEventArgs)

    Public Class DependencyPropertyChangedEventArgs
        Inherits EventArgs

        Private ReadOnly _property As DependencyProperty
        Private ReadOnly _oldValue As Object
        Private ReadOnly _newValue As Object

        Public Sub New([property] As DependencyProperty, oldValue As Object, newValue As Object)
            _property = [property]
            _oldValue = oldValue
            _newValue = newValue
        End Sub

        Public ReadOnly Property [Property] As DependencyProperty
            Get
                Return _property
            End Get
        End Property

        Public ReadOnly Property OldValue As Object
            Get
                Return _oldValue
            End Get
        End Property

        Public ReadOnly Property NewValue As Object
            Get
                Return _newValue
            End Get
        End Property
    End Class

    Public Class PropertyMetadata
        Private ReadOnly _defaultValue As Object
        Private ReadOnly _callback As PropertyChangedCallback

        Public Sub New(defaultValue As Object)
            _defaultValue = defaultValue
        End Sub

        Public Sub New(defaultValue As Object, propertyChangedCallback As PropertyChangedCallback)
            _defaultValue = defaultValue
            _callback = propertyChangedCallback
        End Sub

        Public ReadOnly Property DefaultValue As Object
            Get
                Return _defaultValue
            End Get
        End Property

        Public ReadOnly Property PropertyChangedCallback As PropertyChangedCallback
            Get
                Return _callback
            End Get
        End Property
    End Class

    Public Class DependencyProperty
        ' Registered properties by owner type and name; registering a name twice for one owner throws, as in Silverlight.
        Private Shared ReadOnly Registered As New Dictionary(Of Type, Dictionary(Of String, DependencyProperty))

        Private ReadOnly _name As String
        Private ReadOnly _propertyType As Type
        Private ReadOnly _ownerType As Type
        Private ReadOnly _metadata As PropertyMetadata

        Private Sub New(name As String, propertyType As Type, ownerType As Type, metadata As PropertyMetadata)
            _name = name
            _propertyType = propertyType
            _ownerType = ownerType
            _metadata = metadata
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property PropertyType As Type
            Get
                Return _propertyType
            End Get
        End Property

        Public ReadOnly Property OwnerType As Type
            Get
                Return _ownerType
            End Get
        End Property

        Public ReadOnly Property Metadata As PropertyMetadata
            Get
                Return _metadata
            End Get
        End Property

        ''' <summary>The value a property has where nothing set it: the metadata's default, else the type's default.</summary>
        Friend Function DefaultValue() As Object
            If _metadata IsNot Nothing AndAlso _metadata.DefaultValue IsNot Nothing Then Return _metadata.DefaultValue
            If _propertyType.IsValueType AndAlso Nullable.GetUnderlyingType(_propertyType) Is Nothing Then
                Return Activator.CreateInstance(_propertyType)
            End If
            Return Nothing
        End Function

        Public Shared Function Register(name As String, propertyType As Type, ownerType As Type, typeMetadata As PropertyMetadata) As DependencyProperty
            Dim dp As New DependencyProperty(name, propertyType, ownerType, typeMetadata)
            SyncLock Registered
                Dim byName As Dictionary(Of String, DependencyProperty) = Nothing
                If Not Registered.TryGetValue(ownerType, byName) Then
                    byName = New Dictionary(Of String, DependencyProperty)
                    Registered.Add(ownerType, byName)
                End If
                If byName.ContainsKey(name) Then Throw New ArgumentException("The property " & name & " is already registered on " & ownerType.Name & ".")
                byName(name) = dp
            End SyncLock
            Return dp
        End Function

        Public Shared Function RegisterAttached(name As String, propertyType As Type, ownerType As Type, defaultMetadata As PropertyMetadata) As DependencyProperty
            Return Register(name, propertyType, ownerType, defaultMetadata)
        End Function

        ''' <summary>The property of that name registered on the type or one of its base types; Nothing if none.</summary>
        Public Shared Function Find(type As Type, name As String) As DependencyProperty
            Dim t As Type = type
            While t IsNot Nothing
                ' The owner's shared fields register its properties; make sure they have run.
                Global.System.Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(t.TypeHandle)
                SyncLock Registered
                    Dim byName As Dictionary(Of String, DependencyProperty) = Nothing
                    Dim dp As DependencyProperty = Nothing
                    If Registered.TryGetValue(t, byName) AndAlso byName.TryGetValue(name, dp) Then Return dp
                End SyncLock
                t = t.BaseType
            End While
            Return Nothing
        End Function
    End Class

    Public Class DependencyObject
        ''' <summary>
        ''' Only local values are kept, and below them the property's default; Silverlight's value
        ''' precedence layers such as styles, animations and bindings are not modelled in this stub.
        ''' </summary>
        Private ReadOnly _values As New Dictionary(Of DependencyProperty, Object)

        ''' <summary>Raised after a property's value changed (after the metadata's callback).</summary>
        Public Event ValueChanged As EventHandler(Of DependencyPropertyChangedEventArgs)

        Public Function GetValue(dp As DependencyProperty) As Object
            Dim value As Object = Nothing
            If _values.TryGetValue(dp, value) Then Return value
            Return GetUnsetValue(dp)
        End Function

        ''' <summary>The value where no local value is set; FrameworkElement inherits DataContext here.</summary>
        Friend Overridable Function GetUnsetValue(dp As DependencyProperty) As Object
            Return dp.DefaultValue()
        End Function

        Friend Function HasLocalValue(dp As DependencyProperty) As Boolean
            Return _values.ContainsKey(dp)
        End Function

        ''' <summary>
        ''' No thread check is made here or in GetValue, so any thread can read or write a value.
        ''' Silverlight throws an UnauthorizedAccessException when a dependency object is used off
        ''' the UI thread.
        ''' </summary>
        Public Sub SetValue(dp As DependencyProperty, value As Object)
            Dim oldValue As Object = GetValue(dp)
            _values(dp) = value
            Changed(dp, oldValue)
        End Sub

        Public Sub ClearValue(dp As DependencyProperty)
            Dim oldValue As Object = GetValue(dp)
            _values.Remove(dp)
            Changed(dp, oldValue)
        End Sub

        Private Sub Changed(dp As DependencyProperty, oldValue As Object)
            Dim newValue As Object = GetValue(dp)
            If Object.Equals(oldValue, newValue) Then Return
            Dim e As New DependencyPropertyChangedEventArgs(dp, oldValue, newValue)
            If dp.Metadata IsNot Nothing AndAlso dp.Metadata.PropertyChangedCallback IsNot Nothing Then
                dp.Metadata.PropertyChangedCallback.Invoke(Me, e)
            End If
            ' Silverlight's DependencyObject has no public change event like this one. There, only
            ' the metadata's callback reports the change.
            RaiseEvent ValueChanged(Me, e)
        End Sub

        ''' <summary>Raises the change for a value that changed without a local set (an inherited DataContext).</summary>
        Friend Sub RaiseInheritedChange(dp As DependencyProperty, oldValue As Object)
            Changed(dp, oldValue)
        End Sub
    End Class

End Namespace
