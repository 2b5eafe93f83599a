Imports TelmeTia.Support.Base

Namespace Support.AR
    ''' <summary>
    ''' A class that represents the SQL table dbo.ChildSchool 
    ''' </summary>
    Public NotInheritable Class ChildSchool
        Inherits EditableDataType

#Region "Member Variables"
        ''' <summary>
        ''' Written only through the ChildName setter; no other code in this class reads it, and it
        ''' is not compared or restored.
        ''' </summary>
        Private _childSchoolId As Integer
        Private _schoolId As Integer
        Private _personId As Integer
        Private _foodStatusId As Integer
        Private _primaryWorkAreaId As Integer
        Private _childName As String
#End Region

#Region "Constructors"

#End Region

#Region "Public Properties"
        ''' <summary>
        ''' Maps the base-class key onto ChildSchoolId, so setting PrimaryKey also raises the
        ''' ChildSchoolId notification and clears the new flag.
        ''' </summary>
        Public Overrides Property PrimaryKey() As Integer
            Get
                Return ChildSchoolId
            End Get
            Set(ByVal value As Integer)
                ChildSchoolId = value
            End Set
        End Property

        Public Property ChildSchoolId() As Integer
            Get
                Return _childSchoolId
            End Get
            Set(ByVal value As Integer)
                ' Assigning the same id does nothing, so reloading an unchanged record leaves the
                ' new flag as it was.
                If Not value.Equals(_childSchoolId) Then
                    _childSchoolId = value

                    Me.NotifyPropertyChanged("ChildSchoolId")

                    ' A different id marks the object as an existing record; inserts rely on this
                    ' when they store the id returned by the database.
                    Me.SetNewFlag(False)
                End If
            End Set
        End Property

        Public Property SchoolId() As Integer
            Get
                Return _schoolId
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_schoolId) Then
                    _schoolId = value
                    Me.NotifyPropertyChanged("SchoolId")
                End If
            End Set
        End Property

        Public Property PersonId() As Integer
            Get
                Return _personId
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_personId) Then
                    _personId = value
                    Me.NotifyPropertyChanged("PersonId")
                End If
            End Set
        End Property

        Public Property FoodStatusId() As Integer
            Get
                Return _foodStatusId
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_foodStatusId) Then
                    _foodStatusId = value
                    Me.NotifyPropertyChanged("FoodStatusId")
                End If
            End Set
        End Property

        Public Property PrimaryWorkAreaId() As Integer
            Get
                Return _primaryWorkAreaId
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_primaryWorkAreaId) Then
                    _primaryWorkAreaId = value
                    Me.NotifyPropertyChanged("PrimaryWorkAreaId")
                End If
            End Set
        End Property

        Public WriteOnly Property ChildName() As String
            Set(ByVal value As String)
                _childName = value
            End Set
        End Property
#End Region

#Region "Public Methods"
        ''' <summary>
        ''' Retrieves the <c>ChildSchool</c> with the given School ID and Person ID from the database
        ''' </summary>
        ''' <param name="schoolID">The key of the school information to load</param>
        ''' <param name="personID">The key of the person information to load</param>
        ''' <returns>The <c>ChildSchool</c> for the given School ID</returns>
        Public Shared Function LoadBySchoolPersonID(ByVal schoolID As Integer, ByVal personID As Integer) As ChildSchool
            ' Only ChildSchoolId is filled; SchoolId and PersonId stay 0 even though they were
            ' passed in.
            Dim result As New ChildSchool

            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_ChildSchool_GetChildSchoolID"

                dal.AddParameter("@SchoolID", schoolID)
                dal.AddParameter("@PersonID", personID)

                Using dt As DataTable = dal.ExecuteDataTable
                    ' Exactly one row is required; zero or several rows return an object with
                    ' ChildSchoolId 0.
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        result.ChildSchoolId = CInt(dt.Rows(0)("ChildSchoolID"))
                    End If
                End Using
            End Using

            Return result
        End Function

        ''' <summary>
        ''' Retrieves the <c>ChildSchool</c> with the given School ID and Person ID from the database
        ''' </summary>
        ''' <param name="schoolID">The key of the school information to load</param>
        ''' <param name="personID">The key of the person information to load</param>
        ''' <returns>The <c>ChildSchool</c> for the given School ID</returns>
        Public Shared Function LoadBySchoolPersonIDWithTransaction(ByVal schoolID As Integer, ByVal personID As Integer, ByRef existingTransaction As SqlClient.SqlTransaction) As ChildSchool
            ' Uses a different procedure from LoadBySchoolPersonID and fills every id field.
            ' SchoolId and PersonId are copied from the arguments, not from the row.
            Dim result As New ChildSchool

            Using dal As New SqlDataAccessLayer
                ' The caller's transaction is passed through so the lookup can take part in it.
                dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_ChildSchool_GetChildSchoolByPersonIDSchoolID"

                dal.AddParameter("@SchoolID", schoolID)
                dal.AddParameter("@PersonID", personID)

                Using dt As DataTable = dal.ExecuteDataTable
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        result.ChildSchoolId = CInt(dt.Rows(0)("ChildSchoolID"))
                        result.SchoolId = schoolID
                        result.PersonId = personID
                        result.FoodStatusId = CInt(dt.Rows(0)("FoodStatusID"))
                        result.PrimaryWorkAreaId = CInt(dt.Rows(0)("PrimaryWorkAreaID"))
                    End If
                End Using
            End Using

            Return result
        End Function

        ''' <summary>
        ''' Sends only school, person and primary work area; FoodStatusId is not stored by this
        ''' insert.
        ''' </summary>
        Public Sub InsertWithWorkarea(Optional ByRef existingTransaction As SqlClient.SqlTransaction = Nothing)
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_ChildSchool_InsertWithPrimaryWorkArea"

                dal.AddParameter("@SchoolId", Me.SchoolId)
                dal.AddParameter("@PersonId", Me.PersonId)
                dal.AddParameter("@PrimaryWorkAreaID", Me.PrimaryWorkAreaId)

                ' The new id is stored through the property, which clears the new flag.
                ChildSchoolId = dal.ExecuteScalarInt
            End Using
        End Sub

        Public Shared Function GetChildSchoolIDFromPersonId(ByVal schoolID As Integer, ByVal personID As Integer) As Integer
            ' -1 means no single match. LoadBySchoolPersonID uses the same procedure but reports
            ' no match as 0.
            Dim childSchoolID As Integer = -1

            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_ChildSchool_GetChildSchoolID"

                dal.AddParameter("@SchoolID", schoolID)
                dal.AddParameter("@PersonID", personID)

                Using dt As DataTable = dal.ExecuteDataTable
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        childSchoolID = CInt(dt.Rows(0)("ChildSchoolID"))
                    End If
                End Using
            End Using

            Return childSchoolID
        End Function


        Public Shared Function GetCurrentEnrollmentDate(ByVal childSchoolId As Integer) As DateTime
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_ChildSchool_GetCurrentEnrollmentDate"

                dal.AddParameter("@ChildSchoolID", childSchoolId)

                Dim result As Object = dal.ExecuteScalar()
                ' With no value returned, the fixed date 1/1/1900 comes back instead of an
                ' exception.
                If result IsNot Nothing AndAlso result IsNot DBNull.Value Then
                    Return CType(result, DateTime)
                Else
                    Return #1/1/1900#
                End If
            End Using
        End Function

#End Region

#Region "Management Methods"
        ''' <summary>
        ''' Logic used internally to delete records from the database.
        ''' </summary>
        ''' <remarks>
        ''' Like the internal Insert, Read, and Update methods, this method should 
        ''' not be called directly. This method is automatically called by the <see cref="M:Delete">Delete</see>
        ''' method.
        ''' </remarks>
        Protected Overrides Sub InternalDelete(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            ' Deleting a ChildSchool always throws.
            Throw New NotSupportedException
        End Sub

        ''' <summary>
        ''' Logic used internally to create new records in the database.
        ''' </summary>
        ''' <param name="existingTransaction">pass in an existing transaction</param>
        ''' <remarks>
        ''' Like the internal Read, Update, and Delete methods, this method should 
        ''' not be called directly. This method is automatically called by the <see cref="M:Save">Save</see>
        ''' method.
        ''' </remarks>
        Protected Overrides Sub InternalInsert(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

                ' The insert and the id read are committed together; if ExecuteScalarInt throws,
                ' the Using block ends without the commit.
                dal.BeginTransaction()

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_ChildSchool_Insert"

                ' Only SchoolId and PersonId go to the insert; FoodStatusId and PrimaryWorkAreaId
                ' are not saved here.
                dal.AddParameter("@SchoolId", Me.SchoolId)
                dal.AddParameter("@PersonId", Me.PersonId)

                Me.ChildSchoolId = dal.ExecuteScalarInt

                dal.CommitTransaction()
            End Using
        End Sub

        ''' <summary>
        ''' Logic used internally to read records from the database into 
        ''' this object.
        ''' </summary>
        ''' <remarks>
        ''' Like the internal Insert, Update, and Delete methods, this method should 
        ''' not be called directly. This method is automatically called by the <see cref="M:Fill">Fill</see>
        ''' method.
        ''' </remarks>
        Protected Overrides Sub InternalRead()
            ' Reads on a connection of its own, outside any caller transaction, keyed on
            ' ChildSchoolId.
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_ChildSchool_Read"

                dal.AddParameter("@ChildSchoolID", Me.ChildSchoolId)

                Using dt As DataTable = dal.ExecuteDataTable
                    ' If no single row matches, the current field values are left unchanged.
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then

                        Me.SchoolId = CInt(dt.Rows(0)("SchoolID"))
                        Me.PersonId = CInt(dt.Rows(0)("PersonID"))
                        Me.FoodStatusId = CInt(dt.Rows(0)("FoodStatusID"))
                        Me.PrimaryWorkAreaId = CInt(dt.Rows(0)("PrimaryWorkAreaID"))

                    End If
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Logic used internally to update the parent record in the database
        ''' with the values in this instance of the object.
        ''' </summary>
        ''' <remarks>
        ''' Like the internal Insert, Read, and Delete methods, this method should 
        ''' not be called directly. This method is automatically called by the <see cref="M:Save">Save</see>
        ''' method.
        ''' </remarks>
        Protected Overrides Sub InternalUpdate(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            'Cast the stored original data's content
            Dim originalData As ChildSchool = CType(Me.LoadedData, ChildSchool)

            'Now update Parent Record
            Using dal As New SqlDataAccessLayer
                ' The original values are loaded before the transaction starts and are sent
                ' together with the new ones for the optimistic check.
                dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

                dal.BeginTransaction()

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_ChildSchool_Update"

                dal.AddParameter("@ChildSchoolId", Me.ChildSchoolId)
                dal.AddParameter("@SchoolId", Me.SchoolId)
                dal.AddParameter("@PersonId", Me.PersonId)
                dal.AddParameter("@FoodStatusId", Me.FoodStatusId)
                dal.AddParameter("@PrimaryWorkAreaId", Me.PrimaryWorkAreaId)

                ' These are the values as last loaded, so the procedure can match the row only if
                ' nobody has changed it since.
                dal.AddParameter("@originalSchoolId", originalData.SchoolId)
                dal.AddParameter("@originalPersonId", originalData.PersonId)
                dal.AddParameter("@originalFoodStatusId", originalData.FoodStatusId)
                dal.AddParameter("@originalPrimaryWorkAreaId", originalData.PrimaryWorkAreaId)

                ' Zero affected rows means the row was changed or removed after loading. The
                ' exception leaves the transaction uncommitted.
                If dal.ExecuteNonQuery() = 0 Then
                    Throw New DBConcurrencyException
                End If

                dal.CommitTransaction()
            End Using
        End Sub
#End Region

#Region "Shared Methods"

        ''' <summary>
        ''' Copies the fields directly, bypassing the setters, so no change notifications fire and
        ''' the new flag is untouched. Nothing is ignored.
        ''' </summary>
        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
            If obj IsNot Nothing Then
                If TypeOf obj Is ChildSchool Then
                    Dim originalData As ChildSchool = CType(obj, ChildSchool)

                    With originalData
                        _childSchoolId = ._childSchoolId
                        _schoolId = ._schoolId
                        _personId = ._personId
                        _foodStatusId = ._foodStatusId
                        _primaryWorkAreaId = ._primaryWorkAreaId

                        ' Carries the original's loaded snapshot across so later updates still
                        ' compare against it.
                        Me.StoreLoadedData(._originallyLoadedData)
                    End With
                Else
                    Throw New InvalidCastException
                End If
            End If
        End Sub

        ''' <summary>
        ''' Compares all five ids. An object of another type returns False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False

            If TypeOf obj Is ChildSchool Then
                Dim objAsChildSchool As ChildSchool = CType(obj, ChildSchool)

                Return ChildSchoolId = objAsChildSchool.ChildSchoolId _
                 AndAlso SchoolId = objAsChildSchool.SchoolId _
                 AndAlso PersonId = objAsChildSchool.PersonId _
                 AndAlso FoodStatusId = objAsChildSchool.FoodStatusId _
                 AndAlso PrimaryWorkAreaId = objAsChildSchool.PrimaryWorkAreaId
            Else
                Return False
            End If
        End Function

#End Region
    End Class

End Namespace
