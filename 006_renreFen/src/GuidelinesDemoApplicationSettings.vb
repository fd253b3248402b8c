Imports Dbi.SLControl.dbiSchedule

Public Class GuidelinesDemoApplicationSettings

    ''' <summary>
    ''' Stays at the Date default, midnight 1 January 0001, until assigned.
    ''' </summary>
    Public StartDate As Date

End Class
