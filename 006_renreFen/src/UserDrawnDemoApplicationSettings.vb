''' <summary>
''' Holds only StartDate; no schedule settings are applied here.
''' </summary>
Public Class UserDrawnDemoApplicationSettings
    Public StartDate As Date

    Public Sub New()

    End Sub
End Class
