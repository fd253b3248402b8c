' Tests the page hosted under the demo browser entry TimeBarFeatures. It holds four schedule
' controls, all covering the current calendar month with every bar inside it. The first control's
' options change a row's bar alignment, wrapping and text; the second's radios change its one
' link; the third has images and a gradient bar; the fourth counts bars under the mouse and can
' send one back. The last test removes the rows, links and bars the handlers act on, and checks
' that the handlers then change nothing.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class TimeBarFeaturesTests

    <Fact>
    Public Sub TimeBarTabOptionsChangeTheBarAndWrapMovesInsideAlignmentsToTheTop()
        Dim page = Hosted("TimeBarFeatures")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        Dim bar = schedule.Items(1).TimeBars(0)
        ' Each schedule runs from the first of the current month to the same day one month later.
        Dim first = New Date(Today.Year, Today.Month, 1)
        For Each name In {"dbiScheduleSL1", "dbiScheduleSL2", "dbiScheduleSL3", "dbiScheduleSL4"}
            Dim tab = Find(Of dbiScheduleSL)(page, name)
            Assert.Equal({first, first.AddMonths(1)}, {tab.Schedules(0).Start, tab.Schedules(0).End})
            Dim bars = tab.Items.SelectMany(Function(i) i.TimeBars).ToList()
            Assert.NotEmpty(bars)
            Assert.All(bars, Sub(b) Assert.True(b.Start >= first AndAlso b.End <= first.AddMonths(1), name & " " & b.Start))
        Next
        Check(page, "radLoB")
        Assert.Equal(enumBarTextAlign.LiBL, bar.TextAlign)
        ' Turning wrap on swaps in the long text and sets a white foreground. It also moves the
        ' inside alignment LiBL to outside-top LoTL on the same side, ticking radLeft to match.
        Check(page, "chkWordWrap")
        Assert.True(schedule.TimeBarTextWrap)
        Assert.StartsWith("This is some really long", bar.Text)
        Assert.Equal(enumBarTextAlign.LoTL, bar.TextAlign)
        Assert.True(Find(Of RadioButton)(page, "radLeft").IsChecked)
        Assert.Equal(Colors.White, CType(schedule.TimeBarForeground, SolidColorBrush).Color)
        ' Turning wrap off puts back the short text.
        Check(page, "chkWordWrap", False)
        Assert.False(schedule.TimeBarTextWrap)
        Assert.Equal("This is the main text", bar.Text)
        ' From radRoB, wrap gives LoTR and ticks radRight.
        Check(page, "radRoB")
        Check(page, "chkWordWrap")
        Assert.Equal(enumBarTextAlign.LoTR, bar.TextAlign)
        Assert.True(Find(Of RadioButton)(page, "radRight").IsChecked)
        Check(page, "chkDisplayDates")
        Assert.True(schedule.Schedules(0).DisplayTimeBarDates)
        Check(page, "radCenter")
        Check(page, "chkTextInView")
        Assert.True(schedule.TextIntoView)
        Assert.Equal(enumBarTextAlign.LoTL, bar.TextAlign)
        Assert.StartsWith("NOTE : Move the horizontal", Find(Of TextBlock)(page, "txtNotes").Text)
    End Sub

    <Fact>
    Public Sub LinksTabRadiosChangeTheFirstLink()
        Dim page = Hosted("TimeBarFeatures")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL2")
        Dim link = schedule.Links.Single()
        Assert.Same(schedule.Items(2).TimeBars(0), link.TimeBarTo)
        ' The three radios set link type, direction and stroke colour independently of each other.
        Check(page, "radRecip")
        Check(page, "radEndStart")
        Check(page, "radRed")
        Assert.Equal(dbiLinkItem.enumLinkType.Reciprocal, link.LinkType)
        Assert.Equal(dbiLinkItem.enumLinkDirection.EndToStart, link.LinkDirection)
        Assert.Equal(Colors.Red, CType(link.Stroke, SolidColorBrush).Color)
    End Sub

    <Fact>
    Public Sub VisualStylesTabAddsImagesAndTheGradient()
        Dim page = Hosted("TimeBarFeatures")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL3")
        Assert.Equal({"image1", "image2", "image3"}.Select(Function(n) Find(Of Image)(page, n).Source), schedule.Images)
        Dim gradient = Assert.IsType(Of LinearGradientBrush)(schedule.Items(4).TimeBars(0).Background)
        Assert.Equal({111, 84, 61, 41}, gradient.GradientStops.Select(Function(s) CInt(s.Color.R)))
    End Sub

    <Fact>
    Public Sub ConflictsTabCountsBarsUnderTheMouseAndSendsTheSecondToBack()
        Dim page = Hosted("TimeBarFeatures")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL4")
        Dim row = schedule.Items(1)
        Dim first = row.TimeBars(0)
        Dim second = row.TimeBars(1)
        ' Three days after the first bar's start, both bars of row 1 are under the mouse.
        schedule.UserMouseMove(schedule.PositionOf(row, first.Start.AddDays(3)))
        Assert.Equal("Number of Time Bars Under Mouse : 2", CStr(Find(Of ContentControl)(page, "txtBars").Content))
        ' Send to back reorders the row's bar list, so the second bar moves to index 0.
        SendToBackButton(page).RaiseClick()
        Assert.Equal({second, first}, row.TimeBars)
    End Sub

    <Fact>
    Public Sub HandlersChangeNothingWhenTheirRowsAndLinksAreMissing()
        Dim page = Hosted("TimeBarFeatures")
        Dim bars = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        Dim row = Find(Of dbiScheduleSL)(page, "dbiScheduleSL4").Items(1)
        ' Empties the first control's rows and the second's links, and leaves the fourth control's
        ' row 1 with one bar, so the handlers have nothing to act on.
        bars.Items.Clear()
        Find(Of dbiScheduleSL)(page, "dbiScheduleSL2").Links.Clear()
        row.TimeBars.RemoveAt(1)
        Dim kept = row.TimeBars.Single()
        For Each name In {"radLoB", "chkWordWrap", "radRecip", "radRed"}
            Check(page, name)
        Next
        Check(page, "chkWordWrap", False)
        SendToBackButton(page).RaiseClick()
        ' The foreground is still unset, which wrap would otherwise have changed. The lone bar
        ' stays in place after send to back.
        Assert.Null(bars.TimeBarForeground)
        Assert.False(bars.TimeBarTextWrap)
        Assert.Same(kept, row.TimeBars.Single())
    End Sub

    ''' <summary>
    ''' The send-to-back button is reached through the page-four grid's only stack panel and that
    ''' panel's only button, not by a name.
    ''' </summary>
    Private Shared Function SendToBackButton(page As FrameworkElement) As Button
        Return Find(Of Grid)(page, "gridPage4").Children.OfType(Of StackPanel)().Single().Children.OfType(Of Button)().Single()
    End Function

End Class
