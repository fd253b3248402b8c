Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation


Partial Public Class MainPage
    Inherits UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Setting the index raises SelectionChanged, so the first demonstration is loaded into
    ''' AppHolder as soon as the list appears, without a click.
    ''' </summary>
    Private Sub ListBox1_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ListBox1.Loaded
        'select the first item
        ListBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Each selection builds a fresh instance of the chosen demonstration's MainPage, so returning
    ''' to an entry starts it over rather than restoring its earlier state; an item that matches no
    ''' branch leaves the display area empty.
    ''' </summary>
    Private Sub ListBox1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ListBox1.SelectionChanged
        ' Clearing first keeps at most one demonstration hosted; without it, each pick would add
        ' another page to the same Grid cell, stacked over the earlier ones.
        AppHolder.Children.Clear()
        ' Is compares references, so this matches only because the list holds the named
        ' ListBoxItem elements themselves; items supplied as data objects would match no branch.
        If e.AddedItems(0) Is MultipleSchedules Then
            ' For example, picking MultipleSchedules creates
            ' dbiScheduleSLMultipleSchedules.MainPage and adds it as AppHolder's only child.
            Dim MultiSchedules As New dbiScheduleSLMultipleSchedules.MainPage
            AppHolder.Children.Add(MultiSchedules)
        ElseIf e.AddedItems(0) Is ListFeatures Then
            Dim listfeaturesapp As New dbiScheduleSLListFeatures.MainPage
            AppHolder.Children.Add(listfeaturesapp)
        ElseIf e.AddedItems(0) Is Printing Then
            Dim printingapp As New dbiScheduleSLPrinting.MainPage
            AppHolder.Children.Add(printingapp)
        ElseIf e.AddedItems(0) Is ScheduleNotes Then
            Dim schedulenotesapp As New dbiScheduleSLScheduleNotes.MainPage
            AppHolder.Children.Add(schedulenotesapp)
        ElseIf e.AddedItems(0) Is Themes Then
            Dim themesapp As New dbiScheduleSLThemes.MainPage
            AppHolder.Children.Add(themesapp)
        ElseIf e.AddedItems(0) Is TimeBarCustomDialog Then
            Dim timeBarcustomDialogapp As New dbiScheduleSLTimeBarCustomDialog.MainPage
            AppHolder.Children.Add(timeBarcustomDialogapp)
        ElseIf e.AddedItems(0) Is TimeTypes Then
            Dim TimeTypesapp As New dbiScheduleSLTimeTypes.MainPage
            AppHolder.Children.Add(TimeTypesapp)
        ElseIf e.AddedItems(0) Is ActionHistory Then
            Dim ActionHistoryapp As New dbiScheduleSLActionHistory.MainPage
            AppHolder.Children.Add(ActionHistoryapp)
        ElseIf e.AddedItems(0) Is EditModes Then
            Dim EditModesapp As New lorleNix.MainPage
            AppHolder.Children.Add(EditModesapp)
        ElseIf e.AddedItems(0) Is ExtraFeatures Then
            Dim ExtraFeaturesapp As New dbiScheduleSLExtraFeatures.MainPage
            AppHolder.Children.Add(ExtraFeaturesapp)
        ElseIf e.AddedItems(0) Is GuideLines Then
            Dim GuideLinesapp As New dbiScheduleSLGuidelines.MainPage
            AppHolder.Children.Add(GuideLinesapp)
        ElseIf e.AddedItems(0) Is ScheduleColors Then
            Dim ScheduleColorsapp As New dbiScheduleSLScheduleColors.MainPage
            AppHolder.Children.Add(ScheduleColorsapp)
        ElseIf e.AddedItems(0) Is TimeBarFeatures Then
            Dim TimeBarFeaturesapp As New dbiScheduleSLTimeBarFeatures.MainPage
            AppHolder.Children.Add(TimeBarFeaturesapp)
        ElseIf e.AddedItems(0) Is UserDrawn Then
            Dim UserDrawnapp As New dbiScheduleSLUserDrawn.MainPage
            AppHolder.Children.Add(UserDrawnapp)
        ElseIf e.AddedItems(0) Is XMLData Then
            Dim XMLDataapp As New dbiScheduleSLXMLData.MainPage
            AppHolder.Children.Add(XMLDataapp)
        ElseIf e.AddedItems(0) Is MVVM Then
            ' Adding a demonstration needs both a named ListBoxItem in the list and a matching
            ' branch here; an item without a branch can be selected but shows nothing.
            Dim MVVMapp As New valdaZo.MainPage
            AppHolder.Children.Add(MVVMapp)
        End If
    End Sub
End Class
