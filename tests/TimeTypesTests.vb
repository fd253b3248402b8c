' xUnit tests that drive the hosted "TimeTypes" page through its option buttons and check boxes,
' then assert how the schedule control's time type, time distance, ruler alignment, month and year
' formats, snapping and ruler labels follow. Ruler labels are read through Labels, which forces a
' redraw and then collects every TextBlock text on the control's canvas.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class TimeTypesTests

    Private Shared Function Labels(schedule As dbiScheduleSL) As List(Of String)
        ' Redraw first so the canvas reflects the options just checked; otherwise the texts could
        ' be left over from the previous settings.
        schedule.Invalidate()
        Dim texts = schedule.Canvas.Children.OfType(Of TextBlock)().Select(Function(t) t.Text).ToList()
        ' Assert.All passes on an empty sequence, so this guards the label checks below against
        ' passing with nothing drawn.
        Assert.NotEmpty(texts)
        Return texts
    End Function

    <Fact>
    Public Sub OptionsStartInitialisedAndChangeTheSchedule()
        Dim page = Hosted("TimeTypes")
        Dim control = Find(Of dbiScheduleSL)(page, "DbiScheduleSL1")
        Dim schedule = control.Schedules.Single()
        ' These values are the state the page sets up before any option is touched.
        Assert.Equal(Today.AddYears(2), schedule.End)
        Assert.Equal(enumTimeType.Hours, schedule.TimeType)
        Assert.Equal(60, control.TimeDistance)
        Assert.True(schedule.MajorTimeLine)
        Assert.Equal(enumMonthFormat.Days, schedule.MonthFormat)
        Assert.Equal(enumYearFormat.Weeks, schedule.YearFormat)
        Assert.Equal(enumRulerAlign.Over, schedule.RulerAlign)
        Assert.Equal(enumSnapToDivisions.Nearest, control.SnapToDivisions)

        Check(page, "optMonths")
        Assert.Equal(enumTimeType.Months, schedule.TimeType)
        ' Switching to months brings its own distance of 8, replacing the 60 used for hours.
        Assert.Equal(8, control.TimeDistance)
        Check(page, "optLeft")
        Assert.Equal(enumRulerAlign.Left, schedule.RulerAlign)
        ' Aligning the ruler to the left also sets LineMaxSize to 10.
        Assert.Equal(10, schedule.LineMaxSize)
        Check(page, "optMonthWeeks")
        Check(page, "optNoSnap")
        Assert.Equal(enumMonthFormat.Weeks, schedule.MonthFormat)
        Assert.Equal(enumSnapToDivisions.None, control.SnapToDivisions)
        Check(page, "chkDisplayDays")
        Check(page, "chkMajorTimeLine", False)
        Assert.True(schedule.DisplayDays)
        Assert.False(schedule.MajorTimeLine)

        ' The quarter year format is picked while still in months, so the switch to years must
        ' pick up that format: distance 1 and labels "1 Qtr" to "4 Qtr".
        Check(page, "optYearQuarters")
        Check(page, "optYears")
        Assert.Equal(1, control.TimeDistance)
        Assert.All(Labels(control), Sub(text) Assert.Matches("^[1-4] Qtr$", text))
        ' Changing the year format while already in years rewrites every label so it ends with a
        ' dot.
        Check(page, "optYearMonths")
        Assert.All(Labels(control), Sub(text) Assert.EndsWith(".", text))
    End Sub

    <Fact>
    Public Sub YearsTakeTheDistanceOfTheYearFormatAndOnlyYearsRewriteLabels()
        Dim page = Hosted("TimeTypes")
        Dim control = Find(Of dbiScheduleSL)(page, "DbiScheduleSL1")
        ' The month year format is chosen while in days, and the later switch to years still takes
        ' its distance of 2 from it.
        Check(page, "optYearMonths")
        Check(page, "optDays")
        Check(page, "optYears")
        Assert.Equal(2, control.TimeDistance)
        Check(page, "optMonths")
        ' Back in months no label ends with a dot, so the rewriting belongs to the years view
        ' only.
        Assert.DoesNotContain(Labels(control), Function(text) text.EndsWith("."))
        Check(page, "optYears")
        Check(page, "optYearWeeks")
        ' With the week year format every label is a bare number.
        Assert.All(Labels(control), Sub(text) Assert.Matches("^\d+$", text))
    End Sub

End Class
