<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainPage
    Inherits Global.System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid

    Friend WithEvents Label1 As Global.System.Windows.Controls.Label

    Friend WithEvents TabItemDescription As Global.System.Windows.Controls.TabItem

    Friend WithEvents DescriptionImage As Global.System.Windows.Controls.Image

    Friend WithEvents TabSampleApplication As Global.System.Windows.Controls.TabItem

    Friend WithEvents dbiScheduleSL1 As Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL

    Friend WithEvents chkAltLine As Global.System.Windows.Controls.CheckBox

    Friend WithEvents chkHeader As Global.System.Windows.Controls.CheckBox

    Friend WithEvents chkCustom As Global.System.Windows.Controls.CheckBox

    Friend WithEvents chkWeekend As Global.System.Windows.Controls.CheckBox

    Friend WithEvents chkLines As Global.System.Windows.Controls.CheckBox

    Friend WithEvents txtNotes As Global.System.Windows.Controls.TextBlock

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/dbiScheduleSLScheduleColors;component/MainPage.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.Label1 = CType(Me.FindName("Label1"), Global.System.Windows.Controls.Label)
        Me.TabItemDescription = CType(Me.FindName("TabItemDescription"), Global.System.Windows.Controls.TabItem)
        Me.DescriptionImage = CType(Me.FindName("DescriptionImage"), Global.System.Windows.Controls.Image)
        Me.TabSampleApplication = CType(Me.FindName("TabSampleApplication"), Global.System.Windows.Controls.TabItem)
        Me.dbiScheduleSL1 = CType(Me.FindName("dbiScheduleSL1"), Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
        Me.chkAltLine = CType(Me.FindName("chkAltLine"), Global.System.Windows.Controls.CheckBox)
        Me.chkHeader = CType(Me.FindName("chkHeader"), Global.System.Windows.Controls.CheckBox)
        Me.chkCustom = CType(Me.FindName("chkCustom"), Global.System.Windows.Controls.CheckBox)
        Me.chkWeekend = CType(Me.FindName("chkWeekend"), Global.System.Windows.Controls.CheckBox)
        Me.chkLines = CType(Me.FindName("chkLines"), Global.System.Windows.Controls.CheckBox)
        Me.txtNotes = CType(Me.FindName("txtNotes"), Global.System.Windows.Controls.TextBlock)
    End Sub
End Class
