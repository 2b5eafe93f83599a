' Binds the shared LogTableBase behaviour to account entries. It supplies the key column name,
' AccountId as the target id column, and the names of the read, insert, update and delete stored
' procedures.
Option Explicit On 
Option Strict On

Imports System.Data.SqlClient
Imports TelmeTia.Support.Base

Namespace Support.AR

	Public NotInheritable Class LogTableAccount
		Inherits LogTableBase

		Friend Overrides ReadOnly Property PrimaryKeyFieldName As String
			Get
				Return "LogTableAccountId"
			End Get
		End Property
		''' <summary>
		''' This is the column that links each log row to its account.
		''' </summary>
		Friend Overrides ReadOnly Property TargetIdFieldName As String
			Get
				Return "AccountId"
			End Get
		End Property
		Protected Overrides ReadOnly Property DeleteStoredProcedureName As String
			Get
				Return "AR_LogTableAccount_Delete"
			End Get
		End Property
		Protected Overrides ReadOnly Property InsertStoredProcedureName As String
			Get
				Return "AR_LogTableAccount_Insert"
			End Get
		End Property
		Protected Overrides ReadOnly Property ReadStoredProcedureName As String
			Get
				Return "AR_LogTableAccount_Read"
			End Get
		End Property
		Protected Overrides ReadOnly Property UpdateStoredProcedureName As String
			Get
				Return "AR_LogTableAccount_Update"
			End Get
		End Property
	End Class

End Namespace
