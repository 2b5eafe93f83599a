' Holds the payors linked to one account as a bindable list. It loads them from a stored procedure
' reader and writes back only the account-payor relationships that report changes. Only
' PayorRelationship is checked by IsDirty and saved by Save.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports Zalnevel.ExtrasAttribute
Imports TelmeTia.Support.AR

Namespace Support.AR.Collections

	Public NotInheritable Class PayorCollection
		Inherits BindingList(Of Payor)

#Region "Public Methods"
		Public ReadOnly Property IsDirty As Boolean
			Get
				' Iterates under a lock on the inner list and returns True at the first dirty
				' relationship, so other payor fields never count.
				SyncLock (Items)
					For Each item As Payor In Items
						If item.PayorRelationship.IsDirty Then
							Return True
						End If
					Next
				End SyncLock

				Return False
			End Get
		End Property
#End Region

#Region "Friend Methods"
		Friend Sub Save(existingTransaction As SqlClient.SqlTransaction)
			Using dal As New SqlDataAccessLayer()
				dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
				dal.BeginTransaction()
				SyncLock (Items)
					For Each item As Payor In Items
						If item.PayorRelationship.IsDirty Then
							item.PayorRelationship.Save(existingTransaction)
						End If
					Next
				End SyncLock
				dal.CommitTransaction()
			End Using
		End Sub

		Friend Shared Function Load(accountId As Integer) As PayorCollection
			Dim returnObject As New PayorCollection()

			Using dal As New SqlDataAccessLayer()
				dal.CreateConnection(DatabaseHelper.ConnectionString)
				dal.CommandType = CommandType.StoredProcedure
				dal.CommandText = "AR_Account_LoadPayors"
				dal.AddParameter("@AccountID", accountId)
				Using dr As SqlClient.SqlDataReader = dal.ExecuteReader()
					While dr.Read()
						Dim payorRel As New AccountPayorRel()
						' Columns are read by position: relationship id, person id, sort order,
						' then first, middle and last name, photo, birth date, email and
						' identification number. GetInt32 and GetString throw on NULL, and the
						' Payor constructor throws on an empty first or last name.
						payorRel.AccountPayorRelId = dr.GetInt32(0)
						payorRel.AccountId = accountId
						payorRel.PersonId = dr.GetInt32(1)
						payorRel.SortOrder = dr.GetInt32(2)
						Dim item As New Payor(payorRel, dr.GetString(3), dr.GetString(4).Trim(), dr.GetString(5), DatabaseHelper.ReadBytes(dr, 6), dr.GetDateTime(7), dr.GetString(8), dr.GetString(9))
						returnObject.Add(item)
					End While
				End Using
			End Using

			Return returnObject
		End Function
#End Region

    End Class

End Namespace
