' Holds one comment text keyed by an integer id, and raises change notifications through the base
' EditableDataType only when a value really differs. PrimaryKey forwards to LogTableChildId. All
' four persistence overrides throw NotSupportedException, so within this class values arrive only
' through the property setters and RestoreOriginalValues.
Namespace Support
    Public NotInheritable Class LogTableComment
        Inherits Base.EditableDataType

        Dim _logTableChildId As Integer
        ''' <summary>
        ''' Starts empty rather than Nothing, in line with the setter's rule that a comment is never
        ''' Nothing.
        ''' </summary>
        Dim _comment As String = String.Empty

        Public Overrides Property PrimaryKey() As Integer
            Get
                ' PrimaryKey reads and writes through LogTableChildId, so changing the key also
                ' goes through that setter's flag handling.
                Return LogTableChildId
            End Get
            Set(ByVal value As Integer)
                LogTableChildId = value
            End Set
        End Property

        Public Property LogTableChildId() As Integer
            Get
                Return _logTableChildId
            End Get
            Set(ByVal value As Integer)
                ' A different id raises a notification and clears the new flag via
                ' SetNewFlag(False); assigning the id it already holds does neither.
                If value.Equals(_logTableChildId) = False Then
                    _logTableChildId = value
                    NotifyPropertyChanged("LogTableChildId")
                    SetNewFlag(False)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The comment text of the log entry.
        ''' </summary>
        Public Property Comment() As String
            Get
                Return _comment
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then
                    ' Nothing is rejected, but an empty or blank string is accepted and stored as
                    ' empty after trimming.
                    Throw New ArgumentNullException
                Else
                    value = value.Trim
                End If
                ' The comparison runs on the trimmed text, so setting "  abc " when the comment is
                ' already "abc" changes nothing and raises no notification.
                If value.Equals(_comment) = False Then
                    _comment = value
                    NotifyPropertyChanged("Comment")
                End If
            End Set
        End Property

#Region "Methods"

        ''' <summary>
        ''' Delete, insert, read and update all throw NotSupportedException for this type.
        ''' </summary>
        Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalRead()
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
            ' Nothing is ignored and any other type raises InvalidCastException. Only the comment
            ' and the loaded-data snapshot are copied; the field is written directly, so no
            ' Comment notification fires and the id is left as it is.
            If obj Is Nothing Then Exit Sub
            If TypeOf obj Is LogTableComment = False Then Throw New InvalidCastException
            Dim p As LogTableComment = DirectCast(obj, LogTableComment)
            _comment = p._comment
            StoreLoadedData(p._originallyLoadedData)
        End Sub

        ''' <summary>
        ''' Equality looks at the comment alone, so two entries with different ids but the same text
        ''' are equal. An argument of another type returns False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If TypeOf obj Is LogTableComment = False Then Return False
            Dim p As LogTableComment = DirectCast(obj, LogTableComment)
            Return Comment = p.Comment
        End Function

#End Region


    End Class
End Namespace
