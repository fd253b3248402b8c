Option Strict On
Option Explicit On

Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Markup
Imports System.Windows.Media.Animation

Partial Public Class App
    Inherits Global.System.Windows.Application

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/dbiScheduleSLPrinting;component/App.xaml", Global.System.UriKind.Relative))
    End Sub

    Private _contentLoaded As Boolean
End Class
