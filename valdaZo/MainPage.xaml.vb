Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

Namespace valdaZo
Partial Public Class MainPage
    Inherits UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub MainPage_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Each Loaded event creates a new MainPageViewModel and makes it the data context for
        ' every binding on the page.
        Me.DataContext = New Global.valdaZo.valdaZo.MainPageViewModel()
    End Sub

End Class
End Namespace
