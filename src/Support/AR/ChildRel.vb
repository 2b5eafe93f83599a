' Models one relationship between a child's school record and a person. It carries a relation type
' id, lives-with, emergency and pickup flags, a view order and a pickup order. Name and photo are
' fixed by the constructor and are display-only; the nine stored fields are what insert sends,
' read fills, restore copies and Equals compares. Insert and read are supported, while update and
' delete throw NotSupportedException. Setters notify only on a real change, the id setter also
' calls SetNewFlag(False), and clearing IsPickup resets the pickup order.
Imports TelmeTia.Support.Base

Namespace Support.AR

    ''' <summary>
    ''' Represents ChildRel table.
    ''' </summary>
    Public NotInheritable Class ChildRel
        Inherits EditableDataType
        Implements ISortable


        ''' <summary>
        ''' First and last name must be non-empty: Nothing or an empty string throws
        ''' ArgumentNullException naming that parameter. Middle initial and photo may be Nothing.
        ''' There is no parameterless constructor, so every instance is built with a first and last
        ''' name.
        ''' </summary>
        Public Sub New(ByVal firstName As String, ByVal middleInitial As String, ByVal lastName As String, ByVal photoData As Byte())
            If (String.IsNullOrEmpty(firstName)) Then
                Throw New ArgumentNullException("firstName")
            End If
            If (String.IsNullOrEmpty(lastName)) Then
                Throw New ArgumentNullException("lastName")
            End If

            Me._firstName = firstName
            Me._middleInit = middleInitial
            Me._lastName = lastName
            Me._photoData = photoData
        End Sub

#Region "Properties"

        Private _childRelId As Integer
        Public Property ChildRelId() As Integer
            Get
                Return _childRelId
            End Get
            Set(ByVal value As Integer)
                ' Only a differing id notifies and calls SetNewFlag(False). InternalInsert stores
                ' the new key this way, while RestoreOriginalValues writes the field directly and
                ' skips it.
                If Not value.Equals(_childRelId) Then
                    _childRelId = value
                    NotifyPropertyChanged("ChildRelId")
                    SetNewFlag(False)
                End If
            End Set
        End Property

        Private _childSchoolId As Integer
        Public Property ChildSchoolId() As Integer
            Get
                Return _childSchoolId
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_childSchoolId) Then
                    _childSchoolId = value
                    NotifyPropertyChanged("ChildSchoolId")
                End If
            End Set
        End Property

        Private _personId As Integer
        Public Property PersonId() As Integer
            Get
                Return _personId
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_personId) Then
                    _personId = value
                    NotifyPropertyChanged("PersonId")
                End If
            End Set
        End Property

        Private _childRelTId As Integer
        Public Property ChildRelTId() As Integer
            Get
                Return _childRelTId
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_childRelTId) Then
                    _childRelTId = value
                    NotifyPropertyChanged("ChildRelTId")
                End If
            End Set
        End Property

        Private _isLivesWith As Boolean
        Public Property IsLivesWith() As Boolean
            Get
                Return _isLivesWith
            End Get
            Set(ByVal value As Boolean)
                If Not value.Equals(_isLivesWith) Then
                    _isLivesWith = value
                    NotifyPropertyChanged("IsLivesWith")
                End If
            End Set
        End Property


        Private _isEmergency As Boolean
        Public Property IsEmergency() As Boolean
            Get
                Return _isEmergency
            End Get
            Set(ByVal value As Boolean)
                If Not value.Equals(_isEmergency) Then
                    _isEmergency = value
                    NotifyPropertyChanged("IsEmergency")
                End If
            End Set
        End Property

        Private _isPickup As Boolean
        Public Property IsPickup() As Boolean
            Get
                Return _isPickup
            End Get
            Set(ByVal value As Boolean)
                If Not value.Equals(_isPickup) Then
                    _isPickup = value
                    ' Clearing the flag puts PUSortOrder back to 999999, its starting value,
                    ' before IsPickup's own notice fires. For example, PUSortOrder 3 with IsPickup
                    ' going from True to False ends at 999999. Setting the flag to True leaves
                    ' PUSortOrder alone.
                    If _isPickup = False Then
                        PUSortOrder = 999999
                    End If
                    NotifyPropertyChanged("IsPickup")
                End If
            End Set
        End Property

        Private _viewOrder As Integer
        Public Property SortOrder() As Integer Implements ISortable.SortOrder
            Get
                Return _viewOrder
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_viewOrder) Then
                    _viewOrder = value
                    NotifyPropertyChanged("SortOrder")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Starts at 999999, the same value the IsPickup setter restores when pickup is cleared.
        ''' </summary>
        Private _puSortOrder As Integer = 999999
        Public Property PUSortOrder() As Integer
            Get
                Return _puSortOrder
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_puSortOrder) Then
                    _puSortOrder = value
                    NotifyPropertyChanged("PUSortOrder")
                End If
            End Set
        End Property

        Private _firstName As String = String.Empty
        Private _middleInit As String = String.Empty
        Private _lastName As String = String.Empty
        ''' <summary>
        ''' Joins the parts with single spaces and drops the middle part when the initial is Nothing
        ''' or empty. For example, ("Ann", "", "Lee") gives "Ann Lee" and ("Ann", "B", "Lee") gives
        ''' "Ann B Lee".
        ''' </summary>
        Public ReadOnly Property Name() As String
            Get
                If String.IsNullOrEmpty(_middleInit) Then
                    Return String.Format("{0} {1}", _firstName, _lastName)
                End If
                Return String.Format("{0} {1} {2}", _firstName, _middleInit, _lastName)
            End Get
        End Property

        Private _photoData As Byte()
        ''' <summary>
        ''' Returns the array given to the constructor. There is no setter, so the photo can only be
        ''' supplied at construction.
        ''' </summary>
        Public ReadOnly Property PhotoData() As Byte()
            Get
                Return _photoData
            End Get
        End Property
#End Region

#Region "Overrides"

        ''' <summary>
        ''' Forwards both ways to ChildRelId, so setting the primary key has the same notice and
        ''' SetNewFlag effect as the id setter.
        ''' </summary>
        Public Overrides Property PrimaryKey() As Integer
            Get
                Return Me.ChildRelId
            End Get
            Set(ByVal value As Integer)
                Me.ChildRelId = value
            End Set
        End Property
#End Region

#Region " Methods "

        ''' <summary>
        ''' Copies the nine stored fields into backing variables, so no notices fire and the
        ''' IsPickup reset of PUSortOrder is skipped. Name and photo stay untouched. Nothing is
        ''' ignored, and any other type throws InvalidCastException.
        ''' </summary>
        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
            If Not obj Is Nothing Then
                If Not TypeOf obj Is ChildRel Then
                    Throw New InvalidCastException
                End If

                Dim loadOriginal As ChildRel = CType(obj, ChildRel)
                Me._childRelId = loadOriginal._childRelId
                Me._childSchoolId = loadOriginal._childSchoolId
                Me._personId = loadOriginal._personId
                Me._childRelTId = loadOriginal._childRelTId
                Me._isLivesWith = loadOriginal._isLivesWith
                Me._isEmergency = loadOriginal._isEmergency
                Me._isPickup = loadOriginal._isPickup
                Me._viewOrder = loadOriginal._viewOrder
                Me._puSortOrder = loadOriginal._puSortOrder
                Me.StoreLoadedData(loadOriginal._originallyLoadedData)
            End If
        End Sub

        ''' <summary>
        ''' Compares the nine stored fields and ignores name and photo. A non-null object of another
        ''' type returns False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False

            If Not TypeOf obj Is ChildRel Then
                Return False
            End If

            Dim compareTo As ChildRel = CType(obj, ChildRel)
            Return ( _
            Me.ChildRelId.Equals(compareTo.ChildRelId) AndAlso _
            Me.ChildSchoolId.Equals(compareTo.ChildSchoolId) AndAlso _
            Me.PersonId.Equals(compareTo.PersonId) AndAlso _
            Me.ChildRelTId.Equals(compareTo.ChildRelTId) AndAlso _
            Me.IsLivesWith.Equals(compareTo.IsLivesWith) AndAlso _
            Me.IsEmergency.Equals(compareTo.IsEmergency) AndAlso _
            Me.IsPickup.Equals(compareTo.IsPickup) AndAlso _
            Me.SortOrder.Equals(compareTo.SortOrder) AndAlso _
            Me.PUSortOrder.Equals(compareTo.PUSortOrder))
        End Function

        Protected Overrides Sub InternalDelete(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalInsert(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            Using dac As New SqlDataAccessLayer

                dac.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

                ' Set connection information.

                dac.BeginTransaction()
                dac.CommandType = CommandType.StoredProcedure
                dac.CommandText = "AR_ChildRel_Insert"
                dac.AddParameter("@ChildSchoolId", Me.ChildSchoolId)
                dac.AddParameter("@PersonId", Me.PersonId)
                dac.AddParameter("@ChildRelTId", Me.ChildRelTId)
                dac.AddParameter("@IsLivesWith", Me.IsLivesWith)
                dac.AddParameter("@IsEmergency", Me.IsEmergency)
                dac.AddParameter("@IsPickup", Me.IsPickup)
                dac.AddParameter("@ViewOrder", Me.SortOrder)
                dac.AddParameter("@PUSortOrder", Me.PUSortOrder)
                Me.ChildRelId = dac.ExecuteScalarInt()

                dac.CommitTransaction()

            End Using

        End Sub

        ''' <summary>
        ''' Needs ChildRelId set first and reads on a connection without a transaction. Without a
        ''' table, or with a row count other than one, the fields are left unchanged and no error is
        ''' raised.
        ''' </summary>
        Protected Overrides Sub InternalRead()
            Using dac As New SqlDataAccessLayer

                ' Set connection information.

                dac.CreateConnection(DatabaseHelper.ConnectionString)

                ' Use the existing parameters to return the object.

                dac.CommandType = CommandType.StoredProcedure
                dac.CommandText = "AR_ChildRel_Read"
                dac.AddParameter("@ChildRelID", Me.ChildRelId)

                Using dt As DataTable = dac.ExecuteDataTable()
                    ' Fill the object with the reader.

                    If Not dt Is Nothing AndAlso dt.Rows.Count = 1 Then
                        ' Each value goes through its setter, so every changed field raises a
                        ' notice. A DBNull in any column makes its cast throw
                        ' InvalidCastException.
                        Me.ChildSchoolId = CType(dt.Rows(0)("ChildSchoolID"), Integer)
                        Me.PersonId = CType(dt.Rows(0)("PersonID"), Integer)
                        Me.ChildRelTId = CType(dt.Rows(0)("ChildRelTID"), Integer)
                        Me.IsLivesWith = CType(dt.Rows(0)("IsLivesWith"), Boolean)
                        Me.IsEmergency = CType(dt.Rows(0)("IsEmergency"), Boolean)
                        ' Must stay before the PUSortOrder line. When this turns pickup from True
                        ' to False, the setter resets PUSortOrder to 999999, and the next line
                        ' replaces that with the stored value. In the other order, a stored value
                        ' such as 4 would be overwritten by 999999.
                        Me.IsPickup = CType(dt.Rows(0)("IsPickup"), Boolean)
                        Me.SortOrder = CType(dt.Rows(0)("ViewOrder"), Integer)
                        Me.PUSortOrder = CType(dt.Rows(0)("PUSortOrder"), Integer)
                    End If
                End Using

            End Using
        End Sub

        ''' <summary>
        ''' Updates are not available for this type: any call throws NotSupportedException, as does
        ''' InternalDelete.
        ''' </summary>
        Protected Overrides Sub InternalUpdate(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

#End Region

    End Class

End Namespace
