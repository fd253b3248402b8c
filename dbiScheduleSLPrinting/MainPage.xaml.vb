Imports System.Windows.Controls
Imports System.Windows
Imports Dbi.SLControl.dbiSchedule
Imports renreFen

Partial Public Class MainPage
    Inherits UserControl

    'Holds settings for the sample application
    Private SampleData As PrintingDemoApplicationSettings = New PrintingDemoApplicationSettings()

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Print Test"

    '--- Print entire schedule area ---
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button1.Click

        ' Prints the whole schedule area, using the title, subtitle and time spacing set in
        ' the FirstDraw handler below.
        DbiScheduleSL1.Print()

    End Sub
#End Region
#Region "dbiScheduleSL Events"

    '--- First draw finished ---
    Private Sub DbiScheduleSL1_FirstDraw(sender As System.Object, e As FirstDrawEventArgs) Handles DbiScheduleSL1.FirstDraw

        ' Sample settings are applied before the print properties, so any print values they
        ' set are overridden by the lines that follow.
        SampleData.ApplySettings(DbiScheduleSL1)

        '--- Initialize printing ---
        DbiScheduleSL1.PrintTitle = "dbiScheduleSL Printing Demo" 'If not set title is printed
        ' Subtitle is "Printed: " followed by today's date in the current culture's long date
        ' format; Now.Date drops the time of day.
        DbiScheduleSL1.PrintSubTitle = String.Concat("Printed: ", Now.Date.ToLongDateString) 'If not set subtitle is printed
        DbiScheduleSL1.PrintTimeDistance = 120

    End Sub
#End Region

End Class
