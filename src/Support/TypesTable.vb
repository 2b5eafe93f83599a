' Holds one row of a type lookup table and provides a separate read-only view of the same row.
' Three readers map the same seven columns onto the editable class: LoadByTID and InternalRead go
' through a DataTable, and LoadByGroupNameAndTypeDescription goes through a data reader.
' GetTypesTableID wraps the group/description lookup and returns only the key. Insert, update and
' delete all throw NotSupportedException, so the EditableDataType base serves here for change
' notification, dirty tracking and restoring values, not for saving. TypesTableReadOnly exposes
' read-only properties over Friend fields, which only code in the same assembly can fill, and
' orders by SortOrder by default or by TypeDescription through a shared Comparison.
Imports TelmeTia.Support.Base
Imports System.Text

Namespace Support

    ''' <summary>
    ''' An EditableDataType subclass to support various editable uses of the TypesTable
    ''' </summary>
    Public NotInheritable Class TypesTable
        Inherits EditableDataType
        Implements ISortable

#Region " Internal Data "

        ''' <summary>
        ''' Private storage for the TypeId property
        ''' </summary>
        Private _typeId As Integer
        ''' <summary>
        ''' Private storage for the GroupName property
        ''' </summary>
        Private _groupName As String = String.Empty
        ''' <summary>
        ''' Private storage for the TypeDescription property
        ''' </summary>
        Private _typeDescription As String = String.Empty
        ''' <summary>
        ''' Private storage for the SortOrder property
        ''' </summary>
        Private _sortOrder As Integer
        ''' <summary>
        ''' Private storage for the Comment property
        ''' </summary>
        Private _comment As String = String.Empty
        ''' <summary>
        ''' Private storage for the Active property
        ''' </summary>
        Private _active As Boolean = True
        ''' <summary>
        ''' Private storage for the SysItem property
        ''' </summary>
        Private _sysItem As Boolean

