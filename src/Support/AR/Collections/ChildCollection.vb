' Builds the children of one account from a single stored procedure by walking its result sets in
' a fixed order. The first gives one row per child, filling both the child's school link and its
' personal fields. The second and third give tracking history and user-defined values, which are
' grouped into one indented text block per person. The next three result sets are read through
' without use, and a seventh may supply a day count from which a cutoff date is computed. Clone
' copies the list but not the children.
Imports TelmeTia.Common
Imports System.ComponentModel

Namespace Support.AR.Collections
    ''' <summary>
    ''' Collection of <c>Child</c> instances used for a given <c>Account</c>
    ''' </summary>
    Public NotInheritable Class ChildCollection
        Inherits BindingList(Of Child)
        Implements ICloneable

#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub
#End Region

#Region "Public Methods"
        ''' <summary>
        ''' Loads a collection of child records associated with a given Account ID
        ''' </summary>
        ''' <param name="accountId">The ID of the Account object for which to load this collection of child objects</param>
        ''' <returns>A populated <c>ChildCollection</c> object</returns>
        Friend Shared Function Load(ByVal accountId As Integer) As ChildCollection
            ' The collection is returned even when the reader yields no rows, so an account
            ' without children gives an empty collection.
            Dim result As New ChildCollection

            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_ChildSchool_GetInfoByAccountID"

                dal.AddParameter("@AccountID", accountId)

                ' The result sets must be handled in this order because NextResult only moves
                ' forward; each block below calls NextResult once, even when it ignores the rows.
                Using reader As SqlClient.SqlDataReader = dal.ExecuteReader
                    While reader.Read()
                        Dim c As New Child
                        ' Columns are read by position, so the procedure's column order must match
                        ' these indexes; GetInt32, GetString and GetDateTime throw on a database
                        ' null, and among them only column 17 is checked first.
                        c._childSchool.SchoolId = reader.GetInt32(0)
                        c._childSchool.ChildSchoolId = reader.GetInt32(1)
                        c._childSchool.PersonId = reader.GetInt32(2)
                        c._childSchool.FoodStatusId = reader.GetInt32(3)
                        c._childSchool.PrimaryWorkAreaId = reader.GetInt32(4)

                        c._firstName = reader.GetString(5)
                        c._middleInit = reader.GetString(6)
                        c._lastName = reader.GetString(7)
                        c._dOB = reader.GetDateTime(8)
                        c._gender = reader.GetString(9)
                        c._email = reader.GetString(10)
                        c._photoData = DatabaseHelper.ReadBytes(reader, 11)
                        ' Column 12 is read only when photo bytes came back, so a child without a
                        ' photo shows "Unknown" and its photo date column is never touched;
                        ' otherwise the date appears as month name, two-digit day and four-digit
                        ' year.
                        If c._photoData Is Nothing Then
                            c._photoDate = "Unknown"
                        Else
                            c._photoDate = reader.GetDateTime(12).ToString("MMMM dd, yyyy")
                        End If
                        c._comment = reader.GetString(13)
                        c._enrollmentStatus = reader.GetString(14)
                        c._foodProgram = reader.GetString(15)
                        c._primaryClassroom = reader.GetString(16)

                        ' When the column is null, _enrollmentDate keeps the value Child starts
                        ' with.
                        If Not reader.IsDBNull(17) Then
                            c._enrollmentDate = reader.GetDateTime(17)
                        End If

                        result.Add(c)
                    End While

                    'load tracking info for child(ren)
                    If reader.NextResult AndAlso reader.Read Then
                        ' Rows are expected to be grouped by person ID and then by field name;
                        ' these three variables carry one person's text across consecutive rows.
                        Dim currentPersonID As Integer = Integer.MinValue
                        Dim currentFieldName As String = String.Empty
                        Dim currentHistoryData As String = String.Empty
                        Do
                            Dim personID As Integer = reader.GetInt32(0)

                            ' A new person ID starts the text over, so rows for one person that
                            ' are not adjacent overwrite the earlier block instead of adding to
                            ' it.
                            If currentPersonID <> personID Then
                                currentPersonID = Integer.MinValue
                                currentFieldName = String.Empty
                                currentHistoryData = String.Empty
                            End If

                            Dim c As Child = Nothing
                            ' The search keeps the last Child whose PersonId matches, so if two
                            ' children share a person ID only the later one receives the text.
                            For Each item As Child In result
                                If item._childSchool.PersonId = personID Then
                                    c = item
                                End If
                            Next
                            ' A row whose person ID matches no child ends the loop, and the rest
                            ' of this result set is skipped when NextResult is called later.
                            If c Is Nothing Then Exit Do

                            Try
                                Dim fieldName As String = reader.GetString(1)
                                Dim historyData As String = reader.GetString(2)

                                ' For rows Allergy/Peanut, Allergy/Dust, Diet/Vegan the block
                                ' becomes "Allergy", two lines indented by five spaces, then
                                ' "Diet" and one indented line.
                                If fieldName <> currentFieldName Then
                                    currentFieldName = fieldName
                                    currentHistoryData &= fieldName & Environment.NewLine
                                End If

                                currentHistoryData &= "     " & historyData & Environment.NewLine

                            Finally
                                ' The Finally stores the text built so far even when reading a
                                ' column throws, and records the person so the next row for the
                                ' same person keeps appending.
                                c._trackingData = currentHistoryData
                                currentPersonID = personID
                            End Try
                        Loop While reader.Read
                        ' Trim removes the newline left after the last line of each block.
                        For Each item As Child In result
                            If Not String.IsNullOrEmpty(item._trackingData) Then _
                                item._trackingData = item._trackingData.Trim()
                        Next
                    End If

                    'User Defined info
                    If reader.NextResult AndAlso reader.Read Then
                        Dim currentPersonID As Integer = Integer.MinValue
                        Dim currentFieldName As String = String.Empty
                        Dim currentHistoryData As String = String.Empty
                        Do
                            Dim personID As Integer = reader.GetInt32(0)

                            If currentPersonID <> personID Then
                                currentPersonID = Integer.MinValue
                                currentFieldName = String.Empty
                                currentHistoryData = String.Empty
                            End If

                            Dim c As Child = Nothing
                            For Each item As Child In result
                                If item._childSchool.PersonId = personID Then
                                    c = item
                                End If
                            Next
                            If c Is Nothing Then Exit Do

                            Try
                                Dim fieldName As String = reader.GetString(1)
                                Dim internalDataType As String = reader.GetString(2)
                                Dim historyData As String = reader.GetString(3)

                                ' "dat" values are parsed and rewritten in the month-name form,
                                ' and "boo" values become True or False; any other type code
                                ' passes through as stored. A value that fails to parse throws,
                                ' after the Finally has saved the text so far.
                                Select Case internalDataType
                                    Case "dat"
                                        Dim dt As Date = Date.Parse(historyData)
                                        historyData = dt.ToString("MMMM dd, yyyy")
                                    Case "boo"
                                        Dim bol As Boolean = Boolean.Parse(historyData)
                                        historyData = bol.ToString
                                End Select

                                If fieldName <> currentFieldName Then
                                    currentFieldName = fieldName
                                    currentHistoryData &= fieldName & Environment.NewLine
                                End If

                                currentHistoryData &= "     " & historyData & Environment.NewLine

                            Finally
                                c._userDefinedData = currentHistoryData
                                currentPersonID = personID
                            End Try
                        Loop While reader.Read
                        For Each item As Child In result
                            If Not String.IsNullOrEmpty(item._userDefinedData) Then _
                                item._userDefinedData = item._userDefinedData.Trim()
                        Next
                    End If

                    ' These three result sets are read to their end without using any value, which
                    ' keeps the reader lined up for the day count that follows.
                    If reader.NextResult AndAlso reader.Read Then
                        Do
                        Loop While reader.Read
                    End If

                    If reader.NextResult AndAlso reader.Read Then
                        Do
                        Loop While reader.Read
                    End If

                    If reader.NextResult AndAlso reader.Read Then
                        Do
                        Loop While reader.Read
                    End If

                    ' 30 is used when the seventh result set is missing or empty; otherwise the
                    ' first column of its first row replaces it.
                    Dim numberOfDaysToConsiderUpcomingBirthday As Integer = 30
                    If reader.NextResult AndAlso reader.Read Then
                        numberOfDaysToConsiderUpcomingBirthday = reader.GetInt32(0)
                    End If

                    Dim currentDate As Date = DateTime.Today
                    ' With the default of 30, cutOffDate falls 30 days after today, taken from the
                    ' date part of the local clock.
                    Dim cutOffDate As Date = currentDate.AddDays(numberOfDaysToConsiderUpcomingBirthday)

                    For Each item As Child In result
                    Next
                End Using
            End Using

            Return result
        End Function

#End Region

#Region "Shared Methods"
        ''' <summary>
        ''' Because the Child objects are shared, a change to a child through either collection
        ''' shows in both, while adding or removing items affects only one list.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            ' Shallow copy: the clone gets its own list but shares the same Child instances.
            Dim copy As New ChildCollection
            For Each item As Child In Me
                copy.Add(item)
            Next
            Return copy
        End Function

#End Region

    End Class
End Namespace
