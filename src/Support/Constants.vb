' Holds shared constants for dates, display formats and fixed values. NULL_DATE and MIN_DATE hold
' the same date, so comparing against either gives the same result. NULL_STRING is the Nothing
' reference.
Namespace Support
    Public NotInheritable Class Constants
        Public Const NULL_DATE As Date = #1/1/1900#
        Public Const MIN_DATE As Date = #1/1/1900#
        Public Const MAX_DATE As Date = #12/31/2070#

        Public Const SHORT_DATE_ONLY_FORMAT = "MMM dd, yyyy"
        Public Const LONG_DATE_ONLY_FORMAT = "MMMM dd, yyyy"
        Public Const UNIVERSAL_DATE_FORMAT = "dd MMM yyyy"

        'Replacement for null object
        Public Const NULL_STRING As String = Nothing

        'Common constant for unknown
        Public Const UNKNOWN = "Unknown"


        Public Const EXTRA_ID = 60
        Public Const CCCRM_NAME = "TelmeTia"

        Public Const CENTER_RECORDTYPE As Byte = 3

        Public Const NEW_SYNC_RECORDTYPE As Byte = 4
        Public Const NEW_SYNC_KEYVALUE = "CRM_Use_Old_Sync"

    End Class
End Namespace
