' Checks the edit-modes demo from Start("018"), where seven radio buttons and the schedule's
' EditMode stay in step in both directions and txtInfo describes the current mode. The Modes table
' pairs each radio number with its mode and the prefix expected in txtInfo. Both loop tests walk
' the table in order, one setting radios and the other setting the control's mode.
Imports System.Windows.Controls
Imports Dbi.SLControl.dbiSchedule
Imports Xunit

Public Class EditModesTests

    ''' <summary>
    ''' Radio numbers run from 1 to 7 without gaps, so each control name is built as radioButton
    ''' followed by the number.
    ''' </summary>
    Private Shared ReadOnly Modes As (Radio As Integer, Mode As enumEditMode, Info As String)() = {
        (1, enumEditMode.EditMode, "EDIT : "), (2, enumEditMode.SplitMode, "SPLIT : "),
        (3, enumEditMode.SelectMode, "SELECT : "), (4, enumEditMode.UnlinkMode, "UNLINK : "),
        (5, enumEditMode.EraseMode, "ERASE : "), (6, enumEditMode.LinkMode, "LINK : "),
        (7, enumEditMode.Guidelines, "GUIDE LINES : ")}

    <Fact>
    Public Sub StartShowsTheEditDescription()
        Dim page = Start("018")
        Assert.StartsWith("EDIT : This edit mode allows the user to create new time bars", Find(Of TextBlock)(page, "txtInfo").Text)
        Assert.Equal(enumRulerAlign.AlignMiddle, Find(Of dbiScheduleSL)(page, "dbiScheduleSL1").Schedules(0).RulerAlign)
    End Sub

    <Fact>
    Public Sub EachRadioSetsItsModeAndDescription()
        Dim page = Start("018")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        For Each m In Modes
            Find(Of RadioButton)(page, "radioButton" & m.Radio).IsChecked = True
            Assert.Equal(m.Mode, schedule.EditMode)
            Assert.StartsWith(m.Info, Find(Of TextBlock)(page, "txtInfo").Text)
        Next
    End Sub

    <Fact>
    Public Sub AModeSetByTheControlChecksItsRadio()
        Dim page = Start("018")
        Dim schedule = Find(Of dbiScheduleSL)(page, "dbiScheduleSL1")
        For Each m In Modes
            schedule.EditMode = m.Mode
            ' The query collects every checked radio and expects exactly one, the radio for the
            ' mode just set.
            Assert.Equal({m.Radio}, Modes.Where(Function(o) Find(Of RadioButton)(page, "radioButton" & o.Radio).IsChecked = True).Select(Function(o) o.Radio))
            Assert.StartsWith(m.Info, Find(Of TextBlock)(page, "txtInfo").Text)
        Next
        ' enumEditMode.Edit is a separate member, and the page shows it with radioButton7, the
        ' same radio as Guidelines.
        schedule.EditMode = enumEditMode.Edit
        Assert.True(Find(Of RadioButton)(page, "radioButton7").IsChecked)
    End Sub

End Class
