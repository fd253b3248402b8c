Imports System.Windows.Media

#Region "Class dbiScheduleSLThemes"

''' <summary>
''' Each instance is one entry of the theme drop-down. The item template binds ThemeBrush to the
''' colour patch and ThemeName to the label, and the selection handler reads ThemeUriString to load
''' the matching dictionary. The class raises no change notifications, so editing a property after
''' binding does not refresh the list.
''' </summary>
Public Class dbiScheduleSLThemes

#Region "Member variables"

    ' the actual theme brush (blueish, pinkish, greenish, ...)
    Private _ThemeBrush As Brush

    ' the background color of the theme. Needed for gridsplitters
    Private _ThemeBackground As Brush

    ' the foreground of items on the timeline.
    Private _ThemeForeground As Brush

    ' the uristring for thematic dictionaries
    Private _ThemeUriString As String

    ' the name of the theme
    Private _ThemeName As String

#End Region

#Region "Properties"

    ' brush that resembles the theme
    Public Property ThemeBrush() As Brush
        Get
            Return _ThemeBrush
        End Get
        Set(ByVal value As Brush)
            _ThemeBrush = value
        End Set
    End Property

    ' Background color of theme
    Public Property ThemeBackground() As Brush
        Get
            Return _ThemeBackground
        End Get
        Set(ByVal value As Brush)
            _ThemeBackground = value
        End Set
    End Property

    ' Foreground coloer of theme
    Public Property ThemeForeground() As Brush
        Get
            Return _ThemeForeground
        End Get
        Set(ByVal value As Brush)
            _ThemeForeground = value
        End Set
    End Property

    ' uristring for thematic dictionaries
    Public Property ThemeUriString() As String
        Get
            Return _ThemeUriString
        End Get
        Set(ByVal value As String)
            _ThemeUriString = value
        End Set
    End Property


    ' theme name
    Public Property ThemeName() As String
        Get
            Return _ThemeName
        End Get
        Set(ByVal value As String)
            _ThemeName = value
        End Set
    End Property

#End Region

#Region "Constructor"

    ' creates a new theme based on arguments
    Public Sub New(ByVal newBrush As Brush, ByVal newName As String, ByVal newBackGround As Brush, ByVal newForeground As Brush, ByVal newUriString As String)
        ' Arguments arrive as brush, name, background, foreground and path, which differs from the
        ' order of the properties. Callers pass them by position, so swapping background and
        ' foreground, which are both brushes, would go unnoticed.
        Me.ThemeBrush = newBrush
        Me.ThemeBackground = newBackGround
        Me.ThemeForeground = newForeground
        Me.ThemeName = newName
        Me.ThemeUriString = newUriString
    End Sub

#End Region

End Class

#End Region
