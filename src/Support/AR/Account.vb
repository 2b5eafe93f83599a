' Account loads and saves one account together with its payors and children. InternalRead runs
' AR_Account_Read and walks its result sets in a fixed order: the account row, payors, children,
' child tracking, child user-defined data, three sets that are skipped, account tracking, and then
' address and phone sets for two payors. Each reader step must therefore match the procedure's
' output order. InternalInsert saves the account and then its payors in one transaction,
' InsertAccountOnly writes only the account row, and update and delete throw
' NotSupportedException. The string setters trim and length-limit their values and raise
' NotifyPropertyChanged only on a real change.
Imports System.Data.SqlClient
Imports TelmeTia.Support.AR.Collections
Imports TelmeTia.Support.Base

Namespace Support.AR

    ''' <summary>
    ''' The Account class is the main business object for the businesss layer.
    ''' </summary>
    Public NotInheritable Class Account
        Inherits EditableDataType

#Region " Member Variables/Constants "

        ' simple Getter/Setter properties
        Private _accountId As Int32
        Private _schoolId As Int32
        ''' <summary>
        ''' String fields start empty rather than Nothing, which matches the setters because they
        ''' reject Nothing.
        ''' </summary>
        Private _accountKey As String = String.Empty
        Private _isHidden As Boolean
        Private _comment As String = String.Empty
        Private _alert As String = String.Empty
        Private _trackingData As String = String.Empty

        ' important collection properties
        Private _payors As New PayorCollection
        ''' <summary>
        ''' Both collections start empty, so Count checks and For Each loops work before anything is
        ''' loaded.
        ''' </summary>
        Private _children As New ChildCollection

#End Region   ' Member Variables/Constants

#Region " Load Methods "

        ''' <summary>
        ''' Replaces the payor collection with a fresh load for the current _accountId instead of
        ''' merging into it, then notifies bindings of Payors. LoadChildren does the same for
        ''' Children.
        ''' </summary>
        Public Sub LoadPayors()
            _payors = PayorCollection.Load(_accountId)
            NotifyPropertyChanged("Payors")
        End Sub

        Public Sub LoadChildren()
            _children = ChildCollection.Load(_accountId)
            NotifyPropertyChanged("Children")
        End Sub

#End Region   ' Load Methods

