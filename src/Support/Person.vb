Imports TelmeTia.Support.Base
Imports TelmeTia.Support.Collections

Namespace Support
	''' <summary>
	''' Represents a Person.
	''' </summary>
	''' <remarks></remarks>
	Public Class Person
		Inherits EditableDataType

#Region " Private Variables "
		''' <summary>
		''' Data member for FamilyId.
		''' </summary>
		''' <remarks></remarks>
		Private _familyId As Integer

		''' <summary>
		''' Data member for PersonId.
		''' </summary>
		''' <remarks></remarks>
		Private _personId As Integer

		''' <summary>
		''' Data member for FirstName.
		''' </summary>
		''' <remarks></remarks>
		Private _firstName As String = String.Empty

		''' <summary>
		''' Data member for MiddleInit.
		''' </summary>
		''' <remarks></remarks>
		Private _middleInit As String = String.Empty

		''' <summary>
		''' Data member for LastName.
		''' </summary>
		''' <remarks></remarks>
		Private _lastName As String = String.Empty

		''' <summary>
		''' Data member for DOB.
		''' </summary>
		''' <remarks></remarks>
		Private _dob As Date = New Date(1900, 1, 1)

		''' <summary>
		''' Data member for Gender.
		''' </summary>
		''' <remarks></remarks>
		Private _gender As String = "U"

		''' <summary>
		''' Data member for Email.
		''' </summary>
		''' <remarks></remarks>
		Private _email As String = String.Empty

		''' <summary>
		''' Data member for Photo as Byte array.
		''' </summary>
		''' <remarks></remarks>
		Private _photoData As Byte() = Nothing

		''' <summary>
		''' Data member for PhotoDate.
		''' </summary>
		''' <remarks></remarks>
		Private _photoDate As Date = New Date(1900, 1, 1)

		''' <summary>
		''' Data member for Comment.
		''' </summary>
		''' <remarks></remarks>
		Private _comment As String = String.Empty

		''' <summary>
		''' Data member for IdentificationNumber.
		''' </summary>
		''' <remarks></remarks>
		Private _identificationNumber As String = String.Empty

		''' <summary>
		''' Data member for Addresses.
		''' </summary>
		''' <remarks></remarks>
		Private _addresses As New PersonAddressCollection

		''' <summary>
		''' Data member for PhoneNumbers.
		''' </summary>
		''' <remarks></remarks>
		Private _phoneNumbers As New PersonPhoneNumberCollection

		''' <summary>
		''' Data member for Confidence.
		''' </summary>
		''' <remarks></remarks>
		Private _confidence As Integer

		''' <summary>
		''' Data member for KESCode.
		''' </summary>
		''' <remarks></remarks>
		Private _kesCode As String = String.Empty

		''' <summary>
		''' Data member for Possible Duplicate Record. 
		''' </summary>		
		''' <remarks></remarks>
		Private _possibleDuplicate As Boolean = False

		''' <summary>
		''' Data member for PersonGlobalID.
		''' </summary>		
		''' <remarks></remarks>
		Private _personGlobalID As String

		''' <summary>
		''' Data member for merging
		''' </summary>
		''' <remarks></remarks>
		Private _Merging As Boolean
#End Region

#Region " Constructors"

		''' <summary>
		''' Initializes a new instance of the <see cref="Person"/> class.
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
			MyBase.New()
			' Changes inside the address and phone collections created here are routed to
			' InternalCollection_ListChanged.
			AddHandler _addresses.ListChanged, AddressOf InternalCollection_ListChanged
			AddHandler _phoneNumbers.ListChanged, AddressOf InternalCollection_ListChanged
		End Sub

		''' <summary>
		''' Initializes a new person.
		''' </summary>
		''' <param name="isNewPerson"></param>
		''' <remarks></remarks>
		Public Sub New(ByVal isNewPerson As Boolean)
			MyBase.New()

			AddHandler _addresses.ListChanged, AddressOf InternalCollection_ListChanged
			AddHandler _phoneNumbers.ListChanged, AddressOf InternalCollection_ListChanged
			If isNewPerson Then
				SetNewFlag(False)
			End If

		End Sub

#End Region

#Region " Required DataType Properties "

		''' <summary>
		''' Gets a bool representing whether or not a child collection has changed.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Protected Overrides ReadOnly Property AreChildCollectionsDirty() As Boolean
			Get
				' The person counts as changed when either child collection has unsaved changes,
				' even if none of its own fields changed.
				Return _addresses.IsDirty Or _phoneNumbers.IsDirty
			End Get
		End Property


		''' <summary>
		''' Gets or sets the primary key.
		''' </summary>
		''' <value></value>
		''' <remarks>Maps to the PersonId.</remarks>
		Public Overrides Property PrimaryKey() As Integer
			Get
				' Setting the key goes through the PersonId setter, so it also raises PersonId's
				' notification and clears the new flag.
				Return Me.PersonId
			End Get
			Set(ByVal value As Integer)
				Me.PersonId = value
			End Set
		End Property

