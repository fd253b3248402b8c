Partial Public Class MainPage
    Inherits Global.System.Windows.Controls.UserControl
    
    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Grid
    
    Friend WithEvents image1 As Global.System.Windows.Controls.Image
    
    Friend WithEvents image2 As Global.System.Windows.Controls.Image
    
    Friend WithEvents image3 As Global.System.Windows.Controls.Image
    
    Friend WithEvents Label1 As Global.System.Windows.Controls.Label
    
    Friend WithEvents TabItemDescription As Global.System.Windows.Controls.TabItem
    
    Friend WithEvents DescriptionImage As Global.System.Windows.Controls.Image
    
    Friend WithEvents TabSampleApplication As Global.System.Windows.Controls.TabItem
    
    Friend WithEvents tabControl1 As Global.System.Windows.Controls.TabControl
    
    Friend WithEvents tabItem1 As Global.System.Windows.Controls.TabItem
    
    Friend WithEvents gridPage1 As Global.System.Windows.Controls.Grid
    
    Friend WithEvents dbiScheduleSL1 As Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL
    
    Friend WithEvents radLeft As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radCenter As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radRight As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radLoB As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radRoB As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents chkWordWrap As Global.System.Windows.Controls.CheckBox
    
    Friend WithEvents chkDisplayDates As Global.System.Windows.Controls.CheckBox
    
    Friend WithEvents chkTextInView As Global.System.Windows.Controls.CheckBox
    
    Friend WithEvents txtNotes As Global.System.Windows.Controls.TextBlock
    
    Friend WithEvents tabItem2 As Global.System.Windows.Controls.TabItem
    
    Friend WithEvents gridPage2 As Global.System.Windows.Controls.Grid
    
    Friend WithEvents dbiScheduleSL2 As Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL
    
    Friend WithEvents radStandard As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radRecip As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radDirect As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radStartStart As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radStartEnd As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radEndStart As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radEnEnd As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radBlack As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radRed As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents radBlue As Global.System.Windows.Controls.RadioButton
    
    Friend WithEvents tabItem3 As Global.System.Windows.Controls.TabItem
    
    Friend WithEvents gridPage3 As Global.System.Windows.Controls.Grid
    
    Friend WithEvents dbiScheduleSL3 As Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL
    
    Friend WithEvents tabItem4 As Global.System.Windows.Controls.TabItem
    
    Friend WithEvents gridPage4 As Global.System.Windows.Controls.Grid
    
    Friend WithEvents dbiScheduleSL4 As Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL
    
    Friend WithEvents txtBars As Global.System.Windows.Controls.Label
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Global.System.Windows.Application.LoadComponent(Me, New Global.System.Uri("/dbiScheduleSLTimeBarFeatures;component/MainPage.xaml", Global.System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),Global.System.Windows.Controls.Grid)
        Me.image1 = CType(Me.FindName("image1"),Global.System.Windows.Controls.Image)
        Me.image2 = CType(Me.FindName("image2"),Global.System.Windows.Controls.Image)
        Me.image3 = CType(Me.FindName("image3"),Global.System.Windows.Controls.Image)
        Me.Label1 = CType(Me.FindName("Label1"),Global.System.Windows.Controls.Label)
        Me.TabItemDescription = CType(Me.FindName("TabItemDescription"),Global.System.Windows.Controls.TabItem)
        Me.DescriptionImage = CType(Me.FindName("DescriptionImage"),Global.System.Windows.Controls.Image)
        Me.TabSampleApplication = CType(Me.FindName("TabSampleApplication"),Global.System.Windows.Controls.TabItem)
        Me.tabControl1 = CType(Me.FindName("tabControl1"),Global.System.Windows.Controls.TabControl)
        Me.tabItem1 = CType(Me.FindName("tabItem1"),Global.System.Windows.Controls.TabItem)
        Me.gridPage1 = CType(Me.FindName("gridPage1"),Global.System.Windows.Controls.Grid)
        Me.dbiScheduleSL1 = CType(Me.FindName("dbiScheduleSL1"),Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
        Me.radLeft = CType(Me.FindName("radLeft"),Global.System.Windows.Controls.RadioButton)
        Me.radCenter = CType(Me.FindName("radCenter"),Global.System.Windows.Controls.RadioButton)
        Me.radRight = CType(Me.FindName("radRight"),Global.System.Windows.Controls.RadioButton)
        Me.radLoB = CType(Me.FindName("radLoB"),Global.System.Windows.Controls.RadioButton)
        Me.radRoB = CType(Me.FindName("radRoB"),Global.System.Windows.Controls.RadioButton)
        Me.chkWordWrap = CType(Me.FindName("chkWordWrap"),Global.System.Windows.Controls.CheckBox)
        Me.chkDisplayDates = CType(Me.FindName("chkDisplayDates"),Global.System.Windows.Controls.CheckBox)
        Me.chkTextInView = CType(Me.FindName("chkTextInView"),Global.System.Windows.Controls.CheckBox)
        Me.txtNotes = CType(Me.FindName("txtNotes"),Global.System.Windows.Controls.TextBlock)
        Me.tabItem2 = CType(Me.FindName("tabItem2"),Global.System.Windows.Controls.TabItem)
        Me.gridPage2 = CType(Me.FindName("gridPage2"),Global.System.Windows.Controls.Grid)
        Me.dbiScheduleSL2 = CType(Me.FindName("dbiScheduleSL2"),Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
        Me.radStandard = CType(Me.FindName("radStandard"),Global.System.Windows.Controls.RadioButton)
        Me.radRecip = CType(Me.FindName("radRecip"),Global.System.Windows.Controls.RadioButton)
        Me.radDirect = CType(Me.FindName("radDirect"),Global.System.Windows.Controls.RadioButton)
        Me.radStartStart = CType(Me.FindName("radStartStart"),Global.System.Windows.Controls.RadioButton)
        Me.radStartEnd = CType(Me.FindName("radStartEnd"),Global.System.Windows.Controls.RadioButton)
        Me.radEndStart = CType(Me.FindName("radEndStart"),Global.System.Windows.Controls.RadioButton)
        Me.radEnEnd = CType(Me.FindName("radEnEnd"),Global.System.Windows.Controls.RadioButton)
        Me.radBlack = CType(Me.FindName("radBlack"),Global.System.Windows.Controls.RadioButton)
        Me.radRed = CType(Me.FindName("radRed"),Global.System.Windows.Controls.RadioButton)
        Me.radBlue = CType(Me.FindName("radBlue"),Global.System.Windows.Controls.RadioButton)
        Me.tabItem3 = CType(Me.FindName("tabItem3"),Global.System.Windows.Controls.TabItem)
        Me.gridPage3 = CType(Me.FindName("gridPage3"),Global.System.Windows.Controls.Grid)
        Me.dbiScheduleSL3 = CType(Me.FindName("dbiScheduleSL3"),Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
        Me.tabItem4 = CType(Me.FindName("tabItem4"),Global.System.Windows.Controls.TabItem)
        Me.gridPage4 = CType(Me.FindName("gridPage4"),Global.System.Windows.Controls.Grid)
        Me.dbiScheduleSL4 = CType(Me.FindName("dbiScheduleSL4"),Global.Dbi.SLControl.dbiSchedule.dbiScheduleSL)
        Me.txtBars = CType(Me.FindName("txtBars"),Global.System.Windows.Controls.Label)
    End Sub
End Class
