Imports System.Data.SqlClient

Namespace Support
''' <summary>
''' One custom field value for a target record. Only reading is done here; insert, update and delete
''' all throw NotSupportedException.
''' </summary>
Public NotInheritable Class UserDefinedData
    Inherits Global.TelmeTia.Support.Base.EditableDataType

    Private _userDefinedDataId As Integer
    Private _userDefinedFieldId As Integer
    Private _targetId As Integer

    ' Only one of these, relative to the DataClass property below, will be populated on Read.
    Private _txtValue As String = Nothing
    ''' <summary>
    ''' Starts at the same 1/1/1900 floor that the DatValue setter enforces.
    ''' </summary>
    Private _datValue As DateTime = #1/1/1900#
    Private _booValue As Nullable(Of Boolean) = Nothing
    Private _decValue As Nullable(Of Decimal) = Nothing

    Private _dataClass As String = String.Empty

#Region " Base Overrides "

    Public Overrides Property PrimaryKey() As Integer
        Get
            Return UserDefinedDataId
        End Get
        Set(ByVal Value As Integer)
            UserDefinedDataId = Value
        End Set
    End Property

#End Region

#Region " Properties "

    Public Property UserDefinedDataId() As Integer
        Get
            Return _userDefinedDataId
        End Get
        Set(ByVal Value As Integer)
            If Not Value.Equals(_userDefinedDataId) Then
                _userDefinedDataId = Value
                NotifyPropertyChanged("UserDefinedDataId")
                ' Any change of id, including to 0, clears the new flag. Unlike
                ' CRMStatusMappingItem, there is no -1 exception here.
                SetNewFlag(False)
            End If
        End Set
    End Property

    Public Property UserDefinedFieldId() As Integer
        Get
            Return _userDefinedFieldId
        End Get
        Set(ByVal Value As Integer)
            If Not Value.Equals(_userDefinedFieldId) Then
                _userDefinedFieldId = Value
                NotifyPropertyChanged("UserDefinedFieldId")
            End If
        End Set
    End Property

    Public Property TargetId() As Integer
        Get
            Return _targetId
        End Get
        Set(ByVal Value As Integer)
            If Not Value.Equals(_targetId) Then
                _targetId = Value
                NotifyPropertyChanged("TargetId")
            End If
        End Set
    End Property

    Public Property TxtValue() As String
        Get
            Return _txtValue
        End Get
        Set(ByVal Value As String)
            'Cleanse the string and check length
            If Value IsNot Nothing Then
                ' Text is trimmed, whitespace-only text becomes Nothing, and anything over 255
                ' characters is cut to 255. For example, "  ab  " is stored as "ab".
                Value = Value.Trim()
                If Value.Length = 0 Then
                    Value = Nothing
                Else
                    If Value.Length > 255 Then
                        Value = Value.Substring(0, 255)
                    End If
                End If
            Else
                ' Assigning Nothing stores String.Empty, while assigning blank text stores
                ' Nothing.
                Value = String.Empty
            End If

            'Check to see if this value is actually new...
            If Not String.Equals(Value, _txtValue) Then
                _txtValue = Value
                NotifyPropertyChanged("TxtValue")
            End If
        End Set
    End Property

    Public Property DatValue() As DateTime
        Get
            Return _datValue
        End Get
        Set(ByVal Value As DateTime)
            ' The comparison runs before clamping. So when the stored value is already 1/1/1900,
            ' assigning 1/1/1800 still raises a change notification, even though 1/1/1900 is
            ' stored again.
            If Not Value.Equals(_datValue) Then
                'Compare the value to the minimum date that can be stored...1/1/1900
                If Value < Constants.MIN_DATE Then
                    Value = Constants.MIN_DATE
                End If
                _datValue = Value
                NotifyPropertyChanged("DatValue")
            End If
        End Set
    End Property

    Public Property BooValue() As Nullable(Of Boolean)
        Get
            Return _booValue
        End Get
        Set(ByVal Value As Nullable(Of Boolean))
            ' There is no equality check, so every assignment raises PropertyChanged, even when
            ' the value is the same. DecValue behaves the same way.
            _booValue = Value
            NotifyPropertyChanged("BooValue")
        End Set
    End Property

    Public Property DecValue() As Nullable(Of Decimal)
        Get
            Return _decValue
        End Get
        Set(ByVal Value As Nullable(Of Decimal))
            _decValue = Value
            NotifyPropertyChanged("DecValue")
        End Set
    End Property

    Public Property DataClass() As String
        Get
            Return _dataClass
        End Get
        Set(ByVal Value As String)
            ' Raises no change notification. Its value ("boo", "dat", "dec" or "txt") decides
            ' which value field Equals compares.
            _dataClass = Value
        End Set
    End Property

#End Region

#Region " Base Implementation "

    ''' <summary>We don't allow deletion of a User Defined Data field via code. All deletions are handled via the stored
    ''' proc. G_UserDefinedData_Save3, which is called automatically as records are being saved.
    ''' </summary>
    Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlClient.SqlTransaction)
        Throw New NotSupportedException()
    End Sub

    ''' <summary>See the header comments for Save() in the base class.</summary>
    Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlClient.SqlTransaction)
        Throw New NotSupportedException()
    End Sub

    ''' <summary>Initialize the object with data from the proper tables.</summary>
    Protected Overrides Sub InternalRead()
        Using oSDAL As New SqlDataAccessLayer
            oSDAL.CreateConnection(DatabaseHelper.ConnectionString)
            oSDAL.CommandType = CommandType.StoredProcedure
            oSDAL.CommandText = "G_UserDefinedData_ReadEX"
            oSDAL.AddParameter("@UserDefinedDataID", UserDefinedDataId)

            Using oDT As DataTable = oSDAL.ExecuteDataTable
                ' Any result other than exactly one row leaves the object untouched.
                If oDT IsNot Nothing AndAlso oDT.Rows.Count = 1 Then
                    ' The values are assigned through the property setters, so trimming,
                    ' truncation, date clamping and change notifications all apply to the loaded
                    ' values.
                    UserDefinedFieldId = CType(oDT.Rows(0)("UserDefinedFieldID"), Integer)
                    TargetId = CType(oDT.Rows(0)("TargetID"), Integer)

                    ' Only one of these, relative to the DataClass property below, will be populated on Read.
                    TxtValue = DatabaseHelper.NullableString(oDT.Rows(0)("TxtValue"))
                    DatValue = DatabaseHelper.NullableDate(oDT.Rows(0)("DatValue"))
                    BooValue = DatabaseHelper.NullableBoolean(oDT.Rows(0)("BooValue"))
                    DecValue = DatabaseHelper.NullableDecimal(oDT.Rows(0)("DecValue"))

                    DataClass = oDT.Rows(0)("DataClass").ToString
                End If
            End Using
        End Using
    End Sub

    ''' <summary>A raw update is basically identical to an insert save for the fact that there might be an existing row
    ''' to be updated, depending upon user interaction in the UI.</summary>
    Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlClient.SqlTransaction)
        Throw New NotSupportedException()
    End Sub

    Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
        If obj IsNot Nothing Then
            If Not (TypeOf obj Is UserDefinedData) Then
                Throw New InvalidCastException
            Else
                With CType(obj, UserDefinedData)
                    ' The fields are copied directly, so no notifications fire. DataClass is not
                    ' copied and keeps its current value.
                    _userDefinedDataId = ._userDefinedDataId
                    _userDefinedFieldId = ._userDefinedFieldId
                    _targetId = ._targetId

                    ' Only one of these, relative to the DataClass property below, will be populated on Read.
                    _txtValue = ._txtValue
                    _datValue = ._datValue
                    _booValue = ._booValue
                    _decValue = ._decValue

                    StoreLoadedData(._originallyLoadedData)
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' NOTE: If you add properties to this object, you must modify this function to include those properties in the comparison.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then
            Return False
        Else
            If TypeOf obj Is UserDefinedData = False Then Return False

            Dim oCompareTo As UserDefinedData = CType(obj, UserDefinedData)
            ' The identity fields are compared first. A DataClass other than the four cases below
            ' adds no value check.
            Dim bResult As Boolean = (UserDefinedDataId = oCompareTo.UserDefinedDataId AndAlso
                                      UserDefinedFieldId = oCompareTo.UserDefinedFieldId AndAlso
                                      TargetId = oCompareTo.TargetId)

            ' If equality has been established at this point, then tesst the value fields as 
            ' dictated by DataClass.
            Select Case DataClass
                ' Two Nothing values match, but Nothing against a value does not. The "dec" case
                ' follows the same rule.
                Case "boo"
                    If BooValue IsNot Nothing And oCompareTo.BooValue IsNot Nothing Then
                        If BooValue <> oCompareTo.BooValue Then
                            bResult = False
                        End If
                    Else
                        If BooValue.HasValue <> oCompareTo.BooValue.HasValue Then
                            bResult = False
                        End If
                    End If

                Case "dat"
                    bResult = bResult AndAlso (DatValue = oCompareTo.DatValue)

                Case "dec"
                    If DecValue IsNot Nothing And oCompareTo.DecValue IsNot Nothing Then
                        If DecValue <> oCompareTo.DecValue Then
                            bResult = False
                        End If
                    Else
                        If DecValue.HasValue <> oCompareTo.DecValue.HasValue Then
                            bResult = False
                        End If
                    End If

                Case "txt"
                    If TxtValue IsNot Nothing And oCompareTo.TxtValue IsNot Nothing Then
                        If TxtValue <> oCompareTo.TxtValue Then
                            bResult = False
                        End If
                    Else
                        If IsNothing(TxtValue) <> IsNothing(oCompareTo.TxtValue) Then
                            bResult = False
                        End If
                    End If
            End Select

            Return bResult
        End If
    End Function

#End Region

End Class
End Namespace
