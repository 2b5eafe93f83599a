' Holds display data for one person linked to an account as a payor, along with the
' AccountPayorRel that carries the link and its sort order. The constructor sets the core person
' fields, and the Friend setters fill in address and phone data afterwards, trimming input and
' skipping empty values. Most read-only properties turn missing values into display text such as
' "Unknown" or an empty string. Only SortOrder writes through to the relationship object, which is
' the object PayorCollection checks and saves.
Imports Zalnevel.ExtrasAttribute
Imports TelmeTia.Support.Base


Namespace Support.AR

	Public NotInheritable Class Payor
		Implements ISortable

#Region " Fields "
		Private _accountPayorRel As New AccountPayorRel()
		Private _firstName As String = String.Empty
		Private _middleInit As String = String.Empty
		Private _lastName As String = String.Empty
		Private _photoData As Byte()
		''' <summary>
		''' The default birth date acts as an unknown marker, and DOB shows "Unknown" while the
		''' value still equals it.
		''' </summary>
		Private _dateOfBirth As DateTime = New DateTime(1900, 1, 1)
		Private _email As String = String.Empty
		Private _identificationNumber As String = String.Empty
		Private _address1 As String = String.Empty
		Private _address2 As String = String.Empty
		Private _city As String = String.Empty
		Private _region As String = String.Empty
		Private _postalCode As String = String.Empty
		Private _phoneNumber1 As String = String.Empty
		Private _phoneNumber1Tooltip As String = String.Empty
		Private _phoneNumber2 As String = String.Empty
		Private _phoneNumber2Tooltip As String = String.Empty
		Private _phoneNumber3 As String = String.Empty
		Private _phoneNumber3Tooltip As String = String.Empty
#End Region


#Region "Constructor"
		''' <summary>
		''' A null relationship or an empty first or last name throws ArgumentNullException. The
		''' middle initial, photo, email and identification number may be Nothing.
		''' </summary>
		Public Sub New(payorRelationship As AccountPayorRel, firstName As String, middleInit As String, lastName As String, photoData As Byte(), dateOfBirth As DateTime, email As String, identificationNumber As String)
			If (payorRelationship Is Nothing) Then
				Throw New ArgumentNullException("payorRelationship")
			End If
			If (String.IsNullOrEmpty(firstName)) Then
				Throw New ArgumentNullException("firstName")
			End If
			If (String.IsNullOrEmpty(lastName)) Then
				Throw New ArgumentNullException("lastName")
			End If

			Me._accountPayorRel = payorRelationship
			Me._firstName = firstName
			Me._middleInit = middleInit
			Me._lastName = lastName
			Me._photoData = photoData
			Me._dateOfBirth = dateOfBirth
			Me._email = email
			Me._identificationNumber = identificationNumber

		End Sub
#End Region


