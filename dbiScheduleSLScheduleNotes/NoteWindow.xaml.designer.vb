Option Strict On
Option Explicit On


<Microsoft.VisualBasic.CompilerServices.DesignerGeneratedAttribute()> _
Partial Public Class NoteWindow
    Inherits System.Windows.Controls.ChildWindow

    
    '''<summary>
    '''LayoutRoot Name Field
    '''</summary>
    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''CancelButton Name Field
    '''</summary>
    Friend WithEvents CancelButton As Global.System.Windows.Controls.Button
    
    '''<summary>
    '''OKButton Name Field
    '''</summary>
    Friend WithEvents OKButton As Global.System.Windows.Controls.Button
    
    '''<summary>
    '''ControlGrid Name Field
    '''</summary>
    Friend WithEvents ControlGrid As Global.System.Windows.Controls.Grid
    
    '''<summary>
    '''LockedNote Name Field
    '''</summary>
    Friend WithEvents LockedNote As Global.System.Windows.Controls.CheckBox
    
    '''<summary>
    '''ImageAlignmentPanel Name Field
    '''</summary>
    Friend WithEvents ImageAlignmentPanel As Global.System.Windows.Controls.StackPanel
    
    '''<summary>
    '''Label1 Name Field
    '''</summary>
    Friend WithEvents Label1 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''ImageAlignmentComboBox Name Field
    '''</summary>
    Friend WithEvents ImageAlignmentComboBox As Global.System.Windows.Controls.ComboBox
    
    '''<summary>
    '''ImagePanel Name Field
    '''</summary>
    Friend WithEvents ImagePanel As Global.System.Windows.Controls.StackPanel
    
    '''<summary>
    '''Label2 Name Field
    '''</summary>
    Friend WithEvents Label2 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''NoteImageCombo Name Field
    '''</summary>
    Friend WithEvents NoteImageCombo As Global.System.Windows.Controls.ComboBox
    
    '''<summary>
    '''Label3 Name Field
    '''</summary>
    Friend WithEvents Label3 As Global.System.Windows.Controls.Label
    
    '''<summary>
    '''ScheduleNoteText Name Field
    '''</summary>
    Friend WithEvents ScheduleNoteText As Global.System.Windows.Controls.TextBox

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/dbiScheduleSLScheduleNotes;component/NoteWindow.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.CancelButton = CType(Me.FindName("CancelButton"), Global.System.Windows.Controls.Button)
        Me.OKButton = CType(Me.FindName("OKButton"), Global.System.Windows.Controls.Button)
        Me.ControlGrid = CType(Me.FindName("ControlGrid"), Global.System.Windows.Controls.Grid)
        Me.LockedNote = CType(Me.FindName("LockedNote"), Global.System.Windows.Controls.CheckBox)
        Me.ImageAlignmentPanel = CType(Me.FindName("ImageAlignmentPanel"), Global.System.Windows.Controls.StackPanel)
        Me.Label1 = CType(Me.FindName("Label1"), Global.System.Windows.Controls.Label)
        Me.ImageAlignmentComboBox = CType(Me.FindName("ImageAlignmentComboBox"), Global.System.Windows.Controls.ComboBox)
        Me.ImagePanel = CType(Me.FindName("ImagePanel"), Global.System.Windows.Controls.StackPanel)
        Me.Label2 = CType(Me.FindName("Label2"), Global.System.Windows.Controls.Label)
        Me.NoteImageCombo = CType(Me.FindName("NoteImageCombo"), Global.System.Windows.Controls.ComboBox)
        Me.Label3 = CType(Me.FindName("Label3"), Global.System.Windows.Controls.Label)
        Me.ScheduleNoteText = CType(Me.FindName("ScheduleNoteText"), Global.System.Windows.Controls.TextBox)
    End Sub
End Class
