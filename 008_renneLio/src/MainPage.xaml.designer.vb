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
End Class
