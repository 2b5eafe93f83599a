' Represents one enrollment period for a child-school id, with start and end dates and a status
' id, and persists it through stored procedures. Load picks the enrollment in force on a date from
' EnrollmentCollection, and SaveBatchItem uses it to choose between a plain save and closing an
' open-ended record before saving this one. The base class calls the Internal overrides, and
' InternalUpdate checks against LoadedData to detect concurrent edits. The OWL variants do the
' same work inside a caller's transaction.
Option Explicit On 
Option Strict On

Imports System.Data.SqlClient
Imports Zalnevel.ExtrasAttribute
Imports TelmeTia.Support.Base

Namespace Support.AR

	Public NotInheritable Class Enrollment
		Inherits EditableDataType

#Region " Fields "
		''' <summary>
		''' These are the backing fields for the five persisted values. RestoreOriginalValues writes
		''' them directly, which bypasses the setters' change notifications.
		''' </summary>
		Private _enrollmentId As Integer
		Private _childSchoolId As Integer
		Private _startDate As DateTime
		Private _endDate As DateTime
		Private _enrollmentStatusTId As Integer	

		''' <summary>
		''' This field is Friend so that other code in the assembly can fill the name behind the
		''' read-only ChildName property. Neither it nor _apply is persisted, compared in Equals or
		''' restored.
		''' </summary>
		Friend _childName As String
		Private _apply As Boolean
#End Region


#Region " Public Methods "
		''' <summary>
		''' Returns the last row reached before the first row whose start date falls after
		''' targetDate, comparing dates only. With rows in ascending start order, this is the latest
		''' enrollment starting on or before the target. It returns Nothing when there are no rows
		''' or the first row already starts later.
		''' </summary>
		Public Shared Function Load(childSchoolId As Integer, targetDate As DateTime) As Enrollment
			Dim returnEnrollment As Enrollment = Nothing
			Dim collection As Collections.EnrollmentCollection = Collections.EnrollmentCollection.LoadByChildSchoolID(childSchoolId)

			If (collection IsNot Nothing AndAlso collection.Count > 0) Then
				For Each enr As Enrollment In collection
					If enr.StartDate.Date > targetDate.Date Then
						Exit For
					End If

					returnEnrollment = enr
				Next
			End If

			Return returnEnrollment
		End Function
        ''' <summary>
        ''' Makes the same selection as Load, but reads the rows through existingTransaction.
        ''' </summary>
        Public Shared Function OWLLoad(childSchoolId As Integer, targetDate As DateTime, Optional ByRef existingTransaction As SqlTransaction = Nothing) As Enrollment
			Dim returnEnrollment As Enrollment = Nothing
			Dim collection As Collections.EnrollmentCollection = Collections.EnrollmentCollection.LoadOWLByChildSchoolID(childSchoolId, existingTransaction)

			If (collection IsNot Nothing AndAlso collection.Count > 0) Then
				For Each enr As Enrollment In collection
					If enr.StartDate.Date > targetDate.Date Then
						Exit For
					End If

					returnEnrollment = enr
				Next
			End If

			Return returnEnrollment
		End Function
		''' <summary>
		''' If the existing db record is open ended, we need to close it and insert new open ended record
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Function SaveBatchItem() As Boolean
			Dim returnValue As Boolean = False

			' The lookup uses this item's own start date as the target, so an existing record that
			' starts on the same day counts as the one in force.
			Dim existingRecord As Enrollment = Load(Me.ChildSchoolId, Me.StartDate)

			If (existingRecord Is Nothing) Then
				Me.Save()
				Return True
			End If

			' If the status is unchanged, or the record found is already closed, nothing is saved
			' and the method returns False.
			If (existingRecord.EnrollmentStatusTId <> Me.EnrollmentStatusTId AndAlso _
				existingRecord.EndDate.Date = Constants.MAX_DATE) Then
				existingRecord.BeginEdit()
				' Closes the old record one minute before midnight of the new start. A new start
				' at midnight on some day gives the old record an end of 23:59 on the previous
				' day.
				existingRecord.EndDate = Me.StartDate.Date.AddMinutes(-1)
				existingRecord.EndEdit()

				Me.BeginEdit()
				'StartDate should always be the first day of at least some month.
				Me.EndDate = Me.EndDate.Date.AddDays(1).AddMinutes(-1)
				Me.EndEdit()

				' Both saves are given the same transaction, which is committed once, after the
				' second save.
				Using dal As New SqlDataAccessLayer()
					dal.CreateConnection(DatabaseHelper.ConnectionString, Nothing)
					dal.BeginTransaction()

					If existingRecord.IsDirty Then
						existingRecord.Save(dal.Transaction)
					End If
					Me.Save(dal.Transaction)

					dal.CommitTransaction()
					Return True
				End Using
			End If

			Return returnValue
		End Function

        ''' <summary>
        ''' Runs the SaveBatchItem logic entirely on dal.Transaction, including the lookup, and
        ''' neither begins nor commits it; the caller owns that transaction and must commit it.
        ''' </summary>
        Public Function OWLSaveBatchItem(ByRef dal As SqlDataAccessLayer) As Boolean
			Dim returnValue As Boolean = False
			Dim existingRecord As Enrollment = OWLLoad(Me.ChildSchoolId, Me.StartDate, dal.Transaction)
			If (existingRecord Is Nothing) Then
				Me.Save(dal.Transaction)
				Return True
			ElseIf (existingRecord.EnrollmentStatusTId <> Me.EnrollmentStatusTId AndAlso _
				existingRecord.EndDate.Date = Constants.MAX_DATE) Then
				existingRecord.BeginEdit()
				existingRecord.EndDate = Me.StartDate.Date.AddMinutes(-1)
				existingRecord.EndEdit()
				Me.BeginEdit()
				'StartDate should always be the first day of at least some month.
				Me.EndDate = Me.EndDate.Date.AddDays(1).AddMinutes(-1)
				Me.EndEdit()
				If existingRecord.IsDirty Then
					existingRecord.Save(dal.Transaction)
				End If
				Me.Save(dal.Transaction)
				Return True
			End If
			Return returnValue
		End Function
