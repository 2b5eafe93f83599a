Imports TelmeTia.Support.Base

Namespace Support.AR
    ''' <summary>
    ''' Keyed by WorkAreaId. Only reads work: delete throws, and insert forwards to update, which
    ''' also throws.
    ''' </summary>
    Public NotInheritable Class Classroom
        Inherits EditableDataType
        Implements ISortable

#Region "Member Variables"
        Private _workAreaId As Integer
        Private _classroomName As String = String.Empty
        Private _childTeacherRatio As Decimal
        Private _maxChildren As Integer
        Private _sortOrder As Integer 'this is for the programs places sort order

        ''' <summary>
        ''' Hold the last DateTime assigned; the InMinute and OutMinute getters are computed from
        ''' the minute totals, not from these.
        ''' </summary>
        Private _inMinute As DateTime
        Private _outMinute As DateTime

        Private _totalInMinutes As Integer
        Private _totalOutMinutes As Integer

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Creates new instance of Classroom
        ''' </summary>
        Public Sub New()

        End Sub

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Maps the base-class key onto WorkAreaId, which clears the new flag when it changes.
        ''' </summary>
        Public Overrides Property PrimaryKey() As Integer
            Get
                Return Me.WorkAreaId
            End Get
            Set(ByVal value As Integer)
                Me.WorkAreaId = value
            End Set
        End Property

        ''' <summary>
        ''' Name of Classroom
        ''' </summary>
        ''' <value>Classroom Name</value>
        ''' <returns>Classroom Name</returns>
        Public Property ClassroomName() As String
            Get
                Return _classroomName
            End Get
            Set(ByVal value As String)
                ' Equals is called on the incoming value, so assigning Nothing throws
                ' NullReferenceException.
                If Not value.Equals(_classroomName) Then
                    _classroomName = value
                    Me.NotifyPropertyChanged("ClassroomName")
                    ' A rename also clears the new flag, the same way a WorkAreaId change does.
                    Me.SetNewFlag(False)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Retrieves the unique identifier for the current classroom
        ''' </summary>
        ''' <returns>Classroom's Work Area Id</returns>
        Public Property WorkAreaId() As Integer
            Get
                Return _workAreaId
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_workAreaId) Then
                    _workAreaId = value
                    Me.NotifyPropertyChanged("WorkAreaId")
                    Me.SetNewFlag(False)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the classroom's required student : teacher ratio
        ''' </summary>
        ''' <value>Decimal representation of the Classroom's Child:Teacher ratio.  This value must be positive.</value>
        ''' <returns>Decimal representation of the Classroom's Child:Teacher ratio.</returns>
        ''' <exception cref="ArgumentOutOfRangeException"> Thrown when the value is a negative number.</exception>
        Public Property ChildTeacherRatio() As Decimal
            Get
                Return _childTeacherRatio
            End Get
            Set(ByVal value As Decimal)
                ' Zero is accepted; only negative values are rejected.
                If value < 0 Then
                    Throw New ArgumentOutOfRangeException("value", "Ratio must be a positive value.")
                End If

                If Not _childTeacherRatio.Equals(value) Then
                    _childTeacherRatio = value
                    Me.NotifyPropertyChanged("ChildTeacherRatio")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the maximum number of children it is safe to have in the classroom.
        ''' </summary>
        ''' <value>Value representing the maximum number of children safe to have in the classroom</value>
        ''' <returns>Maximum number of children safe to have in classroom</returns>
        ''' <exception cref="System.ArgumentOutOfRangeException">Thrown when a negative value is assigned</exception>
        Public Property MaxChildren() As Integer
            Get
                Return _maxChildren
            End Get
            Set(ByVal value As Integer)
                ' Zero is accepted; only negative values are rejected.
                If value < 0 Then
                    Throw New ArgumentOutOfRangeException("Value", "Max Children must be a positive value.")
                End If

                If Not _maxChildren.Equals(value) Then
                    _maxChildren = value
                    Me.NotifyPropertyChanged("MaxChildren")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the order in which classrooms are presented to end users.
        ''' </summary>
        ''' <value>The value representing the classroom's sort order.</value>
        ''' <returns>The classroom's sort order.</returns>
        Public Property SortOrder() As Integer Implements ISortable.SortOrder
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Integer)
                If Not _sortOrder.Equals(value) Then
                    _sortOrder = value
                    Me.NotifyPropertyChanged("SortOrder")
                End If
            End Set
        End Property

        Public Property InMinute() As DateTime
            Get
                Dim result As DateTime
                ' A negative total reads as DateTime.MinValue; otherwise the value is rebuilt from
                ' the total through TimeHelper and DateTime.Parse.
                If (_totalInMinutes < 0) Then
                    result = DateTime.MinValue
                Else
                    result = DateTime.Parse(TimeHelper.IntToTime(_totalInMinutes))
                End If
                Return result
            End Get
            Set(ByVal value As Date)
                ' The comparison checks the last DateTime assigned and the total. After a
                ' load that set only TotalInMinutes, _inMinute still holds its default.
                If Not _inMinute.Equals(value) OrElse _totalInMinutes <> TimeHelper.TimeToInt(True, value) Then
                    _inMinute = value
                    _totalInMinutes = TimeHelper.TimeToInt(True, value)
                    Me.NotifyPropertyChanged("InMinute")
                End If
            End Set
        End Property

        Public Property OutMinute() As DateTime

            Get
                Dim result As DateTime
                ' A negative total reads as DateTime.MinValue, the same as InMinute.
                If (_totalOutMinutes < 0) Then
                    result = DateTime.MinValue
                Else
                    result = DateTime.Parse(TimeHelper.IntToTime(_totalOutMinutes))
                End If
                Return result
            End Get
            Set(ByVal value As Date)
                If Not _outMinute.Equals(value) OrElse _totalOutMinutes <> TimeHelper.TimeToInt(False, value) Then
                    _outMinute = value
                    _totalOutMinutes = TimeHelper.TimeToInt(False, value)
                    Me.NotifyPropertyChanged("OutMinute")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Setting the total neither updates _inMinute nor raises an InMinute notification, even
        ''' though the InMinute getter changes.
        ''' </summary>
        Public Property TotalInMinutes() As Integer
            Get
                Return _totalInMinutes
            End Get
            Set(ByVal value As Integer)
                If Not _totalInMinutes.Equals(value) Then
                    _totalInMinutes = value
                    Me.NotifyPropertyChanged("TotalInMinutes")
                End If
            End Set
        End Property
        Public Property TotalOutMinutes() As Integer
            Get
                Return _totalOutMinutes
            End Get
            Set(ByVal value As Integer)
                ' 1440 is 24 × 60, so an out-time of 0 becomes the end of the day rather than its
                ' start. TotalInMinutes has no such mapping.
                If value = 0 Then
                    value = 1440
                End If
                If Not _totalOutMinutes.Equals(value) Then
                    _totalOutMinutes = value
                    Me.NotifyPropertyChanged("TotalOutMinutes")
                End If
            End Set
        End Property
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
            Throw New NotSupportedException
        End Sub

        ''' <summary>
        ''' Logic used internally to create new records in the database.
        ''' </summary>
        ''' <remarks>
        ''' Like the internal Read, Update, and Delete methods, this method should 
        ''' not be called directly. This method is automatically called by the <see cref="M:Save">Save</see>
        ''' method.
        ''' </remarks>
        Protected Overrides Sub InternalInsert(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            ' Save on a new Classroom therefore always ends in NotSupportedException.
            Me.InternalUpdate(existingTransaction)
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
            ' Reads ratio, sort order and times only; ClassroomName and MaxChildren are left as
            ' they were.
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_Classroom_Read"

                dal.AddParameter("@WorkAreaID", Me.WorkAreaId)

                Using dt As DataTable = dal.ExecuteDataTable
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        Me.ChildTeacherRatio = CType(dt.Rows(0)("ChildTeacherRatio"), Decimal)
                        Me.SortOrder = CType(dt.Rows(0)("SortOrder"), Integer)
                        ' Times are loaded through the Total properties, so an OutMinute of 0 is
                        ' stored as 1440.
                        Me.TotalInMinutes = CType(dt.Rows(0)("InMinute"), Integer)
                        Me.TotalOutMinutes = CType(dt.Rows(0)("OutMinute"), Integer)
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
            Throw New NotSupportedException
        End Sub
#End Region

#Region "Shared Methods"

        ''' <summary>
        ''' Copies the fields directly, bypassing the setters, so no notifications fire. Nothing is
        ''' ignored, and any other type throws.
        ''' </summary>
        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
            If obj IsNot Nothing Then
                If TypeOf obj Is Classroom Then
                    Dim originalData As Classroom = CType(obj, Classroom)

                    With originalData
                        _workAreaId = ._workAreaId
                        _classroomName = ._classroomName
                        _childTeacherRatio = ._childTeacherRatio
                        _maxChildren = ._maxChildren
                        _sortOrder = ._sortOrder
                        _inMinute = ._inMinute
                        _outMinute = ._outMinute
                        _totalInMinutes = ._totalInMinutes
                        _totalOutMinutes = ._totalOutMinutes

                        Me.StoreLoadedData(._originallyLoadedData)
                    End With
                Else
                    Throw New InvalidCastException
                End If
            End If
        End Sub

        ''' <summary>
        ''' ClassroomName is not compared. The InMinute and OutMinute comparisons go through the
        ''' getters, so they compare the minute totals.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False

            If TypeOf obj Is Classroom Then
                Dim objAsClassroom As Classroom = CType(obj, Classroom)

                Return _
                    WorkAreaId = objAsClassroom.WorkAreaId _
                    AndAlso ChildTeacherRatio = objAsClassroom.ChildTeacherRatio _
                    AndAlso MaxChildren = objAsClassroom.MaxChildren _
                    AndAlso SortOrder = objAsClassroom.SortOrder _
                    AndAlso InMinute = objAsClassroom.InMinute _
                    AndAlso OutMinute = objAsClassroom.OutMinute
            Else
                Return False
            End If
        End Function

#End Region

    End Class
End Namespace
