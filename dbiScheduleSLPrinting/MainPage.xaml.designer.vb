Option Strict On
Option Explicit On

Imports System
Imports System.Windows
Imports System.Windows.Ink
Imports System.Windows.Media.Animation
Imports System.Windows.Controls

Partial Public Class MainPage
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As Grid
    Friend WithEvents Label1 As Label
    Friend WithEvents TabItemDescription As TabItem
    Friend WithEvents DescriptionImage As Image
    Friend WithEvents TabSampleApplication As TabItem
    Friend WithEvents DbiScheduleSL1 As Dbi.SLControl.dbiSchedule.dbiScheduleSL
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Button1 As Button
    Private _contentLoaded As Boolean

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <DebuggerNonUserCodeAttribute()>
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Application.LoadComponent(Me, New System.Uri("/dbiScheduleSLPrinting;component/MainPage.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Grid)
        Me.Label1 = CType(Me.FindName("Label1"), Label)
        Me.TabItemDescription = CType(Me.FindName("TabItemDescription"), TabItem)
        Me.DescriptionImage = CType(Me.FindName("DescriptionImage"), Image)
        Me.TabSampleApplication = CType(Me.FindName("TabSampleApplication"), TabItem)
        Me.DbiScheduleSL1 = CType(Me.FindName("DbiScheduleSL1"), Dbi.SLControl.dbiSchedule.dbiScheduleSL)
        Me.CheckBox1 = CType(Me.FindName("CheckBox1"), CheckBox)
        Me.Button1 = CType(Me.FindName("Button1"), Button)
    End Sub
End Class
