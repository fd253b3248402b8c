<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UCDateAndTime
    Inherits Global.System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid

    Friend WithEvents myDate As Global.System.Windows.Controls.DatePicker

    Friend WithEvents myTime As Global.System.Windows.Controls.TimePicker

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/renreFen;component/UCDateAndTime.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.myDate = CType(Me.FindName("myDate"), Global.System.Windows.Controls.DatePicker)
        Me.myTime = CType(Me.FindName("myTime"), Global.System.Windows.Controls.TimePicker)
    End Sub
End Class
