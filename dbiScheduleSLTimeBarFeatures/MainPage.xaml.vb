Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Partial Public Class MainPage
	Inherits UserControl

	''' <summary>
	''' Declared As Object, so calls such as ApplyTimeBarTabSettings are bound late, at run time,
	''' and a misspelled member name fails only when the call runs. This one settings instance is
	''' shared by all four FirstDraw handlers.
	''' </summary>
	Private SampleData As Object = New renreFen.TimeBarFeaturesDemoApplicationSettings()

	''' <summary>
	''' InitializeComponent loads the XAML and assigns the Friend control fields. The radio handlers
	''' test those fields for Nothing, so they do nothing if they run before the schedules are
	''' assigned.
	''' </summary>
	Public Sub New()

		' Every Apply method runs its schedule for one month from StartDate, so the tabs show
		' this month from its first day.
		SampleData.StartDate = New Date(Today.Year, Today.Month, 1)
		InitializeComponent()

	End Sub

	' ----------------------------------------------------------------------------------------------------
	Private Sub dbiScheduleSL1_FirstDraw(ByVal sender As System.Object, ByVal e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs)

		' SET THE VIEW SCROLL AREA
		SampleData.ApplyTimeBarTabSettings(dbiScheduleSL1)

		' This runs after the tab settings are applied, so the horizontal scroll value of 2 is the
		' last one set.
		If (dbiScheduleSL1 IsNot Nothing) Then

			' Move to a different horizontal scroll position.
			dbiScheduleSL1.SchedScrollValue = 2

		End If

	End Sub

	Private Sub dbiScheduleSL2_FirstDraw(ByVal sender As System.Object, ByVal e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs)

		' The link radio handlers below change only Links(0), and they do nothing while the Links
		' collection is empty.
		SampleData.ApplyLinksTabSettings(dbiScheduleSL2)

	End Sub

	Private Sub dbiScheduleSL3_FirstDraw(ByVal sender As System.Object, ByVal e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs)

		SampleData.ApplyVisualStylesTabSettings(dbiScheduleSL3)

		' The three images are appended in this order after the settings call, so each one lands
		' after any images already in the collection.
		dbiScheduleSL3.Images.Add(image1.Source)
		dbiScheduleSL3.Images.Add(image2.Source)
		dbiScheduleSL3.Images.Add(image3.Source)

		' Gradient Brushes
		Dim oGradS As GradientStop = New GradientStop
		' One brush with four stops makes a vertical two-band fill. Mid-grey 111 fades to 84 at
		' the middle, jumps at once to 61, then fades to 41 at the bottom.
		Dim oGradBr As LinearGradientBrush = New LinearGradientBrush

		oGradS.Color = Color.FromArgb(255, 111, 111, 111)
		oGradS.Offset = 0.0
		oGradBr.GradientStops.Add(oGradS)

		' Each entry needs a new GradientStop object, because changing the one already added would
		' alter that earlier entry instead.
		oGradS = New GradientStop
		oGradS.Color = Color.FromArgb(255, 84, 84, 84)
		oGradS.Offset = 0.5
		oGradBr.GradientStops.Add(oGradS)

		' Two stops at the same offset of 0.5 give a hard edge instead of a blend, so the bar
		' looks split into an upper and a lower half.
		oGradS = New GradientStop
		oGradS.Color = Color.FromArgb(255, 61, 61, 61)
		oGradS.Offset = 0.5
		oGradBr.GradientStops.Add(oGradS)

		oGradS = New GradientStop
		oGradS.Color = Color.FromArgb(255, 41, 41, 41)
		oGradS.Offset = 1.0
		oGradBr.GradientStops.Add(oGradS)

		' In relative coordinates, (0.5,0) to (0.5,1) runs the gradient from top to bottom and
		' keeps it the same across the bar's width.
		oGradBr.StartPoint = New Point(0.5, 0.0)
		oGradBr.EndPoint = New Point(0.5, 1.0)

		' Use the gradient on a row
		If dbiScheduleSL3.Items.Count >= 5 Then
			' Items(4) is the fifth row. Its first bar gets the brush when that row holds a bar;
			' otherwise the row is left unchanged.
			If dbiScheduleSL3.Items(4).TimeBars.Count >= 1 Then

				dbiScheduleSL3.Items(4).TimeBars(0).Background = oGradBr

			End If
		End If

	End Sub

	Private Sub dbiScheduleSL4_FirstDraw(ByVal sender As System.Object, ByVal e As Dbi.SLControl.dbiSchedule.FirstDrawEventArgs)

		' This only applies the settings. The overlap count and the send-to-back button below work
		' on whatever bars those settings leave in dbiScheduleSL4.
		SampleData.ApplyConflictsTabSettings(dbiScheduleSL4)

	End Sub

	Private Sub dbiScheduleSL4_ScheduleMouseMove(ByVal sender As System.Object, ByVal e As Dbi.SLControl.dbiSchedule.ScheduleMouseMoveEventArgs)

		' The label shows how many bars TimeBarsAt finds at the pointer position. For example, two
		' overlapping bars under the mouse give "Number of Time Bars Under Mouse : 2". It is
		' refreshed on every mouse move.
		Me.txtBars.Content = "Number of Time Bars Under Mouse : " & dbiScheduleSL4.TimeBarsAt(e.Position, True).Count.ToString

	End Sub

	' ----------------------------------------------------------------------------------------------------
	Private Sub radLeft_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		' TimeBarForeground is set on the whole control, while TextAlign changes only the first
		' bar of the second row. The Lo alignments pair with a white foreground, and the Li
		' alignments below pair with black.
		If dbiScheduleSL1 IsNot Nothing Then
			If dbiScheduleSL1.Items.Count >= 2 Then
				If dbiScheduleSL1.Items(1).TimeBars.Count >= 1 Then

					dbiScheduleSL1.TimeBarForeground = New SolidColorBrush(Colors.White)
					dbiScheduleSL1.Items(1).TimeBars(0).TextAlign = Dbi.SLControl.dbiSchedule.enumBarTextAlign.LoTL

				End If
			End If
		End If

	End Sub

	Private Sub radCenter_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL1 IsNot Nothing Then
			If dbiScheduleSL1.Items.Count >= 2 Then
				If dbiScheduleSL1.Items(1).TimeBars.Count >= 1 Then

					dbiScheduleSL1.TimeBarForeground = New SolidColorBrush(Colors.White)
					dbiScheduleSL1.Items(1).TimeBars(0).TextAlign = Dbi.SLControl.dbiSchedule.enumBarTextAlign.LoTC

				End If
			End If
		End If

	End Sub

	Private Sub radRight_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL1 IsNot Nothing Then
			If dbiScheduleSL1.Items.Count >= 2 Then
				If dbiScheduleSL1.Items(1).TimeBars.Count >= 1 Then

					dbiScheduleSL1.TimeBarForeground = New SolidColorBrush(Colors.White)
					dbiScheduleSL1.Items(1).TimeBars(0).TextAlign = Dbi.SLControl.dbiSchedule.enumBarTextAlign.LoTR

				End If
			End If
		End If

	End Sub

	''' <summary>
	''' This handler and radRoB_Checked are the only ones that set black text, and they pair it with
	''' the LiBL and LiBR alignments.
	''' </summary>
	Private Sub radLoB_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL1 IsNot Nothing Then
			If dbiScheduleSL1.Items.Count >= 2 Then
				If dbiScheduleSL1.Items(1).TimeBars.Count >= 1 Then

					dbiScheduleSL1.TimeBarForeground = New SolidColorBrush(Colors.Black)
					dbiScheduleSL1.Items(1).TimeBars(0).TextAlign = Dbi.SLControl.dbiSchedule.enumBarTextAlign.LiBL

				End If
			End If
		End If

	End Sub

	Private Sub radRoB_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL1 IsNot Nothing Then
			If dbiScheduleSL1.Items.Count >= 2 Then
				If dbiScheduleSL1.Items(1).TimeBars.Count >= 1 Then

					dbiScheduleSL1.TimeBarForeground = New SolidColorBrush(Colors.Black)
					dbiScheduleSL1.Items(1).TimeBars(0).TextAlign = Dbi.SLControl.dbiSchedule.enumBarTextAlign.LiBR

				End If
			End If
		End If

	End Sub

	Private Sub chkWordWrap_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		' These handlers have no Nothing test on dbiScheduleSL1, unlike the radio handlers.
		If dbiScheduleSL1.Items.Count >= 2 Then
			If dbiScheduleSL1.Items(1).TimeBars.Count >= 1 Then

				dbiScheduleSL1.Items(1).TimeBars(0).Text = "This is some really long text to demonstrate the word wrap."
				dbiScheduleSL1.TimeBarTextWrap = True
				' With wrap on, LiBL becomes LoTL and LiBR becomes LoTR. Setting IsChecked on the
				' matching radio raises its Checked handler when that radio was not already
				' checked, and that handler sets the same alignment again and switches the
				' foreground to white. LoTL, LoTC and LoTR are left as they are.
				If dbiScheduleSL1.Items(1).TimeBars(0).TextAlign = Dbi.SLControl.dbiSchedule.enumBarTextAlign.LiBL Then
					dbiScheduleSL1.Items(1).TimeBars(0).TextAlign = Dbi.SLControl.dbiSchedule.enumBarTextAlign.LoTL
					radLeft.IsChecked = True
				ElseIf dbiScheduleSL1.Items(1).TimeBars(0).TextAlign = Dbi.SLControl.dbiSchedule.enumBarTextAlign.LiBR Then
					dbiScheduleSL1.Items(1).TimeBars(0).TextAlign = Dbi.SLControl.dbiSchedule.enumBarTextAlign.LoTR
					radRight.IsChecked = True
				End If

			End If
		End If

	End Sub

	Private Sub chkWordWrap_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		' This restores the short text and turns wrap off, but it leaves the alignment chosen when
		' wrap was turned on.
		If dbiScheduleSL1.Items.Count >= 2 Then
			If dbiScheduleSL1.Items(1).TimeBars.Count >= 1 Then

				dbiScheduleSL1.Items(1).TimeBars(0).Text = "This is the main text"
				dbiScheduleSL1.TimeBarTextWrap = False

			End If
		End If

	End Sub

	Private Sub chkDisplayDates_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		' Only the first schedule in Schedules is affected.
		dbiScheduleSL1.Schedules(0).DisplayTimeBarDates = True

	End Sub

	Private Sub chkDisplayDates_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		dbiScheduleSL1.Schedules(0).DisplayTimeBarDates = False

	End Sub

	Private Sub chkTextInView_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		dbiScheduleSL1.TextIntoView = True
		' If radLeft was not already checked, this raises radLeft_Checked, which sets LoTL and a
		' white foreground on the bar.
		Me.radLeft.IsChecked = True
		Me.txtNotes.Text = "NOTE : Move the horizontal scroll bar so that the time bar starts to go outside the viewing area. The text will be moved into the visible area."

	End Sub

	Private Sub chkTextInView_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		' This turns the feature off and swaps the note, but it does not restore the alignment
		' that was in place before it was checked.
		dbiScheduleSL1.TextIntoView = False
		Me.txtNotes.Text = "NOTE : To quickly duplicate a time bar, hold the Shift key and click and move the time bar. A new time bar will be created."

	End Sub

	Private Sub radStandard_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL2 IsNot Nothing Then
			If dbiScheduleSL2.Links.Count > 0 Then
				' The three link-type handlers differ only in the enumLinkType value they give the
				' first link.
				dbiScheduleSL2.Links(0).LinkType = Dbi.SLControl.dbiSchedule.dbiLinkItem.enumLinkType.Standard
			End If
		End If

	End Sub

	Private Sub radRecip_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL2 IsNot Nothing Then
			If dbiScheduleSL2.Links.Count > 0 Then
				dbiScheduleSL2.Links(0).LinkType = Dbi.SLControl.dbiSchedule.dbiLinkItem.enumLinkType.Reciprocal
			End If
		End If

	End Sub

	Private Sub radDirect_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL2 IsNot Nothing Then
			If dbiScheduleSL2.Links.Count > 0 Then
				dbiScheduleSL2.Links(0).LinkType = Dbi.SLControl.dbiSchedule.dbiLinkItem.enumLinkType.Direct
			End If
		End If

	End Sub

	Private Sub radStartStart_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL2 IsNot Nothing Then
			If dbiScheduleSL2.Links.Count > 0 Then
				' The four direction handlers set only LinkDirection on Links(0), and they leave
				' its type and stroke unchanged.
				dbiScheduleSL2.Links(0).LinkDirection = Dbi.SLControl.dbiSchedule.dbiLinkItem.enumLinkDirection.StartToStart
			End If
		End If

	End Sub

	Private Sub radStartEnd_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL2 IsNot Nothing Then
			If dbiScheduleSL2.Links.Count > 0 Then
				dbiScheduleSL2.Links(0).LinkDirection = Dbi.SLControl.dbiSchedule.dbiLinkItem.enumLinkDirection.StartToEnd
			End If
		End If

	End Sub

	Private Sub radEndStart_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL2 IsNot Nothing Then
			If dbiScheduleSL2.Links.Count > 0 Then
				dbiScheduleSL2.Links(0).LinkDirection = Dbi.SLControl.dbiSchedule.dbiLinkItem.enumLinkDirection.EndToStart
			End If
		End If

	End Sub

	Private Sub radEnEnd_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL2 IsNot Nothing Then
			If dbiScheduleSL2.Links.Count > 0 Then
				dbiScheduleSL2.Links(0).LinkDirection = Dbi.SLControl.dbiSchedule.dbiLinkItem.enumLinkDirection.EndToEnd
			End If
		End If

	End Sub

	Private Sub radBlack_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL2 IsNot Nothing Then
			If dbiScheduleSL2.Links.Count > 0 Then
				' Each click assigns a new SolidColorBrush to the first link's Stroke and replaces
				' the earlier one.
				dbiScheduleSL2.Links(0).Stroke = New SolidColorBrush(Colors.Black)
			End If
		End If

	End Sub

	Private Sub radRed_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL2 IsNot Nothing Then
			If dbiScheduleSL2.Links.Count > 0 Then
				dbiScheduleSL2.Links(0).Stroke = New SolidColorBrush(Colors.Red)
			End If
		End If

	End Sub

	Private Sub radBlue_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL2 IsNot Nothing Then
			If dbiScheduleSL2.Links.Count > 0 Then
				dbiScheduleSL2.Links(0).Stroke = New SolidColorBrush(Colors.Blue)
			End If
		End If

	End Sub

	Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

		If dbiScheduleSL4 IsNot Nothing Then
			If dbiScheduleSL4.Items.Count >= 2 Then
				If dbiScheduleSL4.Items(1).TimeBars.Count >= 2 Then

					' This sends the second bar of the second row to the back. It needs at least
					' two rows and at least two bars in that row; otherwise the click does
					' nothing.
					Me.dbiScheduleSL4.BarToBack(dbiScheduleSL4.Items(1).TimeBars(1))

				End If
			End If
		End If

	End Sub

End Class
