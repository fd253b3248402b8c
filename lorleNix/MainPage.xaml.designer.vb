<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainPage
    Inherits Global.System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid

    Friend WithEvents Label1 As Global.System.Windows.Controls.Label

    Friend WithEvents TabItemDescription As Global.System.Windows.Controls.TabItem

    Friend WithEvents DescriptionImage As Global.System.Windows.Controls.Image

    Friend WithEvents TabSampleApplication As Global.System.Windows.Controls.TabItem

    Friend WithEvents dbiScheduleSL1 As Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL

    Friend WithEvents rectangle1 As Global.System.Windows.Shapes.Rectangle

    Friend WithEvents radioButton1 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents radioButton2 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents radioButton5 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents radioButton3 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents radioButton4 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents radioButton6 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents radioButton7 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents rectangle2 As Global.System.Windows.Shapes.Rectangle

    Friend WithEvents txtInfo As Global.System.Windows.Controls.TextBlock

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/lorleNix;component/MainPage.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.Label1 = CType(Me.FindName("Label1"), Global.System.Windows.Controls.Label)
        Me.TabItemDescription = CType(Me.FindName("TabItemDescription"), Global.System.Windows.Controls.TabItem)
        Me.DescriptionImage = CType(Me.FindName("DescriptionImage"), Global.System.Windows.Controls.Image)
        Me.TabSampleApplication = CType(Me.FindName("TabSampleApplication"), Global.System.Windows.Controls.TabItem)
        Me.dbiScheduleSL1 = CType(Me.FindName("dbiScheduleSL1"), Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
        Me.rectangle1 = CType(Me.FindName("rectangle1"), Global.System.Windows.Shapes.Rectangle)
        Me.radioButton1 = CType(Me.FindName("radioButton1"), Global.System.Windows.Controls.RadioButton)
        Me.radioButton2 = CType(Me.FindName("radioButton2"), Global.System.Windows.Controls.RadioButton)
        Me.radioButton5 = CType(Me.FindName("radioButton5"), Global.System.Windows.Controls.RadioButton)
        Me.radioButton3 = CType(Me.FindName("radioButton3"), Global.System.Windows.Controls.RadioButton)
        Me.radioButton4 = CType(Me.FindName("radioButton4"), Global.System.Windows.Controls.RadioButton)
        Me.radioButton6 = CType(Me.FindName("radioButton6"), Global.System.Windows.Controls.RadioButton)
        Me.radioButton7 = CType(Me.FindName("radioButton7"), Global.System.Windows.Controls.RadioButton)
        Me.rectangle2 = CType(Me.FindName("rectangle2"), Global.System.Windows.Shapes.Rectangle)
        Me.txtInfo = CType(Me.FindName("txtInfo"), Global.System.Windows.Controls.TextBlock)
    End Sub
End Class
