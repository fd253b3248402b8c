<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MeetingDialog
    Inherits System.Windows.Controls.ChildWindow

    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    Friend WithEvents Label1 As System.Windows.Controls.Label
    Friend WithEvents TextBox1 As System.Windows.Controls.TextBox
    Friend WithEvents CancelButton As System.Windows.Controls.Button
    Friend WithEvents OKButton As System.Windows.Controls.Button
    Friend WithEvents LabelMeetingTimes As System.Windows.Controls.Label

    Private _contentLoaded As Boolean

    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        System.Windows.Application.LoadComponent(Me, New System.Uri("/dbiScheduleSLXMLData;component/MeetingDialog.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), System.Windows.Controls.Grid)
        Me.Label1 = CType(Me.FindName("Label1"), System.Windows.Controls.Label)
        Me.TextBox1 = CType(Me.FindName("TextBox1"), System.Windows.Controls.TextBox)
        Me.CancelButton = CType(Me.FindName("CancelButton"), System.Windows.Controls.Button)
        Me.OKButton = CType(Me.FindName("OKButton"), System.Windows.Controls.Button)
        Me.LabelMeetingTimes = CType(Me.FindName("LabelMeetingTimes"), System.Windows.Controls.Label)
    End Sub
End Class
