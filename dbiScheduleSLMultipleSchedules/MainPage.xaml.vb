Imports System
Imports System.Windows
Imports System.Windows.Browser
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule
Partial Public Class MainPage
    Inherits UserControl

    ''' <summary>
    ''' ApplySettings configures the control from this object, and its StartDate and EndDate bound
    ''' every schedule added in the FirstDraw handler.
    ''' </summary>
    Private SampleData As New renreFen.MultipleSchedulesDemoApplicationSettings  'insert here your own, we use demoSettings

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Private Sub Slider1_ValueChanged(ByVal sender As Object, ByVal e As RoutedPropertyChangedEventArgs(Of Double)) Handles Slider1.ValueChanged
        ' The slider runs from 0 to 4, and CInt rounds its fractional value to the nearest whole
        ' number, with halves going to the even one, so 2.5 selects case 2 and 3.6 selects case 4;
        ' any other value falls back to 60, as 0 does.
        Select Case CInt(e.NewValue)
            Case 0
                Me.DbiScheduleSL1.TimeDistance = 60
            Case 1
                Me.DbiScheduleSL1.TimeDistance = 24
            Case 2
                Me.DbiScheduleSL1.TimeDistance = 24
            Case 3
                Me.DbiScheduleSL1.TimeDistance = 8
            Case 4
                Me.DbiScheduleSL1.TimeDistance = 2
            Case Else
                Me.DbiScheduleSL1.TimeDistance = 60
        End Select
    End Sub

    ''' <summary>
    ''' All five schedules are added on the first draw, after the settings are applied, and they
    ''' share the same start and end, differing only in TimeType, so they cover exactly the same
    ''' period.
    ''' </summary>
    Private Sub DbiScheduleSL1_FirstDraw(sender As Object, e As FirstDrawEventArgs) Handles DbiScheduleSL1.FirstDraw
        SampleData.ApplySettings(DbiScheduleSL1)
        Dim Schedule As dbiScheduleObject
        Schedule = New dbiScheduleObject
        Schedule.Start = SampleData.StartDate
        Schedule.End = SampleData.EndDate
        Schedule.TimeType = enumTimeType.Online
        DbiScheduleSL1.Schedules.Add(Schedule)
        ' A new object is created before each group of settings, so each of the five entries is
        ' built as its own object.
        Schedule = New dbiScheduleObject
        Schedule.Start = SampleData.StartDate
        Schedule.End = SampleData.EndDate
        Schedule.TimeType = enumTimeType.Review
        DbiScheduleSL1.Schedules.Add(Schedule)
        Schedule = New dbiScheduleObject
        Schedule.Start = SampleData.StartDate
        Schedule.End = SampleData.EndDate
        Schedule.TimeType = enumTimeType.Working
        DbiScheduleSL1.Schedules.Add(Schedule)
        Schedule = New dbiScheduleObject
        Schedule.Start = SampleData.StartDate
        Schedule.End = SampleData.EndDate
        Schedule.TimeType = enumTimeType.Multiple
        DbiScheduleSL1.Schedules.Add(Schedule)
        Schedule = New dbiScheduleObject
        Schedule.Start = SampleData.StartDate
        Schedule.End = SampleData.EndDate
        Schedule.TimeType = enumTimeType.Optional
        DbiScheduleSL1.Schedules.Add(Schedule)
    End Sub
End Class
