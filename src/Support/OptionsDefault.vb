' Represents one default option, identified by an integer id and carrying a description, a value,
' a tooltip and a Sys flag. Two shared functions look an option up by description through stored
' procedures. Load_Value_ByDescription returns just the value string, while
' LoadDefaultOption_ByDescription builds a full instance. InternalRead fills an instance whose
' OptionsDefaultId is already set, and the other three persistence overrides throw
' NotSupportedException. Setters raise change notifications through the base EditableDataType only
' when a value really differs.
Imports System.Data.SqlClient
Imports TelmeTia.Support.Base

Namespace Support
    Public NotInheritable Class OptionsDefault
        Inherits EditableDataType

        Dim _optionsDefaultId As Integer
        ''' <summary>
        ''' These strings start as Nothing. Each setter calls Equals on the incoming value against
        ''' the field, so the first non-Nothing assignment always counts as a change.
        ''' </summary>
        Dim _description As String
        Dim _value As String
        Dim _toolTip As String
        Dim _sys As Boolean

#Region "Properties"

        Public Overrides Property PrimaryKey() As Integer
            Get
                ' PrimaryKey forwards to OptionsDefaultId, so setting the key also runs that
                ' setter's new-flag handling.
                Return OptionsDefaultId
            End Get
            Set(ByVal value As Integer)
                OptionsDefaultId = value
            End Set
        End Property

        Public Property OptionsDefaultId() As Integer
            Get
                Return _optionsDefaultId
            End Get
            Set(ByVal value As Integer)
                ' A different id raises a notification and clears the new flag via
                ' SetNewFlag(False); assigning the same id does neither.
                If value.Equals(_optionsDefaultId) = False Then
                    _optionsDefaultId = value
                    NotifyPropertyChanged("OptionsDefaultId")
                    SetNewFlag(False)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Description of the option.
        ''' </summary>
        Public Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then
                    Throw New ArgumentNullException
                Else
                    ' Trimming happens before the comparison, so "  Timeout " is stored as
                    ' "Timeout", and setting it again with extra spaces raises no notification.
                    value = value.Trim
                End If
                If value.Equals(_description) = False Then
                    _description = value
                    NotifyPropertyChanged("Description")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The value of the option in its proper data format.
        ''' </summary>
        Public Property Value() As String
            Get
                Return _value
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then
                    Throw New ArgumentNullException
                Else
                    ' Same rule as Description: Nothing throws ArgumentNullException, and any
                    ' other text is trimmed before it is compared and stored.
                    value = value.Trim
                End If
                If value.Equals(_value) = False Then
                    _value = value
                    NotifyPropertyChanged("Value")
                End If
            End Set
        End Property

        Public Property ToolTip() As String
            Get
                Return _toolTip
            End Get
            Set(ByVal value As String)
                ' Unlike Description and Value, the tooltip is not trimmed, so leading and
                ' trailing spaces are kept.
                If value.Equals(_toolTip) = False Then
                    _toolTip = value
                    NotifyPropertyChanged("ToolTip")
                End If
            End Set
        End Property

        Public Property Sys() As Boolean
            Get
                Return _sys
            End Get
            Set(ByVal value As Boolean)
                If value.Equals(_sys) = False Then
                    _sys = value
                    NotifyPropertyChanged("Sys")
                End If
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Runs G_OptionsDefault_Value_ByDescription and returns the Value column only when exactly
        ''' one row comes back. No rows, several rows or a Nothing table all yield an empty string.
        ''' </summary>
        Public Shared Function Load_Value_ByDescription(ByVal description As String) As String
            Dim rVal As String = String.Empty
            If rVal = String.Empty Then
                Using sda As New SqlDataAccessLayer
                    sda.CreateConnection(DatabaseHelper.ConnectionString)
                    sda(CommandType.StoredProcedure) = "G_OptionsDefault_Value_ByDescription"
                    sda.AddParameter("@Description", description)
                    Using dt As DataTable = sda.ExecuteDataTable
                        If dt Is Nothing = False AndAlso dt.Rows.Count = 1 Then
                            rVal = DirectCast(dt.Rows(0)("Value"), String)
                        End If
                    End Using
                End Using
            End If
            Return rVal
        End Function

        Public Shared Function LoadDefaultOption_ByDescription(ByVal description As String, Optional ByVal isGood As Boolean = False) As OptionsDefault
            ' The match ignores case, so "crmorganizationid" is also refused unless isGood is
            ' True. Any other description is looked up whatever isGood holds.
            If description.Equals("CRMOrganizationID", StringComparison.OrdinalIgnoreCase) AndAlso isGood = False Then
                Throw New ArgumentException("CRMOrganizationID is no longer cached!", "description")
            End If
            ' Stays Nothing unless exactly one row is returned, so callers get Nothing for a
            ' description that is missing or matches several rows.
            Dim rVal As OptionsDefault = Nothing
            Using cn As New SqlDataAccessLayer
                cn.CreateConnection(DatabaseHelper.ConnectionString)
                cn(CommandType.StoredProcedure) = "G_OptionsDefault_ReadByDescription"
                cn.AddParameter("@Description", description)
                Using dt As DataTable = cn.ExecuteDataTable
                    If dt Is Nothing = False AndAlso dt.Rows.Count = 1 Then
                        rVal = New OptionsDefault
                        rVal.OptionsDefaultId = DirectCast(dt.Rows(0)("OptionsDefaultID"), Int32)
                        ' The description comes from the argument rather than the row and is
                        ' trimmed by its setter. Because a new instance's id starts at 0,
                        ' assigning a nonzero id above clears the new flag.
                        rVal.Description = description
                        rVal.Value = DirectCast(dt.Rows(0)("Value"), String)
                        rVal.ToolTip = DirectCast(dt.Rows(0)("ToolTip"), String)
                        rVal.Sys = DirectCast(dt.Rows(0)("Sys"), Boolean)
                    End If
                End Using
            End Using
            Return rVal
        End Function

        Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        ''' <summary>
        ''' Needs OptionsDefaultId set beforehand, since it is the only parameter sent. When the
        ''' procedure does not return exactly one row, the properties keep their current values.
        ''' </summary>
        Protected Overrides Sub InternalRead()
            Using sda As New SqlDataAccessLayer
                sda.CreateConnection(DatabaseHelper.ConnectionString)
                sda(CommandType.StoredProcedure) = "G_OptionsDefault_Read"
                sda.AddParameter("@OptionsDefaultID", OptionsDefaultId)
                Using dt As DataTable = sda.ExecuteDataTable
                    If dt Is Nothing = False AndAlso dt.Rows.Count = 1 Then
                        ' Values pass through the property setters, so strings are trimmed and a
                        ' notification is raised for each field that differs.
                        Description = DirectCast(dt.Rows(0)("Description"), String)
                        Value = DirectCast(dt.Rows(0)("Value"), String)
                        ToolTip = DirectCast(dt.Rows(0)("ToolTip"), String)
                        Sys = DirectCast(dt.Rows(0)("Sys"), Boolean)
                    End If
                End Using
            End Using
        End Sub

        Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
            ' Nothing is ignored and any other type raises InvalidCastException. All five fields
            ' are written directly, so no notifications fire and the id copy bypasses SetNewFlag.
            If obj Is Nothing Then Exit Sub
            If TypeOf obj Is OptionsDefault = False Then Throw New InvalidCastException
            Dim p As OptionsDefault = DirectCast(obj, OptionsDefault)
            _optionsDefaultId = p._optionsDefaultId
            _description = p._description
            _value = p._value
            _toolTip = p._toolTip
            _sys = p._sys
            StoreLoadedData(p._originallyLoadedData)
        End Sub

        ''' <summary>
        ''' All five values must match. An argument of another type returns False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If TypeOf obj Is OptionsDefault = False Then Return False
            Dim p As OptionsDefault = DirectCast(obj, OptionsDefault)
            ' VB's string = treats Nothing and an empty string as equal, so a fresh instance with
            ' id 0 and Sys False equals one whose three strings are empty.
            Return OptionsDefaultId = p.OptionsDefaultId AndAlso _
            Description = p.Description AndAlso _
            Value = p.Value AndAlso _
            ToolTip = p.ToolTip AndAlso _
            Sys = p.Sys
        End Function

#End Region

    End Class
End Namespace
