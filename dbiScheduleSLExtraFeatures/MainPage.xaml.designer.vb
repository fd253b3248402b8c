<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainPage
    Inherits Global.System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid

    Friend WithEvents TabItemDescription As Global.System.Windows.Controls.TabItem

    Friend WithEvents DescriptionImage As Global.System.Windows.Controls.Image

    Friend WithEvents TabSampleApplication As Global.System.Windows.Controls.TabItem

    Friend WithEvents chkMapVisible As Global.System.Windows.Controls.CheckBox

    Friend WithEvents Label1 As Global.System.Windows.Controls.Label

    Friend WithEvents numericUpDown1 As Global.System.Windows.Controls.NumericUpDown

    Friend WithEvents dbiScheduleSL1 As Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/dbiScheduleSLExtraFeatures;component/MainPage.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.TabItemDescription = CType(Me.FindName("TabItemDescription"), Global.System.Windows.Controls.TabItem)
        Me.DescriptionImage = CType(Me.FindName("DescriptionImage"), Global.System.Windows.Controls.Image)
        Me.TabSampleApplication = CType(Me.FindName("TabSampleApplication"), Global.System.Windows.Controls.TabItem)
        Me.chkMapVisible = CType(Me.FindName("chkMapVisible"), Global.System.Windows.Controls.CheckBox)
        Me.Label1 = CType(Me.FindName("Label1"), Global.System.Windows.Controls.Label)
        Me.numericUpDown1 = CType(Me.FindName("numericUpDown1"), Global.System.Windows.Controls.NumericUpDown)
        Me.dbiScheduleSL1 = CType(Me.FindName("dbiScheduleSL1"), Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
    End Sub
End Class
