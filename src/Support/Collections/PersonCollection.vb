Imports System.Data.SqlClient
Imports TelmeTia.Support.Base.Generics
Imports Newtonsoft.Json.Linq

Namespace Support.Collections
    ''' <summary>
    ''' Each loader opens its own data access layer and disposes it before returning, so the
    ''' returned Person objects hold no open connection.
    ''' </summary>
    Public NotInheritable Class PersonCollection
        Inherits EditableCollection(Of Person)

        ''' <summary>
        ''' Loads every row the procedure returns, with no filter or paging, and then loads
        ''' addresses and phone numbers for each person.
        ''' </summary>
        <Obsolete("This should only be used in outer test harnesses and not production form/class code")>
        Public Shared Function Load() As PersonCollection
            Dim c As New PersonCollection
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString, Nothing)
                dal.Command.CommandType = CommandType.StoredProcedure
                dal.Command.CommandText = "G_Person_GetInfoDetailList"

                Using dt As DataTable = dal.ExecuteDataTable
                    Dim obj As Person
                    For i As Integer = 0 To dt.Rows.Count - 1
                        obj = New Person
                        ' Only PhotoData and DOB are checked for NULL; a NULL in any other column makes its
                        ' cast throw and stops the whole load.
                        obj.PersonId = CType(dt.Rows(i)("PersonID"), Integer)
                        obj.FirstName = CType(dt.Rows(i)("FirstName"), String)
                        obj.MiddleInit = CType(dt.Rows(i)("MiddleInit"), String)
                        obj.LastName = CType(dt.Rows(i)("LastName"), String)
                        obj.DOB = DatabaseHelper.NullableDate(dt.Rows(i)("DOB"))
                        obj.Gender = CType(dt.Rows(i)("Gender"), String)
                        obj.Email = CType(dt.Rows(i)("Email"), String)

                        ' PhotoData is left unset when the column is NULL, but PhotoDate is still
                        ' cast and must not be NULL.
                        If Not dt.Rows(i).IsNull("PhotoData") Then
                            obj.PhotoData = CType(dt.Rows(i)("PhotoData"), Byte())
                        End If
                        obj.PhotoDate = CType(dt.Rows(i)("PhotoDate"), Date)

                        obj.Comment = CType(dt.Rows(i)("Comment"), String)
                        obj.IdentificationNumber = CType(dt.Rows(i)("IdentificationNumber"), String)
                        obj.LoadAddressCollection()
                        obj.LoadPhoneNumberCollection()

                        c.Add(obj)
                    Next
                End Using
            End Using

            Return c
        End Function

        ''' <summary>
        ''' This is used to return a collection of Person object based on an ad-hoc query on the entire Person table.
        ''' </summary>
        ''' <param name="query">
        ''' Expects the main body of a T-SQL query (SELECT etc) with an optional
        ''' included.
        ''' </param>
        ''' <param name="includeAddressAndPhone">
        ''' If true... will populate a base level of data for each Person based on first name, last name, phones etc.
        ''' </param>
        ''' <param name="includeImage">
        ''' If true will include the image data in the return data set
        ''' </param>
        ''' <param name="params">
        ''' A string-Object dictionary of data to create parameters for values in the query string (as compiled for any conditions etc)
        ''' </param>
        ''' <returns></returns>
        Public Shared Function LoadSpecialQuery(query As String, includeAddressAndPhone As Boolean, includeImage As Boolean, params As Dictionary(Of String, Object)) As PersonCollection
            ' The query text runs exactly as given; only the dictionary values are sent as
            ' parameters.
            Dim c As New PersonCollection
            Using dal As New SqlDataAccessLayer
                dal.DisableSQLInjectionChecks = True
                dal.CreateConnection(DatabaseHelper.ConnectionString)
                dal.Command.CommandType = CommandType.Text
                dal.Command.CommandText = query.Trim

                ' params must not be Nothing, because For Each over Nothing throws; an empty
                ' dictionary adds no parameters.
                For Each item As KeyValuePair(Of String, Object) In params
                    ' Dates are sent as Date and every other value is converted to String. For
                    ' example, 42 is sent as "42" and True as "True".
                    If TypeOf item.Value Is Date Then
                        dal.AddParameter(item.Key, CType(item.Value, Date))
                    Else
                        dal.AddParameter(item.Key, CType(item.Value, String))
                    End If
                Next

                Using dt As DataTable = dal.ExecuteDataTable
                    Dim obj As Person
                    For i As Integer = 0 To dt.Rows.Count - 1
                        obj = New Person
                        obj.PersonId = CType(dt.Rows(i)("PersonID"), Integer)
                        obj.FirstName = CType(dt.Rows(i)("FirstName"), String)
                        obj.MiddleInit = CType(dt.Rows(i)("MiddleInit"), String)
                        obj.LastName = CType(dt.Rows(i)("LastName"), String)
                        ' As in Load, DOB goes through DatabaseHelper.NullableDate here instead
                        ' of a direct cast.
                        obj.DOB = DatabaseHelper.NullableDate(dt.Rows(i)("DOB"))
                        obj.Gender = CType(dt.Rows(i)("Gender"), String)
                        obj.Email = CType(dt.Rows(i)("Email"), String)

                        ' When includeImage is False, PhotoData and PhotoDate are never read, so
                        ' the query may leave those columns out.
                        If includeImage Then
                            If Not dt.Rows(i).IsNull("PhotoData") Then
                                obj.PhotoData = CType(dt.Rows(i)("PhotoData"), Byte())
                            End If
                            obj.PhotoDate = CType(dt.Rows(i)("PhotoDate"), Date)
                        End If

                        ' These columns are always read, so the query must select them, along with
                        ' PersonID, the name fields, DOB, Gender and Email.
                        obj.Comment = CType(dt.Rows(i)("Comment"), String)
                        obj.IdentificationNumber = CType(dt.Rows(i)("IdentificationNumber"), String)

                        ' Passing False skips the per-person address and phone loads, which makes
                        ' large result sets cheaper.
                        If includeAddressAndPhone Then
                            obj.LoadAddressCollection()
                            obj.LoadPhoneNumberCollection()
                        End If

                        c.Add(obj)
                    Next
                End Using
            End Using

            Return c
        End Function

        ''' <summary>
        ''' This is used to return a count-only value of rows pulled from the DB 
        ''' </summary>
        ''' <param name="query">
        ''' Expects the main body of a T-SQL query (SELECT etc) with an optional
        ''' included.
        ''' </param>
        ''' <param name="params">
        ''' A string-Object dictionary of data to create parameters for values in the query string (as compiled for any conditions etc)
        ''' </param>
        ''' <returns></returns>
        Public Shared Function LoadSpecialQueryCount(query As String, params As Dictionary(Of String, Object)) As Integer
            ' Parameters follow the same rules as LoadSpecialQuery: Dates stay Dates, everything
            ' else becomes String, and params must not be Nothing.
            Using dal As New SqlDataAccessLayer
                dal.DisableSQLInjectionChecks = True
                dal.CreateConnection(DatabaseHelper.ConnectionString)
                dal.Command.CommandType = CommandType.Text
                dal.Command.CommandText = query.Trim

                For Each item As KeyValuePair(Of String, Object) In params
                    If TypeOf item.Value Is Date Then
                        dal.AddParameter(item.Key, CType(item.Value, Date))
                    Else
                        dal.AddParameter(item.Key, CType(item.Value, String))
                    End If
                Next

                ' Returning inside Using still disposes the data access layer before the value
                ' reaches the caller.
                Return dal.ExecuteScalarInt
            End Using
        End Function

        ''' <summary>
        ''' All eight search values go to the procedure unchanged, as two address, city and phone
        ''' sets matched against one first and last name.
        ''' </summary>
        Public Shared Function LoadForReconcile(firstName As String, lastname As String, addressA As String, cityA As String, phoneA As String, addressB As String, cityB As String, phoneB As String) As PersonCollection
            Dim c As New PersonCollection
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString, Nothing)
                dal.Command.CommandType = CommandType.StoredProcedure
                dal.Command.CommandText = "G_Person_SearchAllPeople"

                dal.AddParameter("@FirstName", firstName)
                dal.AddParameter("@LastName", lastname)
                dal.AddParameter("@AddressA", addressA)
                dal.AddParameter("@CityA", cityA)
                dal.AddParameter("@PhoneA", phoneA)
                dal.AddParameter("@AddressB", addressB)
                dal.AddParameter("@CityB", cityB)
                dal.AddParameter("@PhoneB", phoneB)

                Using dt As DataTable = dal.ExecuteDataTable
                    Dim obj As Person
                    For i As Integer = 0 To dt.Rows.Count - 1
                        obj = New Person
                        obj.PersonId = CType(dt.Rows(i)("PersonID"), Integer)
                        obj.FirstName = CType(dt.Rows(i)("FirstName"), String)
                        obj.MiddleInit = CType(dt.Rows(i)("MiddleInit"), String)
                        obj.LastName = CType(dt.Rows(i)("LastName"), String)
                        obj.DOB = DatabaseHelper.NullableDate(dt.Rows(i)("DOB"))
                        obj.Gender = CType(dt.Rows(i)("Gender"), String)
                        obj.Email = CType(dt.Rows(i)("Email"), String)

                        ' The Points column becomes Confidence. Of the loaders here, only this one
                        ' sets it.
                        obj.Confidence = CType(dt.Rows(i)("Points"), Integer)

                        If Not dt.Rows(i).IsNull("PhotoData") Then
                            obj.PhotoData = CType(dt.Rows(i)("PhotoData"), Byte())
                        End If
                        obj.PhotoDate = CType(dt.Rows(i)("PhotoDate"), Date)

                        obj.Comment = CType(dt.Rows(i)("Comment"), String)
                        obj.IdentificationNumber = CType(dt.Rows(i)("IdentificationNumber"), String)
                        obj.LoadAddressCollection()
                        obj.LoadPhoneNumberCollection()

                        c.Add(obj)
                    Next
                End Using
            End Using

            Return c
        End Function
    End Class
End Namespace
