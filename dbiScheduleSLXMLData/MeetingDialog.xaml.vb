#Region " Imports "

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

#End Region


Partial Public Class MeetingDialog
    Inherits ChildWindow

#Region " Class level variables "

    ''' <summary>
    ''' This holds the item's text as it was when the dialog opened, so Cancel can restore it.
    ''' </summary>
    Private _myStartingTextValue As String = ""

#End Region

#Region " Constructor "

    Public Sub New()

        ' Required to initialize variables
        InitializeComponent()

    End Sub

#End Region

#Region " Dialog Button Clicks "

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles OKButton.Click

        'Insure we have a subject
        If TextBox1.Text.Trim().Length = 0 Then
            MessageBox.Show("Please enter a meeting subject ...", "Data Validation Error", MessageBoxButton.OK)
            Exit Sub
        End If

        ' Setting DialogResult closes the ChildWindow.
        Me.DialogResult = True
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CancelButton.Click
        Dim tmpTimeBarItem As Dbi.SLControl.dbiSchedule.dbiTimeBarItem = DirectCast(Me.DataContext, Dbi.SLControl.dbiSchedule.dbiTimeBarItem)
        ' This undoes any edit that already reached the item by restoring the text captured in
        ' TextBox1_Loaded.
        tmpTimeBarItem.Text = _myStartingTextValue
        Me.DialogResult = False

    End Sub

#End Region

#Region " TextBox1 Loaded "

    Private Sub TextBox1_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles TextBox1.Loaded

        ' DataContext must be a dbiTimeBarItem, as both MainPage handlers set it before Show. Any
        ' other value makes DirectCast throw.
        Dim tmpTimeBarItem As Dbi.SLControl.dbiSchedule.dbiTimeBarItem = DirectCast(Me.DataContext, Dbi.SLControl.dbiSchedule.dbiTimeBarItem)

        'Retrieve the current text for our object (just in case we cancel ..)
        _myStartingTextValue = TextBox1.Text
        ' The times use the short time format, for example "From 9:00 AM to 10:30 AM".
        LabelMeetingTimes.Content = "From " & tmpTimeBarItem.Start.ToShortTimeString & " to " & tmpTimeBarItem.End.ToShortTimeString

    End Sub

#End Region

End Class
