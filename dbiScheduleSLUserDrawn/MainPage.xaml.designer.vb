<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainPage
    Inherits Global.System.Windows.Controls.UserControl

    Friend WithEvents ctlGrid As Global.System.Windows.Controls.Grid

    Friend WithEvents Label1 As Global.System.Windows.Controls.Label

    Friend WithEvents TabControl1 As Global.System.Windows.Controls.TabControl

    Friend WithEvents TabItemDescription As Global.System.Windows.Controls.TabItem

    Friend WithEvents DescriptionImage As Global.System.Windows.Controls.Image

    Friend WithEvents TabSampleApplication As Global.System.Windows.Controls.TabItem

    Friend WithEvents dbiScheduleSL1 As Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL

    Friend WithEvents label2 As Global.System.Windows.Controls.Label

    Private _contentLoaded As Boolean

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/dbiScheduleSLUserDrawn;component/MainPage.xaml", Global.System.UriKind.Relative))
        Me.ctlGrid = CType(Me.FindName("ctlGrid"), Global.System.Windows.Controls.Grid)
        Me.Label1 = CType(Me.FindName("Label1"), Global.System.Windows.Controls.Label)
        Me.TabControl1 = CType(Me.FindName("TabControl1"), Global.System.Windows.Controls.TabControl)
        Me.TabItemDescription = CType(Me.FindName("TabItemDescription"), Global.System.Windows.Controls.TabItem)
        Me.DescriptionImage = CType(Me.FindName("DescriptionImage"), Global.System.Windows.Controls.Image)
        Me.TabSampleApplication = CType(Me.FindName("TabSampleApplication"), Global.System.Windows.Controls.TabItem)
        Me.dbiScheduleSL1 = CType(Me.FindName("dbiScheduleSL1"), Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
        Me.label2 = CType(Me.FindName("label2"), Global.System.Windows.Controls.Label)
    End Sub
End Class