#End Region

#Region " Public Properties "

		''' <summary>
		''' Gets or sets the FamilyId.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property FamilyId() As Integer
			Get
				Return _familyId
			End Get
			Set(ByVal value As Integer)
				If Not value.Equals(_familyId) Then
					_familyId = value
					NotifyPropertyChanged("FamilyId")           ' notify observers that the value has changed
					SetNewFlag(False)                  ' people with a family id can not be new, are you telling me otherwise?
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the PersonId.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property PersonId() As Integer
			Get
				Return _personId
			End Get
			Set(ByVal value As Integer)
				' Assigning the current value does nothing, so the new flag and notification
				' change only on a real change, including a change to 0.
				If Not value.Equals(_personId) Then
					_personId = value
					NotifyPropertyChanged("PersonId")           ' notify observers that the value has changed
					SetNewFlag(False)                  ' people with a person id can not be new, are you telling me otherwise?
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the FirstName.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property FirstName() As String
			Get
				Return _firstName
			End Get
			Set(ByVal value As String)
				If value Is Nothing Then
					Throw New ArgumentNullException()
				End If

				' Trimming happens before the comparison, so "Ann " over "Ann" is no change and
				' raises nothing. Stored names never carry surrounding spaces.
				value = value.Trim()

				If Not value.Equals(_firstName) Then
					_firstName = value
					NotifyPropertyChanged("FirstName")           ' notify observers that the value has changed
					' The computed name properties read these fields, so they have to be announced
					' here to refresh bound controls.
					NotifyPropertyChanged("FullNameLastFirst")   ' notify observers that the value has changed
					NotifyPropertyChanged("FullNameFirstLast")   ' notify observers that the value has changed
					NotifyPropertyChanged("Initials")            ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the MiddleInit.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property MiddleInit() As String
			Get
				Return _middleInit
			End Get
			Set(ByVal value As String)
				If value Is Nothing Then
					Throw New ArgumentNullException()
				End If

				value = value.Trim()

				If Not value.Equals(_middleInit) Then
					_middleInit = value
					NotifyPropertyChanged("MiddleInit")           ' notify observers that the value has changed
					NotifyPropertyChanged("FullNameLastFirst")    ' notify observers that the value has changed
					NotifyPropertyChanged("FullNameFirstLast")    ' notify observers that the value has changed
					NotifyPropertyChanged("Initials")            ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the LastName.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property LastName() As String
			Get
				Return _lastName
			End Get
			Set(ByVal value As String)
				If value Is Nothing Then
					Throw New ArgumentNullException()
				End If

				value = value.Trim()

				If Not value.Equals(_lastName) Then
					_lastName = value
					NotifyPropertyChanged("LastName")           ' notify observers that the value has changed
					NotifyPropertyChanged("FullNameLastFirst")  ' notify observers that the value has changed
					NotifyPropertyChanged("FullNameFirstLast")  ' notify observers that the value has changed
					NotifyPropertyChanged("Initials")            ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the DOB.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property DOB() As Date
			Get
				Return _dob
			End Get
			Set(ByVal value As Date)
				If Not value.Equals(_dob) Then
					' Dates before 1900-01-01 are raised to it, making 1900-01-01 the lowest value
					' DOB can hold.
					If value < New Date(1900, 1, 1) Then
						value = New Date(1900, 1, 1)
					End If
					_dob = value
					NotifyPropertyChanged("DOB")           ' notify observers that the value has changed
					NotifyPropertyChanged("Age")           ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the Gender.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property Gender() As String
			Get
				Return _gender
			End Get
			Set(ByVal value As String)
				If value Is Nothing Then
					Throw New ArgumentNullException()
				End If

				If Not value.Equals(_gender) Then
					_gender = value
					NotifyPropertyChanged("Gender")           ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the PersonID in the global database
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property PersonGlobalID() As String
			Get
				Return _personGlobalID
			End Get
			Set(ByVal value As String)
				If value Is Nothing Then
					Throw New ArgumentNullException()
				End If

				If Not value.Equals(_personGlobalID) Then
					_personGlobalID = value
					NotifyPropertyChanged("PersonGlobalID")           ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the Email.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property Email() As String
			Get
				Return _email
			End Get
			Set(ByVal value As String)
				If value Is Nothing Then
					Throw New ArgumentNullException()
				End If

				If Not value.Equals(_email) Then
					_email = value
					NotifyPropertyChanged("Email")           ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the PhotoData as a byte[].
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property PhotoData() As Byte()
			Get
				Return _photoData
			End Get
			Set(ByVal value As Byte())
				Dim areDifferent As Boolean
				' Arrays compare by reference here, so assigning a new array with the same bytes
				' still counts as a change. Equals compares photo content through
				' DatabaseHelper.CompareByteArrays instead.
				If value Is Nothing AndAlso _photoData IsNot Nothing Then
					areDifferent = True
				ElseIf _photoData Is Nothing Then
					areDifferent = True
				Else
					areDifferent = Not value.Equals(_photoData)
				End If

				If areDifferent Then
					_photoData = value
					NotifyPropertyChanged("PhotoData")           ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets the PhotoData as an Image.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public ReadOnly Property PhotoImage() As Image
			Get
				If (_photoData IsNot Nothing) Then
					' The stream is left open because a GDI+ Image decoded with Image.FromStream
					' needs its stream for as long as the image is used. Each read decodes a new
					' Image, which the caller owns and should dispose.
					Dim ms As New IO.MemoryStream(Me._photoData)
					Return Image.FromStream(ms)
				End If
				Return Nothing
			End Get
		End Property


		''' <summary>
		''' Gets or sets the PhotoDate.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property PhotoDate() As Date
			Get
				Return _photoDate
			End Get
			Set(ByVal value As Date)
				If Not value.Equals(_photoDate) Then
					If value < New Date(1900, 1, 1) Then
						value = New Date(1900, 1, 1)
					End If
					_photoDate = value
					NotifyPropertyChanged("PhotoDate")           ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the Comment.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property Comment() As String
			Get
				Return _comment
			End Get
			Set(ByVal value As String)
				If value Is Nothing Then
					Throw New ArgumentNullException()
				End If

				If Not value.Equals(_comment) Then
					_comment = value
					NotifyPropertyChanged("Comment")           ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the IdentificationNumber.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property IdentificationNumber() As String
			Get
				Return _identificationNumber
			End Get
			Set(ByVal value As String)
				If value Is Nothing Then
					Throw New ArgumentNullException()
				End If

				If Not value.Equals(_identificationNumber) Then
					_identificationNumber = value
					NotifyPropertyChanged("IdentificationNumber")           ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the Addresses.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property Addresses() As PersonAddressCollection
			Get
				Return _addresses
			End Get
			Set(ByVal value As PersonAddressCollection)
				If Not value Is Nothing AndAlso Not value.Equals(_addresses) Then
					_addresses = value
					NotifyPropertyChanged("Addresses")           ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets the PhoneNumbers.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property PhoneNumbers() As PersonPhoneNumberCollection
			Get
				Return _phoneNumbers
			End Get
			Set(ByVal value As PersonPhoneNumberCollection)
				If Not value Is Nothing AndAlso Not value.Equals(_phoneNumbers) Then
					_phoneNumbers = value
					NotifyPropertyChanged("PhoneNumbers")           ' notify observers that the value has changed
				End If
			End Set
		End Property

		''' <summary>
		''' Gets the FullName as (lastname, firstname middleinit).
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public ReadOnly Property FullNameLastFirst() As String
			Get
				' The inner trim drops the trailing space when there is no middle initial, so
				' "Smith", "Ann", "" gives "Smith, Ann".
				Return Me._lastName & ", " & (Me._firstName & " " & Me._middleInit).Trim()
			End Get
		End Property

		''' <summary>
		''' Gets the FullName as (firstname MI lastname).
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public ReadOnly Property FullNameFirstLast() As String
			Get
				If String.IsNullOrEmpty(_middleInit) Then
					Return Me._firstName & " " & Me._lastName
				Else
					Return Me._firstName & " " & Me._middleInit & " " & Me._lastName
				End If
			End Get
		End Property

		''' <summary>
		''' Gets the Initials.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public ReadOnly Property Initials() As String
			Get
				If String.IsNullOrEmpty(_middleInit) Then
					' Substring(0, 1) needs non-empty first and last names or it throws. The
					' middle initial is used whole, so "Ann", "B", "Smith" gives "A B S".
					Return Me._firstName.Substring(0, 1) & " " & Me._lastName.Substring(0, 1)
				Else
					Return Me._firstName.Substring(0, 1) & " " & Me._middleInit & " " & Me._lastName.Substring(0, 1)
				End If
			End Get
		End Property

		''' <summary>
		''' Gets the age of the person, for display and printing purposes.  No decimals are displayed, just FullYears - FullMonths
		''' </summary>
		''' <returns></returns>
		''' <value></value>
		''' <remarks></remarks>
		Public ReadOnly Property Age() As String
			Get
				' This is measured against today, in the short years-and-months form. Because DOB
				' never holds a date before 1900-01-01, that floor value shows as "Unknown".
				Return AgeOfPerson(DOB, Date.Today, AgeTypeDisplay.Short, False)
			End Get
		End Property

		Public Property Confidence() As Integer
			Get
				Return _confidence
			End Get
			Set(ByVal value As Integer)
				_confidence = value
			End Set
		End Property
		''' <summary>
		''' Gets/sets the KESCode for the current person.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Property KESCode() As String
			Get
				Return String.Empty
			End Get
			Set(ByVal Value As String)
				Me._kesCode = String.Empty
			End Set
		End Property

		Public Property Merging() As Boolean
			Get
				Return _Merging
			End Get
			Set(value As Boolean)
				_Merging = value
			End Set
		End Property

		Public Property PossibleDuplicate() As Boolean
			Get
				Return _possibleDuplicate
			End Get
			Set(ByVal value As Boolean)
				_possibleDuplicate = value
			End Set
		End Property

		Public ReadOnly Property DisplayImageID() As Integer
			Get
				' Merging takes precedence and gives 2. When the record is not a possible
				' duplicate the result is 0. A possible duplicate gives 1 while its PersonId is
				' still 0 and 2 once it has one.
				If Merging Then Return 2
				If PossibleDuplicate = False Then Return 0
				If PersonId = 0 Then Return 1
				Return 2
			End Get
		End Property

