Partial Public Class App
    Inherits System.Windows.Application

    ''' <summary>
    ''' InitializeComponent
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        System.Windows.Application.LoadComponent(Me, New System.Uri("/dbiScheduleSLListFeatures;component/App.xaml", System.UriKind.Relative))
    End Sub

    ''' <summary>
    ''' _contentLoaded
    ''' </summary>
    Private _contentLoaded As Boolean
End Class
