' Holds one per-school option value as an editable record that can only be read from the database,
' through stored procedures. Insert, update and delete all throw NotSupportedException, so callers
' can fill an instance with InternalRead or look up a single value with
' Load_Value_ByDescriptionSchoolID. Each property setter raises NotifyPropertyChanged only when
' the new value differs from the stored one. RestoreOriginalValues writes the backing fields
' directly, so a restore raises no notifications.
Option Strict On

Imports System.Data.SqlClient
Imports TelmeTia.Support
Imports TelmeTia.Support.Base

Public NotInheritable Class OptionsSchool
    Inherits EditableDataType

    Private _OptionsSchoolId As Int32
    Private _OptionsDefaultId As Int32
    Private _SchoolId As Int32
    Private _Value As String
    Private _Sys As Boolean

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Only code in the same assembly can build an instance this way; passing True calls
    ''' SetNewFlag(False), while False behaves like the public constructor.
    ''' </summary>
    Friend Sub New(ByVal isDefault As Boolean)
        MyBase.New()
        If isDefault Then
            SetNewFlag(False)
        End If

    End Sub

    Public Overrides Property PrimaryKey() As Integer
        Get
            Return OptionsSchoolId
        End Get
        Set(value As Integer)
            OptionsSchoolId = value
        End Set
    End Property

    Public Property OptionsSchoolId() As Int32
        Get
            Return _OptionsSchoolId
        End Get
        Set(ByVal Value As Int32)
            ' Any change of id also calls SetNewFlag(False), so an assigned id, including one set
            ' through PrimaryKey, always takes this path.
            If Not Value.Equals(_OptionsSchoolId) Then
                _OptionsSchoolId = Value
                NotifyPropertyChanged("OptionsSchoolId")
                SetNewFlag(False)
            End If
        End Set
    End Property
    Public Property OptionsDefaultId() As Int32
        Get
            Return _OptionsDefaultId
        End Get
        Set(ByVal Value As Int32)
            If Not Value.Equals(_OptionsDefaultId) Then
                _OptionsDefaultId = Value
                NotifyPropertyChanged("OptionsDefaultId")
            End If
        End Set
    End Property
    Public Property SchoolId() As Int32
        Get
            Return _SchoolId
        End Get
        Set(ByVal Value As Int32)
            If Not Value.Equals(_SchoolId) Then
                _SchoolId = Value
                NotifyPropertyChanged("SchoolId")
            End If
        End Set
    End Property

    Public Property Value() As String
        Get
            Return _Value
        End Get
        Set(ByVal Value As String)
            ' Nothing is rejected before trimming, so the stored value is never Nothing once it
            ' has been set here.
            If Value Is Nothing Then
                Throw New ArgumentNullException()
            End If
            ' Trimming happens before the comparison, so setting " abc " when "abc" is stored
            ' changes nothing and raises no notification.
            Value = Value.Trim()
            If Not Value.Equals(_Value) Then
                _Value = Value
                NotifyPropertyChanged("Value")
            End If
        End Set
    End Property


    Public Property Sys() As Boolean
        Get
            Return _Sys
        End Get
        Set(ByVal Value As Boolean)
            If Not Value.Equals(_Sys) Then
                _Sys = Value
                NotifyPropertyChanged("Sys")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns String.Empty unless the stored procedure yields exactly one row, so no match and an
    ''' ambiguous match look the same to the caller.
    ''' </summary>
    Public Shared Function Load_Value_ByDescriptionSchoolID(ByVal description As String, ByVal schoolID as integer) As String
        Dim value As String = String.Empty
        Using accessLayer As New SqlDataAccessLayer
            accessLayer.CreateConnection(DatabaseHelper.ConnectionString)
            accessLayer.CommandType = CommandType.StoredProcedure
            accessLayer.CommandText = "G_OptionsSchool_Value_ByDescriptionSchool"
            accessLayer.AddParameter("@Description", description)
            accessLayer.AddParameter("@SchoolID", schoolID)
            Using dt As DataTable = accessLayer.ExecuteDataTable
                If dt IsNot Nothing Then
                    If dt.Rows.Count = 1 Then
                        value = CStr(dt.Rows(0)("Value"))
                    End If
                End If
            End Using
        End Using
        Return value
    End Function

#Region " SaveAbstract Implementation "

    Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlTransaction)
        Throw New NotSupportedException
    End Sub

    Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlTransaction)
        Throw New NotSupportedException
    End Sub

    ''' <summary>
    ''' Reads by the current OptionsSchoolId, so that id must be set first.
    ''' </summary>
    Protected Overrides Sub InternalRead()
        Using AccessLayer As New SqlDataAccessLayer
            AccessLayer.CreateConnection(DatabaseHelper.ConnectionString)
            AccessLayer.CommandType = CommandType.StoredProcedure
            AccessLayer.CommandText = "G_OptionsSchool_Read"
            AccessLayer.AddParameter("@OptionsSchoolID", OptionsSchoolId)
            Using dt As DataTable = AccessLayer.ExecuteDataTable
                If dt IsNot Nothing Then
                    ' With zero or several rows the current values are left untouched. Assigning
                    ' through the properties means only fields that actually change raise
                    ' notifications.
                    If dt.Rows.Count = 1 Then
                        OptionsDefaultId = CInt(dt.Rows(0)("OptionsDefaultID"))
                        SchoolId = CInt(dt.Rows(0)("SchoolID"))
                        Value = CStr(dt.Rows(0)("Value"))
                        Sys = CBool(dt.Rows(0)("Sys"))
                    End If
                End If
            End Using
        End Using
    End Sub

    Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlTransaction)
        Throw New NotSupportedException
    End Sub

    ''' <summary>
    ''' Nothing is ignored, and any other type throws. Copying into the backing fields skips
    ''' trimming, change notifications and SetNewFlag.
    ''' </summary>
    Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
        If Not obj Is Nothing Then
            If Not TypeOf obj Is OptionsSchool Then
                Throw New InvalidCastException
            Else
                Dim _obj As OptionsSchool = CType(obj, OptionsSchool)
                Me._OptionsSchoolId = _obj._OptionsSchoolId
                Me._OptionsDefaultId = _obj._OptionsDefaultId
                Me._SchoolId = _obj._SchoolId
                Me._Value = _obj._Value
                Me._Sys = _obj._Sys

                ' The source's originally loaded data is carried over, so later comparisons use
                ' the restored snapshot.
                StoreLoadedData(_obj._OriginallyLoadedData)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sys is not compared, so two records that differ only in Sys are equal. VB string "=" treats
    ''' Nothing and an empty string as equal in the Value test.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then
            Return False
        Else
            ' Any other type returns False.
            If Not TypeOf obj Is OptionsSchool Then
                Return False
            Else
                With CType(obj, OptionsSchool)
                    Return (Me.OptionsSchoolId = .OptionsSchoolId AndAlso
                  Me.OptionsDefaultId = .OptionsDefaultId AndAlso
                    Me.SchoolId = .SchoolId AndAlso
                  Me.Value = .Value)
                End With
            End If
        End If
    End Function

#End Region

End Class
