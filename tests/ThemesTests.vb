' Checks sample app 012, whose combo lists 23 themes and merges the chosen theme's resource
' dictionary into the control. Merged asserts there is exactly one merged dictionary, so changing
' the theme must replace it, not add another. Themes come from two different assemblies, and not
' every theme defines ThemeBrush.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class ThemesTests

    Private Shared Function Merged(schedule As dbiScheduleSL) As ResourceDictionary
        Return Assert.Single(schedule.Resources.MergedDictionaries)
    End Function

    <Fact>
    Public Sub StartListsTwentyThreeThemesAndMergesTheLast()
        Dim page = Start("012")
        Dim combo = Find(Of ComboBox)(page, "ComboBoxThemeSelection")
        Dim schedule = Find(Of dbiScheduleSL)(page, "DbiScheduleSL1")
        Assert.Equal(23, combo.Items.Count)
        ' The last entry, index 22, is selected at start.
        Assert.Equal(22, combo.SelectedIndex)
        Assert.Equal("ExpressionDarkStyle", CType(combo.SelectedItem, dbiScheduleSLThemes.dbiScheduleSLThemes).ThemeName)
        Dim theme = Merged(schedule)
        Assert.Equal("/dbiScheduleSLThemes;component/ExpressionDarkStyle.xaml", theme.Source.OriginalString)
        Assert.Equal(Color.FromArgb(255, 23, 23, 23), CType(theme("ThemeBrush"), SolidColorBrush).Color)
    End Sub

    <Fact>
    Public Sub ChoosingAThemeReplacesTheMergedDictionary()
        Dim page = Start("012")
        Dim combo = Find(Of ComboBox)(page, "ComboBoxThemeSelection")
        Dim schedule = Find(Of dbiScheduleSL)(page, "DbiScheduleSL1")
        combo.SelectedIndex = 18
        Assert.Equal("/dbiScheduleSLThemes;component/MetroDarkRed.xaml", Merged(schedule).Source.OriginalString)
        ' The control's resource lookup reaches ThemeBrush through the merged dictionary.
        Assert.Equal(Color.FromArgb(255, 230, 20, 0), CType(schedule.Resources("ThemeBrush"), SolidColorBrush).Color)
        combo.SelectedIndex = 20
        Assert.Equal("/dbiScheduleSL;component/ZuneBlack.xaml", Merged(schedule).Source.OriginalString)
        ' The index 20 theme comes from the control's own assembly and lacks ThemeBrush. Its
        ' absence shows the previous dictionary was dropped.
        Assert.False(schedule.Resources.Contains("ThemeBrush"))
        Assert.Equal(Color.FromArgb(255, 60, 60, 60), CType(schedule.Resources("ScheduleBackground"), SolidColorBrush).Color)
    End Sub

End Class
