Namespace Support.Collections
''' <summary>
''' Holds only shared functions that turn person search criteria into calls to two person-search
''' stored procedures and rebuild the returned rows into Person objects with their addresses and
''' phone numbers. The List functions merge every result table into one deduplicated list; the
''' Dictionary functions keep each result table apart, keyed by its 1-based position. The PersonList
''' variants build their criteria string with SearchParemeterStringFromPersonList; the other
''' variants pass a caller-made string through unchanged.
''' </summary>
Public NotInheritable Class PersonSearchCollection

    ''' <summary>
    ''' Separator placed between persons in the criteria string; TrimEnd with it strips every
    ''' trailing separator at the end of SearchParemeterStringFromPersonList.
    ''' </summary>
    Private Shared ReadOnly BreakToTrim As Char() = {"|"c}
    ''' <summary>
    ''' Separator placed between clauses of one person in the criteria string; TrimEnd with it drops
    ''' the trailing clause separator before a person's group is closed with '|'.
    ''' </summary>
    Private Shared ReadOnly CarrotToTrim As Char() = {"^"c}

    ''' <summary>
    ''' Builds the criteria string from the given persons, runs the multi-person search and returns
    ''' one flat list. A person who matches in several result tables appears only once, with the
    ''' children gathered from all of those tables. When exact is False, names are matched loosely
    ''' (see SearchParemeterStringFromPersonList).
    ''' </summary>
    Public Shared Function SearchResultsListByPersonList(persons As List(Of Person), Optional exact As Boolean = False) As System.ComponentModel.BindingList(Of Person)
        Dim results As New System.ComponentModel.BindingList(Of Person)()
        ' Keyed by PersonID and shared by every table of the result set. This is what merges
        ' duplicate rows and duplicate tables into a single Person.
        Dim resultsDictionary As Dictionary(Of Integer, Person) = New Dictionary(Of Integer, Person)()
        Try
            ' Built before the connection is opened, so a Nothing person list, or a person with a
            ' Nothing first or last name, fails here without touching the database.
            Dim searchString As String = SearchParemeterStringFromPersonList(persons, exact)

            Using db As SqlDataAccessLayer = New SqlDataAccessLayer
                db.CreateConnection(DatabaseHelper.ConnectionString)
                db(CommandType.StoredProcedure) = "G_Person_SearchMultiplePersonsInfo"
                db.AddParameter("@targetListing", searchString)
                Using dt As DataSet = db.ExecuteDataSet()
                    ' A missing data set or one without tables yields an empty list. Returning
                    ' from inside the Using blocks still disposes the data set and the data access
                    ' object.
                    If dt Is Nothing OrElse dt.Tables.Count = 0 Then
                        Return results
                    End If
                    Dim person As Person
                    Dim address As PersonAddress
                    Dim phone As PersonPhoneNumber

                    Dim nextPersonId As Integer
                    Dim addressId, phoneId As Integer
                    ' These track AddressID and PhoneID values already attached. They live outside
                    ' the table loop, so an id seen in one table is skipped in every later table.
                    Dim addressesAdded As List(Of Integer) = New List(Of Integer)()
                    Dim phoneAdded As List(Of Integer) = New List(Of Integer)()
                    ' Each row is a person joined with at most one address and one phone. A person
                    ' with two addresses and two phones can therefore come back as several rows,
                    ' and the same person may also appear in more than one table.
                    For Each subTable As DataTable In dt.Tables
                        For rowIndex As Integer = 0 To subTable.Rows.Count - 1
                            ' CInt on a DBNull value throws InvalidCastException, so every row
                            ' must carry a PersonID.
                            nextPersonId = CInt(subTable.Rows(rowIndex)("PersonID"))
                            ' Only the first row seen for a PersonID fills the person's own
                            ' fields. Later rows for that id reuse the stored object and can only
                            ' add children to it.
                            If Not resultsDictionary.ContainsKey(nextPersonId) Then
                                Dim personList As System.ComponentModel.BindingList(Of Person) = New System.ComponentModel.BindingList(Of Person)()
                                person = New Person()
                                person.PersonId = nextPersonId
                                ' CType of a DBNull column to String, DateTime or Boolean throws
                                ' InvalidCastException. The stored procedure must therefore return
                                ' non-null values for every column read here, or the whole search
                                ' fails.
                                person.FirstName = CType(subTable.Rows(rowIndex)("FirstName"), String)
                                person.MiddleInit = CType(subTable.Rows(rowIndex)("MiddleInit"), String)
                                person.LastName = CType(subTable.Rows(rowIndex)("LastName"), String)
                                person.DOB = CType(subTable.Rows(rowIndex)("DOB"), DateTime)
                                person.Gender = CType(subTable.Rows(rowIndex)("Gender"), String)
                                person.Email = CType(subTable.Rows(rowIndex)("Email"), String)
                                person.Comment = CType(subTable.Rows(rowIndex)("Comment"), String)
                                person.IdentificationNumber = CType(subTable.Rows(rowIndex)("IdentificationNumber"), String)
                                ' Fresh child collections are required because later rows for this
                                ' person append to them through the dictionary entry.
                                person.Addresses = New PersonAddressCollection()
                                person.PhoneNumbers = New PersonPhoneNumberCollection()
                                personList.Add(person)
                                resultsDictionary.Add(nextPersonId, person)
                            Else
                                person = resultsDictionary(nextPersonId)
                            End If

                            ' A value of zero or below marks a row that carries no address or no
                            ' phone. This is how a person without children still yields a row.
                            addressId = CInt(subTable.Rows(rowIndex)("AddressID"))
                            phoneId = CInt(subTable.Rows(rowIndex)("PhoneID"))
                            ' Worked example for person 7 with rows (7, address 10, phone 5), (7,
                            ' address 10, phone 6) and (7, address 11, phone 5): addresses 10 and
                            ' 11 are added once each, and so are phones 5 and 6, giving two of
                            ' each rather than three.
                            If addressId > 0 AndAlso Not addressesAdded.Contains(addressId) Then
                                addressesAdded.Add(addressId)

                                address = New PersonAddress()
                                address.PersonId = nextPersonId
                                address.AddressId = CInt(subTable.Rows(rowIndex)("AddressID"))
                                address.Address1 = CType(subTable.Rows(rowIndex)("Address1"), String)
                                address.Address2 = CType(subTable.Rows(rowIndex)("Address2"), String)
                                address.City = CType(subTable.Rows(rowIndex)("City"), String)
                                address.Region = CType(subTable.Rows(rowIndex)("Region"), String)
                                address.PostalCode = CType(subTable.Rows(rowIndex)("PostalCode"), String)
                                ' The flag and sort-order columns are cast straight to Boolean and
                                ' Int32, so they must hold values convertible to those types.
                                address.IsMailing = CType(subTable.Rows(rowIndex)("isMailing"), Boolean)
                                address.IsPrimaryPhysical = CType(subTable.Rows(rowIndex)("isPrimaryPhysical"), Boolean)
                                address.Comment = CType(subTable.Rows(rowIndex)("CommentAddress"), String)
                                address.SortOrder = CType(subTable.Rows(rowIndex)("SortOrderAddress"), Int32)
                                person.Addresses.Add(address)
                            End If
                            ' Phones are deduplicated the same way as addresses, by PhoneID alone
                            ' and independently of the address on the same row.
                            If phoneId > 0 AndAlso Not phoneAdded.Contains(phoneId) Then
                                phoneAdded.Add(phoneId)
                                phone = New PersonPhoneNumber()
                                phone.PersonId = nextPersonId
                                phone.PhoneId = CInt(subTable.Rows(rowIndex)("PhoneID"))
                                phone.PhoneNumberTId = CInt(subTable.Rows(rowIndex)("PhoneNumberTID"))
                                phone.AreaCode = CType(subTable.Rows(rowIndex)("AreaCode"), String)
                                phone.Phone = CType(subTable.Rows(rowIndex)("Phone"), String)
                                phone.Comment = CType(subTable.Rows(rowIndex)("CommentPhone"), String)
                                phone.SortOrder = CType(subTable.Rows(rowIndex)("SortOrderPhone"), Int32)
                                person.PhoneNumbers.Add(phone)
                            End If

                        Next
                    Next
                End Using
            End Using
            ' The list is filled only after all tables are read, so each person is added once and
            ' already carries every child from every table. The order follows the dictionary's
            ' enumeration.
            For Each kvp As KeyValuePair(Of Integer, Person) In resultsDictionary
                results.Add(kvp.Value)
            Next kvp
        Catch ex As Exception
            ' Rethrows the original exception with its stack trace intact. Nothing is logged or
            ' wrapped, and the caller receives no partial results.
            Throw
        End Try
        Return results
    End Function


    ''' <summary>
    ''' Same search and row mapping as SearchResultsListByPersonList, but the caller supplies the
    ''' criteria string. Nothing here checks or builds that string.
    ''' </summary>
    Public Shared Function SearchResultsListByParameterString(parameterStr As String) As System.ComponentModel.BindingList(Of Person)
        Dim results As New System.ComponentModel.BindingList(Of Person)()
        Dim resultsDictionary As Dictionary(Of Integer, Person) = New Dictionary(Of Integer, Person)()
        Try

            Using db As SqlDataAccessLayer = New SqlDataAccessLayer
                db.CreateConnection(DatabaseHelper.ConnectionString)
                db(CommandType.StoredProcedure) = "G_Person_SearchMultiplePersonsInfo"
                ' The string must already follow the layout SearchParemeterStringFromPersonList
                ' produces, with clauses joined by '^' and persons by '|', since it goes to the
                ' same procedure and parameter.
                db.AddParameter("@targetListing", parameterStr)
                Using dt As DataSet = db.ExecuteDataSet()
                    If dt Is Nothing OrElse dt.Tables.Count = 0 Then
                        Return results
                    End If
                    Dim person As Person
                    Dim address As PersonAddress
                    Dim phone As PersonPhoneNumber

                    Dim nextPersonId As Integer
                    Dim addressId, phoneId As Integer
                    Dim addressesAdded As List(Of Integer) = New List(Of Integer)()
                    Dim phoneAdded As List(Of Integer) = New List(Of Integer)()
                    For Each subTable As DataTable In dt.Tables
                        For rowIndex As Integer = 0 To subTable.Rows.Count - 1
                            nextPersonId = CInt(subTable.Rows(rowIndex)("PersonID"))
                            ' Person, address and phone mapping, and cross-table deduplication,
                            ' match SearchResultsListByPersonList step for step.
                            If Not resultsDictionary.ContainsKey(nextPersonId) Then
                                Dim personList As System.ComponentModel.BindingList(Of Person) = New System.ComponentModel.BindingList(Of Person)()
                                person = New Person()
                                person.PersonId = nextPersonId
                                person.FirstName = CType(subTable.Rows(rowIndex)("FirstName"), String)
                                person.MiddleInit = CType(subTable.Rows(rowIndex)("MiddleInit"), String)
                                person.LastName = CType(subTable.Rows(rowIndex)("LastName"), String)
                                person.DOB = CType(subTable.Rows(rowIndex)("DOB"), DateTime)
                                person.Gender = CType(subTable.Rows(rowIndex)("Gender"), String)
                                person.Email = CType(subTable.Rows(rowIndex)("Email"), String)
                                person.Comment = CType(subTable.Rows(rowIndex)("Comment"), String)
                                person.IdentificationNumber = CType(subTable.Rows(rowIndex)("IdentificationNumber"), String)
                                person.Addresses = New PersonAddressCollection()
                                person.PhoneNumbers = New PersonPhoneNumberCollection()
                                personList.Add(person)
                                resultsDictionary.Add(nextPersonId, person)
                            Else
                                person = resultsDictionary(nextPersonId)
                            End If

                            ' As above, an id of zero or less means the row has no address or
                            ' phone to attach.
                            addressId = CInt(subTable.Rows(rowIndex)("AddressID"))
                            phoneId = CInt(subTable.Rows(rowIndex)("PhoneID"))
                            If addressId > 0 AndAlso Not addressesAdded.Contains(addressId) Then
                                addressesAdded.Add(addressId)

                                address = New PersonAddress()
                                address.PersonId = nextPersonId
                                address.AddressId = CInt(subTable.Rows(rowIndex)("AddressID"))
                                address.Address1 = CType(subTable.Rows(rowIndex)("Address1"), String)
                                address.Address2 = CType(subTable.Rows(rowIndex)("Address2"), String)
                                address.City = CType(subTable.Rows(rowIndex)("City"), String)
                                address.Region = CType(subTable.Rows(rowIndex)("Region"), String)
                                address.PostalCode = CType(subTable.Rows(rowIndex)("PostalCode"), String)
                                address.IsMailing = CType(subTable.Rows(rowIndex)("isMailing"), Boolean)
                                address.IsPrimaryPhysical = CType(subTable.Rows(rowIndex)("isPrimaryPhysical"), Boolean)
                                address.Comment = CType(subTable.Rows(rowIndex)("CommentAddress"), String)
                                address.SortOrder = CType(subTable.Rows(rowIndex)("SortOrderAddress"), Int32)
                                person.Addresses.Add(address)
                            End If
                            If phoneId > 0 AndAlso Not phoneAdded.Contains(phoneId) Then
                                phoneAdded.Add(phoneId)
                                phone = New PersonPhoneNumber()
                                phone.PersonId = nextPersonId
                                phone.PhoneId = CInt(subTable.Rows(rowIndex)("PhoneID"))
                                phone.PhoneNumberTId = CInt(subTable.Rows(rowIndex)("PhoneNumberTID"))
                                phone.AreaCode = CType(subTable.Rows(rowIndex)("AreaCode"), String)
                                phone.Phone = CType(subTable.Rows(rowIndex)("Phone"), String)
                                phone.Comment = CType(subTable.Rows(rowIndex)("CommentPhone"), String)
                                phone.SortOrder = CType(subTable.Rows(rowIndex)("SortOrderPhone"), Int32)
                                person.PhoneNumbers.Add(phone)
                            End If

                        Next
                    Next
                End Using
            End Using
            ' Flattened after all tables so each PersonID contributes one entry.
            For Each kvp As KeyValuePair(Of Integer, Person) In resultsDictionary
                results.Add(kvp.Value)
            Next kvp
        Catch ex As Exception
            Throw
        End Try
        Return results
    End Function

    ''' <summary>
    ''' Flat-list search that sends a caller-made string to a different stored procedure. The rows
    ''' come back in the same column layout and are merged exactly like the other List functions.
    ''' </summary>
    Public Shared Function SearchResultsListByWhereStrings(whereStrings As String) As System.ComponentModel.BindingList(Of Person)
        Dim results As New System.ComponentModel.BindingList(Of Person)()
        Dim resultsDictionary As Dictionary(Of Integer, Person) = New Dictionary(Of Integer, Person)()
        Try

            Using db As SqlDataAccessLayer = New SqlDataAccessLayer
                db.CreateConnection(DatabaseHelper.ConnectionString)
                db(CommandType.StoredProcedure) = "G_Person_SearchMultipleWhereStatements"
                ' The parameter name is spelled as the procedure expects it. Renaming it here
                ' would break the binding.
                db.AddParameter("@WhereStatments", whereStrings)
                Using dt As DataSet = db.ExecuteDataSet()
                    If dt Is Nothing OrElse dt.Tables.Count = 0 Then
                        Return results
                    End If
                    Dim person As Person
                    Dim address As PersonAddress
                    Dim phone As PersonPhoneNumber

                    Dim nextPersonId As Integer
                    Dim addressId, phoneId As Integer
                    Dim addressesAdded As List(Of Integer) = New List(Of Integer)()
                    Dim phoneAdded As List(Of Integer) = New List(Of Integer)()
                    For Each subTable As DataTable In dt.Tables
                        For rowIndex As Integer = 0 To subTable.Rows.Count - 1
                            nextPersonId = CInt(subTable.Rows(rowIndex)("PersonID"))
                            ' Row-to-object mapping and deduplication are identical to the other
                            ' List functions, so the procedure must return the same column names.
                            If Not resultsDictionary.ContainsKey(nextPersonId) Then
                                Dim personList As System.ComponentModel.BindingList(Of Person) = New System.ComponentModel.BindingList(Of Person)()
                                person = New Person()
                                person.PersonId = nextPersonId
                                person.FirstName = CType(subTable.Rows(rowIndex)("FirstName"), String)
                                person.MiddleInit = CType(subTable.Rows(rowIndex)("MiddleInit"), String)
                                person.LastName = CType(subTable.Rows(rowIndex)("LastName"), String)
                                person.DOB = CType(subTable.Rows(rowIndex)("DOB"), DateTime)
                                person.Gender = CType(subTable.Rows(rowIndex)("Gender"), String)
                                person.Email = CType(subTable.Rows(rowIndex)("Email"), String)
                                person.Comment = CType(subTable.Rows(rowIndex)("Comment"), String)
                                person.IdentificationNumber = CType(subTable.Rows(rowIndex)("IdentificationNumber"), String)
                                person.Addresses = New PersonAddressCollection()
                                person.PhoneNumbers = New PersonPhoneNumberCollection()
                                personList.Add(person)
                                resultsDictionary.Add(nextPersonId, person)
                            Else
                                person = resultsDictionary(nextPersonId)
                            End If

                            addressId = CInt(subTable.Rows(rowIndex)("AddressID"))
                            phoneId = CInt(subTable.Rows(rowIndex)("PhoneID"))
                            If addressId > 0 AndAlso Not addressesAdded.Contains(addressId) Then
                                addressesAdded.Add(addressId)

                                address = New PersonAddress()
                                address.PersonId = nextPersonId
                                address.AddressId = CInt(subTable.Rows(rowIndex)("AddressID"))
                                address.Address1 = CType(subTable.Rows(rowIndex)("Address1"), String)
                                address.Address2 = CType(subTable.Rows(rowIndex)("Address2"), String)
                                address.City = CType(subTable.Rows(rowIndex)("City"), String)
                                address.Region = CType(subTable.Rows(rowIndex)("Region"), String)
                                address.PostalCode = CType(subTable.Rows(rowIndex)("PostalCode"), String)
                                address.IsMailing = CType(subTable.Rows(rowIndex)("isMailing"), Boolean)
                                address.IsPrimaryPhysical = CType(subTable.Rows(rowIndex)("isPrimaryPhysical"), Boolean)
                                address.Comment = CType(subTable.Rows(rowIndex)("CommentAddress"), String)
                                address.SortOrder = CType(subTable.Rows(rowIndex)("SortOrderAddress"), Int32)
                                person.Addresses.Add(address)
                            End If
                            If phoneId > 0 AndAlso Not phoneAdded.Contains(phoneId) Then
                                phoneAdded.Add(phoneId)
                                phone = New PersonPhoneNumber()
                                phone.PersonId = nextPersonId
                                phone.PhoneId = CInt(subTable.Rows(rowIndex)("PhoneID"))
                                phone.PhoneNumberTId = CInt(subTable.Rows(rowIndex)("PhoneNumberTID"))
                                phone.AreaCode = CType(subTable.Rows(rowIndex)("AreaCode"), String)
                                phone.Phone = CType(subTable.Rows(rowIndex)("Phone"), String)
                                phone.Comment = CType(subTable.Rows(rowIndex)("CommentPhone"), String)
                                phone.SortOrder = CType(subTable.Rows(rowIndex)("SortOrderPhone"), Int32)
                                person.PhoneNumbers.Add(phone)
                            End If

                        Next
                    Next
                End Using
            End Using
            ' Every person found across every table goes into the one list returned.
            For Each kvp As KeyValuePair(Of Integer, Person) In resultsDictionary
                results.Add(kvp.Value)
            Next kvp
        Catch ex As Exception
            Throw
        End Try
        Return results
    End Function


    ''' <summary>
    ''' Runs the same search as SearchResultsListByPersonList but keeps each result table separate.
    ''' Key 1 holds the persons from the first table, key 2 from the second, and so on. Tables are
    ''' not merged, so one person can appear under several keys as separate objects.
    ''' </summary>
    Public Shared Function SearchResultsDictionaryByPersonList(persons As List(Of Person), Optional exact As Boolean = False) As Dictionary(Of Integer, System.ComponentModel.BindingList(Of Person))
        ' One entry per result table, each holding a BindingList of the distinct persons in that
        ' table.
        Dim results As New Dictionary(Of Integer, System.ComponentModel.BindingList(Of Person))()
        ' Counts the tables processed. It starts at 0 and is incremented before use, so the first
        ' key is 1.
        Dim total As Integer
        Try
            Dim resultsDictionary As Dictionary(Of Integer, Person)
            Dim searchString As String = SearchParemeterStringFromPersonList(persons, exact)

            Using db As SqlDataAccessLayer = New SqlDataAccessLayer
                db.CreateConnection(DatabaseHelper.ConnectionString)
                db(CommandType.StoredProcedure) = "G_Person_SearchMultiplePersonsInfo"
                db.AddParameter("@targetListing", searchString)
                Using dt As DataSet = db.ExecuteDataSet()
                    ' With no data set or no tables, the dictionary comes back empty rather than
                    ' holding an entry with an empty list.
                    If dt Is Nothing OrElse dt.Tables.Count = 0 Then
                        Return results
                    End If
                    Dim personList As System.ComponentModel.BindingList(Of Person)

                    Dim person As Person
                    Dim address As PersonAddress
                    Dim phone As PersonPhoneNumber

                    Dim nextPersonId As Integer
                    Dim addressId, phoneId As Integer
                    Dim addressesAdded As List(Of Integer)
                    Dim phoneAdded As List(Of Integer)

                    For Each subTable As DataTable In dt.Tables
                        ' A new dictionary for each table limits person merging to that table. A
                        ' PersonID seen in table 1 is rebuilt from scratch in table 2.
                        resultsDictionary = New Dictionary(Of Integer, Person)()
                        total += 1
                        ' An empty table still gets its own key with an empty list. Keys therefore
                        ' stay contiguous: three tables with the middle one empty give keys 1, 2
                        ' and 3.
                        If subTable.Rows.Count = 0 Then
                            personList = New System.ComponentModel.BindingList(Of Person)()
                            results.Add(total, personList)
                        Else
                            ' Child deduplication is also reset per table. An address id repeated
                            ' in a later table is therefore attached again to that table's copy of
                            ' the person, unlike in the List functions.
                            phoneAdded = New List(Of Integer)
                            addressesAdded = New List(Of Integer)

                            For rowIndex As Integer = 0 To subTable.Rows.Count - 1
                                nextPersonId = CInt(subTable.Rows(rowIndex)("PersonID"))
                                If Not resultsDictionary.ContainsKey(nextPersonId) Then
                                    personList = New System.ComponentModel.BindingList(Of Person)()
                                    person = New Person()
                                    person.PersonId = nextPersonId
                                    person.FirstName = CType(subTable.Rows(rowIndex)("FirstName"), String)
                                    person.MiddleInit = CType(subTable.Rows(rowIndex)("MiddleInit"), String)
                                    person.LastName = CType(subTable.Rows(rowIndex)("LastName"), String)
                                    person.DOB = CType(subTable.Rows(rowIndex)("DOB"), DateTime)
                                    person.Gender = CType(subTable.Rows(rowIndex)("Gender"), String)
                                    person.Email = CType(subTable.Rows(rowIndex)("Email"), String)
                                    person.Comment = CType(subTable.Rows(rowIndex)("Comment"), String)
                                    person.IdentificationNumber = CType(subTable.Rows(rowIndex)("IdentificationNumber"), String)
                                    person.Addresses = New PersonAddressCollection()
                                    person.PhoneNumbers = New PersonPhoneNumberCollection()
                                    personList.Add(person)
                                    resultsDictionary.Add(nextPersonId, person)
                                Else
                                    person = resultsDictionary(nextPersonId)
                                End If

                                ' Zero or negative ids mean the row carries no address or phone,
                                ' exactly as in the flat versions.
                                addressId = CInt(subTable.Rows(rowIndex)("AddressID"))
                                phoneId = CInt(subTable.Rows(rowIndex)("PhoneID"))
                                If addressId > 0 AndAlso Not addressesAdded.Contains(addressId) Then
                                    addressesAdded.Add(addressId)

                                    address = New PersonAddress()
                                    address.PersonId = nextPersonId
                                    address.AddressId = CInt(subTable.Rows(rowIndex)("AddressID"))
                                    address.Address1 = CType(subTable.Rows(rowIndex)("Address1"), String)
                                    address.Address2 = CType(subTable.Rows(rowIndex)("Address2"), String)
                                    address.City = CType(subTable.Rows(rowIndex)("City"), String)
                                    address.Region = CType(subTable.Rows(rowIndex)("Region"), String)
                                    address.PostalCode = CType(subTable.Rows(rowIndex)("PostalCode"), String)
                                    address.IsMailing = CType(subTable.Rows(rowIndex)("isMailing"), Boolean)
                                    address.IsPrimaryPhysical = CType(subTable.Rows(rowIndex)("isPrimaryPhysical"), Boolean)
                                    address.Comment = CType(subTable.Rows(rowIndex)("CommentAddress"), String)
                                    address.SortOrder = CType(subTable.Rows(rowIndex)("SortOrderAddress"), Int32)
                                    person.Addresses.Add(address)
                                End If
                                If phoneId > 0 AndAlso Not phoneAdded.Contains(phoneId) Then
                                    phoneAdded.Add(phoneId)
                                    phone = New PersonPhoneNumber()
                                    phone.PersonId = nextPersonId
                                    phone.PhoneId = CInt(subTable.Rows(rowIndex)("PhoneID"))
                                    phone.PhoneNumberTId = CInt(subTable.Rows(rowIndex)("PhoneNumberTID"))
                                    phone.AreaCode = CType(subTable.Rows(rowIndex)("AreaCode"), String)
                                    phone.Phone = CType(subTable.Rows(rowIndex)("Phone"), String)
                                    phone.Comment = CType(subTable.Rows(rowIndex)("CommentPhone"), String)
                                    phone.SortOrder = CType(subTable.Rows(rowIndex)("SortOrderPhone"), Int32)
                                    person.PhoneNumbers.Add(phone)
                                End If
                            Next
                            ' The list added to the result is rebuilt here from the table's
                            ' dictionary, so it holds each person of this table once with all the
                            ' children gathered from its rows.
                            personList = New System.ComponentModel.BindingList(Of Person)()
                            For Each kvp As KeyValuePair(Of Integer, Person) In resultsDictionary
                                personList.Add(kvp.Value)
                            Next kvp
                            ' Keyed by the table's 1-based position. Duplicate keys are impossible
                            ' because total rises once per table.
                            results.Add(total, personList)
                        End If
                    Next
                End Using
            End Using
        Catch ex As Exception
            Throw
        End Try
        Return results
    End Function


    ''' <summary>
    ''' Per-table variant of SearchResultsListByParameterString. The caller's criteria string goes
    ''' to the same procedure, and the result tables are grouped exactly as in
    ''' SearchResultsDictionaryByPersonList.
    ''' </summary>
    Public Shared Function SearchResultsDictionaryByParameterString(parameterStr As String) As Dictionary(Of Integer, System.ComponentModel.BindingList(Of Person))
        Dim results As New Dictionary(Of Integer, System.ComponentModel.BindingList(Of Person))()
        Dim total As Integer
        Try
            Dim resultsDictionary As Dictionary(Of Integer, Person)
            Using db As SqlDataAccessLayer = New SqlDataAccessLayer
                db.CreateConnection(DatabaseHelper.ConnectionString)
                db(CommandType.StoredProcedure) = "G_Person_SearchMultiplePersonsInfo"
                db.AddParameter("@targetListing", parameterStr)
                Using dt As DataSet = db.ExecuteDataSet()
                    If dt Is Nothing OrElse dt.Tables.Count = 0 Then
                        Return results
                    End If
                    Dim personList As System.ComponentModel.BindingList(Of Person)

                    Dim person As Person
                    Dim address As PersonAddress
                    Dim phone As PersonPhoneNumber

                    Dim nextPersonId As Integer
                    Dim addressId, phoneId As Integer
                    Dim addressesAdded As List(Of Integer)
                    Dim phoneAdded As List(Of Integer)

                    For Each subTable As DataTable In dt.Tables
                        ' The per-table reset of the person dictionary, and below it of the child
                        ' id lists, keeps each table's list independent of the others.
                        resultsDictionary = New Dictionary(Of Integer, Person)()
                        total += 1
                        If subTable.Rows.Count = 0 Then
                            personList = New System.ComponentModel.BindingList(Of Person)()
                            ' Empty tables still occupy a key so callers can match keys to table
                            ' positions.
                            results.Add(total, personList)
                        Else
                            phoneAdded = New List(Of Integer)
                            addressesAdded = New List(Of Integer)

                            For rowIndex As Integer = 0 To subTable.Rows.Count - 1
                                nextPersonId = CInt(subTable.Rows(rowIndex)("PersonID"))
                                If Not resultsDictionary.ContainsKey(nextPersonId) Then
                                    personList = New System.ComponentModel.BindingList(Of Person)()
                                    person = New Person()
                                    person.PersonId = nextPersonId
                                    person.FirstName = CType(subTable.Rows(rowIndex)("FirstName"), String)
                                    person.MiddleInit = CType(subTable.Rows(rowIndex)("MiddleInit"), String)
                                    person.LastName = CType(subTable.Rows(rowIndex)("LastName"), String)
                                    person.DOB = CType(subTable.Rows(rowIndex)("DOB"), DateTime)
                                    person.Gender = CType(subTable.Rows(rowIndex)("Gender"), String)
                                    person.Email = CType(subTable.Rows(rowIndex)("Email"), String)
                                    person.Comment = CType(subTable.Rows(rowIndex)("Comment"), String)
                                    person.IdentificationNumber = CType(subTable.Rows(rowIndex)("IdentificationNumber"), String)
                                    person.Addresses = New PersonAddressCollection()
                                    person.PhoneNumbers = New PersonPhoneNumberCollection()
                                    personList.Add(person)
                                    resultsDictionary.Add(nextPersonId, person)
                                Else
                                    person = resultsDictionary(nextPersonId)
                                End If

                                addressId = CInt(subTable.Rows(rowIndex)("AddressID"))
                                phoneId = CInt(subTable.Rows(rowIndex)("PhoneID"))
                                If addressId > 0 AndAlso Not addressesAdded.Contains(addressId) Then
                                    addressesAdded.Add(addressId)

                                    address = New PersonAddress()
                                    address.PersonId = nextPersonId
                                    address.AddressId = CInt(subTable.Rows(rowIndex)("AddressID"))
                                    address.Address1 = CType(subTable.Rows(rowIndex)("Address1"), String)
                                    address.Address2 = CType(subTable.Rows(rowIndex)("Address2"), String)
                                    address.City = CType(subTable.Rows(rowIndex)("City"), String)
                                    address.Region = CType(subTable.Rows(rowIndex)("Region"), String)
                                    address.PostalCode = CType(subTable.Rows(rowIndex)("PostalCode"), String)
                                    address.IsMailing = CType(subTable.Rows(rowIndex)("isMailing"), Boolean)
                                    address.IsPrimaryPhysical = CType(subTable.Rows(rowIndex)("isPrimaryPhysical"), Boolean)
                                    address.Comment = CType(subTable.Rows(rowIndex)("CommentAddress"), String)
                                    address.SortOrder = CType(subTable.Rows(rowIndex)("SortOrderAddress"), Int32)
                                    person.Addresses.Add(address)
                                End If
                                If phoneId > 0 AndAlso Not phoneAdded.Contains(phoneId) Then
                                    phoneAdded.Add(phoneId)
                                    phone = New PersonPhoneNumber()
                                    phone.PersonId = nextPersonId
                                    phone.PhoneId = CInt(subTable.Rows(rowIndex)("PhoneID"))
                                    phone.PhoneNumberTId = CInt(subTable.Rows(rowIndex)("PhoneNumberTID"))
                                    phone.AreaCode = CType(subTable.Rows(rowIndex)("AreaCode"), String)
                                    phone.Phone = CType(subTable.Rows(rowIndex)("Phone"), String)
                                    phone.Comment = CType(subTable.Rows(rowIndex)("CommentPhone"), String)
                                    phone.SortOrder = CType(subTable.Rows(rowIndex)("SortOrderPhone"), Int32)
                                    person.PhoneNumbers.Add(phone)
                                End If
                            Next
                            personList = New System.ComponentModel.BindingList(Of Person)()
                            For Each kvp As KeyValuePair(Of Integer, Person) In resultsDictionary
                                personList.Add(kvp.Value)
                            Next kvp
                            ' Each non-empty table is flattened into one list of distinct persons
                            ' before being stored under its position.
                            results.Add(total, personList)
                        End If
                    Next
                End Using
            End Using
        Catch ex As Exception
            Throw
        End Try
        Return results
    End Function


    ''' <summary>
    ''' Per-table variant of SearchResultsListByWhereStrings. It uses the same procedure and
    ''' parameter, and keys each table's distinct persons by the table's 1-based position.
    ''' </summary>
    Public Shared Function SearchResultsDictionaryByWhereStrings(whereStrings As String) As Dictionary(Of Integer, System.ComponentModel.BindingList(Of Person))
        Dim results As New Dictionary(Of Integer, System.ComponentModel.BindingList(Of Person))()
        Dim total As Integer
        Try
            Dim resultsDictionary As Dictionary(Of Integer, Person)
            Using db As SqlDataAccessLayer = New SqlDataAccessLayer
                db.CreateConnection(DatabaseHelper.ConnectionString)
                db(CommandType.StoredProcedure) = "G_Person_SearchMultipleWhereStatements"
                db.AddParameter("@WhereStatments", whereStrings)
                Using dt As DataSet = db.ExecuteDataSet()
                    If dt Is Nothing OrElse dt.Tables.Count = 0 Then
                        Return results
                    End If
                    Dim personList As System.ComponentModel.BindingList(Of Person)

                    Dim person As Person
                    Dim address As PersonAddress
                    Dim phone As PersonPhoneNumber

                    Dim nextPersonId As Integer
                    Dim addressId, phoneId As Integer
                    Dim addressesAdded As List(Of Integer)
                    Dim phoneAdded As List(Of Integer)

                    For Each subTable As DataTable In dt.Tables
                        resultsDictionary = New Dictionary(Of Integer, Person)()
                        total += 1
                        If subTable.Rows.Count = 0 Then
                            personList = New System.ComponentModel.BindingList(Of Person)()
                            results.Add(total, personList)
                        Else
                            phoneAdded = New List(Of Integer)
                            addressesAdded = New List(Of Integer)

                            For rowIndex As Integer = 0 To subTable.Rows.Count - 1
                                nextPersonId = CInt(subTable.Rows(rowIndex)("PersonID"))
                                ' The first row of a PersonID in this table fills the person's
                                ' fields. Later rows only add children, and only children not
                                ' already attached within this same table.
                                If Not resultsDictionary.ContainsKey(nextPersonId) Then
                                    person = New Person()
                                    person.PersonId = nextPersonId
                                    person.FirstName = CType(subTable.Rows(rowIndex)("FirstName"), String)
                                    person.MiddleInit = CType(subTable.Rows(rowIndex)("MiddleInit"), String)
                                    person.LastName = CType(subTable.Rows(rowIndex)("LastName"), String)
                                    person.DOB = CType(subTable.Rows(rowIndex)("DOB"), DateTime)
                                    person.Gender = CType(subTable.Rows(rowIndex)("Gender"), String)
                                    person.Email = CType(subTable.Rows(rowIndex)("Email"), String)
                                    person.Comment = CType(subTable.Rows(rowIndex)("Comment"), String)
                                    person.IdentificationNumber = CType(subTable.Rows(rowIndex)("IdentificationNumber"), String)
                                    person.Addresses = New PersonAddressCollection()
                                    person.PhoneNumbers = New PersonPhoneNumberCollection()
                                    resultsDictionary.Add(nextPersonId, person)
                                Else
                                    person = resultsDictionary(nextPersonId)
                                End If

                                addressId = CInt(subTable.Rows(rowIndex)("AddressID"))
                                phoneId = CInt(subTable.Rows(rowIndex)("PhoneID"))
                                If addressId > 0 AndAlso Not addressesAdded.Contains(addressId) Then
                                    addressesAdded.Add(addressId)

                                    address = New PersonAddress()
                                    address.PersonId = nextPersonId
                                    address.AddressId = CInt(subTable.Rows(rowIndex)("AddressID"))
                                    address.Address1 = CType(subTable.Rows(rowIndex)("Address1"), String)
                                    address.Address2 = CType(subTable.Rows(rowIndex)("Address2"), String)
                                    address.City = CType(subTable.Rows(rowIndex)("City"), String)
                                    address.Region = CType(subTable.Rows(rowIndex)("Region"), String)
                                    address.PostalCode = CType(subTable.Rows(rowIndex)("PostalCode"), String)
                                    address.IsMailing = CType(subTable.Rows(rowIndex)("isMailing"), Boolean)
                                    address.IsPrimaryPhysical = CType(subTable.Rows(rowIndex)("isPrimaryPhysical"), Boolean)
                                    address.Comment = CType(subTable.Rows(rowIndex)("CommentAddress"), String)
                                    address.SortOrder = CType(subTable.Rows(rowIndex)("SortOrderAddress"), Int32)
                                    person.Addresses.Add(address)
                                End If
                                If phoneId > 0 AndAlso Not phoneAdded.Contains(phoneId) Then
                                    phoneAdded.Add(phoneId)
                                    phone = New PersonPhoneNumber()
                                    phone.PersonId = nextPersonId
                                    phone.PhoneId = CInt(subTable.Rows(rowIndex)("PhoneID"))
                                    phone.PhoneNumberTId = CInt(subTable.Rows(rowIndex)("PhoneNumberTID"))
                                    phone.AreaCode = CType(subTable.Rows(rowIndex)("AreaCode"), String)
                                    phone.Phone = CType(subTable.Rows(rowIndex)("Phone"), String)
                                    phone.Comment = CType(subTable.Rows(rowIndex)("CommentPhone"), String)
                                    phone.SortOrder = CType(subTable.Rows(rowIndex)("SortOrderPhone"), Int32)
                                    person.PhoneNumbers.Add(phone)
                                End If
                            Next
                            ' The list stored for this table is built from the table's dictionary
                            ' after all its rows are read.
                            personList = New System.ComponentModel.BindingList(Of Person)()
                            For Each kvp As KeyValuePair(Of Integer, Person) In resultsDictionary
                                personList.Add(kvp.Value)
                            Next kvp
                            results.Add(total, personList)
                        End If
                    Next
                End Using
            End Using
        Catch ex As Exception
            Throw
        End Try
        ' When the data set had tables, the dictionary has exactly one entry per table, empty
        ' tables included.
        Return results
    End Function


    Private Shared Function SearchParemeterStringFromPersonList(personlist As List(Of Person), Optional exact As Boolean = False) As String
        Dim parameterFromPerson As String = ""

        Try
            ' The list must not be Nothing, and every person in it needs non-null LastName and
            ' FirstName, because both are trimmed below without a check.
            For Each person As Person In personlist
                ' Dates in or before 1900, including an unset DateTime (year 1), add no date
                ' clause, so an unknown birth date does not narrow the search.
                If person.DOB.Year > 1900 Then
                    ' The dd MMM yyyy format spells the month with the current culture's
                    ' abbreviation. The trailing space after '^' is removed later by Trim when it
                    ' ends the string.
                    parameterFromPerson += String.Format("G_person.dob='{0:dd MMM yyyy}'^ ", person.DOB)
                End If
                If person.LastName.Trim().Length > 0 Then
                    ' Exact mode passes the whole last name to the escape helper. The loose mode
                    ' below keeps only a short prefix wrapped in % on both sides.
                    If exact Then
                        parameterFromPerson += String.Format("G_person.lastname ='{0}'^", ReportHelper.EscapeSqlStringValue(person.LastName))
                    Else
                        Dim lNameSearch As String
                        ' Padding with five spaces guarantees Substring(0, 5) never runs past the
                        ' end of a short name, and the Trim removes the padding again. For example
                        ' "Anderson" gives "Ander", while "Li" becomes "Li" plus padding, cut to
                        ' five characters and trimmed back to "Li".
                        lNameSearch = (person.LastName & "     ").Substring(0, 5).Trim()
                        ' The prefix is wrapped as %prefix%, so a match can occur anywhere in the
                        ' stored last name.
                        parameterFromPerson += String.Format("G_person.lastname='%{0}%'^", ReportHelper.EscapeSqlStringValue(lNameSearch))
                    End If
                End If
                If person.FirstName.Trim().Length > 0 Then
                    ' Exact mode compares the whole first name. Loose mode keeps only its first
                    ' character followed by %, for example "Kim" gives K%.
                    If exact Then
                        parameterFromPerson += String.Format("G_person.FirstName='{0}'^", ReportHelper.EscapeSqlStringValue(person.FirstName))
                    Else
                        ' The guard above checks the trimmed length, but Substring takes the first
                        ' character of the untrimmed name.
                        parameterFromPerson += String.Format("G_person.FirstName='{0}%'^", ReportHelper.EscapeSqlStringValue(person.FirstName.Substring(0, 1)))
                    End If
                End If
                ' The length test looks at the whole accumulated string, not just this person's
                ' clauses. Once an earlier person has added any clause, the test passes for every
                ' later person. Every clause is longer than 10 characters, so for the first person
                ' it simply means at least one clause was added.
                If parameterFromPerson.Trim().Length > 10 Then
                    ' Trim first drops the space left by a date clause, so TrimEnd can then remove
                    ' the final '^'. For example, G_person.dob='05 Mar 1980'^ followed by a space
                    ' becomes G_person.dob='05 Mar 1980'.
                    parameterFromPerson = parameterFromPerson.Trim().TrimEnd(CarrotToTrim)
                    ' Closes this person's group so the next person's clauses start a new group.
                    parameterFromPerson += "|"
                End If
            Next
            ' An empty list, or persons with no usable fields, leaves the string empty, and it is
            ' returned as "".
            If parameterFromPerson.Trim().Length > 10 Then
                ' Removes the '|' after the last group, and any further trailing '|', so the
                ' string ends with the last clause.
                parameterFromPerson = parameterFromPerson.Trim().TrimEnd(BreakToTrim)
            End If

        Catch ex As Exception
            ' Rethrows unchanged. A Nothing list or name surfaces to the search function, which
            ' also rethrows.
            Throw
        End Try

        ' Worked example, non-exact, one person born 5 March 1980 named Kim Anderson, under an
        ' English culture: the clauses are the date clause, lastname='%Ander%' and FirstName='K%',
        ' each text having passed through the escape helper. The clauses are joined by '^' with no
        ' trailing separator, since the last '^' and the closing '|' are both removed.
        Return parameterFromPerson
    End Function

End Class

End Namespace
