' Keeps one process-wide list of CRM centers that any code can read or replace through a shared
' property, with no locking.
Namespace Support.TelmeTia.Collections
    Public NotInheritable Class CRMCenterList
        ''' <summary>
        ''' Nothing until the setter first runs, so readers must handle a null list.
        ''' </summary>
        Private Shared _CRMCenters As List(Of CRMData.CRMCenter)
        Public Shared Property CRMCenters() As List(Of CRMData.CRMCenter)
            Get
                Return _CRMCenters
            End Get
            Set(ByVal value As List(Of CRMData.CRMCenter))
                _CRMCenters = value
            End Set
        End Property
    End Class

End Namespace
