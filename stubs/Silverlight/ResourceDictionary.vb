' Stand-in for Silverlight's System.Windows.ResourceDictionary (not the real Silverlight); only what this program uses.
Imports System.Collections.ObjectModel

Namespace System.Windows

    ''' <summary>
    ''' Resources by key. A key not held here is looked up in the merged dictionaries, the last added first.
    ''' Setting Source loads the dictionary's XAML from its component URI into this dictionary.
    ''' </summary>
    Public Class ResourceDictionary
        Private ReadOnly _entries As New Dictionary(Of Object, Object)
        Private _source As Uri

        Public ReadOnly Property MergedDictionaries As New Collection(Of ResourceDictionary)

        Default Public Property Item(key As Object) As Object
            Get
                Dim value As Object = Nothing
                If _entries.TryGetValue(key, value) Then Return value
                For i = MergedDictionaries.Count - 1 To 0 Step -1
                    If MergedDictionaries(i).Contains(key) Then Return MergedDictionaries(i)(key)
                Next
                Return Nothing
            End Get
            Set(value As Object)
                _entries(key) = value
            End Set
        End Property

        Public Sub Add(key As Object, value As Object)
            _entries.Add(key, value)
        End Sub

        Public Function Contains(key As Object) As Boolean
            If _entries.ContainsKey(key) Then Return True
            For Each merged In MergedDictionaries
                If merged.Contains(key) Then Return True
            Next
            Return False
        End Function

        Public Function Remove(key As Object) As Boolean
            Return _entries.Remove(key)
        End Function

        ''' <summary>
        ''' Drops the entries; the merged dictionaries stay, as in Silverlight.
        ''' </summary>
        Public Sub Clear()
            _entries.Clear()
        End Sub

        Public ReadOnly Property Keys As ICollection(Of Object)
            Get
                Return _entries.Keys
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _entries.Count
            End Get
        End Property

        Public Property Source As Uri
            Get
                Return _source
            End Get
            Set(value As Uri)
                _source = value
                If value IsNot Nothing Then XamlLoader.Load(Me, value)
            End Set
        End Property
    End Class

End Namespace
