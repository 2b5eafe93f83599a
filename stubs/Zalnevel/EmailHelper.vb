' Stand-in for the maker's helper library: e-mail address check.
Imports System.Text.RegularExpressions

Public Class EmailHelper

    ' local-part@domain, the domain made of dot-separated labels ending in a letters-only top-level label.
    Private Shared ReadOnly _emailPattern As New Regex("^[A-Za-z0-9!#$%&'*+/=?^_`{|}~-]+(\.[A-Za-z0-9!#$%&'*+/=?^_`{|}~-]+)*@([A-Za-z0-9]([A-Za-z0-9-]*[A-Za-z0-9])?\.)+[A-Za-z]{2,}$")

    Public Function IsEmailValid(email As String) As Boolean
        If String.IsNullOrEmpty(email) OrElse email.Length > 254 Then Return False
        Return _emailPattern.IsMatch(email)
    End Function

End Class