#End Region ' Internal Data

        ''' <summary>
        ''' Load one specified TypesTable instance by TID and return an EditableDataType alternative
        ''' </summary>
        ''' <param name="tid">Type ID int</param>
        ''' <returns>TypesTable instance</returns>
        Public Shared Function LoadByTID(ByVal tid As Integer) As TypesTable
            ' This instance is returned even when the query does not yield exactly one row, and
            ' then it keeps its defaults: TypeId 0, empty strings, SortOrder 0, Active True and
            ' SysItem False.
            Dim typeRes As New TypesTable

            Using accessLayer As New SqlDataAccessLayer()
                accessLayer.CreateConnection(DatabaseHelper.ConnectionString)
                accessLayer.CommandType = CommandType.StoredProcedure
                accessLayer.CommandText = "G_TypesTable_ReadByTID"
                accessLayer.AddParameter("@TID", tid)

                Using dt As DataTable = accessLayer.ExecuteDataTable()

                    ' Zero rows, or more than one, are not an error here, unlike
                    ' LoadByGroupNameAndTypeDescription, which throws when no row comes back.
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        ' CInt, CStr and CBool throw on DBNull, so every column is expected to be
                        ' non-null. Assigning a non-zero TypeId also clears the new flag through
                        ' the property setter.
                        typeRes.TypeId = CInt(dt.Rows(0)("TypeId"))
                        typeRes.GroupName = CStr(dt.Rows(0)("GroupName"))
                        typeRes.TypeDescription = CStr(dt.Rows(0)("TypeDescription"))
                        typeRes.SortOrder = CInt(dt.Rows(0)("SortOrder"))
                        typeRes.Comment = CStr(dt.Rows(0)("Comment"))
                        typeRes.Active = CBool(dt.Rows(0)("Active"))
                        typeRes.SysItem = CBool(dt.Rows(0)("SysItem"))
                    End If

                End Using

            End Using

            Return typeRes
        End Function

        ''' <summary>
        ''' Based on a specified group name and type description, return the associated TypeID
        ''' </summary>
        ''' <param name="groupName">Groupname string</param>
        ''' <param name="typeDescription">TypeDescription string</param>
        ''' <returns>TypeId int</returns>
        ''' <remarks>The group name and type description pair must be unique</remarks>
        Public Shared Function GetTypesTableID(ByVal groupName As String, ByVal typeDescription As String) As Integer

            Try

                ' Throws ArgumentException when no row matches. The Catch below turns that into a
                ' DataException.
                Dim t As TypesTable = LoadByGroupNameAndTypeDescription(groupName, typeDescription)

                ' A key of 0 or less counts as not found. That covers an instance left at its
                ' default TypeId.
                If t IsNot Nothing AndAlso t.TypeId > 0 Then
                    Return t.TypeId
                Else
                    Throw New ArgumentException("Parameters GroupName=" & groupName & ", TypeDescription=" & typeDescription & " produced no results.")
                End If

            Catch ex As Exception
                ' Every failure, including the ArgumentException just above and any database
                ' error, reaches the caller as a DataException. The message is prefixed with the
                ' method name, and the original exception is kept as the inner exception.
                Throw New DataException("TypesTable.GetTypesTableID: " & ex.Message, ex)
            End Try

        End Function

        ''' <summary>
        ''' Return a specific TypesTable based on a group name and type description pair
        ''' </summary>
        ''' <param name="groupName">Groupname string</param>
        ''' <param name="typeDescription">TypeDescription string</param>
        ''' <param name="forceReload">Optional boolean (auto false)</param>
        ''' <returns>TypesTable instance</returns>
        ''' <remarks>The GroupName and TypeDescription pair must be unique.</remarks>
        Public Shared Function LoadByGroupNameAndTypeDescription(ByVal groupName As String, ByVal typeDescription As String, Optional ByVal forceReload As Boolean = False) As TypesTable
            Dim typeRes As New TypesTable

            Using accessLayer As New SqlDataAccessLayer()
                accessLayer.CreateConnection(DatabaseHelper.ConnectionString)

                accessLayer.CommandType = CommandType.StoredProcedure
                accessLayer.CommandText = "G_TypesTable_ReadByGroupNameAndTypeDescription"
                accessLayer.AddParameter("@GroupName", groupName)
                accessLayer.AddParameter("@TypeDescription", typeDescription)

                ' Only the first row is read. Any further rows are ignored, which relies on the
                ' group/description pair being unique.
                Using dr As SqlClient.SqlDataReader = accessLayer.ExecuteReader()
                    If dr.Read() Then
                        ' Typed reader getters throw on NULL values, or when the SQL type does not
                        ' match, so the columns must be non-null and of the matching type.
                        typeRes.TypeId = dr.GetInt32(dr.GetOrdinal("TypeId"))
                        typeRes.GroupName = dr.GetString(dr.GetOrdinal("GroupName"))
                        typeRes.TypeDescription = dr.GetString(dr.GetOrdinal("TypeDescription"))
                        typeRes.SortOrder = dr.GetInt32(dr.GetOrdinal("SortOrder"))
                        typeRes.Comment = dr.GetString(dr.GetOrdinal("Comment"))
                        typeRes.Active = dr.GetBoolean(dr.GetOrdinal("Active"))
                        typeRes.SysItem = dr.GetBoolean(dr.GetOrdinal("SysItem"))
                    Else
                        ' Thrown inside both Using blocks, so the reader and the access layer are
                        ' still disposed before the exception leaves.
                        Throw New ArgumentException("Parameters GroupName=" & groupName &
                                                    ", TypeDescription=" & typeDescription &
                                                    " produced no results.")
                    End If
                End Using

            End Using

            Return typeRes
        End Function

        ''' <summary>
        ''' Passes straight through to TypeId. Setting it therefore also raises the TypeId
        ''' notification and clears the new flag.
        ''' </summary>
        Public Overrides Property PrimaryKey As Integer
            Get
                Return TypeId
            End Get
            Set(ByVal value As Integer)
                ' this is a somewhat rare exception to a database field that is set explicitly in code
                ' and not automatically set by SQL Server.
                TypeId = value
            End Set
        End Property
        Public Property TypeId() As Integer
            Get
                Return _typeId
            End Get
            Set(ByVal value As Integer)
                ' The comparison stops a notification when the value is unchanged. Any real key
                ' change, for example 0 to 5, marks the instance as no longer new.
                If Not value.Equals(_typeId) Then
                    _typeId = value
                    NotifyPropertyChanged("TypeId")
                    SetNewFlag(False)
                End If
            End Set
        End Property
        Public Property GroupName() As String
            Get
                Return _groupName
            End Get
            Set(ByVal value As String)
                ' Rejecting Nothing keeps every string field non-null. That lets value.Equals here
                ' and the comparisons in Equals run without null checks.
                If value Is Nothing Then
                    Throw New System.ArgumentNullException()
                End If
                If Not value.Equals(_groupName) Then
                    _groupName = value
                    NotifyPropertyChanged("GroupName")
                End If
            End Set
        End Property
        Public Property TypeDescription() As String
            Get
                Return _typeDescription
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then
                    Throw New System.ArgumentNullException()
                End If
                If Not value.Equals(_typeDescription) Then
                    _typeDescription = value
                    NotifyPropertyChanged("TypeDescription")
                End If
            End Set
        End Property
        ''' <summary>
        ''' This one property also fulfils ISortable.SortOrder.
        ''' </summary>
        Public Property SortOrder() As Integer Implements ISortable.SortOrder
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_sortOrder) Then
                    _sortOrder = value
                    NotifyPropertyChanged("SortOrder")
                End If
            End Set
        End Property
        Public Property Comment() As String
            Get
                Return _comment
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then
                    Throw New System.ArgumentNullException()
                End If
                If Not value.Equals(_comment) Then
                    _comment = value
                    NotifyPropertyChanged("Comment")
                End If
            End Set
        End Property
        Public Property Active() As Boolean
            Get
                Return _active
            End Get
            Set(ByVal value As Boolean)
                If Not value.Equals(_active) Then
                    _active = value
                    NotifyPropertyChanged("Active")
                End If
            End Set
        End Property
        Public Property SysItem() As Boolean
            Get
                Return _sysItem
            End Get
            Set(ByVal value As Boolean)
                If Not value.Equals(_sysItem) Then
                    _sysItem = value
                    NotifyPropertyChanged("SysItem")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Delete, insert and update each throw, so any base-class save path that reaches them
        ''' fails with NotSupportedException.
        ''' </summary>
        Protected Overrides Sub InternalDelete(ByVal existingTransaction As Data.SqlClient.SqlTransaction)
            ' this class only supports read operations.
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Sub InternalInsert(ByVal existingTransaction As Data.SqlClient.SqlTransaction)
            ' this class only supports read operations.
            Throw New System.NotSupportedException()
        End Sub

        ''' <summary>
        ''' Reloads every field except TypeId, using a different stored procedure from LoadByTID.
        ''' TypeId must already be set, because it is the only parameter.
        ''' </summary>
        Protected Overrides Sub InternalRead()
            Using accessLayer As New SqlDataAccessLayer()
                accessLayer.CreateConnection(DatabaseHelper.ConnectionString)

                accessLayer.CommandType = CommandType.StoredProcedure
                accessLayer.CommandText = "G_TypesTable_Read"
                accessLayer.AddParameter("@TypeID", TypeId)

                Using dt As DataTable = accessLayer.ExecuteDataTable()
                    ' Goes through the property setters, so each changed value raises its own
                    ' notification. If the query does not return exactly one row, the current
                    ' values are left untouched.
                    If dt IsNot Nothing AndAlso dt.Rows.Count = 1 Then
                        GroupName = CStr(dt.Rows(0)("GroupName"))
                        TypeDescription = CStr(dt.Rows(0)("TypeDescription"))
                        SortOrder = CInt(dt.Rows(0)("SortOrder"))
                        Comment = CStr(dt.Rows(0)("Comment"))
                        Active = CBool(dt.Rows(0)("Active"))
                        SysItem = CBool(dt.Rows(0)("SysItem"))
                    End If
                End Using

            End Using
        End Sub

        Protected Overrides Sub InternalUpdate(ByVal existingTransaction As Data.SqlClient.SqlTransaction)
            ' this class only supports read operations.
            Throw New System.NotSupportedException()
        End Sub

        ''' <summary>
        ''' Copies the fields directly, not through the setters. No change notifications fire and
        ''' the new flag is not touched. A Nothing argument is ignored, and any other type throws
        ''' InvalidCastException.
        ''' </summary>
        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
            If obj IsNot Nothing Then
                If Not TypeOf obj Is TypesTable Then
                    Throw New System.InvalidCastException()
                End If
                Dim e As TypesTable = CType(obj, TypesTable)
                Me._typeId = e._typeId
                Me._groupName = e._groupName
                Me._typeDescription = e._typeDescription
                Me._sortOrder = e._sortOrder
                Me._comment = e._comment
                Me._active = e._active
                Me._sysItem = e._sysItem
                ' The snapshot held by the source object is handed on as well, so the restored
                ' instance compares against the same originally loaded data.
                Me.StoreLoadedData(e._originallyLoadedData)
            End If
        End Sub

        ''' <summary>
        ''' Equality compares every field, not only the key. A non-TypesTable argument returns False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then
                Return False
            End If

            If Not TypeOf obj Is TypesTable Then
                Return False
            End If

            Dim e As TypesTable = CType(obj, TypesTable)

            ' All seven values must match. Two instances with the same TypeId but different
            ' Comment text are therefore not equal.
            Return ((Me.TypeId = e.TypeId) AndAlso
                    (Me.GroupName = e.GroupName) AndAlso
                    (Me.TypeDescription = e.TypeDescription) AndAlso
                    (Me.SortOrder = e.SortOrder) AndAlso
                    (Me.Comment = e.Comment) AndAlso
                    (Me.Active = e.Active) AndAlso
                    (Me.SysItem = e.SysItem))
        End Function

    End Class

    ''' <summary>
    ''' A read-only view of a TypesTable row
    ''' </summary>
    Public NotInheritable Class TypesTableReadOnly
        Implements IComparable(Of TypesTableReadOnly)

#Region " Internal Data "

        ''' <summary>
        ''' These fields have no setters and only code in the same assembly can assign them. Until
        ''' assigned, the strings are Nothing except _inactiveDescription, which starts empty.
        ''' </summary>
        Friend _typeId As Integer
        Friend _groupName As String
        Friend _typeDescription As String
        Friend _sortOrder As Integer
        Friend _comment As String
        Friend _isActive As Boolean
        Friend _sysItem As Boolean
        Friend _inactiveDescription As String = String.Empty

#End Region ' Internal Data

        ''' <summary>
        ''' Comparison that sorts instances by their TypeDescription
        ''' </summary>
        Public Shared ByTypeDescription As New Comparison(Of TypesTableReadOnly)(AddressOf SortByTypeDescription)

        ''' <summary>
        ''' Returns the description, so lists and combo boxes bound to these objects show the
        ''' description text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return TypeDescription
        End Function

        Public ReadOnly Property PrimaryKey() As Integer
            Get
                Return TypeID
            End Get
        End Property
        Public ReadOnly Property TypeID() As Integer
            Get
                Return _typeId
            End Get
        End Property
        Public ReadOnly Property GroupName() As String
            Get
                Return _groupName
            End Get
        End Property
        Public ReadOnly Property TypeDescription() As String
            Get
                Return _typeDescription
            End Get
        End Property
        Public ReadOnly Property SortOrder() As Integer
            Get
                Return _sortOrder
            End Get
        End Property
        Public ReadOnly Property Comment() As String
            Get
                Return _comment
            End Get
        End Property
        Public ReadOnly Property IsActive() As Boolean
            Get
                Return _isActive
            End Get
        End Property
        Public ReadOnly Property SysItem() As Boolean
            Get
                Return _sysItem
            End Get
        End Property
        Public ReadOnly Property InactiveDescription() As String
            Get
                Return _inactiveDescription
            End Get
        End Property

        ''' <summary>
        ''' Default ordering by SortOrder
        ''' </summary>
        Public Function CompareTo(ByVal other As TypesTableReadOnly) As Integer Implements IComparable(Of TypesTableReadOnly).CompareTo
            ' Orders only by SortOrder. Example: 3 against 5 gives -1, and two items with
            ' SortOrder 4 give 0 whatever their descriptions.
            If SortOrder > other.SortOrder Then
                Return 1
            ElseIf SortOrder = other.SortOrder Then
                Return 0
            Else
                Return -1
            End If
        End Function

        ''' <summary>
        ''' Backs the shared ByTypeDescription Comparison, for example in
        ''' List.Sort(TypesTableReadOnly.ByTypeDescription). VB string operators follow the file's
        ''' Option Compare setting and treat Nothing as an empty string, so "Apple" against "Banana"
        ''' gives -1.
        ''' </summary>
        Private Shared Function SortByTypeDescription(ByVal x As TypesTableReadOnly, ByVal y As TypesTableReadOnly) As Integer
            If x.TypeDescription > y.TypeDescription Then
                Return 1
            ElseIf x.TypeDescription = y.TypeDescription Then
                Return 0
            Else
                Return -1
            End If
        End Function

    End Class

End Namespace
