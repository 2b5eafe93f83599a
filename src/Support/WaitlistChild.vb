' Holds a waitlisted child for display, with read-only properties that derive age and formatted
' names from the stored fields. Defaults give a fresh instance empty names, 1/1/1900 dates, gender
' "U", and -1 for enrollment status and classroom.
Namespace Support
Public Class WaitlistChild

#Region " Properties "

    Public Property WaitListID As Integer
    Public Property PersonId As Integer
    Public Property FirstName As String = String.Empty
    Public Property MiddleInit As String = String.Empty
    Public Property LastName As String = String.Empty
    Public Property DOB As Date = #1/1/1900#
    Public Property Gender As String = "U"
    Public Property EnrollmentStatus As Integer = -1
    Public Property EnrollmentDate As Date = #1/1/1900#
    Public Property ClassroomID As Integer = -1
    Public Property IsSelected As Boolean
    Public Property QAString As String = ""
    Public Property Merging As Boolean

    ''' <summary>
    ''' Used by the possible duplicates list.
    ''' </summary>
    Public Property PossibleDuplicate As Integer

    ''' <summary>
    ''' Returns PossibleDuplicate unchanged, so anything bound to this property follows the
    ''' duplicate value.
    ''' </summary>
    Public ReadOnly Property DisplayImageID As Integer
        Get
            Return PossibleDuplicate
        End Get
    End Property

    Public ReadOnly Property Age() As String
        Get
            ' Computed against today's date on every read, so the result changes over time without
            ' any field changing.
            Return Person.AgeOfPerson(DOB, Date.Today, AgeTypeDisplay.Short, False)
        End Get
    End Property

    Public ReadOnly Property FullNameLastFirst As String
        Get
            ' The middle initial counts as absent when it is empty or all spaces. The other names
            ' are not trimmed, and a Nothing MiddleInit would throw here. For example, this gives
            ' "Smith, Ann" or "Smith, Ann B".
            If MiddleInit.Trim.Length = 0 Then
                Return String.Format("{0}, {1}", LastName, FirstName)
            Else
                Return String.Format("{0}, {1} {2}", LastName, FirstName, MiddleInit)
            End If
        End Get
    End Property

    Public ReadOnly Property FullnameFirstLast As String
        Get
            ' The same blank-initial rule applies here, giving "Ann Smith" or "Ann B Smith".
            If MiddleInit.Trim.Length = 0 Then
                Return String.Format("{0} {1}", FirstName, LastName)
            Else
                Return String.Format("{0} {1} {2}", FirstName, MiddleInit, LastName)
            End If
        End Get
    End Property

#End Region

End Class
End Namespace
