<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainPage
    Inherits Global.System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid

    Friend WithEvents Label1 As Global.System.Windows.Controls.Label

    Friend WithEvents TabItemDescription As Global.System.Windows.Controls.TabItem

    Friend WithEvents DescriptionImage As Global.System.Windows.Controls.Image

    Friend WithEvents TabSampleApplication As Global.System.Windows.Controls.TabItem

    Friend WithEvents optEdit As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optSelect As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optGuide As Global.System.Windows.Controls.RadioButton

    Friend WithEvents numericUpDown1 As Global.System.Windows.Controls.NumericUpDown

    Friend WithEvents optBehind As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optOver As Global.System.Windows.Controls.RadioButton

    Friend WithEvents btnLeft As Global.System.Windows.Controls.Button

    Friend WithEvents btnRight As Global.System.Windows.Controls.Button

    Friend WithEvents btnClear As Global.System.Windows.Controls.Button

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/dbiScheduleSLGuidelines;component/MainPage.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.Label1 = CType(Me.FindName("Label1"), Global.System.Windows.Controls.Label)
        Me.TabItemDescription = CType(Me.FindName("TabItemDescription"), Global.System.Windows.Controls.TabItem)
        Me.DescriptionImage = CType(Me.FindName("DescriptionImage"), Global.System.Windows.Controls.Image)
        Me.TabSampleApplication = CType(Me.FindName("TabSampleApplication"), Global.System.Windows.Controls.TabItem)
        Me.optEdit = CType(Me.FindName("optEdit"), Global.System.Windows.Controls.RadioButton)
        Me.optSelect = CType(Me.FindName("optSelect"), Global.System.Windows.Controls.RadioButton)
        Me.optGuide = CType(Me.FindName("optGuide"), Global.System.Windows.Controls.RadioButton)
        Me.numericUpDown1 = CType(Me.FindName("numericUpDown1"), Global.System.Windows.Controls.NumericUpDown)
        Me.optBehind = CType(Me.FindName("optBehind"), Global.System.Windows.Controls.RadioButton)
        Me.optOver = CType(Me.FindName("optOver"), Global.System.Windows.Controls.RadioButton)
        Me.btnLeft = CType(Me.FindName("btnLeft"), Global.System.Windows.Controls.Button)
        Me.btnRight = CType(Me.FindName("btnRight"), Global.System.Windows.Controls.Button)
        Me.btnClear = CType(Me.FindName("btnClear"), Global.System.Windows.Controls.Button)
        Me.dbiScheduleSL1 = CType(Me.FindName("dbiScheduleSL1"), Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
    End Sub
End Class