#End Region


#Region " Protected Methods "
		''' <summary>
		''' Enrollments cannot be deleted through this class, and any delete request throws.
		''' </summary>
		Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlClient.SqlTransaction)
			Throw New NotSupportedException()
		End Sub


		Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlClient.SqlTransaction)
			Using dal As New SqlDataAccessLayer()
				dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
				dal.BeginTransaction()

				dal.CommandType = CommandType.StoredProcedure
				dal.CommandText = "AR_Enrollment_Insert"

				dal.AddParameter("@ChildSchoolId", Me.ChildSchoolId)
				dal.AddParameter("@StartDate", Me.StartDate)
				dal.AddParameter("@EndDate", Me.EndDate)
				dal.AddParameter("@EnrollmentStatusTId", Me.EnrollmentStatusTId)
				' The procedure's scalar result becomes the new id, and assigning it through the
				' property also clears the new flag.
				Me.EnrollmentId = dal.ExecuteScalarInt()
				dal.CommitTransaction()
			End Using
		End Sub

		Protected Overrides Sub InternalRead()
			Using dal As New SqlDataAccessLayer()
				dal.CreateConnection(DatabaseHelper.ConnectionString)

				dal.CommandType = CommandType.StoredProcedure
				dal.CommandText = "AR_Enrollment_Read"

				dal.AddParameter("@EnrollmentId", Me.EnrollmentId)
				Using table As DataTable = dal.ExecuteDataTable()
					' The fields are filled only when exactly one row comes back; with no rows or
					' several, the object keeps its current values.
					If table IsNot Nothing AndAlso table.Rows.Count = 1 Then
						Me.ChildSchoolId = DirectCast(table.Rows(0)("ChildSchoolID"), Integer)
						Me.StartDate = DirectCast(table.Rows(0)("startDate"), DateTime)
						Me.EndDate = DirectCast(table.Rows(0)("EndDate"), DateTime)
						Me.EnrollmentStatusTId = DirectCast(table.Rows(0)("EnrollmentStatusTId"), Integer)
					End If
				End Using
			End Using
		End Sub

		Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlClient.SqlTransaction)
			Dim loadedData As Enrollment = DirectCast(Me.LoadedData, Enrollment)

			Using dal As New SqlDataAccessLayer()
				dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
				dal.BeginTransaction()

				dal.CommandType = CommandType.StoredProcedure
				dal.CommandText = "AR_Enrollment_Update"

				dal.AddParameter("@EnrollmentId", Me.EnrollmentId)
				dal.AddParameter("@ChildSchoolId", Me.ChildSchoolId)
				dal.AddParameter("@StartDate", Me.StartDate)
				dal.AddParameter("@EndDate", Me.EndDate)
				dal.AddParameter("@EnrollmentStatusTId", Me.EnrollmentStatusTId)


				' The original values from LoadedData let the procedure match only an unchanged
				' row. Zero rows affected means the row was changed elsewhere, which is reported
				' as DBConcurrencyException before the commit.
				dal.AddParameter("@originalChildSchoolId", loadedData.ChildSchoolId)
				dal.AddParameter("@originalStartDate", loadedData.StartDate)
				dal.AddParameter("@originalEndDate", loadedData.EndDate)
				dal.AddParameter("@originalEnrollmentStatusTId", loadedData.EnrollmentStatusTId)
				If dal.ExecuteNonQuery() = 0 Then
					Throw New DBConcurrencyException()
				End If
				dal.CommitTransaction()
			End Using
		End Sub

		''' <summary>
		''' Nothing is a no-op, and a non-Enrollment throws InvalidCastException. Otherwise the
		''' persisted fields and the loaded snapshot are copied straight from obj, so no
		''' PropertyChanged events fire.
		''' </summary>
		Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)

			If obj Is Nothing Then Exit Sub

			If (Not TypeOf obj Is Enrollment) Then Throw New InvalidCastException()			
			Dim loc As Enrollment = DirectCast(obj, Enrollment)

			Me._enrollmentId = loc._enrollmentId
			Me._childSchoolId = loc._childSchoolId
			Me._startDate = loc._startDate
			Me._endDate = loc._endDate
			Me._enrollmentStatusTId = loc._enrollmentStatusTId

			Me.StoreLoadedData(loc._originallyLoadedData)
		End Sub

		Public Overrides Function Equals(ByVal obj As Object) As Boolean
			If (obj Is Nothing) Then Return False
			' Passing a non-Enrollment returns False. Only the five persisted
			' fields are compared.
			If (Not TypeOf obj Is Enrollment) Then Return False
			Dim target As Enrollment = DirectCast(obj, Enrollment)

			Return (Me.EnrollmentId = target.EnrollmentId _
					AndAlso Me.ChildSchoolId = target.ChildSchoolId _
					AndAlso Me.StartDate = target.StartDate _
					AndAlso Me.EndDate = target.EndDate _
					AndAlso Me.EnrollmentStatusTId = target.EnrollmentStatusTId)
		End Function