#End Region

#Region " Public Methods "

		''' <summary>
		''' Load the Person based upon the specified key.
		''' </summary>
		''' <param name="personId">The primary key value of the Person to load.</param>
		''' <remarks>Also loads dependent objects.</remarks>
		Public Overloads Shared Function Load(ByVal personId As Integer) As Person
			' This overload loads only the person row. It does not call LoadAddressCollection or
			' LoadPhoneNumberCollection.
			Dim person As New Person With {.PrimaryKey = personId}
			person.Load()
			Return person
		End Function

		''' <summary>
		''' Load the Person based upon the specified key.
		''' </summary>
		''' <param name="personId">The primary key value of the Person to load.</param>
		''' <remarks>Also loads dependent objects.</remarks>
		Public Overloads Shared Function Load(ByVal personId As Integer, ByVal loadAllCollections As Boolean) As Person
			' One flag decides both collections.
			Return Load(personId, loadAllCollections, loadAllCollections)
		End Function

		''' <summary>
		''' Load the Person based upon the specified key.
		''' </summary>
		''' <param name="personId">The primary key value of the Person to load.</param>
		''' <remarks>Also loads dependent objects.</remarks>
		Public Overloads Shared Function Load(ByVal personId As Integer, ByVal loadAddresses As Boolean, ByVal loadPhoneNumbers As Boolean) As Person
			Dim person As New Person
			' PersonId must be set before Load, because InternalRead and both collection loads are
			' keyed by it.
			person.PersonId = personId
			person.Load()

			If loadAddresses Then
				person.LoadAddressCollection()
			End If

			If loadPhoneNumbers Then
				person.LoadPhoneNumberCollection()
			End If

			Return person
		End Function

		''' <summary>
		''' Loads the PersonAddressCollection.
		''' </summary>
		''' <remarks></remarks>
		Public Sub LoadAddressCollection()
			' Replaces the collection object, so the previous instance and any unsaved changes in
			' it are dropped.
			Me._addresses = PersonAddressCollection.Load(Me._personId)
		End Sub

		''' <summary>
		''' Loads the PersonPhoneNumbersCollection.
		''' </summary>
		''' <remarks></remarks>
		Public Sub LoadPhoneNumberCollection()
			Me._phoneNumbers = PersonPhoneNumberCollection.Load(Me._personId)
		End Sub


		''' <summary>
		''' Returns a PersonID given a first name and last name. -1 if the person is not found
		''' </summary>
		''' <param name="firstName"></param>
		''' <param name="lastName"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function FindPersonIdFromName(ByVal firstName As String, ByVal lastName As String) As Integer
			' An empty name is rejected the same way as Nothing. Names are trimmed before being
			' sent.
			If String.IsNullOrEmpty(firstName) Then
				Throw New ArgumentNullException("firstName")
			End If
			If String.IsNullOrEmpty(lastName) Then
				Throw New ArgumentNullException("lastName")
			End If


			Using dataLayer As New SqlDataAccessLayer()
				dataLayer.CreateConnection(DatabaseHelper.ConnectionString)

				dataLayer.Command.CommandType = CommandType.StoredProcedure
				dataLayer.Command.CommandText = "G_Person_FindPersonIdByFirstLastName"

				dataLayer.AddParameter("@FirstName", firstName.Trim())
				dataLayer.AddParameter("@LastName", lastName.Trim())

				Using reader As SqlClient.SqlDataReader = dataLayer.ExecuteReader()
					' Only the first column of the first row is used. When several people share
					' the name, the procedure's row order decides which id comes back.
					If reader.Read Then
						Return reader.GetInt32(0)
					End If
				End Using
			End Using

			Return -1
		End Function

		''' <summary>
		''' Returns the DOB of a personID {ChildID?)
		''' </summary>
		''' <param name="personID"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function GetPersonDOB(ByVal personID As Integer) As Date
			Using dataLayer As New SqlDataAccessLayer
				dataLayer.CreateConnection(DatabaseHelper.ConnectionString)
				dataLayer.Command.CommandType = CommandType.StoredProcedure
				dataLayer.Command.CommandText = "G_Person_GetDOB"
				dataLayer.AddParameter("@PersonID", personID)
				Dim retval As Object = dataLayer.ExecuteScalar
				' When nothing comes back, the result is 1900-01-01, the same value DOB uses when
				' no real date is held.
				If retval IsNot Nothing Then
					Return CDate(retval)
				End If
				Return New Date(1900, 1, 1)
			End Using
		End Function


		''' <summary>
		''' Calculates the age in months
		''' </summary>
		''' <param name="birthDate"></param>
		''' <param name="keyDate"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function AgeInMonths(ByVal birthDate As Date, ByVal keyDate As Date) As Long
			Dim retval As Long = -1

			' Either date equal to 1900-01-01 or 2070-12-31 gives -1, which callers treat as an
			' age that cannot be worked out.
			If birthDate <> Constants.MIN_DATE AndAlso birthDate <> Constants.MAX_DATE AndAlso
				 keyDate <> Constants.MIN_DATE AndAlso keyDate <> Constants.MAX_DATE Then
				' DateDiff counts month boundaries crossed and ignores the day. For birth
				' 2020-03-15 and key 2021-03-10 it gives 12, and the day check below brings it to
				' 11 completed months.
				retval = DateDiff(DateInterval.Month, birthDate, keyDate)
				' Only a positive count is reduced, so a key date before the birth date keeps its
				' negative value and a same-month key date stays at 0. For birth 2021-03-15 and
				' key 2021-03-10 the result is 0, not -1.
				If retval > 0 AndAlso keyDate.Day < birthDate.Day Then
					retval = retval - 1
				End If
			End If
			Return retval
		End Function

		''' <summary>
		''' Evaluates and returns a formatted string, i.e. "6 Yr - 3 Mo"  it will 
		''' handle bad dates and return "Unknown" if it could not calculate the age.
		''' </summary>
		''' <param name="birthDate">the person's dob</param>
		''' <param name="keyDate">the keydate, you want to know the age</param>
		''' <param name="ageType">the type for display - short or long</param>
		''' <param name="showAgeInMonths">show the age in months</param>
		''' <returns></returns>
		''' <remarks>Can be called when you have a childId, dob and special code so that your code doesnt have to call the data layer.</remarks>
		Public Shared Function AgeOfPerson(ByVal birthDate As Date, ByVal keyDate As Date, ByVal ageType As AgeTypeDisplay, ByVal showAgeInMonths As Boolean) As String
			Try
				Dim retval As String = String.Empty
				Dim monthsOld As Long

				' A birth date of 1900-01-01 is the value DOB falls back to when no real date is
				' held, so it is reported as "Unknown" rather than as an age of over a century.
				If keyDate <> Date.MinValue AndAlso keyDate <> Date.MaxValue AndAlso birthDate > Date.MinValue AndAlso
					 birthDate < Date.MaxValue AndAlso birthDate <> New Date(1900, 1, 1) Then

					monthsOld = AgeInMonths(birthDate, keyDate)

					' A negative count, from a key date before birth or a date AgeInMonths
					' rejects, leaves retval empty, so the result is "Unknown".
					If monthsOld >= 0 Then
						Dim yearstr As String = "Years" '* no space for these guys so they play nice with a combo box they can read from left to right
						Dim monthStr As String = "Months"
						If ageType = AgeTypeDisplay.Short Then
							yearstr = "Yr"
							monthStr = "Mo"
						End If

						If showAgeInMonths Then
							' Only the long form switches to the singular. The short form always
							' shows "Mo".
							If monthsOld = 1 AndAlso ageType = AgeTypeDisplay.Long Then
								monthStr = "Month"
							End If
							retval = String.Format("{0:##0} {1}", monthsOld, monthStr)
						Else
							' Whole years and leftover months. For 75 months this is 6 years and
							' 75 - 72 = 3 months, shown as "6 Yr - 3 Mo" in the short form.
							Dim ageInYears As Long = monthsOld \ 12
							Dim remainingAgeInMonths As Long = monthsOld - (monthsOld \ 12) * 12

							' * do the plurals
							If ageType = AgeTypeDisplay.Long Then
								If ageInYears = 1 Then
									yearstr = "Year"
								End If
								If remainingAgeInMonths = 1 Then
									monthStr = "Month"
								End If
							End If

							' For 13 months the long form reads "1 Year - 1 Month". For 24 months
							' it reads "2 Years - 0 Months", because the singular is used only for
							' exactly 1.
							retval = String.Format("{0:##0} {1} - {2:#0} {3}", ageInYears, yearstr, remainingAgeInMonths, monthStr)
						End If
					End If
				End If

				If String.IsNullOrEmpty(retval) Then
					retval = "Unknown"
				End If
				Return retval

			Catch ex As Exception
				' Any failure returns "Unknown?", so callers can tell a thrown error apart from
				' the plain "Unknown" given for dates that were rejected.
				Return "Unknown?"
			End Try
		End Function

#End Region

#Region " Protected Overrides "

		''' <summary>
		''' Deletes a Person from the database.
		''' </summary>
		''' <remarks></remarks>
		Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlClient.SqlTransaction)
			Throw New NotSupportedException()
		End Sub

		''' <summary>
		''' Inserts a Person into the database.
		''' </summary>
		''' <remarks></remarks>
		Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlClient.SqlTransaction)
			Using dataLayer As New SqlDataAccessLayer

				' Joins the caller's transaction when one is given. The person row, addresses and
				' phone numbers are all saved on this one transaction so they commit together.
				dataLayer.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
				dataLayer.BeginTransaction()
				' setup the datalayer to insert a person
				dataLayer.Command.CommandType = CommandType.StoredProcedure
				dataLayer.Command.CommandText = "G_Person_Insert"

				dataLayer.AddParameter("@FirstName", FirstName)
				dataLayer.AddParameter("@MiddleInit", MiddleInit)
				dataLayer.AddParameter("@LastName", LastName)
				dataLayer.AddParameter("@DOB", DOB)
				dataLayer.AddParameter("@Gender", Gender)
				dataLayer.AddParameter("@Email", Email)
				' With no photo, the @PhotoData argument is left out of the call entirely instead
				' of being sent as a null.
				If PhotoData IsNot Nothing Then
					dataLayer.AddParameter("@PhotoData", PhotoData)
				End If
				dataLayer.AddParameter("@PhotoDate", PhotoDate)
				dataLayer.AddParameter("@Comment", Comment)
				dataLayer.AddParameter("@IdentificationNumber", IdentificationNumber)

				' get a new personId
				PersonId = dataLayer.ExecuteScalarInt()

				' The new PersonId has just come back from the insert. Only children still holding
				' 0 are stamped with it, so children that already carry an id keep it.
				For Each address As PersonAddress In _addresses
					If address.PersonId = 0 Then
						address.PersonId = PersonId
					End If
				Next


				' save the addresses
				_addresses.SaveChanges(dataLayer.Transaction)


				' save the phone numbers
				For Each phone As PersonPhoneNumber In _phoneNumbers
					If phone.PersonId = 0 Then
						phone.PersonId = PersonId
					End If
				Next
				_phoneNumbers.SaveChanges(dataLayer.Transaction)

				KESCode = String.Empty


				' The commit runs only after both collections have saved. An exception before this
				' point skips it.
				dataLayer.CommitTransaction()
			End Using

		End Sub

		''' <summary>
		''' Read the person home record
		''' </summary>
		''' <remarks></remarks>
		Protected Overrides Sub InternalRead()
			Using Datalayer As New SqlDataAccessLayer
				Datalayer.CreateConnection(DatabaseHelper.ConnectionString)

				Datalayer.Command.CommandType = CommandType.StoredProcedure
				Datalayer.Command.CommandText = "G_Person_Read"

				Datalayer.AddParameter("@PersonID", PersonId)

				Using retTable As DataTable = Datalayer.ExecuteDataTable
					' Only a single matching row is read. No row, or several, leaves every field
					' as it was and raises no error.
					If retTable IsNot Nothing AndAlso retTable.Rows.Count = 1 Then
						' Values go through the property setters, so names are trimmed, DOB is
						' clamped and change notifications fire. CStr needs these string columns
						' to be non-NULL, while PhotoData is checked for NULL explicitly.
						FirstName = CStr(retTable.Rows(0).Item("FirstName"))
						MiddleInit = CStr(retTable.Rows(0).Item("MiddleInit"))
						LastName = CStr(retTable.Rows(0).Item("LastName"))
						DOB = CDate(retTable.Rows(0).Item("DOB"))
						Gender = CStr(retTable.Rows(0).Item("Gender"))
						Email = CStr(retTable.Rows(0).Item("Email"))
						If Not retTable.Rows(0).IsNull("PhotoData") Then
							PhotoData = CType(retTable.Rows(0).Item("PhotoData"), Byte())
						End If
						PhotoDate = CDate(retTable.Rows(0).Item("PhotoDate"))
						Comment = CStr(retTable.Rows(0).Item("Comment"))
						IdentificationNumber = CStr(retTable.Rows(0).Item("IdentificationNumber"))
						KESCode = CStr(retTable.Rows(0).Item("KESCode"))
						' ToString turns a NULL column into an empty string, so the PersonGlobalID
						' setter never receives Nothing.
						PersonGlobalID = retTable.Rows(0).Item("PersonGlobalID").ToString
					End If
				End Using
			End Using
		End Sub

		''' <summary>
		''' Updates a Person in the database.
		''' </summary>
		''' <remarks></remarks>
		Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlClient.SqlTransaction)
			' A record with no key that is not flagged new is flagged new again and sent through
			' the base Save, so it is written by the insert path instead of an update that would
			' match no row.
			If PrimaryKey = 0 AndAlso Not IsNew Then
				SetNewFlag(True)
				'save it as an insert
				MyBase.Save(existingTransaction)
			Else
				'get the original loaded data
				Dim original As Person = CType(LoadedData, Person)

				' update the person
				Using dataLayer As New SqlDataAccessLayer

					dataLayer.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
					dataLayer.BeginTransaction()

					' setup the datalayer to update a person
					dataLayer.Command.CommandType = CommandType.StoredProcedure
					dataLayer.Command.CommandText = "G_Person_Update"

					dataLayer.AddParameter("@PersonId", PersonId)
					dataLayer.AddParameter("@FirstName", FirstName)
					dataLayer.AddParameter("@MiddleInit", MiddleInit)
					dataLayer.AddParameter("@LastName", LastName)
					dataLayer.AddParameter("@DOB", DOB)
					dataLayer.AddParameter("@Gender", Gender)
					dataLayer.AddParameter("@Email", Email)
					If PhotoData IsNot Nothing Then
						dataLayer.AddParameter("@PhotoData", PhotoData)
					End If
					dataLayer.AddParameter("@PhotoDate", PhotoDate)
					dataLayer.AddParameter("@Comment", Comment)
					dataLayer.AddParameter("@IdentificationNumber", IdentificationNumber)

					' Only these eight original values are sent for the concurrency check. Photo
					' data and photo date changed elsewhere are not part of it.
					dataLayer.AddParameter("@originalFirstName", original.FirstName)
					dataLayer.AddParameter("@originalMiddleInit", original.MiddleInit)
					dataLayer.AddParameter("@originalLastName", original.LastName)
					dataLayer.AddParameter("@originalDOB", original.DOB)
					dataLayer.AddParameter("@originalGender", original.Gender)
					dataLayer.AddParameter("@originalEmail", original.Email)
					dataLayer.AddParameter("@originalComment", original.Comment)
					dataLayer.AddParameter("@originalIdentificationNumber", original.IdentificationNumber)

					' if no rows were affected
					If dataLayer.ExecuteNonQuery = 0 Then
						' Zero rows affected is taken as the row having changed or gone since it
						' was loaded. The exception is thrown before any address or phone number
						' is saved.
						Throw New DBConcurrencyException
					End If

					For Each address As PersonAddress In _addresses
						If address.PersonId = 0 Then
							address.PersonId = PersonId
						End If
					Next

					_addresses.SaveChanges(dataLayer.Transaction)

					' save the phone numbers
					For Each phone As PersonPhoneNumber In _phoneNumbers
						If phone.PersonId = 0 Then
							phone.PersonId = PersonId
						End If
					Next
					_phoneNumbers.SaveChanges(dataLayer.Transaction)

					dataLayer.CommitTransaction()
				End Using

			End If

		End Sub

#End Region

#Region " Comparison Overrides "


		''' <summary>
		''' Restores the objects original values.
		''' </summary>
		''' <remarks></remarks>
		Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
			' compare to the original object
			If obj IsNot Nothing Then
				If Not TypeOf obj Is Person Then
					Throw New InvalidCastException
				End If

				Dim original As Person = CType(obj, Person)

				' Fields are assigned directly, bypassing the setters. Nothing is trimmed, no
				' change notification fires and the new flag is not touched. FamilyId and
				' PersonGlobalID are not restored.
				_personId = original._personId
				_firstName = original._firstName
				_middleInit = original._middleInit
				_lastName = original._lastName
				_dob = original._dob
				_gender = original._gender
				_email = original._email
				_photoData = original._photoData
				_photoDate = original._photoDate
				_comment = original._comment
				_identificationNumber = original._identificationNumber
				_kesCode = original._kesCode

				' The collections are cloned so that later edits do not alter the snapshot they
				' came from.
				_addresses = CType(original._addresses.Clone, PersonAddressCollection)
				_phoneNumbers = CType(original._phoneNumbers.Clone, PersonPhoneNumberCollection)

				' Carries the original snapshot over, so later change checks compare against the
				' same baseline.
				StoreLoadedData(original._originallyLoadedData)
			End If
		End Sub


		''' <summary>
		''' Compares this object to another object and determines if it is the same.
		''' </summary>
		''' <param name="obj">Object.</param>
		''' <returns>True if the objects are equal, else false.</returns>
		''' <remarks></remarks>
		Public Overrides Function Equals(ByVal obj As Object) As Boolean
			' compare to the original object
			If obj Is Nothing Then
				Return False
			Else
				If Not TypeOf obj Is Person Then
					' An argument that is not a Person returns False.
					Return False
				End If

				Dim compare As Person = CType(obj, Person)

				' compares the person id and the stored person values
				Return Me.PersonId = compare.PersonId AndAlso _
					   Me.FirstName = compare.FirstName AndAlso _
					   Me.MiddleInit = compare.MiddleInit AndAlso _
					   Me.LastName = compare.LastName AndAlso _
					   Me.DOB = compare.DOB AndAlso _
					   Me.Gender = compare.Gender AndAlso _
					   Me.Email = compare.Email AndAlso _
					   DatabaseHelper.CompareByteArrays(Me.PhotoData, compare.PhotoData) AndAlso _
					   Me.PhotoDate = compare.PhotoDate AndAlso _
					   Me.Comment = compare.Comment AndAlso _
					   Me.IdentificationNumber = compare.IdentificationNumber AndAlso _
					   Me.KESCode = compare.KESCode


			End If

		End Function

#End Region

	End Class
End Namespace
