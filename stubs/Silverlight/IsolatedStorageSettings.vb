' Stand-in for Silverlight's System.IO.IsolatedStorage.IsolatedStorageSettings (not the real Silverlight); only what this program uses.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Xml.Linq

Namespace System.IO.IsolatedStorage

    ''' <summary>
    ''' The application's settings: a dictionary kept in the application's isolated store (a file there),
    ''' read on first use and written on Save(). Values are simple values (numbers, text, booleans, dates).
    ''' </summary>
    Public NotInheritable Class IsolatedStorageSettings
        Private Const FileName As String = "__LocalSettings"

        Private Shared _applicationSettings As IsolatedStorageSettings
        Private ReadOnly _values As New Dictionary(Of String, Object)

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property ApplicationSettings As IsolatedStorageSettings
            Get
                If _applicationSettings Is Nothing Then
                    _applicationSettings = New IsolatedStorageSettings
                    _applicationSettings.Read()
                End If
                Return _applicationSettings
            End Get
        End Property

        ''' <summary>Drops the settings held in memory; the next use reads the store again (a new start of the app).</summary>
        Public Shared Sub Reload()
            _applicationSettings = Nothing
        End Sub

        ''' <summary>As in Silverlight, the settings in use are saved when the application closes (Application.RaiseExit).</summary>
        Friend Shared Sub SaveOnExit()
            If _applicationSettings IsNot Nothing Then _applicationSettings.Save()
        End Sub

        Default Public Property Item(key As String) As Object
            Get
                Return _values(key)
            End Get
            Set(value As Object)
                _values(key) = value
            End Set
        End Property

        Public Sub Add(key As String, value As Object)
            _values.Add(key, value)
        End Sub

        Public Function Contains(key As String) As Boolean
            Return _values.ContainsKey(key)
        End Function

        Public Function Remove(key As String) As Boolean
            Return _values.Remove(key)
        End Function

        Public Sub Clear()
            _values.Clear()
        End Sub

        Public ReadOnly Property Keys As ICollection(Of String)
            Get
                Return _values.Keys
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _values.Count
            End Get
        End Property

        Public Sub Save()
            Dim root As New XElement("Settings")
            For Each pair In _values
                Dim entry As New XElement("Setting", New XAttribute("Key", pair.Key))
                If pair.Value IsNot Nothing Then
                    entry.Add(New XAttribute("Type", pair.Value.GetType().FullName))
                    entry.Value = Convert.ToString(pair.Value, CultureInfo.InvariantCulture)
                End If
                root.Add(entry)
            Next
            Using store = IsolatedStorageFile.GetUserStoreForApplication()
                Using stream = store.OpenFile(FileName, FileMode.Create)
                    root.Save(stream)
                End Using
            End Using
        End Sub

        Private Sub Read()
            Using store = IsolatedStorageFile.GetUserStoreForApplication()
                If Not store.FileExists(FileName) Then Return
                Using stream = store.OpenFile(FileName, FileMode.Open)
                    For Each entry In XElement.Load(stream).Elements("Setting")
                        Dim typeName = CStr(entry.Attribute("Type"))
                        Dim value As Object = Nothing
                        If typeName IsNot Nothing Then
                            value = Convert.ChangeType(entry.Value, Type.GetType(typeName, True), CultureInfo.InvariantCulture)
                        End If
                        _values(CStr(entry.Attribute("Key"))) = value
                    Next
                End Using
            End Using
        End Sub
    End Class

End Namespace
