' Builds lists of Enrollment objects for one child-school id by running a stored procedure and
' copying each result row into a new Enrollment. Each loader opens its own data-access object and
' fills a DataTable. It returns a collection that is empty, not Nothing, when no table or no rows
' come back. The two ChildSchoolID loaders run the same procedure; they differ only in whether the
' connection is created on a caller's transaction.
Imports System.Data.SqlClient
Imports Zalnevel.ExtrasAttribute
Imports TelmeTia.Support.Base.Generics
Imports TelmeTia.Support.AR

Namespace Support.AR.Collections

	Public NotInheritable Class EnrollmentCollection
		Inherits EditableCollection(Of Enrollment)

#Region " LoadByChildSchoolID "
		''' <summary>
		''' Enrollment.Load walks this result in the order it arrives, so the row order the
		''' procedure returns decides which enrollment Load picks.
		''' </summary>
		Public Shared Function LoadByChildSchoolID(childSchoolId As Integer) As EnrollmentCollection
			Dim returnObject As New EnrollmentCollection()

			Using Dal As New SqlDataAccessLayer()
				Dal.CreateConnection(DatabaseHelper.ConnectionString)

				Dal.CommandType = CommandType.StoredProcedure
				Dal.CommandText = "AR_Enrollment_LoadAllByChildSchoolID"
				Dal.AddParameter("@ChildSchoolId", childSchoolId)

				Using table As DataTable = Dal.ExecuteDataTable()
					If table IsNot Nothing Then
						For i As Integer = 0 To table.Rows.Count - 1
							Dim item As New Enrollment()
							' DirectCast throws InvalidCastException on a database NULL, so each
							' of these five columns must be non-null in every row. Setting
							' EnrollmentId through its property also clears the item's new flag.
							item.EnrollmentId = DirectCast(table.Rows(i)("EnrollmentId"), Integer)
							item.ChildSchoolId = DirectCast(table.Rows(i)("ChildSchoolId"), Integer)
							item.StartDate = DirectCast(table.Rows(i)("StartDate"), DateTime)
							item.EndDate = DirectCast(table.Rows(i)("EndDate"), DateTime)
							item.EnrollmentStatusTId = DirectCast(table.Rows(i)("EnrollmentStatusTID"), Integer)

							returnObject.Add(item)
						Next
					End If
				End Using
			End Using

			Return returnObject
		End Function
        ''' <summary>
        ''' Enrollment.OWLLoad uses this loader so that the read goes through existingTransaction,
        ''' inside the caller's unit of work, instead of on a separate connection.
        ''' </summary>
        Public Shared Function LoadOWLByChildSchoolID(childSchoolId As Integer, Optional ByRef existingTransaction As SqlTransaction = Nothing) As EnrollmentCollection
			Dim returnObject As New EnrollmentCollection()

			Using Dal As New SqlDataAccessLayer()
				Dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

				Dal.CommandType = CommandType.StoredProcedure
				Dal.CommandText = "AR_Enrollment_LoadAllByChildSchoolID"
				Dal.AddParameter("@ChildSchoolId", childSchoolId)

				Using table As DataTable = Dal.ExecuteDataTable()
					If table IsNot Nothing Then
						For i As Integer = 0 To table.Rows.Count - 1
							Dim item As New Enrollment()
							item.EnrollmentId = DirectCast(table.Rows(i)("EnrollmentId"), Integer)
							item.ChildSchoolId = DirectCast(table.Rows(i)("ChildSchoolId"), Integer)
							item.StartDate = DirectCast(table.Rows(i)("StartDate"), DateTime)
							item.EndDate = DirectCast(table.Rows(i)("EndDate"), DateTime)
							item.EnrollmentStatusTId = DirectCast(table.Rows(i)("EnrollmentStatusTID"), Integer)

							returnObject.Add(item)
						Next
					End If
				End Using
			End Using

			Return returnObject
		End Function
#End Region

#Region "LoadByChildSchoolID_EnrollDateDESC"
		''' <summary>
		''' Uses the same row mapping as the loaders above but a different procedure, and the
		''' collection keeps whatever row order that procedure returns.
		''' </summary>
		Public Shared Function LoadByChildSchoolID_EnrollDateDESC(childSchoolId As Integer) As EnrollmentCollection
			Dim returnObject As New EnrollmentCollection()

			Using Dal As New SqlDataAccessLayer()
				Dal.CreateConnection(DatabaseHelper.ConnectionString)

				Dal.CommandType = CommandType.StoredProcedure
				Dal.CommandText = "AR_Enrollment_LoadByChildSchoolID_EnrollDateDESC"
				Dal.AddParameter("@ChildSchoolId", childSchoolId)

				Using table As DataTable = Dal.ExecuteDataTable()
					If table IsNot Nothing Then
						For i As Integer = 0 To table.Rows.Count - 1
							Dim item As New Enrollment()
							item.EnrollmentId = DirectCast(table.Rows(i)("EnrollmentId"), Integer)
							item.ChildSchoolId = DirectCast(table.Rows(i)("ChildSchoolId"), Integer)
							item.StartDate = DirectCast(table.Rows(i)("StartDate"), DateTime)
							item.EndDate = DirectCast(table.Rows(i)("EndDate"), DateTime)
							item.EnrollmentStatusTId = DirectCast(table.Rows(i)("EnrollmentStatusTID"), Integer)
							returnObject.Add(item)
						Next
					End If
				End Using
			End Using

			Return returnObject
		End Function
#End Region


	End Class

End Namespace
