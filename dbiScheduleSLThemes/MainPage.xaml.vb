#Region "Imports statements"

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

#End Region


''' <summary>
''' Class to manage the main page.
''' </summary>
Partial Public Class MainPage
    Inherits UserControl

#Region "Class member variables"

    ''' <summary>
    ''' The settings object is created with the page, before the constructor body runs, and is
    ''' applied to the schedule only when the schedule first draws.
    ''' </summary>
    Private SampleData As New renreFen.ThemesDemoApplicationSettings

#End Region

#Region "Constructor"

    Public Sub New()

        Me.InitializeComponent()

        ' InitializeComponent must run first because it creates the combo box. The list is
        ' assigned before the index is set so that the index has items to refer to.
        Me.ComboBoxThemeSelection.ItemsSource = LoadThemes()

        ' LoadThemes adds 23 entries (ten light, ten dark, two more, then one), so index 22 is the
        ' last one, ExpressionDarkStyle. Setting the index raises SelectionChanged, which loads
        ' that theme before the page is shown. Adding or removing entries changes which theme this
        ' index picks.
        Me.ComboBoxThemeSelection.SelectedIndex = 22

    End Sub

#End Region

#Region "Create available themes"

    ' Create a list of themes. Each theme needs knowledge how it is defined in XAML and where the dictionary is located.
    ' Also it is usefull to draw a color patch in a color that resembles the theme.

    Private Function LoadThemes() As List(Of dbiScheduleSLThemes)

        ' A theme's position in this list is the index the constructor selects by. Each entry
        ' passes, in order, the swatch brush, the displayed name, the background, the foreground
        ' and the dictionary path. The Metro entries use a white background with black text when
        ' light and the reverse when dark, while the last three use their swatch colour as the
        ' background.
        Dim _AvailableThemes As New List(Of dbiScheduleSLThemes)

        ' Metro Themes
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 255, 0, 148)), "MetroLightMagenta", New SolidColorBrush(Colors.White), New SolidColorBrush(Colors.Black), "/dbiScheduleSLThemes;component/MetroLightMagenta.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 165, 0, 255)), "MetroLightPurple", New SolidColorBrush(Colors.White), New SolidColorBrush(Colors.Black), "/dbiScheduleSLThemes;component/MetroLightPurple.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 0, 170, 173)), "MetroLightTeal", New SolidColorBrush(Colors.White), New SolidColorBrush(Colors.Black), "/dbiScheduleSLThemes;component/MetroLightTeal.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 140, 190, 041)), "MetroLightLime", New SolidColorBrush(Colors.White), New SolidColorBrush(Colors.Black), "/dbiScheduleSLThemes;component/MetroLightLime.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 156, 081, 000)), "MetroLightBrown", New SolidColorBrush(Colors.White), New SolidColorBrush(Colors.Black), "/dbiScheduleSLThemes;component/MetroLightBrown.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 231, 113, 189)), "MetroLightPink", New SolidColorBrush(Colors.White), New SolidColorBrush(Colors.Black), "/dbiScheduleSLThemes;component/MetroLightPink.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 239, 150, 008)), "MetroLightMango", New SolidColorBrush(Colors.White), New SolidColorBrush(Colors.Black), "/dbiScheduleSLThemes;component/MetroLightMango.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 025, 162, 222)), "MetroLightBlue", New SolidColorBrush(Colors.White), New SolidColorBrush(Colors.Black), "/dbiScheduleSLThemes;component/MetroLightBlue.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 230, 020, 000)), "MetroLightRed", New SolidColorBrush(Colors.White), New SolidColorBrush(Colors.Black), "/dbiScheduleSLThemes;component/MetroLightRed.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 049, 154, 049)), "MetroLightGreen", New SolidColorBrush(Colors.White), New SolidColorBrush(Colors.Black), "/dbiScheduleSLThemes;component/MetroLightGreen.xaml"))

        ' The dark variants reuse the light swatch colours in the same order and swap only
        ' background and foreground.
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 255, 0, 148)), "MetroDarkMagenta", New SolidColorBrush(Colors.Black), New SolidColorBrush(Colors.White), "/dbiScheduleSLThemes;component/MetroDarkMagenta.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 165, 0, 255)), "MetroDarkPurple", New SolidColorBrush(Colors.Black), New SolidColorBrush(Colors.White), "/dbiScheduleSLThemes;component/MetroDarkPurple.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 0, 170, 173)), "MetroDarkTeal", New SolidColorBrush(Colors.Black), New SolidColorBrush(Colors.White), "/dbiScheduleSLThemes;component/MetroDarkTeal.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 140, 190, 041)), "MetroDarkLime", New SolidColorBrush(Colors.Black), New SolidColorBrush(Colors.White), "/dbiScheduleSLThemes;component/MetroDarkLime.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 156, 081, 000)), "MetroDarkBrown", New SolidColorBrush(Colors.Black), New SolidColorBrush(Colors.White), "/dbiScheduleSLThemes;component/MetroDarkBrown.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 231, 113, 189)), "MetroDarkPink", New SolidColorBrush(Colors.Black), New SolidColorBrush(Colors.White), "/dbiScheduleSLThemes;component/MetroDarkPink.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 239, 150, 008)), "MetroDarkMango", New SolidColorBrush(Colors.Black), New SolidColorBrush(Colors.White), "/dbiScheduleSLThemes;component/MetroDarkMango.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 025, 162, 222)), "MetroDarkBlue", New SolidColorBrush(Colors.Black), New SolidColorBrush(Colors.White), "/dbiScheduleSLThemes;component/MetroDarkBlue.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 230, 020, 000)), "MetroDarkRed", New SolidColorBrush(Colors.Black), New SolidColorBrush(Colors.White), "/dbiScheduleSLThemes;component/MetroDarkRed.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 049, 154, 049)), "MetroDarkGreen", New SolidColorBrush(Colors.Black), New SolidColorBrush(Colors.White), "/dbiScheduleSLThemes;component/MetroDarkGreen.xaml"))

        ' These two paths name the dbiScheduleSL assembly, so their dictionaries are resources of
        ' the schedule control's assembly. Every other dictionary comes from this application's
        ' assembly.
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 60, 60, 60)), "ZuneBlack", New SolidColorBrush(Color.FromArgb(255, 60, 60, 60)), New SolidColorBrush(Colors.White), "/dbiScheduleSL;component/ZuneBlack.xaml"))
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 230, 237, 247)), "LunaBlue", New SolidColorBrush(Color.FromArgb(255, 230, 237, 247)), New SolidColorBrush(Colors.Black), "/dbiScheduleSL;component/LunaBlue.xaml"))

        ' Finally expression theme
        _AvailableThemes.Add(New dbiScheduleSLThemes(New SolidColorBrush(Color.FromArgb(255, 23, 23, 23)), "ExpressionDarkStyle", New SolidColorBrush(Color.FromArgb(255, 23, 23, 23)), New SolidColorBrush(Colors.White), "/dbiScheduleSLThemes;component/ExpressionDarkStyle.xaml"))

        Return _AvailableThemes

    End Function

#End Region

#Region "Update layout after theme changes"

    Private Sub ComboBoxThemeSelection_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ComboBoxThemeSelection.SelectionChanged

        '' select the resource dictionaries for the desired theme:
        DbiScheduleSL1.Resources.Clear()
        ' Clear leaves the merged dictionaries, so the previous theme is taken out here.
        DbiScheduleSL1.Resources.MergedDictionaries.Clear()
        ' This handler runs for the constructor's initial selection as well as for each later
        ' choice the user makes.
        Dim newTheme As New ResourceDictionary
        ' AddedItems holds plain objects, and ThemeUriString is resolved at run time through late
        ' binding, which this file allows because it does not turn Option Strict on. Index 0 is
        ' the newly chosen theme, so the handler needs a change that adds an item.
        Dim newUri As New Uri(e.AddedItems(0).ThemeUriString, UriKind.Relative)
        ' Setting Source loads the XAML dictionary from the relative component path, for example
        ' /dbiScheduleSLThemes;component/MetroDarkRed.xaml from this application's assembly.
        ' Merging it into the schedule's resources lets the control's styles find that theme's
        ' keys.
        newTheme.Source = newUri
        DbiScheduleSL1.Resources.MergedDictionaries.Add(newTheme)

    End Sub

#End Region

#Region "Apply Setting depending on sample"

    ' If the first draw event of the schedule is called we apply the sample settings.

    Private Sub DbiScheduleSL1_FirstDraw(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs) Handles DbiScheduleSL1.FirstDraw

        ' This runs once, when the schedule first draws. The theme selected in the constructor has
        ' already been merged by then, so the sample settings apply on top of it.
        SampleData.ApplySettings(DbiScheduleSL1)

    End Sub

#End Region

End Class
