Namespace valdaZo

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainPage
    Inherits Global.System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid

    Friend WithEvents Label1 As Global.System.Windows.Controls.Label

    Friend WithEvents TabItemDescription As Global.System.Windows.Controls.TabItem

    Friend WithEvents DescriptionImage As Global.System.Windows.Controls.Image

    Friend WithEvents TabSampleApplication As Global.System.Windows.Controls.TabItem

    Friend WithEvents LayoutSchedule As Global.System.Windows.Controls.Grid

    Friend WithEvents labelSelectDay As Global.System.Windows.Controls.Label

    Friend WithEvents comboBoxDayOfWeek As Global.System.Windows.Controls.ComboBox

    Friend WithEvents label2 As Global.System.Windows.Controls.Label

    Friend WithEvents label5 As Global.System.Windows.Controls.Label

    Friend WithEvents buttonRemoveResource As Global.System.Windows.Controls.Button

    Friend WithEvents label3 As Global.System.Windows.Controls.Label

    Friend WithEvents label6 As Global.System.Windows.Controls.Label

    Friend WithEvents buttonAddSubResource As Global.System.Windows.Controls.Button

    Friend WithEvents buttonRemoveSubResource As Global.System.Windows.Controls.Button

    Friend WithEvents label999 As Global.System.Windows.Controls.Label

    Friend WithEvents label7 As Global.System.Windows.Controls.Label

    Friend WithEvents buttonAddNote As Global.System.Windows.Controls.Button

    Friend WithEvents buttonRemoveNote As Global.System.Windows.Controls.Button

    Friend WithEvents label44 As Global.System.Windows.Controls.Label

    Friend WithEvents label74 As Global.System.Windows.Controls.Label

    Friend WithEvents buttonAddGuideLine As Global.System.Windows.Controls.Button

    Friend WithEvents buttonRemoveGuideLine As Global.System.Windows.Controls.Button

    Friend WithEvents dbiScheduleSL1 As Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL

    Friend WithEvents listBox1 As Global.System.Windows.Controls.ListBox

    Friend WithEvents buttonAddResource As Global.System.Windows.Controls.Button

    Friend WithEvents label10 As Global.System.Windows.Controls.Label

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/valdaZo;component/MainPage.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.Label1 = CType(Me.FindName("Label1"), Global.System.Windows.Controls.Label)
        Me.TabItemDescription = CType(Me.FindName("TabItemDescription"), Global.System.Windows.Controls.TabItem)
        Me.DescriptionImage = CType(Me.FindName("DescriptionImage"), Global.System.Windows.Controls.Image)
        Me.TabSampleApplication = CType(Me.FindName("TabSampleApplication"), Global.System.Windows.Controls.TabItem)
        Me.LayoutSchedule = CType(Me.FindName("LayoutSchedule"), Global.System.Windows.Controls.Grid)
        Me.labelSelectDay = CType(Me.FindName("labelSelectDay"), Global.System.Windows.Controls.Label)
        Me.comboBoxDayOfWeek = CType(Me.FindName("comboBoxDayOfWeek"), Global.System.Windows.Controls.ComboBox)
        Me.label2 = CType(Me.FindName("label2"), Global.System.Windows.Controls.Label)
        Me.label5 = CType(Me.FindName("label5"), Global.System.Windows.Controls.Label)
        Me.buttonRemoveResource = CType(Me.FindName("buttonRemoveResource"), Global.System.Windows.Controls.Button)
        Me.label3 = CType(Me.FindName("label3"), Global.System.Windows.Controls.Label)
        Me.label6 = CType(Me.FindName("label6"), Global.System.Windows.Controls.Label)
        Me.buttonAddSubResource = CType(Me.FindName("buttonAddSubResource"), Global.System.Windows.Controls.Button)
        Me.buttonRemoveSubResource = CType(Me.FindName("buttonRemoveSubResource"), Global.System.Windows.Controls.Button)
        Me.label999 = CType(Me.FindName("label999"), Global.System.Windows.Controls.Label)
        Me.label7 = CType(Me.FindName("label7"), Global.System.Windows.Controls.Label)
        Me.buttonAddNote = CType(Me.FindName("buttonAddNote"), Global.System.Windows.Controls.Button)
        Me.buttonRemoveNote = CType(Me.FindName("buttonRemoveNote"), Global.System.Windows.Controls.Button)
        Me.label44 = CType(Me.FindName("label44"), Global.System.Windows.Controls.Label)
        Me.label74 = CType(Me.FindName("label74"), Global.System.Windows.Controls.Label)
        Me.buttonAddGuideLine = CType(Me.FindName("buttonAddGuideLine"), Global.System.Windows.Controls.Button)
        Me.buttonRemoveGuideLine = CType(Me.FindName("buttonRemoveGuideLine"), Global.System.Windows.Controls.Button)
        Me.dbiScheduleSL1 = CType(Me.FindName("dbiScheduleSL1"), Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
        Me.listBox1 = CType(Me.FindName("listBox1"), Global.System.Windows.Controls.ListBox)
        Me.buttonAddResource = CType(Me.FindName("buttonAddResource"), Global.System.Windows.Controls.Button)
        Me.label10 = CType(Me.FindName("label10"), Global.System.Windows.Controls.Label)
    End Sub
End Class

End Namespace
