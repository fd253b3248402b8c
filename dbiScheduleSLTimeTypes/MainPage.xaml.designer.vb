<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainPage
    Inherits Global.System.Windows.Controls.UserControl

    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid

    Friend WithEvents Label1 As Global.System.Windows.Controls.Label

    Friend WithEvents TabItemDescription As Global.System.Windows.Controls.TabItem

    Friend WithEvents DescriptionImage As Global.System.Windows.Controls.Image

    Friend WithEvents TabSampleApplication As Global.System.Windows.Controls.TabItem

    Friend WithEvents DbiScheduleSL1 As Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL

    Friend WithEvents OptionsGrid As Global.System.Windows.Controls.Grid

    Friend WithEvents optHours As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optDays As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optWeeks As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optMonths As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optYears As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optLeft As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optRight As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optCenter As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optOver As Global.System.Windows.Controls.RadioButton

    Friend WithEvents chkDisplayDays As Global.System.Windows.Controls.CheckBox

    Friend WithEvents optMonthWeeks As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optMonthDates As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optYearWeeks As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optYearMonths As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optYearQuarters As Global.System.Windows.Controls.RadioButton

    Friend WithEvents chkMajorTimeLine As Global.System.Windows.Controls.CheckBox

    Friend WithEvents optYesSnap As Global.System.Windows.Controls.RadioButton

    Friend WithEvents optNoSnap As Global.System.Windows.Controls.RadioButton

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
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/dbiScheduleSLTimeTypes;component/MainPage.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), Global.System.Windows.Controls.Grid)
        Me.Label1 = CType(Me.FindName("Label1"), Global.System.Windows.Controls.Label)
        Me.TabItemDescription = CType(Me.FindName("TabItemDescription"), Global.System.Windows.Controls.TabItem)
        Me.DescriptionImage = CType(Me.FindName("DescriptionImage"), Global.System.Windows.Controls.Image)
        Me.TabSampleApplication = CType(Me.FindName("TabSampleApplication"), Global.System.Windows.Controls.TabItem)
        Me.DbiScheduleSL1 = CType(Me.FindName("DbiScheduleSL1"), Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
        Me.OptionsGrid = CType(Me.FindName("OptionsGrid"), Global.System.Windows.Controls.Grid)
        Me.optHours = CType(Me.FindName("optHours"), Global.System.Windows.Controls.RadioButton)
        Me.optDays = CType(Me.FindName("optDays"), Global.System.Windows.Controls.RadioButton)
        Me.optWeeks = CType(Me.FindName("optWeeks"), Global.System.Windows.Controls.RadioButton)
        Me.optMonths = CType(Me.FindName("optMonths"), Global.System.Windows.Controls.RadioButton)
        Me.optYears = CType(Me.FindName("optYears"), Global.System.Windows.Controls.RadioButton)
        Me.optLeft = CType(Me.FindName("optLeft"), Global.System.Windows.Controls.RadioButton)
        Me.optRight = CType(Me.FindName("optRight"), Global.System.Windows.Controls.RadioButton)
        Me.optCenter = CType(Me.FindName("optCenter"), Global.System.Windows.Controls.RadioButton)
        Me.optOver = CType(Me.FindName("optOver"), Global.System.Windows.Controls.RadioButton)
        Me.chkDisplayDays = CType(Me.FindName("chkDisplayDays"), Global.System.Windows.Controls.CheckBox)
        Me.optMonthWeeks = CType(Me.FindName("optMonthWeeks"), Global.System.Windows.Controls.RadioButton)
        Me.optMonthDates = CType(Me.FindName("optMonthDates"), Global.System.Windows.Controls.RadioButton)
        Me.optYearWeeks = CType(Me.FindName("optYearWeeks"), Global.System.Windows.Controls.RadioButton)
        Me.optYearMonths = CType(Me.FindName("optYearMonths"), Global.System.Windows.Controls.RadioButton)
        Me.optYearQuarters = CType(Me.FindName("optYearQuarters"), Global.System.Windows.Controls.RadioButton)
        Me.chkMajorTimeLine = CType(Me.FindName("chkMajorTimeLine"), Global.System.Windows.Controls.CheckBox)
        Me.optYesSnap = CType(Me.FindName("optYesSnap"), Global.System.Windows.Controls.RadioButton)
        Me.optNoSnap = CType(Me.FindName("optNoSnap"), Global.System.Windows.Controls.RadioButton)
    End Sub
End Class
