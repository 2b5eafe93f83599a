Namespace Support
    ''' <summary>
    ''' Prepares text to sit inside a single-quoted SQL literal by trimming it and doubling every
    ''' apostrophe.
    ''' </summary>
    Public NotInheritable Class ReportHelper
        ''' <summary>
        ''' Nothing gives "", and " O'Neil " becomes "O''Neil".
        ''' </summary>
        Public Shared Function EscapeSqlStringValue(ByVal value As String) As String
            If value Is Nothing Then
                Return String.Empty
            Else
                ' Trimming runs first, so padded input comes back shorter even when it holds no
                ' apostrophes.
                Return value.Trim.Replace("'", "''")
            End If
        End Function
    End Class
End Namespace
