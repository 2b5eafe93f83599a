Imports TelmeTia.Support.Base

Namespace Support.AR

    ''' <summary>
    ''' Display view of a child. Every setter is a no-op, so shown values change only through the
    ''' Friend fields.
    ''' </summary>
    Public NotInheritable Class Child
        Implements ICloneable

#Region " member variables "
        Friend _childSchool As New ChildSchool
        Friend _firstName As String = String.Empty
        Friend _middleInit As String = String.Empty
        Friend _lastName As String = String.Empty
        ''' <summary>
        ''' 1/1/1900 marks an unknown birth date. DOB shows "Unknown" for it, while Age still
        ''' computes from the raw value.
        ''' </summary>
        Friend _dOB As Date = #1/1/1900#
        Friend _gender As String
        Friend _email As String
        Friend _photoData As Byte()
        Friend _photoDate As String
        Friend _comment As String
        Friend _trackingData As String
        Friend _userDefinedData As String
        Friend _enrollmentStatus As String
        Friend _foodProgram As String
        Friend _primaryClassroom As String
        Friend _enrollmentDate As Date = #1/1/1900#
#End Region

#Region " Properties "
        Public ReadOnly Property ChildSchool() As ChildSchool
            Get
                Return _childSchool
            End Get
        End Property

        Public Property DOB() As String
            Get
                If _dOB = #1/1/1900# Then
                    Return "Unknown"
                End If
                ' Renders as full month name, two-digit day and four-digit year, with month names
                ' from the current culture.
                Return _dOB.ToString("MMMM dd, yyyy")
            End Get
            Set(ByVal Value As String)
                ' We need a set, so leave it blank.
            End Set
        End Property

        Public Property Gender() As String
            Get
                ' Codes are matched case-insensitively. Any other stored value is shown unchanged.
                Select Case _gender.ToUpper
                    Case "M"
                        Return "Male"
                    Case "F"
                        Return "Female"
                    Case "U"
                        Return "Unknown"
                    Case Else
                        Return _gender
                End Select
            End Get
            Set(ByVal Value As String)
                ' We need a set, so leave it blank.
            End Set
        End Property

        Public Property Email() As String
            Get
                Return _email
            End Get
            Set(ByVal Value As String)
                ' We need a set, so leave it blank.
            End Set
        End Property

        Public Property PhotoData() As Byte()
            Get
                Return _photoData
            End Get
            Set(ByVal Value As Byte())
                ' We need a set, so leave it blank.
            End Set
        End Property

        Public Property PhotoDate() As String
            Get
                Return _photoDate
            End Get
            Set(ByVal Value As String)
                ' We need a set, so leave it blank.
            End Set
        End Property

        Public Property Comment() As String
            Get
                Return _comment
            End Get
            Set(ByVal Value As String)
                ' We need a set, so leave it blank.
            End Set
        End Property

        Public Property Name() As String
            Get
                ' A missing or empty middle initial gives "First Last"; otherwise the result is
                ' "First M Last", single-spaced.
                If String.IsNullOrEmpty(_middleInit) Then
                    Return _firstName & " " & _lastName
                End If
                Return _firstName & " " & _middleInit & " " & _lastName
            End Get
            Set(ByVal Value As String)
                ' We need a set, so leave it blank.
            End Set
        End Property

        Public Property Age() As String
            Get
                ' Computed against today's date on every read, so the result moves with the
                ' calendar.
                Return Person.AgeOfPerson(_dOB, Date.Today, AgeTypeDisplay.Long, False)
            End Get
            Set(ByVal Value As String)
                ' We need a set, so leave it blank.
            End Set
        End Property

        Public Property TrackingString() As String
            Get
                Return _trackingData
            End Get
            Set(ByVal Value As String)
                ' We need a set.
            End Set
        End Property
        Public Property UserDefinedString() As String
            Get
                Return _userDefinedData
            End Get
            Set(ByVal Value As String)
                '' We need a set, so leave it blank.
            End Set
        End Property
        Public Property EnrollmentStatus() As String
            Get
                Return _enrollmentStatus
            End Get
            Set(ByVal Value As String)
                '' We need a set, so leave it blank.
            End Set
        End Property
        ''' <summary>
        ''' Returns the 1/1/1900 default as it is, without the "Unknown" mapping that DOB applies.
        ''' </summary>
        Public ReadOnly Property EnrollmentStatusAsOfDate() As Date
            Get
                Return _enrollmentDate
            End Get
        End Property
        Public Property FoodProgram() As String
            Get
                Return _foodProgram
            End Get
            Set(ByVal Value As String)
                '' We need a set, so leave it blank.
            End Set
        End Property
        Public Property PrimaryClassroom() As String
            Get
                Return _primaryClassroom
            End Get
            Set(ByVal Value As String)
                '' We need a set, so leave it blank.
            End Set
        End Property
#End Region


#Region " Methods "
        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' MemberwiseClone is shallow: the clone shares the ChildSchool object and the photo
            ' byte array with the original.
            Return Me.MemberwiseClone
        End Function
#End Region
    End Class

End Namespace