#Region " Public "

		''' <summary>
		''' Unlike the constructor, this method replaces the name and photo without any checks.
		''' </summary>
		Public Sub SetPersonInformation(firstName As String, middleInit As String, lastName As String, photoData As Byte())
			Me._firstName = firstName
			Me._middleInit = middleInit
			Me._lastName = lastName
			Me._photoData = photoData
		End Sub

#End Region


#Region " Friend "
		Friend Sub SetAddressInformation(address1 As String, address2 As String, city As String, region As String, postalCode As String)
			' A null or empty argument leaves the current value in place instead of clearing it;
			' other values are stored trimmed.
			If Not String.IsNullOrEmpty(address1) Then
				Me._address1 = address1.Trim()
			End If
			If Not String.IsNullOrEmpty(address2) Then
				Me._address2 = address2.Trim()
			End If
			If Not String.IsNullOrEmpty(city) Then
				Me._city = city.Trim()
			End If
			If Not String.IsNullOrEmpty(region) Then
				Me._region = region.Trim()
			End If
			If Not String.IsNullOrEmpty(postalCode) Then
				Me._postalCode = postalCode.Trim()
			End If
		End Sub


		Friend Sub SetPhoneInformation(phoneNumber1 As String, phoneNumber1Tooltip As String, phoneNumber2 As String, phoneNumber2Tooltip As String, phoneNumber3 As String, phoneNumber3Tooltip As String)
			If Not String.IsNullOrEmpty(phoneNumber1) Then
				' Whitespace is trimmed before leading dashes are removed, so "--12-34 " becomes
				' "12-34". However, "- 12" becomes " 12", because the space after the dash is not
				' trimmed again.
				Me._phoneNumber1 = phoneNumber1.Trim().TrimStart("-"c)
			End If
			If Not String.IsNullOrEmpty(phoneNumber1Tooltip) Then
				Me._phoneNumber1Tooltip = phoneNumber1Tooltip.Trim()
			End If

			If Not String.IsNullOrEmpty(phoneNumber2) Then
				Me._phoneNumber2 = phoneNumber2.Trim().TrimStart("-"c)
			End If
			If Not String.IsNullOrEmpty(phoneNumber2Tooltip) Then
				Me._phoneNumber2Tooltip = phoneNumber2Tooltip.Trim()
			End If

			If Not String.IsNullOrEmpty(phoneNumber3) Then
				Me._phoneNumber3 = phoneNumber3.Trim().TrimStart("-"c)
			End If
			If Not String.IsNullOrEmpty(phoneNumber3Tooltip) Then
				Me._phoneNumber3Tooltip = phoneNumber3Tooltip.Trim()
			End If

		End Sub
#End Region


#Region " Properties "
		Public ReadOnly Property PayorRelationship As AccountPayorRel
			Get
				Return Me._accountPayorRel
			End Get
		End Property
		
		Public ReadOnly Property Name As String
			Get
				' With no middle initial, the result is the first and last name joined by one
				' space; otherwise the initial sits between them, also separated by spaces.
				If String.IsNullOrEmpty(Me._middleInit) Then
					Return Me._firstName & " " & Me._lastName
				End If
				Return Me._firstName & " " & Me._middleInit & " " & Me._lastName
			End Get
		End Property

		Public ReadOnly Property FirstName As String
			Get
				Return Me._firstName
			End Get
		End Property

		Public ReadOnly Property MiddleInitial As String
			Get
				Return Me._middleInit
			End Get
		End Property

		Public ReadOnly Property LastName As String
			Get
				Return Me._lastName
			End Get
		End Property

		Public ReadOnly Property PhotoData As Byte()
			Get
				Return Me._photoData
			End Get
		End Property


		Public ReadOnly Property DOB As String
			Get
				If (Me._dateOfBirth = New DateTime(1900, 1, 1)) Then
					Return "Unknown"
				End If
				Return Me._dateOfBirth.ToString("MMMM dd, yyyy")
			End Get
		End Property

		Public ReadOnly Property Email As String
			Get
				Return Me._email
			End Get
		End Property

		Public ReadOnly Property IdentificationNumber As String
			Get
				Return Me._identificationNumber
			End Get
		End Property

		Public Property SortOrder() As Integer Implements ISortable.SortOrder
			Get
				Return Me._accountPayorRel.SortOrder
			End Get
			Set(ByVal value As Integer)
				' Opens an edit only when none is already in progress, so setting the sort order
				' inside a caller's edit leaves that edit open for the caller to end.
				Dim flag As Boolean = Not Me._accountPayorRel.IsInEdit
				If flag Then
					Me._accountPayorRel.BeginEdit()
				End If
				Me._accountPayorRel.SortOrder = value
				If flag Then
					Me._accountPayorRel.EndEdit()
				End If
			End Set
		End Property

		Public ReadOnly Property Address1 As String
			Get
				Return Me._address1
			End Get
		End Property

		Public ReadOnly Property Address2 As String
			Get
				Return Me._address2
			End Get
		End Property

		Public ReadOnly Property City As String
			Get
				Return Me._city
			End Get
		End Property

		Public ReadOnly Property Region As String
			Get
				Return Me._region
			End Get
		End Property

		Public ReadOnly Property PostalCode As String
			Get
				Return Me._postalCode
			End Get
		End Property

		Public ReadOnly Property Address As String
			Get
				' If all five parts are empty, the result is "Unknown". Otherwise the lines are
				' built as address1, then address2 if present, then the city with ", region" if
				' present, then the postal code.
				If (String.IsNullOrEmpty(Me._address1) AndAlso String.IsNullOrEmpty(Me._address2) AndAlso String.IsNullOrEmpty(Me._city) AndAlso String.IsNullOrEmpty(Me._region) AndAlso String.IsNullOrEmpty(Me._postalCode)) Then
					Return "Unknown"
				End If

				' Address1 always starts the text, so an empty address1 yields a blank first line.
				' For example, address1 "A", city "C" and postal code "P" give "A", "C" and "P" on
				' three lines.
				Dim result As String = Me._address1 & Environment.NewLine

				If Not String.IsNullOrEmpty(Me._address2) Then
					result &= Me._address2 & Environment.NewLine
				End If

				result &= Me._city

				If Not String.IsNullOrEmpty(Me._region) Then
					result = result & ", " & Me._region
				End If

				result &= Environment.NewLine & Me._postalCode

				Return result
			End Get
		End Property

		Public ReadOnly Property PhoneNumber1 As String
			Get
				' The first number falls back to "Unknown", while the second and third fall back
				' to an empty string.
				If (String.IsNullOrEmpty(Me._phoneNumber1)) Then
					Return "Unknown"
				End If
				Return Me._phoneNumber1
			End Get
		End Property

		Public ReadOnly Property PhoneNumber1Tooltip As String
			Get
				' Each tooltip is hidden when its number is empty, even if tooltip text was set.
				If (String.IsNullOrEmpty(Me._phoneNumber1)) Then
					Return String.Empty
				End If
				Return Me._phoneNumber1Tooltip
			End Get
		End Property

		Public ReadOnly Property PhoneNumber2 As String
			Get
				If (String.IsNullOrEmpty(Me._phoneNumber2)) Then
					Return String.Empty
				End If
				Return Me._phoneNumber2
			End Get
		End Property

		Public ReadOnly Property PhoneNumber2Tooltip As String
			Get
				If (String.IsNullOrEmpty(Me._phoneNumber2)) Then
					Return String.Empty
				End If
				Return Me._phoneNumber2Tooltip
			End Get
		End Property

		Public ReadOnly Property PhoneNumber3 As String
			Get
				If (String.IsNullOrEmpty(Me._phoneNumber3)) Then
					Return String.Empty
				End If
				Return Me._phoneNumber3
			End Get
		End Property

		Public ReadOnly Property PhoneNumber3Tooltip As String
			Get
				If (String.IsNullOrEmpty(Me._phoneNumber3)) Then
					Return String.Empty
				End If
				Return Me._phoneNumber3Tooltip
			End Get
		End Property
#End Region
	End Class

End Namespace
