' Represents one school row read from the database through the G_Schools_Read stored procedure, as
' a change-notifying object built on EditableDataType. Reading starts from the shared Load
' function or the base InternalRead override. Both reach a private InternalRead, which fills the
' properties through their setters, so changed values raise NotifyPropertyChanged. The insert,
' update and delete overrides throw NotSupportedException, so only reading is supported.
' RestoreOriginalValues copies backing fields from another School without notifications, and
' Equals compares the stored fields one by one.
Imports System.Data.SqlClient
Imports TelmeTia.Support.Base
Imports System.ComponentModel

Namespace Support

''' <summary>
'''Class for a School record in the database
'''</summary>
Public NotInheritable Class School
    Inherits EditableDataType
    Implements ISortable

#Region " Constructors "

    ''' <summary>
    ''' Create a new empty School object
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Creates a school for a given region. It writes _regionId directly, so no change notification
    ''' is raised, and it calls SetNewFlag(False) just as the SchoolId setter does.
    ''' </summary>
    Public Sub New(region As Integer)
        _regionId = region
        SetNewFlag(False)
    End Sub

    Public Overloads Shared Function Load(ByVal schoolId As Integer) As School
        Dim newObject = New School With {.SchoolId = schoolId}
        newObject.Load(False)
        Return newObject
    End Function

#End Region

    '#################################################################################################################################

#Region " Properties "

    ''' <summary>
    ''' Maps the base class key onto SchoolId, so reading or writing it goes through the SchoolId
    ''' property and its notification.
    ''' </summary>
    Public Overrides Property PrimaryKey As Integer
        Get
            Return SchoolId
        End Get
        Set(ByVal value As Integer)
            SchoolId = value
        End Set
    End Property

    Private _schoolId As Integer
    Public Property SchoolId() As Integer
        Get
            Return _schoolId
        End Get
        Set(ByVal Value As Integer)
            ' Only a different value takes effect. For example, on a fresh object assigning 0
            ' matches the default 0, so neither the notification nor SetNewFlag(False) runs.
            If Not Value.Equals(_schoolId) Then
                _schoolId = Value
                NotifyPropertyChanged("SchoolId")
                SetNewFlag(False)
            End If
        End Set
    End Property

    Private _regionId As Integer
    Public Property RegionId() As Integer
        Get
            Return _regionId
        End Get
        Set(ByVal Value As Integer)
            If Not Value.Equals(_regionId) Then
                _regionId = Value
                NotifyPropertyChanged("RegionId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Filled only by InternalRead, which writes straight to this field, so no property change is
    ''' raised for it.
    ''' </summary>
    Private _regionName As String = String.Empty
    Public ReadOnly Property RegionName As String
        Get
            Return _regionName
        End Get
    End Property

    Private _code As String = String.Empty
    Public Property Code() As String
        Get
            Return _code
        End Get
        Set(ByVal Value As String)
            ' Nothing is rejected with ArgumentNullException. String.Equals compares ordinally and
            ' case-sensitively, so changing "abc" to "ABC" counts as a change and raises the
            ' notification. The other string properties follow the same pattern.
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_code) Then
                _code = Value
                NotifyPropertyChanged("Code")
            End If
        End Set
    End Property

    Private _director As String = String.Empty
    Public Property Director() As String
        Get
            Return _director
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_director) Then
                _director = Value
                NotifyPropertyChanged("Director")
            End If
        End Set
    End Property

    Private _emailAddress As String = String.Empty
    Public Property EmailAddress() As String
        Get
            Return _emailAddress
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_emailAddress) Then
                _emailAddress = Value
                NotifyPropertyChanged("EmailAddress")
            End If
        End Set
    End Property

    Private _schoolName As String = String.Empty
    Public Property SchoolName() As String
        Get
            Return _schoolName
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_schoolName) Then
                _schoolName = Value
                NotifyPropertyChanged("SchoolName")
            End If
        End Set
    End Property

    Private _address1 As String = String.Empty
    Public Property Address1() As String
        Get
            Return _address1
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_address1) Then
                _address1 = Value
                NotifyPropertyChanged("Address1")
            End If
        End Set
    End Property

    Private _address2 As String = String.Empty
    Public Property Address2() As String
        Get
            Return _address2
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_address2) Then
                _address2 = Value
                NotifyPropertyChanged("Address2")
            End If
        End Set
    End Property

    Private _city As String = String.Empty
    Public Property City() As String
        Get
            Return _city
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_city) Then
                _city = Value
                NotifyPropertyChanged("City")
            End If
        End Set
    End Property

    Private _region As String = String.Empty
    Public Property Region() As String
        Get
            Return _region
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_region) Then
                _region = Value
                NotifyPropertyChanged("Region")
            End If
        End Set
    End Property

    Private _postalCode As String = String.Empty
    Public Property PostalCode() As String
        Get
            Return _postalCode
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_postalCode) Then
                _postalCode = Value
                NotifyPropertyChanged("PostalCode")
            End If
        End Set
    End Property

    Private _areaCode1 As String = String.Empty
    Public Property AreaCode1() As String
        Get
            Return _areaCode1
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_areaCode1) Then
                _areaCode1 = Value
                NotifyPropertyChanged("AreaCode1")
            End If
        End Set
    End Property

    Private _phoneNumber1 As String = String.Empty
    Public Property PhoneNumber1() As String
        Get
            Return _phoneNumber1
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_phoneNumber1) Then
                _phoneNumber1 = Value
                NotifyPropertyChanged("PhoneNumber1")
            End If
        End Set
    End Property

    Private _areaCode2 As String = String.Empty
    Public Property AreaCode2() As String
        Get
            Return _areaCode2
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_areaCode2) Then
                _areaCode2 = Value
                NotifyPropertyChanged("AreaCode2")
            End If
        End Set
    End Property

    Private _phoneNumber2 As String = String.Empty
    Public Property PhoneNumber2() As String
        Get
            Return _phoneNumber2
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_phoneNumber2) Then
                _phoneNumber2 = Value
                NotifyPropertyChanged("PhoneNumber2")
            End If
        End Set
    End Property

    Private _areaCodeFax As String = String.Empty
    Public Property AreaCodeFax() As String
        Get
            Return _areaCodeFax
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_areaCodeFax) Then
                _areaCodeFax = Value
                NotifyPropertyChanged("AreaCodeFax")
            End If
        End Set
    End Property

    Private _faxNumber As String = String.Empty
    Public Property FaxNumber() As String
        Get
            Return _faxNumber
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_faxNumber) Then
                _faxNumber = Value
                NotifyPropertyChanged("FaxNumber")
            End If
        End Set
    End Property

    Private _sortOrder As Integer
    ''' <summary>
    ''' Backs ISortable.SortOrder and is filled from the SortOrder column on read.
    ''' </summary>
    Public Property SortOrder() As Integer Implements ISortable.SortOrder
        Get
            Return _sortOrder
        End Get
        Set(ByVal Value As Integer)
            If Not Value.Equals(_sortOrder) Then
                _sortOrder = Value
                NotifyPropertyChanged("SortOrder")
            End If
        End Set
    End Property

    Private _mTMealIDs As String = String.Empty
    Public Property MTMealIDs() As String
        Get
            Return _mTMealIDs
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_mTMealIDs) Then
                _mTMealIDs = Value
                NotifyPropertyChanged("MTMealIDs")
            End If
        End Set
    End Property


    Private _mTMealAbbs As String = String.Empty
    Public Property MTMealAbbs() As String
        Get
            Return _mTMealAbbs
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Throw New ArgumentNullException
            If Not Value.Equals(_mTMealAbbs) Then
                _mTMealAbbs = Value
                NotifyPropertyChanged("MTMealAbbs")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raw logo bytes, Nothing until a logo has been read or assigned.
    ''' </summary>
    Private _logo As Byte()
    Public Property Logo() As Byte()
        Get
            Return _logo
        End Get
        Set(ByVal value As Byte())
            ' Decides whether to notify. Going from an array to Nothing counts as a change, and so
            ' does any assignment while the current logo is Nothing. Otherwise Equals on arrays
            ' compares references, so a new array holding the same bytes is still treated as
            ' changed.
            Dim changed As Boolean
            If value Is Nothing AndAlso _logo IsNot Nothing Then
                changed = True
            ElseIf _logo Is Nothing Then
                changed = True
            Else
                changed = Not value.Equals(_logo)
            End If
            If changed Then
                _logo = value
                NotifyPropertyChanged("Logo")
            End If
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Decodes the stored bytes into a new Image on every access, so each caller gets a separate
    ''' object. Returns Nothing when no logo bytes are held.
    ''' </summary>
    Public ReadOnly Property LogoImage() As Image
        Get
            If _logo IsNot Nothing Then
                Return Image.FromStream(New IO.MemoryStream(_logo))
            End If
            Return Nothing
        End Get
    End Property

    Public Overloads Sub Load(ByVal schoolOnlyLogo As Boolean)
        InternalRead(schoolOnlyLogo)
    End Sub

    '#################################################################################################################################

    Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlTransaction)
        ' Deleting is not supported for this type, so any base class path that reaches here
        ' throws.
        Throw New NotSupportedException
    End Sub

    '#################################################################################################################################

    Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlTransaction)
        ' Inserting is not supported for this type, so any base class path that reaches here
        ' throws.
        Throw New NotSupportedException
    End Sub

    '#################################################################################################################################

    Protected Overrides Sub InternalRead()
        ' Base class read path. It always sends @SchoolOnlyLogo as True, whereas the shared Load
        ' sends False.
        InternalRead(True)

    End Sub
    Private Overloads Sub InternalRead(schoolOnlyLogo As Boolean)
        ' Opens its own connection from DatabaseHelper.ConnectionString. The Using blocks dispose
        ' the data layer and the table even if a conversion below throws.
        Using data = New SqlDataAccessLayer
            data.CreateConnection(DatabaseHelper.ConnectionString)
            data(CommandType.StoredProcedure) = "G_Schools_Read"
            ' SchoolId must be set before reading, since it is the only key sent to the procedure.
            data.AddParameter("@SchoolID", SchoolId)
            data.AddParameter("@SchoolOnlyLogo", schoolOnlyLogo)
            Using table = data.ExecuteDataTable
                ' Fields change only when exactly one row comes back. Zero rows or several rows
                ' leave the object as it was, and no error is raised.
                If table IsNot Nothing AndAlso table.Rows.Count = 1 Then
                    ' Each value goes through its property setter, so only fields whose values
                    ' differ raise NotifyPropertyChanged, in the order listed here.
                    RegionId = CType(table.Rows(0)("RegionID"), Integer)
                    Code = CType(table.Rows(0)("Code"), String)
                    Director = CType(table.Rows(0)("Director"), String)
                    EmailAddress = CType(table.Rows(0)("EmailAddress"), String)
                    SchoolName = CType(table.Rows(0)("SchoolName"), String)
                    Address1 = CType(table.Rows(0)("Address1"), String)
                    Address2 = CType(table.Rows(0)("Address2"), String)
                    City = CType(table.Rows(0)("City"), String)
                    Region = CType(table.Rows(0)("Region"), String)
                    PostalCode = CType(table.Rows(0)("PostalCode"), String)
                    AreaCode1 = CType(table.Rows(0)("AreaCode1"), String)
                    PhoneNumber1 = CType(table.Rows(0)("PhoneNumber1"), String)
                    AreaCode2 = CType(table.Rows(0)("AreaCode2"), String)
                    PhoneNumber2 = CType(table.Rows(0)("PhoneNumber2"), String)
                    AreaCodeFax = CType(table.Rows(0)("AreaCodeFax"), String)
                    FaxNumber = CType(table.Rows(0)("FaxNumber"), String)
                    SortOrder = CType(table.Rows(0)("SortOrder"), Integer)
                    ' RegionName has no setter, so the value is written to the field directly.
                    _regionName = CType(table.Rows(0)("RegionName"), String)
                    ' A null Logo column leaves the current Logo as it is rather than clearing it.
                    ' For example, rereading an object that already holds logo bytes keeps those
                    ' bytes when the column comes back null.
                    If table.Rows(0).IsNull("Logo") = False Then
                        Logo = CType(table.Rows(0)("Logo"), Byte())
                    End If
                End If
            End Using
        End Using
    End Sub

    '#################################################################################################################################

    Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlTransaction)
        ' Updating is not supported for this type, so any base class path that reaches here
        ' throws.
        Throw New NotSupportedException
    End Sub

    '#################################################################################################################################

    Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
        ' Nothing is ignored, and any object that isn't a School throws InvalidCastException.
        If obj IsNot Nothing Then
            If Not TypeOf obj Is School Then
                Throw New InvalidCastException
            End If
            Dim originalObject As School = CType(obj, School)

            'copy values from the object (which was probably cloned from another object)
            _schoolId = originalObject._schoolId
            ' Fields are copied directly, bypassing the setters, so no change notifications fire
            ' and SetNewFlag is not called during a restore. The logo array is assigned by
            ' reference, so both objects share the same byte array afterwards.
            _regionId = originalObject._regionId
            _code = originalObject._code
            _director = originalObject._director
            _emailAddress = originalObject._emailAddress
            _schoolName = originalObject._schoolName
            _address1 = originalObject._address1
            _address2 = originalObject._address2
            _city = originalObject._city
            _region = originalObject._region
            _postalCode = originalObject._postalCode
            _areaCode1 = originalObject._areaCode1
            _phoneNumber1 = originalObject._phoneNumber1
            _areaCode2 = originalObject._areaCode2
            _phoneNumber2 = originalObject._phoneNumber2
            _areaCodeFax = originalObject._areaCodeFax
            _faxNumber = originalObject._faxNumber
            _sortOrder = originalObject._sortOrder
            _logo = originalObject._logo

            'store the original object (the one that was probably cloned from another object) in _originallyLoadedData
            'because the 2 objects are identical, don't clone it
            StoreLoadedData(originalObject._originallyLoadedData)
        End If
    End Sub

    '#################################################################################################################################

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Nothing and an object of another type return False.
        If obj Is Nothing Then
            Return False
        End If
        If Not TypeOf obj Is School Then
            Return False
        End If
        Dim compareObject As School = CType(obj, School)
        ' Compares key, region, the name, address and contact fields, sort order and logo. The
        ' logo goes through DatabaseHelper.CompareByteArrays rather than array Equals, which would
        ' only compare references. RegionName is not part of the comparison, so two schools
        ' differing only there compare equal.
        Return (SchoolId = compareObject.SchoolId) AndAlso _
            (RegionId = compareObject.RegionId) AndAlso _
            Code = compareObject.Code AndAlso _
            Director = compareObject.Director AndAlso _
            EmailAddress = compareObject.EmailAddress AndAlso _
            SchoolName = compareObject.SchoolName AndAlso _
            Address1 = compareObject.Address1 AndAlso _
            Address2 = compareObject.Address2 AndAlso _
            City = compareObject.City AndAlso _
            Region = compareObject.Region AndAlso _
            PostalCode = compareObject.PostalCode AndAlso _
            AreaCode1 = compareObject.AreaCode1 AndAlso _
            PhoneNumber1 = compareObject.PhoneNumber1 AndAlso _
            AreaCode2 = compareObject.AreaCode2 AndAlso _
            PhoneNumber2 = compareObject.PhoneNumber2 AndAlso _
            AreaCodeFax = compareObject.AreaCodeFax AndAlso _
            FaxNumber = compareObject.FaxNumber AndAlso _
            SortOrder = compareObject.SortOrder AndAlso _
            DatabaseHelper.CompareByteArrays(Logo, compareObject.Logo)
    End Function

    '#################################################################################################################################

End Class

End Namespace
