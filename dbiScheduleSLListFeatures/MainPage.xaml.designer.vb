Partial Public Class MainPage
    Inherits System.Windows.Controls.UserControl

    '''<summary>
    '''LayoutRoot control.
    '''</summary>
    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid

    '''<summary>
    '''Label1 control.
    '''</summary>
    Friend WithEvents Label1 As Global.System.Windows.Controls.Label

    '''<summary>
    '''TabItemDescription control.
    '''</summary>
    Friend WithEvents TabItemDescription As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''DescriptionImage control.
    '''</summary>
    Friend WithEvents DescriptionImage As Global.System.Windows.Controls.Image

    '''<summary>
    '''TabSampleApplication control.
    '''</summary>
    Friend WithEvents TabSampleApplication As Global.System.Windows.Controls.TabItem

    '''<summary>
    '''DbiScheduleSL1 control.
    '''</summary>
    Friend WithEvents DbiScheduleSL1 As Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL

    '''<summary>
    '''_contentLoaded
    '''</summary>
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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/dbiScheduleSLListFeatures;component/MainPage.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.Label1 = CType(Me.FindName("Label1"), Global.System.Windows.Controls.Label)
        Me.TabItemDescription = CType(Me.FindName("TabItemDescription"), Global.System.Windows.Controls.TabItem)
        Me.DescriptionImage = CType(Me.FindName("DescriptionImage"), Global.System.Windows.Controls.Image)
        Me.TabSampleApplication = CType(Me.FindName("TabSampleApplication"), Global.System.Windows.Controls.TabItem)
        Me.DbiScheduleSL1 = CType(Me.FindName("DbiScheduleSL1"), Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
    End Sub
End Class