#End Region

#Region " Properties "
		Public Overrides Property PrimaryKey As Integer
			Get
				Return Me.EnrollmentId
			End Get
			Set(value As Integer)
				Me.EnrollmentId = value
			End Set
		End Property

		Public Property EnrollmentId As Integer
			Get
				Return _enrollmentId
			End Get
			Set(value As Integer)
				' Only a real change notifies and clears the new flag. Assigning a new id
				' therefore marks the object as stored, while reassigning the same id does
				' nothing.
				If Not value.Equals(_enrollmentId) Then
					_enrollmentId = value
					Me.NotifyPropertyChanged("EnrollmentId")
					Me.SetNewFlag(False)
				End If
			End Set
		End Property

		Public Property ChildSchoolId As Integer
			Get
				Return _childSchoolId
			End Get
			Set(value As Integer)
				If Not value.Equals(_childSchoolId) Then
					_childSchoolId = value
					Me.NotifyPropertyChanged("ChildSchoolId")
				End If
			End Set
		End Property
		Public Property StartDate As DateTime
			Get
				Return _startDate
			End Get
			Set(value As DateTime)
				If Not value.Equals(_startDate) Then
					_startDate = value
					Me.NotifyPropertyChanged("StartDate")
				End If
			End Set
		End Property
		Public Property EndDate As DateTime
			Get
				Return _endDate
			End Get
			Set(value As DateTime)
				If Not value.Equals(_endDate) Then
					_endDate = value
					Me.NotifyPropertyChanged("EndDate")
				End If
			End Set
		End Property
		Public Property EnrollmentStatusTId As Integer
			Get
				Return _enrollmentStatusTId
			End Get
			Set(value As Integer)
				If Not value.Equals(_enrollmentStatusTId) Then
					_enrollmentStatusTId = value
					Me.NotifyPropertyChanged("EnrollmentStatusTId")
				End If
			End Set
		End Property

		Public ReadOnly Property ChildName As String
			Get
				Return Me._childName
			End Get
		End Property
		''' <summary>
		''' Apply is kept in memory only; no persistence method and no Equals comparison reads it.
		''' </summary>
		Public Property Apply As Boolean
			Get
				Return Me._apply
			End Get
			Set(value As Boolean)
				If Not value.Equals(Me._apply) Then
					Me._apply = value
					Me.NotifyPropertyChanged("Apply")
				End If
			End Set
		End Property

#End Region

	End Class

End Namespace
