' Represents one tracking row of four integer ids and moves it to and from the database through
' SqlDataAccessLayer stored procedures. Read fills the fields from G_TrackingData_Read, and insert
' stores the id returned by G_TrackingData_Insert. Update sends both current and originally loaded
' values, so a row changed in between shows up as zero affected rows. Setters raise change
' notifications only when a value differs, while RestoreOriginalValues writes fields directly;
' deleting throws.
Imports System.Data.SqlClient

Namespace Support

	Public NotInheritable Class TrackingData
		Inherits Base.EditableDataType
		Private _trackingDataId As Integer
		Private _trackingItemId As Integer
		Private _trackingExTId As Integer
		Private _targetId As Integer

#Region "Public Properties"

		Public Overrides Property PrimaryKey As Integer
		  Get
			Return TrackingDataId
		  End Get
		  Set(value As Integer)
			TrackingDataId = value
		  End Set
		End Property

		Public Property TrackingDataId As Integer
		  Get
			Return _trackingDataId
		  End Get
		  Set(ByVal value As Integer)
			' Only a changed id raises the notification and calls SetNewFlag(False); PrimaryKey
			' routes through here too, so assigning the same id leaves both untouched.
			If (Not value.Equals(_trackingDataId)) Then
			  _trackingDataId = value
			  NotifyPropertyChanged("TrackingDataId")

			  SetNewFlag(False)
			End If
		  End Set
		End Property

		Public Property TrackingItemId As Integer
		  Get
			Return _trackingItemId
		  End Get
		  Set(ByVal value As Integer)
			If (Not value.Equals(_trackingItemId)) Then
			  _trackingItemId = value
			  NotifyPropertyChanged("TrackingItemId")
			End If
		  End Set
		End Property

		Public Property TrackingExTId As Integer
		  Get
			Return _trackingExTId
		  End Get
		  Set(ByVal value As Integer)
			If (Not value.Equals(_trackingExTId)) Then
			  _trackingExTId = value
			  NotifyPropertyChanged("TrackingExTId")
			End If
		  End Set
		End Property

		Public Property TargetId As Integer
		  Get
			Return _targetId
		  End Get
		  Set(ByVal value As Integer)
			If (Not value.Equals(_targetId)) Then
			  _targetId = value
			  NotifyPropertyChanged("TargetId")
			End If
		  End Set
		End Property
#End Region

#Region "Constructors"

		Public Sub New()
			MyBase.New()
		End Sub

		Friend Sub New(ByVal dr As SqlDataReader)
		  If (dr Is Nothing) Then
			Throw New ArgumentNullException("dr")
		  End If

		  ' Each column must hold a non-null integer or GetInt32 throws; values pass through the
		  ' setters, so each one other than 0 raises its change notification.
		  TrackingDataId = dr.GetInt32(dr.GetOrdinal("TrackingDataId"))
		  TrackingItemId = dr.GetInt32(dr.GetOrdinal("TrackingItemID"))
		  TrackingExTId = dr.GetInt32(dr.GetOrdinal("TrackingExTID"))
		  TargetId = dr.GetInt32(dr.GetOrdinal("TargetID"))
		End Sub

#End Region

#Region "Protected Methods"

		Protected Overrides Sub InternalDelete(existingTransaction As SqlTransaction)
			Throw New NotSupportedException
		End Sub

		Protected Overrides Sub InternalInsert(existingTransaction As SqlTransaction)
		  Using dal As New SqlDataAccessLayer
			' A passed transaction that still has a connection is reused, and BeginTransaction and
			' CommitTransaction then do nothing, leaving commit to the caller; otherwise a new
			' transaction is started and committed here, and leaving the Using block early rolls
			' it back.
			dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
			dal.BeginTransaction()

			' Assigning Query clears the parameter list, so it must come before the AddParameter
			' calls.
			dal.Query = "G_TrackingData_Insert"

			dal.AddParameter("@TrackingItemId", TrackingItemId)
			dal.AddParameter("@TrackingExTId", TrackingExTId)
			dal.AddParameter("@TargetId", TargetId)

			' The value the procedure returns becomes the new id and goes through the setter like
			' any other assignment.
			TrackingDataId = dal.ExecuteScalarInt()

			dal.CommitTransaction()
		  End Using
		End Sub

		Protected Overrides Sub InternalRead()
		  Using dal As New SqlDataAccessLayer
			dal.CreateConnection(DatabaseHelper.ConnectionString)
			dal.Query = "G_TrackingData_Read"

			dal.AddParameter("@TrackingDataID", TrackingDataId)

			Using dt As DataTable = dal.ExecuteDataTable()

			  ' Zero or several rows leave every field unchanged without any error.
			  If (Not dt Is Nothing) AndAlso (dt.Rows.Count = 1) Then

				TrackingItemId = DirectCast(dt.Rows(0)("TrackingItemID"), Integer)
				TrackingExTId = DirectCast(dt.Rows(0)("TrackingExTID"), Integer)
				TargetId = DirectCast(dt.Rows(0)("TargetID"), Integer)

			  End If
			End Using
		  End Using
		End Sub

		Protected Overrides Sub InternalUpdate(existingTransaction As SqlTransaction)
		  ' LoadedData must hold a TrackingData, since its values are sent below as the originals.
		  Dim compare As TrackingData = CType(LoadedData, TrackingData)

		  Using dal As New SqlDataAccessLayer
			dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
			dal.BeginTransaction()

			dal.Query = "G_TrackingData_Update"

			dal.AddParameter("@TrackingDataId", TrackingDataId)
			dal.AddParameter("@TrackingItemId", TrackingItemId)
			dal.AddParameter("@TrackingExTId", TrackingExTId)
			dal.AddParameter("@TargetId", TargetId)

			dal.AddParameter("@originalTrackingItemId", compare.TrackingItemId)
			dal.AddParameter("@originalTrackingExTId", compare.TrackingExTId)
			dal.AddParameter("@originalTargetId", compare.TargetId)

			' Zero rows means the stored row no longer matches the loaded values; throwing here
			' skips the commit.
			If dal.ExecuteNonQuery() = 0 Then Throw New DBConcurrencyException()

			dal.CommitTransaction()
		  End Using
		End Sub

		Protected Overrides Sub RestoreOriginalValues(obj As Object)
		  If (obj Is Nothing) Then Return
		  If (Not TypeOf (obj) Is TrackingData) Then Throw New InvalidCastException()

		  Dim data As TrackingData = CType(obj, TrackingData)
		  ' Fields are written directly, so no change notifications fire and SetNewFlag is not
		  ' called; a Nothing argument leaves everything as it is.
		  _trackingDataId = data._trackingDataId
		  _trackingItemId = data._trackingItemId
		  _trackingExTId = data._trackingExTId
		  _targetId = data._targetId

		  StoreLoadedData(data._originallyLoadedData)
		End Sub

		Public Overrides Function Equals(ByVal obj As [Object]) As Boolean
		  If obj Is Nothing Then Return False

		  ' Comparing with any other type returns False.
		  If (Not TypeOf (obj) Is TrackingData) Then Return False

		  Dim data As TrackingData = CType(obj, TrackingData)

		  ' Two instances are equal only when all four ids match.
		  Return TrackingDataId = data.TrackingDataId AndAlso
			 TrackingItemId = data.TrackingItemId AndAlso
			 TrackingExTId = data.TrackingExTId AndAlso
			 TargetId = data.TargetId
		End Function

#End Region

	End Class

End Namespace
