' Stand-in for the Blend interactivity classes (System.Windows.Interactivity, Microsoft.Expression.Interactivity) (not the real ones); only what this program uses.
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace System.Windows.Interactivity

    ''' <summary>
    ''' Holds each object's triggers; adding a trigger to an object's collection attaches it to that object.
    ''' </summary>
    Public NotInheritable Class Interaction
        Private Shared ReadOnly _triggers As New ConditionalWeakTable(Of DependencyObject, TriggerCollection)

        Private Sub New()
        End Sub

        Public Shared Function GetTriggers(obj As DependencyObject) As TriggerCollection
            Return _triggers.GetValue(obj, Function(owner) New TriggerCollection(owner))
        End Function
    End Class

    Public Class TriggerCollection
        Inherits Collection(Of TriggerBase)

        Private ReadOnly _owner As DependencyObject

        Friend Sub New(owner As DependencyObject)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As TriggerBase)
            MyBase.InsertItem(index, item)
            item.Attach(_owner)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Detach()
            MyBase.RemoveItem(index)
        End Sub
    End Class

    Public Class TriggerActionCollection
        Inherits Collection(Of TriggerAction)
    End Class

    ''' <summary>
    ''' A trigger runs its actions, in order, when it fires on the object it is attached to.
    ''' </summary>
    Public MustInherit Class TriggerBase
        Public ReadOnly Property Actions As New TriggerActionCollection
        Public Property AssociatedObject As DependencyObject

        Friend Overridable Sub Attach(obj As DependencyObject)
            AssociatedObject = obj
        End Sub

        Friend Overridable Sub Detach()
            AssociatedObject = Nothing
        End Sub

        Protected Sub InvokeActions(sender As Object, e As Object)
            For Each action In Actions.ToList()
                action.Invoke(AssociatedObject, sender, e)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Fires when the associated object raises the event named EventName (Loaded when not set).
    ''' </summary>
    Public Class EventTrigger
        Inherits TriggerBase

        Private _event As EventInfo
        Private _handler As [Delegate]

        Public Property EventName As String = "Loaded"

        Friend Overrides Sub Attach(obj As DependencyObject)
            MyBase.Attach(obj)
            _event = obj.GetType().GetEvent(EventName)
            If _event Is Nothing Then
                Throw New ArgumentException("EventTrigger: " & obj.GetType().Name & " has no event " & EventName)
            End If
            Dim handler = GetType(EventTrigger).GetMethod("OnEvent", BindingFlags.NonPublic Or BindingFlags.Instance)
            _handler = [Delegate].CreateDelegate(_event.EventHandlerType, Me, handler)
            _event.AddEventHandler(obj, _handler)
        End Sub

        Friend Overrides Sub Detach()
            If _event IsNot Nothing Then _event.RemoveEventHandler(AssociatedObject, _handler)
            _event = Nothing
            MyBase.Detach()
        End Sub

        Private Sub OnEvent(sender As Object, e As Object)
            InvokeActions(sender, e)
        End Sub
    End Class

    Public MustInherit Class TriggerAction
        ''' <summary>
        ''' Does the action for a trigger that fired on associatedObject with the event's sender and args.
        ''' </summary>
        Protected Friend MustOverride Sub Invoke(associatedObject As DependencyObject, sender As Object, e As Object)
    End Class

End Namespace

Namespace Microsoft.Expression.Interactivity.Core

    ''' <summary>
    ''' Calls MethodName on TargetObject, or on the associated element's DataContext when TargetObject is
    ''' Nothing; the method takes (sender, e) or nothing. The method is looked up when the trigger fires.
    ''' </summary>
    Public Class CallMethodAction
        Inherits System.Windows.Interactivity.TriggerAction

        Public Property MethodName As String
        Public Property TargetObject As Object

        Protected Friend Overrides Sub Invoke(associatedObject As System.Windows.DependencyObject, sender As Object, e As Object)
            Dim target As Object = TargetObject
            If target Is Nothing Then
                Dim element = TryCast(associatedObject, System.Windows.FrameworkElement)
                If element IsNot Nothing Then target = element.DataContext
            End If
            If target Is Nothing Then Return
            For Each method In target.GetType().GetMethods(BindingFlags.Public Or BindingFlags.Instance)
                If method.Name <> MethodName Then Continue For
                Dim parameters = method.GetParameters()
                If parameters.Length = 0 Then
                    method.Invoke(target, Nothing)
                    Return
                End If
                If parameters.Length = 2 AndAlso (sender Is Nothing OrElse parameters(0).ParameterType.IsInstanceOfType(sender)) AndAlso
                   (e Is Nothing OrElse parameters(1).ParameterType.IsInstanceOfType(e)) Then
                    method.Invoke(target, New Object() {sender, e})
                    Return
                End If
            Next
            Throw New ArgumentException("CallMethodAction: " & target.GetType().Name & " has no method " & MethodName & "(sender, e)")
        End Sub
    End Class

End Namespace

Namespace Microsoft.Expression.Interactivity.Media

    Public Enum ControlStoryboardOption
        Play
        [Stop]
        TogglePlayPause
        Pause
        [Resume]
        SkipToFill
    End Enum

    ''' <summary>
    ''' Controls a storyboard when its trigger fires: Play begins it, Stop stops it.
    ''' </summary>
    Public Class ControlStoryboardAction
        Inherits System.Windows.Interactivity.TriggerAction

        Public Property Storyboard As System.Windows.Media.Animation.Storyboard
        Public Property ControlStoryboardOption As ControlStoryboardOption

        Protected Friend Overrides Sub Invoke(associatedObject As System.Windows.DependencyObject, sender As Object, e As Object)
            If Storyboard Is Nothing Then Return
            Select Case ControlStoryboardOption
                Case ControlStoryboardOption.Play
                    Storyboard.Begin()
                Case ControlStoryboardOption.Stop
                    Storyboard.Stop()
            End Select
        End Sub
    End Class

End Namespace
