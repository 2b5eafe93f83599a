' Carries a numeric error code from the online service as a WebException, with a user-facing
' message built from that code and the server's text. The message is built before the base
' constructor runs, so ProcessErrorCode is shared and uses only its arguments; ToString shows the
' code and message instead of the usual exception text.
Imports System.Net

Namespace Support.UI
Friend NotInheritable Class ZalnevelOnlineException
    Inherits WebException

    Dim _errorCode As Integer

    Friend ReadOnly Property ErrorCode() As Integer
        Get
            Return _errorCode
        End Get
    End Property

    Friend Sub New(ByVal errorCode As Integer, ByVal message As String)
        MyBase.New(ProcessErrorCode(errorCode, message))
        _errorCode = errorCode
    End Sub

    Friend Shared Function ProcessErrorCode(ByVal errorCode As Integer, ByVal message As String) As String
        Dim msg As String
        Select Case errorCode
            Case -4
                ' Code -4 ignores the server text and always reports an unknown error.
                msg = "The following online error occurred: " & Environment.NewLine & errorCode & ", Unknown error." & Environment.NewLine & "Please call Zalnevel Technical Support for additional assistance."
            Case 4100
                ' Customer Not Linked Error
                msg = message
            Case 5000
                ' Send full SOAP exception message back
                If String.IsNullOrEmpty(message) Then
                    msg = "The following online error occurred: " & Environment.NewLine & errorCode & ". Please call Zalnevel Technical Support for additional assistance."
                Else
                    msg = message
                End If
            Case Else
                If String.IsNullOrEmpty(message) Then
                    msg = "The following online error occurred: " & errorCode & "." & Environment.NewLine & "Please call Zalnevel Technical Support for additional assistance."
                ElseIf message.Contains("Error #") Then
                    ' Breaks the line before the first 'Error #', e.g. 'Failed Error #12' becomes
                    ' 'Failed ', then 'Error #12' on a new line, followed by the support line.
                    msg = message.Insert(message.IndexOf("Error #"), Environment.NewLine) & Environment.NewLine & "Please call Zalnevel Technical Support for additional assistance."
                ElseIf message.Contains("http://www.vendor-updates.example/patch") Then
                    ' Every 'Apply' starts a new line; the code here does not itself open the
                    ' patch page.
                    msg = message.Replace("Apply", Environment.NewLine & "Apply") & Environment.NewLine & Environment.NewLine & "You will be automatically directed to the patch web page when you click OK."
                Else
                    msg = "The following online error occurred: " & errorCode & ", " & message & Environment.NewLine & "Please call Zalnevel Technical Support for additional assistance."
                End If
        End Select

        Return msg
    End Function

    Public Overrides Function ToString() As String
        ' An empty message, which only case 4100 can produce, from empty server text, prints the
        ' code alone.
        If String.IsNullOrEmpty(Message) Then Return ErrorCode.ToString()
        Return String.Format("{0}; {1}", ErrorCode, Message)
    End Function

End Class
End Namespace
