Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports renreFen
Imports System.Windows.Browser
Imports Dbi.SLControl.dbiSchedule

Partial Public Class MainPage
    Inherits UserControl

    ''' <summary>
    ''' Holds the sample settings that are pushed into the schedule once, on its first draw.
    ''' </summary>
    Private SampleData As New TimeBarCustomDialogDemoApplicationSettings


    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub DbiScheduleSL1_AfterTimeBarInserted(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.AfterTimeBarInsertedEventArgs) Handles DbiScheduleSL1.AfterTimeBarInserted
        ' The new bar is made 10 smaller than the row height so it fits inside its row; a row
        ' height of 30 gives a bar height of 20.
        e.TimeBarItem.Height = DbiScheduleSL1.ListItemHeight - 10
        Dim td As New TimeBarDialog
        td.DataContext = e.TimeBarItem
        ' Only the insert path hands the dialog the bar's row; the double-click path sets the data
        ' context alone.
        td.TimeBarListItem = e.ListItem
        td.Show()
    End Sub

    Private Sub DbiScheduleSL1_FirstDraw(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs) Handles DbiScheduleSL1.FirstDraw
        SampleData.ApplySettings(DbiScheduleSL1)
    End Sub

    Private Sub DbiScheduleSL1_TimeBarClick(sender As Object, e As TimeBarClickEventArgs) Handles DbiScheduleSL1.TimeBarClick
        ' Only a left-button double-click opens the dialog; single clicks and other buttons do
        ' nothing here.
        If (e.Button = MouseButtons.Left And e.MouseEvent.ClickCount = 2) Then
            Dim td As New TimeBarDialog
            td.DataContext = e.TimeBarItem
            td.Show()
        End If
    End Sub
End Class
