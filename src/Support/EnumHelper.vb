Imports System.ComponentModel

Namespace Support
''' <summary>
''' A helper class to work around .NET and DB restrictions with long text in enumerations.
''' </summary>
Public NotInheritable Class EnumHelper

  ''' <summary>
  ''' Gets the <see cref="T:System.ComponentModel.DescriptionAttribute"/> value for the enumeration.
  ''' </summary>
  ''' <remarks>
  ''' When enumerating, in the _Framework_, not all characters are supported (ex: periods, etc).
  ''' This method allows for the easy retrieval of the <see cref="T:System.ComponentModel.DescriptionAttribute"/>.
  ''' </remarks>
  Public Shared Function GetDescription(ByVal enumeration As Object) As String
    ' Returns the first Description attribute, or the member name if there is none. A null
    ' argument, or a value that is not a single named member (combined flags, an undefined
    ' number), makes GetField fail, and the result is an empty string instead of an exception.
    Try
      Dim da() As DescriptionAttribute = DirectCast(enumeration.GetType().GetField(enumeration.ToString()).GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
      If da IsNot Nothing AndAlso da.Length > 0 Then Return da(0).Description
      Return enumeration.ToString()
    Catch ex As Exception
      Return String.Empty
    End Try
  End Function

  ''' <summary>
  ''' Parses the enumeration name and value.
  ''' </summary>
  ''' <remarks>
  ''' When enumerating, in the _Framework_, not all characters are supported (ex: periods, etc).
  ''' This method allows for the easy retrieval of the <see cref="T:System.Enum"/> values.
  ''' </remarks>
  Public Overloads Shared Function Parse(ByVal enumType As Type, ByVal value As String) As Object
    Return Parse(enumType, value, False)
  End Function

  ''' <summary>
  ''' Parses the enumeration name and value.
  ''' </summary>
  ''' <remarks>
  ''' When enumerating, in the _Framework_, not all characters are supported (ex: periods, etc).
  ''' This method allows for the easy retrieval of the <see cref="T:System.Enum"/> values.
  ''' </remarks>
  Public Overloads Shared Function Parse(ByVal enumType As Type, ByVal value As String, ByVal ignoreCase As Boolean) As Object

    ' An empty string is rejected too, with ArgumentNullException.
    If String.IsNullOrEmpty(value) Then Throw New ArgumentNullException("value")

    If ignoreCase Then
      value = value.ToLower()
    End If

    Try
      ' Members without a description compare by name, because GetDescription falls back to it.
      ' The first match in GetValues order is returned.
      For Each enumVal As [Enum] In [Enum].GetValues(enumType)
        Dim description As String = EnumHelper.GetDescription(enumVal)
        If ignoreCase Then
          description = description.ToLower()
        End If
        If description = value Then
          Return enumVal
        End If
      Next
    Finally

    End Try
    ' No description or name matched, so Enum.Parse handles numeric text. It throws
    ' ArgumentException when nothing matches.
    Return [Enum].Parse(enumType, value, ignoreCase)
  End Function

End Class
End Namespace
