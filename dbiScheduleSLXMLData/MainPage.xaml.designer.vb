Imports System
Imports System.Windows
Imports System.Windows.Automation
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Ink
Imports System.Windows.Markup
Imports System.Windows.Media.Animation

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainPage
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As Grid
    Friend WithEvents TabItemDescription As TabItem
    Friend WithEvents DescriptionImage As Image
    Friend WithEvents TabSampleApplication As TabItem
    Friend WithEvents Border2 As Border
    Friend WithEvents Border1 As Border
    Friend WithEvents DbiScheduleSL1 As Dbi.SLControl.dbiSchedule.dbiScheduleSL
    Friend WithEvents Label1 As Label
    Friend WithEvents Calendar1 As Calendar
    Friend WithEvents ButtonSave2IsolatedStorage As Button
    Friend WithEvents ButtonLoadFromIsolatedStorage As Button
    Friend WithEvents ButtonSave2LocalDirectory As Button
    Friend WithEvents ButtonLoadFromLocalDirectory As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label

    Private _contentLoaded As Boolean

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        System.Windows.Application.LoadComponent(Me, New System.Uri("/dbiScheduleSLXMLData;component/MainPage.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), System.Windows.Controls.Grid)
        Me.TabItemDescription = CType(Me.FindName("TabItemDescription"), System.Windows.Controls.TabItem)
        Me.DescriptionImage = CType(Me.FindName("DescriptionImage"), System.Windows.Controls.Image)
        Me.TabSampleApplication = CType(Me.FindName("TabSampleApplication"), System.Windows.Controls.TabItem)
        Me.Border2 = CType(Me.FindName("Border2"), System.Windows.Controls.Border)
        Me.Border1 = CType(Me.FindName("Border1"), System.Windows.Controls.Border)
        Me.DbiScheduleSL1 = CType(Me.FindName("DbiScheduleSL1"), Dbi.SLControl.dbiSchedule.dbiScheduleSL)
        Me.Label1 = CType(Me.FindName("Label1"), System.Windows.Controls.Label)
        Me.Calendar1 = CType(Me.FindName("Calendar1"), System.Windows.Controls.Calendar)
        Me.ButtonSave2IsolatedStorage = CType(Me.FindName("ButtonSave2IsolatedStorage"), System.Windows.Controls.Button)
        Me.ButtonLoadFromIsolatedStorage = CType(Me.FindName("ButtonLoadFromIsolatedStorage"), System.Windows.Controls.Button)
        Me.ButtonSave2LocalDirectory = CType(Me.FindName("ButtonSave2LocalDirectory"), System.Windows.Controls.Button)
        Me.ButtonLoadFromLocalDirectory = CType(Me.FindName("ButtonLoadFromLocalDirectory"), System.Windows.Controls.Button)
        Me.Label2 = CType(Me.FindName("Label2"), System.Windows.Controls.Label)
        Me.Label3 = CType(Me.FindName("Label3"), System.Windows.Controls.Label)
        Me.Label5 = CType(Me.FindName("Label5"), System.Windows.Controls.Label)
        Me.Label4 = CType(Me.FindName("Label4"), System.Windows.Controls.Label)
    End Sub
End Class
