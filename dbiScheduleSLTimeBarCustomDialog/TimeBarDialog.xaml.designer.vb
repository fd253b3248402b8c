<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TimeBarDialog
    Inherits Global.System.Windows.Controls.ChildWindow

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid

    Friend WithEvents PropertyLayoutGrid As Global.System.Windows.Controls.Grid

    Friend WithEvents Label5 As Global.System.Windows.Controls.Label

    Friend WithEvents UCDateAndTime1 As Global.renreFen.UCDateAndTime

    Friend WithEvents Label6 As Global.System.Windows.Controls.Label

    Friend WithEvents UCDateAndTime2 As Global.renreFen.UCDateAndTime

    Friend WithEvents TimeBarLocked As Global.System.Windows.Controls.CheckBox

    Friend WithEvents Label7 As Global.System.Windows.Controls.Label

    Friend WithEvents TextBox1 As Global.System.Windows.Controls.TextBox

    Friend WithEvents Label8 As Global.System.Windows.Controls.Label

    Friend WithEvents ComboBoxTextAlignment As Global.System.Windows.Controls.ComboBox

    Friend WithEvents Label3 As Global.System.Windows.Controls.Label

    Friend WithEvents TimeBarPercentValue As Global.System.Windows.Controls.NumericUpDown

    Friend WithEvents Label4 As Global.System.Windows.Controls.Label

    Friend WithEvents TimeBarPercentHeight As Global.System.Windows.Controls.NumericUpDown

    Friend WithEvents Label1 As Global.System.Windows.Controls.Label

    Friend WithEvents TimeBarHeight As Global.System.Windows.Controls.NumericUpDown

    Friend WithEvents Label2 As Global.System.Windows.Controls.Label

    Friend WithEvents TimeBarVOffset As Global.System.Windows.Controls.NumericUpDown

    Friend WithEvents CancelButton As Global.System.Windows.Controls.Button

    Friend WithEvents OKButton As Global.System.Windows.Controls.Button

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/dbiScheduleSLTimeBarCustomDialog;component/TimeBarDialog.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.PropertyLayoutGrid = CType(Me.FindName("PropertyLayoutGrid"), Global.System.Windows.Controls.Grid)
        Me.Label5 = CType(Me.FindName("Label5"), Global.System.Windows.Controls.Label)
        Me.UCDateAndTime1 = CType(Me.FindName("UCDateAndTime1"), Global.renreFen.UCDateAndTime)
        Me.Label6 = CType(Me.FindName("Label6"), Global.System.Windows.Controls.Label)
        Me.UCDateAndTime2 = CType(Me.FindName("UCDateAndTime2"), Global.renreFen.UCDateAndTime)
        Me.TimeBarLocked = CType(Me.FindName("TimeBarLocked"), Global.System.Windows.Controls.CheckBox)
        Me.Label7 = CType(Me.FindName("Label7"), Global.System.Windows.Controls.Label)
        Me.TextBox1 = CType(Me.FindName("TextBox1"), Global.System.Windows.Controls.TextBox)
        Me.Label8 = CType(Me.FindName("Label8"), Global.System.Windows.Controls.Label)
        Me.ComboBoxTextAlignment = CType(Me.FindName("ComboBoxTextAlignment"), Global.System.Windows.Controls.ComboBox)
        Me.Label3 = CType(Me.FindName("Label3"), Global.System.Windows.Controls.Label)
        Me.TimeBarPercentValue = CType(Me.FindName("TimeBarPercentValue"), Global.System.Windows.Controls.NumericUpDown)
        Me.Label4 = CType(Me.FindName("Label4"), Global.System.Windows.Controls.Label)
        Me.TimeBarPercentHeight = CType(Me.FindName("TimeBarPercentHeight"), Global.System.Windows.Controls.NumericUpDown)
        Me.Label1 = CType(Me.FindName("Label1"), Global.System.Windows.Controls.Label)
        Me.TimeBarHeight = CType(Me.FindName("TimeBarHeight"), Global.System.Windows.Controls.NumericUpDown)
        Me.Label2 = CType(Me.FindName("Label2"), Global.System.Windows.Controls.Label)
        Me.TimeBarVOffset = CType(Me.FindName("TimeBarVOffset"), Global.System.Windows.Controls.NumericUpDown)
        Me.CancelButton = CType(Me.FindName("CancelButton"), Global.System.Windows.Controls.Button)
        Me.OKButton = CType(Me.FindName("OKButton"), Global.System.Windows.Controls.Button)
    End Sub
End Class