#Region " Properties "

        ''' <summary>
        ''' Only payor changes count here; edits to children do not make the account's collections
        ''' dirty.
        ''' </summary>
        Protected Overrides ReadOnly Property AreChildCollectionsDirty() As Boolean
            Get
                Return _payors.IsDirty
            End Get
        End Property

        ''' <summary>
        ''' PrimaryKey goes through AccountId, so setting it has the same side effects, including
        ''' clearing the new flag when the value changes.
        ''' </summary>
        Public Overrides Property PrimaryKey() As Int32
            Get
                Return AccountId
            End Get
            Set(ByVal value As Int32)
                AccountId = value
            End Set
        End Property

        ''' <summary>
        ''' The primary and secondary payors are simply positions 0 and 1 of the collection, which
        ''' InternalRead fills in reader order. With no payors both properties return Nothing; with
        ''' one payor only SecondaryPayor returns Nothing.
        ''' </summary>
        Public ReadOnly Property PrimaryPayor() As Payor
            Get
                If _payors.Count < 1 Then
                    Return Nothing
                Else
                    Return Payors(0)
                End If
            End Get
        End Property

        Public ReadOnly Property SecondaryPayor() As Payor
            Get
                If _payors.Count < 2 Then
                    Return Nothing
                Else
                    Return Payors(1)
                End If
            End Get
        End Property

        Public Property AccountId() As Int32
            Get
                Return _accountId
            End Get
            Set(ByVal value As Int32)
                ' Assigning a different id marks the object as no longer new. Assigning the same
                ' id again changes nothing and raises no notification.
                If Not value.Equals(_accountId) Then
                    SetNewFlag(False)
                    _accountId = value
                    NotifyPropertyChanged("AccountId")
                End If
            End Set
        End Property

        Public Property SchoolId() As Int32
            Get
                Return _schoolId
            End Get
            Set(ByVal value As Int32)
                If Not value.Equals(_schoolId) Then
                    _schoolId = value
                    NotifyPropertyChanged("SchoolId")
                End If
            End Set
        End Property

        Public Property AccountKey() As String
            Get
                Return _accountKey
            End Get
            Set(ByVal value As String)
                ' Nothing is rejected. Otherwise the key is trimmed, upper-cased and cut to 8
                ' characters before the comparison, so " ab12345678 " is stored as "AB123456", and
                ' assigning "ab123456" afterwards raises no notification.
                If value Is Nothing Then
                    Throw New ArgumentNullException()
                End If

                value = value.Trim().ToUpperInvariant()
                If value.Length > 8 Then
                    value = value.Remove(8)
                End If

                If Not value.Equals(_accountKey) Then
                    _accountKey = value
                    NotifyPropertyChanged("AccountKey")
                End If
            End Set
        End Property

        Public Property IsHidden() As Boolean
            Get
                Return _isHidden
            End Get
            Set(ByVal value As Boolean)
                If Not value.Equals(_isHidden) Then
                    _isHidden = value
                    NotifyPropertyChanged("IsHidden")
                End If
            End Set
        End Property

        Public Property Comment() As String
            Get
                Return _comment
            End Get
            Set(ByVal value As String)
                ' Comment follows the same pattern as AccountKey, with a 200-character limit and
                ' no change of case.
                If value Is Nothing Then
                    Throw New ArgumentNullException()
                End If

                value = value.Trim()
                If value.Length > 200 Then
                    value = value.Remove(200)
                End If

                If Not value.Equals(_comment) Then
                    _comment = value
                    NotifyPropertyChanged("Comment")
                End If
            End Set
        End Property

        Public Property Alert() As String
            Get
                Return _alert
            End Get
            Set(ByVal value As String)
                ' Alert is limited to 50 characters. A change also notifies HasAlert, because that
                ' property is computed from _alert.
                If value Is Nothing Then
                    Throw New ArgumentNullException()
                End If

                value = value.Trim()
                If value.Length > 50 Then
                    value = value.Remove(50)
                End If

                If Not value.Equals(_alert) Then
                    _alert = value
                    NotifyPropertyChanged("Alert")
                    NotifyPropertyChanged("HasAlert")
                End If
            End Set
        End Property

        Public ReadOnly Property AlertForTooltip() As String
            Get
                Dim tooltip As String = Alert
                If Not String.IsNullOrEmpty(tooltip) Then
                    ' Each & is doubled, so "A & B" becomes "A && B", which controls that treat &
                    ' as a mnemonic prefix display as a single &.
                    tooltip = tooltip.Replace("&", "&&")
                End If
                Return tooltip
            End Get
        End Property

        Public ReadOnly Property HasAlert() As Boolean
            Get
                ' Any non-empty alert counts. Because the setter trims, an alert made only of
                ' whitespace is stored empty and reports False.
                Return Not String.IsNullOrEmpty(_alert)
            End Get
        End Property

        Public ReadOnly Property Payors() As PayorCollection
            Get
                Return _payors
            End Get
        End Property

        Public ReadOnly Property Children() As ChildCollection
            Get
                Return _children
            End Get
        End Property

        ''' <summary>
        ''' Filled by InternalRead and LoadTrackingData; it stays empty until one of them runs.
        ''' </summary>
        Public ReadOnly Property TrackingString() As String
            Get
                Return _trackingData
            End Get
        End Property

