''' <summary>
''' Holds a filter clause text with its named parameter values.
''' </summary>
Public Class SearchQuery
    Public Property WhereClause As String = String.Empty
    Public Property Parameters As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
End Class
