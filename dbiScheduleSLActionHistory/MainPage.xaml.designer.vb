<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainPage
    Inherits Global.System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid

    Friend WithEvents Label1 As Global.System.Windows.Controls.Label

    Friend WithEvents TabItemDescription As Global.System.Windows.Controls.TabItem

    Friend WithEvents DescriptionImage As Global.System.Windows.Controls.Image

    Friend WithEvents TabSampleApplication As Global.System.Windows.Controls.TabItem

    Friend WithEvents dbiScheduleSL1 As Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL

    Friend WithEvents radioButton1 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents radioButton2 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents radioButton3 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents radioButton4 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents radioButton5 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents radioButton6 As Global.System.Windows.Controls.RadioButton

    Friend WithEvents ListBoxUndoHistoryItems As Global.System.Windows.Controls.ListBox

    Friend WithEvents btnUndo As Global.System.Windows.Controls.Button

    Friend WithEvents btnClearUndo As Global.System.Windows.Controls.Button

    Friend WithEvents ListBoxRedoHistoryItems As Global.System.Windows.Controls.ListBox

    Friend WithEvents btnRedo As Global.System.Windows.Controls.Button

    Friend WithEvents btnClearRedo As Global.System.Windows.Controls.Button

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/dbiScheduleSLActionHistory;component/MainPage.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.Label1 = CType(Me.FindName("Label1"), Global.System.Windows.Controls.Label)
        Me.TabItemDescription = CType(Me.FindName("TabItemDescription"), Global.System.Windows.Controls.TabItem)
        Me.DescriptionImage = CType(Me.FindName("DescriptionImage"), Global.System.Windows.Controls.Image)
        Me.TabSampleApplication = CType(Me.FindName("TabSampleApplication"), Global.System.Windows.Controls.TabItem)
        Me.dbiScheduleSL1 = CType(Me.FindName("dbiScheduleSL1"), Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
        Me.radioButton1 = CType(Me.FindName("radioButton1"), Global.System.Windows.Controls.RadioButton)
        Me.radioButton2 = CType(Me.FindName("radioButton2"), Global.System.Windows.Controls.RadioButton)
        Me.radioButton3 = CType(Me.FindName("radioButton3"), Global.System.Windows.Controls.RadioButton)
        Me.radioButton4 = CType(Me.FindName("radioButton4"), Global.System.Windows.Controls.RadioButton)
        Me.radioButton5 = CType(Me.FindName("radioButton5"), Global.System.Windows.Controls.RadioButton)
        Me.radioButton6 = CType(Me.FindName("radioButton6"), Global.System.Windows.Controls.RadioButton)
        Me.ListBoxUndoHistoryItems = CType(Me.FindName("ListBoxUndoHistoryItems"), Global.System.Windows.Controls.ListBox)
        Me.btnUndo = CType(Me.FindName("btnUndo"), Global.System.Windows.Controls.Button)
        Me.btnClearUndo = CType(Me.FindName("btnClearUndo"), Global.System.Windows.Controls.Button)
        Me.ListBoxRedoHistoryItems = CType(Me.FindName("ListBoxRedoHistoryItems"), Global.System.Windows.Controls.ListBox)
        Me.btnRedo = CType(Me.FindName("btnRedo"), Global.System.Windows.Controls.Button)
        Me.btnClearRedo = CType(Me.FindName("btnClearRedo"), Global.System.Windows.Controls.Button)
    End Sub
End Class