#End Region   ' Properties

        ''' <summary>
        ''' Consumes exactly one result set. It moves to the next set, reads only its first row, and
        ''' passes columns 1 to 5 as strings to the payor whose relationship PersonId matches column
        ''' 0. The set is consumed even when it is empty, has a column count other than 6, or
        ''' matches no payor, which keeps the later calls aligned with the procedure's output.
        ''' </summary>
        Private Sub SetPayorAddressInformationFromDataReader(ByVal accountReader As SqlDataReader)
            ' determine if there is an additional result and valid data to read
            '
            If accountReader Is Nothing Then
                Throw New ArgumentNullException("accountReader")
            End If

            ' Load the data if necessary
            '
            If accountReader.NextResult() AndAlso accountReader.Read() Then
                ' Remember, you must match the order of the fields as they returned in
                ' the query in AR_Account_Read
                '
                If accountReader.FieldCount <> 6 Then Return

                Dim personId As Integer = accountReader.GetInt32(0)

                ' Find the Payor object we're setting the address information for
                '
                Dim foundPayor As Payor = Nothing
                ' Linear search in which the first payor with a matching PersonId wins.
                For Each p As Payor In _payors
                    If (p.PayorRelationship.PersonId = personId) Then
                        foundPayor = p

                        Exit For
                    End If
                Next
                If (foundPayor Is Nothing) Then
                    ' For some reason we have address information for a non-existing payor?
                    ' Weird.  Just exit...
                    '
                    Return
                End If

                ' Get the address information into the payor object
                '
                foundPayor.SetAddressInformation(accountReader.GetString(1), _
                                                 accountReader.GetString(2), _
                                                 accountReader.GetString(3), _
                                                 accountReader.GetString(4), _
                                                 accountReader.GetString(5))
            End If
        End Sub

        ''' <summary>
        ''' Like the address reader, this consumes one result set, but it reads every row in it.
        ''' PersonId comes from the first row only, and all rows go to that payor. Each row adds a
        ''' number made of column 1, a dash and column 2, and a description made of column 3, with "
        ''' - " and column 4 appended when column 4 is not blank. For example, the row ("A", "B",
        ''' "Home", "") gives "A-B" and "Home".
        ''' </summary>
        Private Sub SetPayorPhoneInformationFromDataReader(ByVal accountReader As SqlDataReader)
            ' determine if there is an additional result and valid data to read
            '
            If accountReader Is Nothing Then
                Throw New ArgumentNullException("accountReader")
            End If

            ' Load the data if necessary
            '
            If accountReader.NextResult() AndAlso accountReader.Read() Then
                ' Remember, you must match the order of the fields as they returned in
                ' the query in AR_Account_Read
                '
                If accountReader.FieldCount <> 5 Then Return

                Dim personId As Integer = accountReader.GetInt32(0)

                ' collect the phone strings
                '
                Dim numbers As New List(Of String)
                Dim descriptions As New List(Of String)
                Dim number As String
                Dim description As String

                Do
                    numbers.Add(String.Format("{0}-{1}", accountReader.GetString(1), accountReader.GetString(2)))

                    description = accountReader.GetString(3).Trim()
                    number = accountReader.GetString(4).Trim()
                    If (Not String.IsNullOrEmpty(number)) Then
                        description = description & " - " & number
                    End If
                    descriptions.Add(description)
                Loop While accountReader.Read()

                ' the value code in ZalneVelHQ gets confused when he number of elements
                ' is not preset and the control values bind to strings are null filled
                ' can adjust with this.
                '
                While numbers.Count < 3
                    ' Both lists are padded to three entries, so a single row gives the numbers
                    ' ("A-B", "", ""). Rows beyond the third are still read, but only indices 0 to
                    ' 2 are passed on.
                    numbers.Add(String.Empty)
                End While
                While descriptions.Count < 3
                    descriptions.Add(String.Empty)
                End While


                ' Find the Payor object we're setting the phone information for
                '
                Dim foundPayor As Payor = Nothing
                For Each p As Payor In _payors
                    If (p.PayorRelationship.PersonId = personId) Then
                        foundPayor = p

                        Exit For
                    End If
                Next
                If (foundPayor Is Nothing) Then
                    ' For some reason we have phone information for a non-existing payor?
                    ' Weird.  Just exit...
                    '
                    Return
                End If

                ' Get the Phone information into the payor object
                '
                foundPayor.SetPhoneInformation(numbers(0), descriptions(0), _
                                               numbers(1), descriptions(1), _
                                               numbers(2), descriptions(2))
            End If
        End Sub

        ''' <summary>
        ''' Deleting an account through this object is not supported; the call always throws.
        ''' </summary>
        Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>
        ''' The new id returned by AR_Account_Insert is set through the AccountId property, which
        ''' clears the new flag, and is copied into each payor's relationship before the payors are
        ''' saved on the same transaction. CommitTransaction is reached only when the account and
        ''' every payor save without throwing.
        ''' </summary>
        Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlTransaction)
            ' use the provided transaction if one is handed in.
            '
            Using dataAccess As New SqlDataAccessLayer()
                dataAccess.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
                dataAccess.BeginTransaction()

                dataAccess.CommandType = CommandType.StoredProcedure
                dataAccess.CommandText = "AR_Account_Insert"

                dataAccess.AddParameter("@SchoolId", SchoolId)
                dataAccess.AddParameter("@AccountKey", AccountKey)
                dataAccess.AddParameter("@IsHidden", IsHidden)
                dataAccess.AddParameter("@Comment", Comment)
                dataAccess.AddParameter("@Alert", Alert)

                AccountId = dataAccess.ExecuteScalarInt()

                ' Save the payors
                '
                For i As Integer = 0 To (_payors.Count - 1)
                    _payors.Item(i).PayorRelationship.AccountId = AccountId
                Next
                _payors.Save(dataAccess.Transaction)

                dataAccess.CommitTransaction()
            End Using
        End Sub

        Protected Overrides Sub InternalRead()
            ' Clearing first makes a re-read replace the payors, children and tracking text rather
            ' than append to them.
            _payors.Clear()
            _children.Clear()
            _trackingData = String.Empty

            Using dataAccess As New SqlDataAccessLayer()
                dataAccess.CreateConnection(DatabaseHelper.ConnectionString)
                dataAccess.CommandType = CommandType.StoredProcedure
                dataAccess.CommandText = "AR_Account_Read"

                dataAccess.AddParameter("@AccountID", AccountId)
                Using accountReader As SqlDataReader = dataAccess.ExecuteReader()

                    ' A missing account row is an error, and nothing else is read.
                    If Not accountReader.Read() Then
                        Throw New InvalidOperationException("Account details not found in reader")
                    End If

                    ' set the loaded data
                    ' Remember to match ordinal positions with the returning fields
                    '
                    SchoolId = accountReader.GetInt32(0)
                    ' Loading through the property setters applies the same trimming and length
                    ' limits as user input and raises change notifications.
                    AccountKey = accountReader.GetString(1)
                    IsHidden = accountReader.GetBoolean(2)
                    Comment = accountReader.GetString(3)
                    Alert = accountReader.GetString(4)

                    ' get the payor data
                    '
                    If accountReader.NextResult() Then
                        ' Payors are added in reader order, and that order decides which payor is
                        ' PrimaryPayor and which is SecondaryPayor.
                        Do While accountReader.Read()
                            Dim rel As New AccountPayorRel()
                            rel.AccountPayorRelId = accountReader.GetInt32(0)
                            rel.AccountId = AccountId
                            rel.PersonId = accountReader.GetInt32(1)
                            rel.SortOrder = accountReader.GetInt32(2)

                            Dim newPayor As New Payor(rel, _
                                                      accountReader.GetString(3), _
                                                      accountReader.GetString(4).Trim(), _
                                                      accountReader.GetString(5), _
                                                      DatabaseHelper.ReadBytes(accountReader, 6), _
                                                      accountReader.GetDateTime(7), _
                                                      accountReader.GetString(8), _
                                                      accountReader.GetString(9))
                            _payors.Add(newPayor)
                        Loop
                    End If
                    ' get the child data
                    '
                    If accountReader.NextResult() Then
                        Do While accountReader.Read()
                            ' Child fields are written directly, so any logic in Child's own
                            ' setters is bypassed.
                            Dim newChild As New Child

                            newChild._childSchool.SchoolId = accountReader.GetInt32(0)
                            newChild._childSchool.ChildSchoolId = accountReader.GetInt32(1)
                            newChild._childSchool.PersonId = accountReader.GetInt32(2)
                            newChild._childSchool.FoodStatusId = accountReader.GetInt32(3)
                            newChild._childSchool.PrimaryWorkAreaId = accountReader.GetInt32(4)
                            newChild._firstName = accountReader.GetString(5)
                            newChild._middleInit = accountReader.GetString(6)
                            newChild._lastName = accountReader.GetString(7)
                            newChild._dOB = accountReader.GetDateTime(8)
                            newChild._gender = accountReader.GetString(9)
                            newChild._email = accountReader.GetString(10)

                            newChild._photoData = DatabaseHelper.ReadBytes(accountReader, 11)

                            ' Column 12 is read only when photo data exists, and it is formatted
                            ' as the full month name, a two-digit day and a four-digit year.
                            ' Without a photo the date text is "Unknown".
                            If newChild._photoData IsNot Nothing Then
                                newChild._photoDate = accountReader.GetDateTime(12).ToString("MMMM dd, yyyy")
                            Else
                                newChild._photoDate = "Unknown"
                            End If

                            newChild._comment = accountReader.GetString(13)

                            newChild._enrollmentStatus = accountReader.GetString(14)
                            newChild._foodProgram = accountReader.GetString(15)
                            newChild._primaryClassroom = accountReader.GetString(16)
                            ' A null enrollment date leaves the field at its default value.
                            If Not accountReader.IsDBNull(17) Then
                                newChild._enrollmentDate = accountReader.GetDateTime(17)
                            End If

                            _children.Add(newChild)
                        Loop
                    End If

                    ' get tracking data for display
                    ' GROUPBY dc.PersonId, Delta.CategoryName, ItemName
                    ' ORDER BY dc.PersonId, Delta.CategoryName, ItemName
                    '
                    If accountReader.NextResult() AndAlso accountReader.Read() Then
                        ' Tracking rows, sorted by person, category and item, are folded into one
                        ' text block per child. Each new category adds its name on its own line,
                        ' and each item adds a line indented by five spaces. For the rows (7,
                        ' Meals, Lunch), (7, Meals, Snack) and (7, Nap, Rest), child 7 gets
                        ' "Meals", "     Lunch", "     Snack", "Nap" and "     Rest", one per
                        ' line.
                        Dim previousPersonId As Integer = Integer.MinValue
                        Dim previousCategory As String = String.Empty
                        Dim trackingData As String = String.Empty

                        Do

                            Dim currentPersonId As Integer = accountReader.GetInt32(0)

                            ' A new person restarts the category and the text, so one child's
                            ' entries never carry over into the next; the Finally block then
                            ' records the new person's id.
                            If (previousPersonId <> currentPersonId) Then
                                previousPersonId = Integer.MinValue
                                previousCategory = String.Empty
                                trackingData = String.Empty
                            End If

                            Dim reportPerson As Child = Nothing
                            For Each p As Child In _children
                                If (p._childSchool.PersonId = currentPersonId) Then
                                    reportPerson = p

                                    Exit For
                                End If
                            Next
                            ' A row for a person who is not one of this account's children stops
                            ' the whole set, and the rows after it are not processed, even those
                            ' for known children.
                            If reportPerson Is Nothing Then
                                Exit Do
                            End If

                            ' Because the Finally block writes the text after every row, the
                            ' child's field always holds the running string. A failure in
                            ' GetString still stores the partial text before the exception leaves
                            ' InternalRead.
                            Try
                                Dim currentCategory As String = accountReader.GetString(1)
                                Dim currentItem As String = accountReader.GetString(2)
                                ' Major Assumption!
                                '
                                ' The inner join to the TrackingDelta is sorted by CategoryName
                                ' so that all common items will be listed in the same group.
                                '
                                If (currentCategory <> previousCategory) Then
                                    previousCategory = currentCategory
                                    trackingData = trackingData & currentCategory & Environment.NewLine
                                End If

                                ' aligns the data items just a little
                                '
                                trackingData = trackingData & "     " & currentItem & Environment.NewLine

                            Finally
                                ' Must use Finally: if we issue a
                                '     Exit Do
                                ' in the 'Catch', the autolooper in the reader doesn't get called.
                                '
                                reportPerson._trackingData = trackingData

                                ' refresh the current Person grouping item
                                '
                                previousPersonId = currentPersonId

                            End Try
                        Loop While accountReader.Read()

                        ' cleanup each child's string data
                        '
                        For Each currentChild As Child In _children
                            ' Trimming removes the final line break left after the last item.
                            If Not String.IsNullOrEmpty(currentChild._trackingData) Then
                                currentChild._trackingData = currentChild._trackingData.Trim()
                            End If
                        Next

                    End If
                    ' Custom Child- User-Defined Data
                    ' GROUPBY dc.PersonId, 
                    '       Udf.Label, DefaultValue
                    ' ORDER BY dc.PersonId, Udf.Label, DefaultValue
                    '
                    If accountReader.NextResult() AndAlso accountReader.Read() Then
                        ' Child user-defined values are grouped the same way as tracking rows:
                        ' each value is indented under its label, and a row for an unknown person
                        ' ends the set.
                        Dim previousPersonId As Integer = Integer.MinValue
                        Dim previousLabel As String = String.Empty
                        Dim udfData As String = String.Empty

                        Do

                            Dim currentPersonId As Integer = accountReader.GetInt32(0)

                            If (previousPersonId <> currentPersonId) Then
                                previousPersonId = Integer.MinValue
                                previousLabel = String.Empty
                                udfData = String.Empty
                            End If

                            Dim reportPerson As Child = Nothing
                            For Each ch As Child In Me.Children
                                If ch._childSchool.PersonId = currentPersonId Then
                                    reportPerson = ch
                                    Exit For
                                End If
                            Next
                            If (reportPerson Is Nothing) Then
                                ' nothing to do if we can't find who to add this tracking data to...
                                '
                                Exit Do
                            End If

                            Dim currentLabel As String = accountReader.GetString(1)
                            Dim controltype As String = accountReader.GetString(2)
                            ' Date values are reparsed and written in the same month-name format
                            ' used for photo dates, and boolean values are normalized, so "true"
                            ' becomes "True". A value that fails to parse throws out of
                            ' InternalRead, because this conversion sits outside the Try.
                            Dim currentDefaultValue As String = accountReader.GetString(3)

                            ' convert DefaultvALue
                            Select Case controltype
                                Case "dat"
                                    currentDefaultValue = DateTime.Parse(currentDefaultValue).ToString("MMMM dd, yyyy")
                                Case "boo"
                                    Dim val As Boolean = Boolean.Parse(currentDefaultValue)
                                    currentDefaultValue = val.ToString()
                                Case Else
                                    ' just the string....
                            End Select

                            Try
                                ' Major Assumption!
                                '
                                ' The inner join to the TrackingDelta is sorted by CategoryName
                                ' so that all common items will be listed in the same group.
                                '
                                If (currentLabel <> previousLabel) Then
                                    previousLabel = currentLabel
                                    udfData = udfData & currentLabel & Environment.NewLine
                                End If

                                udfData = udfData & "     " & currentDefaultValue & Environment.NewLine

                            Finally
                                ' Must use Finally: if we issue a
                                '     Exit Do
                                ' in the 'Catch', the autolooper in the reader doesn't get called.
                                '
                                reportPerson._userDefinedData = udfData

                                ' refresh the current Person grouping item
                                '
                                previousPersonId = currentPersonId

                            End Try
                        Loop While accountReader.Read()

                        ' remove the last extra line
                        '
                        For Each ch As Child In Me.Children
                            If Not String.IsNullOrEmpty(ch._userDefinedData) Then
                                ch._userDefinedData = ch._userDefinedData.Trim()
                            End If
                        Next

                    End If

                    ' get the parent assignments
                    If accountReader.NextResult() AndAlso accountReader.Read Then


                    End If

                    ' Get School Custom Parent UDF for Tooltip
                    If accountReader.NextResult() AndAlso accountReader.Read Then


                    End If

                    ' Pick insurance
                    If accountReader.NextResult() AndAlso accountReader.Read Then


                    End If

                    ' Get the tracking information for the Account.
                    ' Note that a side-effect of the presence of trailing whitespaces is that any 
                    ' containing user control may not 'check' for dirty established state when the data 
                    ' is re-read and a save is issued.  (I saw this with the ar account control.)  To 
                    ' avoid this, we always 'TrimEnd'.
                    '
                    If accountReader.NextResult() Then
                        ' FormatTrackingData works on this result set. The three empty If blocks
                        ' above only advance past their sets, and the four helper calls below each
                        ' consume one more set, so their order must match the procedure's output
                        ' order.
                        _trackingData = TrackingDisplayHelper.FormatTrackingData(accountReader)
                    End If

                    ' account address data
                    SetPayorAddressInformationFromDataReader(accountReader)

                    ' account phone data
                    SetPayorPhoneInformationFromDataReader(accountReader)

                    ' other parent address information
                    SetPayorAddressInformationFromDataReader(accountReader)

                    ' other parent phone information
                    SetPayorPhoneInformationFromDataReader(accountReader)

                End Using

            End Using
        End Sub

        ''' <summary>
        ''' Updates through this object are not supported; the call always throws.
        ''' </summary>
        Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlTransaction)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>
        ''' Copies the scalar fields straight into the backing fields, so no setter logic runs:
        ''' there are no notifications, no normalization and no change to the new flag. A Nothing
        ''' argument is ignored, any other type throws, and the payor and child collections are left
        ''' unchanged.
        ''' </summary>
        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
            If obj Is Nothing Then Return

            ' must be a account type.
            '
            If (Not TypeOf obj Is Account) Then
                Throw New InvalidCastException()
            End If

            ' re-set the member variables
            '
            Dim original As Account = DirectCast(obj, Account)

            _accountId = original._accountId
            _schoolId = original._schoolId
            _accountKey = original._accountKey
            _isHidden = original._isHidden
            _comment = original._comment
            _alert = original._alert

            ' Note: Do _not_ call 'MyBase.RestoreOriginalValues()'
            '
            MyBase.StoreLoadedData(original._originallyLoadedData)
        End Sub

        ''' <summary>
        ''' Only scalar fields are compared, so accounts with different payors can be equal.
        ''' Comparing with a non-Account returns False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then
                Return False
            End If

            If Not TypeOf (obj) Is Account Then
                Return False
            End If

            ' Because the setters normalize values, keys assigned as "ab12" and " AB12 " compare
            ' equal here.
            Dim accountToCompare As Account = DirectCast(obj, Account)

            ' Note: do _not_ compare child collections...
            '
            Return (Me.AccountId = accountToCompare.AccountId _
              AndAlso Me.SchoolId = accountToCompare.SchoolId _
              AndAlso Me.AccountKey = accountToCompare.AccountKey _
              AndAlso Me.IsHidden = accountToCompare.IsHidden _
              AndAlso Me.Comment = accountToCompare.Comment _
              AndAlso Me.Alert = accountToCompare.Alert _
              )
        End Function

        ''' <summary>
        ''' New accounts have no stored id, so nothing is loaded for them. The Finally block stores
        ''' the result and raises a notification for TrackingString even when the query throws, in
        ''' which case the text is left empty before the exception propagates.
        ''' </summary>
        Public Sub LoadTrackingData()
            If (Me.IsNew) Then Return

            Dim formattedTracking As String = String.Empty

            Try
                Using dataAccess As New SqlDataAccessLayer()
                    dataAccess.CreateConnection(DatabaseHelper.ConnectionString)

                    dataAccess.CommandType = CommandType.StoredProcedure
                    dataAccess.CommandText = "AR_Account_LoadTrackingForDisplay"

                    dataAccess.AddParameter("@AccountID", AccountId)
                    Using reader As SqlDataReader = dataAccess.ExecuteReader()
                        formattedTracking = TrackingDisplayHelper.FormatTrackingData(reader)
                    End Using

                End Using

            Finally
                _trackingData = formattedTracking
                NotifyPropertyChanged("TrackingString")
            End Try


        End Sub

        ''' <summary>
        ''' Writes only the account row through AR_Account_InsertAccountOnly on the caller's
        ''' transaction, without starting or committing a transaction and without saving payors. The
        ''' returned id is set through AccountId, which clears the new flag.
        ''' </summary>
        Public Sub InsertAccountOnly(ByVal existingTransaction As SqlTransaction)
            Using dataAccess As New SqlDataAccessLayer()
                dataAccess.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
                dataAccess.CommandType = CommandType.StoredProcedure
                ' same as InternalInsert but no recursive filer
                dataAccess.CommandText = "AR_Account_InsertAccountOnly"
                dataAccess.AddParameter("@SchoolId", SchoolId)
                dataAccess.AddParameter("@AccountKey", AccountKey)
                dataAccess.AddParameter("@IsHidden", IsHidden)
                dataAccess.AddParameter("@Comment", Comment)
                dataAccess.AddParameter("@Alert", Alert)
                AccountId = dataAccess.ExecuteScalarInt()
            End Using
        End Sub
    End Class

End Namespace
