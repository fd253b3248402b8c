Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Media.Animation
Imports renreFen

Partial Public Class MainPage
    Inherits UserControl

    ''' <summary>
    ''' These demo settings are created with the page and applied to the schedule from the FirstDraw
    ''' handler.
    ''' </summary>
    Dim SampleData = New ExtraFeaturesDemoApplicationSettings()

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This handler is wired from the XAML FirstDraw attribute.
    ''' </summary>
    Private Sub dbiScheduleSL1_FirstDraw(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs)
        SampleData.ApplySettings(dbiScheduleSL1)
    End Sub

    Private Sub dbiScheduleSL1_LineArrowClick(ByVal sender As Object, ByVal e As Dbi.SLControl.dbiSchedule.LineArrowClickEventArgs)
        Dim lTimeBarItems As New List(Of Dbi.SLControl.dbiSchedule.dbiTimeBarItem)
        ' Only left clicks act; any other button leaves the schedule where it is.
        If e.Button = Windows.Browser.MouseButtons.Left Then
            ' A Down arrow fetches the time bars after e.ListItem's schedule; every other
            ' direction fetches those before it.
            If e.Direction = Dbi.SLControl.dbiSchedule.enumLineArrowDirection.Down Then
                lTimeBarItems = Me.dbiScheduleSL1.TimeBarsAfterSchedule(e.ListItem)
            Else
                lTimeBarItems = Me.dbiScheduleSL1.TimeBarsBeforeSchedule(e.ListItem)
            End If
            ' An empty result makes the click do nothing; otherwise the first bar's Start is the
            ' scroll target.
            If lTimeBarItems.Count > 0 Then
                Me.dbiScheduleSL1.ScrollToDateTime(lTimeBarItems(0).Start, 2)
            End If
        End If
    End Sub

End Class
