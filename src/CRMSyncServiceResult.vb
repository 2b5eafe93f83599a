Public Class CRMSyncServiceResult

#Region "Constructor"

    ''' <summary>
    ''' Warnings starts as an empty string rather than Nothing, so it can be appended to or shown
    ''' without a null check.
    ''' </summary>
    Public Sub New()
        Me.Warnings = String.Empty
    End Sub

#End Region

#Region "Properties"

    Public Property Succeeded As Boolean

    Public Property ErrorMessage As String

    'Allows the batch sync service to compile a string of warnings that can be displayed after the service runs.
    Public Property Warnings As String

    Public Property TotalAccounts As Integer
    Public Property TotalPayors As Integer

    Public Property IsSyncOn As Boolean

#End Region

End Class
