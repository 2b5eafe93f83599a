''' <summary>
''' Holds an export run's success flag, error message, guardian and child totals, and whether sync
''' is on.
''' </summary>
Public Class CRMExportServiceResult

#Region "Properties"

    Public Property Succeeded As Boolean

    Public Property ErrorMessage As String

    Public Property TotalGuardians As Integer
    Public Property TotalChildren As Integer

    Public Property IsSyncOn As Boolean

#End Region

End Class
