<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainPage
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents sparkleMe As System.Windows.Media.Animation.Storyboard

    Friend WithEvents SpinMe As System.Windows.Media.Animation.Storyboard

    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid

    Friend WithEvents Border2 As System.Windows.Controls.Border

    Friend WithEvents ListBox1 As System.Windows.Controls.ListBox

    Friend WithEvents ActionHistory As System.Windows.Controls.ListBoxItem

    Friend WithEvents EditModes As System.Windows.Controls.ListBoxItem

    Friend WithEvents ExtraFeatures As System.Windows.Controls.ListBoxItem

    Friend WithEvents GuideLines As System.Windows.Controls.ListBoxItem

    Friend WithEvents ListFeatures As System.Windows.Controls.ListBoxItem

    Friend WithEvents MultipleSchedules As System.Windows.Controls.ListBoxItem

    Friend WithEvents MVVM As System.Windows.Controls.ListBoxItem

    Friend WithEvents Printing As System.Windows.Controls.ListBoxItem

    Friend WithEvents ScheduleColors As System.Windows.Controls.ListBoxItem

    Friend WithEvents ScheduleNotes As System.Windows.Controls.ListBoxItem

    Friend WithEvents Themes As System.Windows.Controls.ListBoxItem

    Friend WithEvents TimeBarCustomDialog As System.Windows.Controls.ListBoxItem

    Friend WithEvents TimeBarFeatures As System.Windows.Controls.ListBoxItem

    Friend WithEvents TimeTypes As System.Windows.Controls.ListBoxItem

    Friend WithEvents UserDrawn As System.Windows.Controls.ListBoxItem

    Friend WithEvents XMLData As System.Windows.Controls.ListBoxItem

    Friend WithEvents Border1 As System.Windows.Controls.Border

    Friend WithEvents AppHolder As System.Windows.Controls.Grid

    Friend WithEvents imageZALVEVIKLogo As System.Windows.Controls.Image

    Friend WithEvents TextBlock1 As System.Windows.Controls.TextBlock

    Friend WithEvents StartSparkle As Microsoft.Expression.Interactivity.Media.ControlStoryboardAction

    Friend WithEvents textBlockTitle As System.Windows.Controls.TextBlock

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
        System.Windows.Application.LoadComponent(Me, New System.Uri("/renneLio;component/MainPage.xaml", System.UriKind.Relative))
        Me.sparkleMe = CType(Me.FindName("sparkleMe"), System.Windows.Media.Animation.Storyboard)
        Me.SpinMe = CType(Me.FindName("SpinMe"), System.Windows.Media.Animation.Storyboard)
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), System.Windows.Controls.Grid)
        Me.Border2 = CType(Me.FindName("Border2"), System.Windows.Controls.Border)
        Me.ListBox1 = CType(Me.FindName("ListBox1"), System.Windows.Controls.ListBox)
        Me.ActionHistory = CType(Me.FindName("ActionHistory"), System.Windows.Controls.ListBoxItem)
        Me.EditModes = CType(Me.FindName("EditModes"), System.Windows.Controls.ListBoxItem)
        Me.ExtraFeatures = CType(Me.FindName("ExtraFeatures"), System.Windows.Controls.ListBoxItem)
        Me.GuideLines = CType(Me.FindName("GuideLines"), System.Windows.Controls.ListBoxItem)
        Me.ListFeatures = CType(Me.FindName("ListFeatures"), System.Windows.Controls.ListBoxItem)
        Me.MultipleSchedules = CType(Me.FindName("MultipleSchedules"), System.Windows.Controls.ListBoxItem)
        Me.MVVM = CType(Me.FindName("MVVM"), System.Windows.Controls.ListBoxItem)
        Me.Printing = CType(Me.FindName("Printing"), System.Windows.Controls.ListBoxItem)
        Me.ScheduleColors = CType(Me.FindName("ScheduleColors"), System.Windows.Controls.ListBoxItem)
        Me.ScheduleNotes = CType(Me.FindName("ScheduleNotes"), System.Windows.Controls.ListBoxItem)
        Me.Themes = CType(Me.FindName("Themes"), System.Windows.Controls.ListBoxItem)
        Me.TimeBarCustomDialog = CType(Me.FindName("TimeBarCustomDialog"), System.Windows.Controls.ListBoxItem)
        Me.TimeBarFeatures = CType(Me.FindName("TimeBarFeatures"), System.Windows.Controls.ListBoxItem)
        Me.TimeTypes = CType(Me.FindName("TimeTypes"), System.Windows.Controls.ListBoxItem)
        Me.UserDrawn = CType(Me.FindName("UserDrawn"), System.Windows.Controls.ListBoxItem)
        Me.XMLData = CType(Me.FindName("XMLData"), System.Windows.Controls.ListBoxItem)
        Me.Border1 = CType(Me.FindName("Border1"), System.Windows.Controls.Border)
        Me.AppHolder = CType(Me.FindName("AppHolder"), System.Windows.Controls.Grid)
        Me.imageZALVEVIKLogo = CType(Me.FindName("imageZALVEVIKLogo"), System.Windows.Controls.Image)
        Me.TextBlock1 = CType(Me.FindName("TextBlock1"), System.Windows.Controls.TextBlock)
        Me.StartSparkle = CType(Me.FindName("StartSparkle"), Microsoft.Expression.Interactivity.Media.ControlStoryboardAction)
        Me.textBlockTitle = CType(Me.FindName("textBlockTitle"), System.Windows.Controls.TextBlock)
    End Sub
End Class
