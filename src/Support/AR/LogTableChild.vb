' Applies the same LogTableBase binding as the account log, but to child-school entries. It
' supplies its own key column, ChildSchoolId as the target column, and the AR_LogTableChild stored
' procedures.
Option Explicit On 
Option Strict On

Imports System.Data.SqlClient
Imports TelmeTia.Support.Base

Namespace Support.AR

	Public NotInheritable Class LogTableChild
		Inherits LogTableBase

		Friend Overrides ReadOnly Property PrimaryKeyFieldName As String
			Get
				Return "LogTableChildId"
			End Get
		End Property
		''' <summary>
		''' Log rows are tied to a child-school id, the same key that Enrollment records carry.
		''' </summary>
		Friend Overrides ReadOnly Property TargetIdFieldName As String
			Get
				Return "ChildSchoolId"
			End Get
		End Property
		Protected Overrides ReadOnly Property DeleteStoredProcedureName As String
			Get
				Return "AR_LogTableChild_Delete"
			End Get
		End Property
		Protected Overrides ReadOnly Property InsertStoredProcedureName As String
			Get
				Return "AR_LogTableChild_Insert"
			End Get
		End Property
		Protected Overrides ReadOnly Property ReadStoredProcedureName As String
			Get
				Return "AR_LogTableChild_Read"
			End Get
		End Property
		Protected Overrides ReadOnly Property UpdateStoredProcedureName As String
			Get
				Return "AR_LogTableChild_Update"
			End Get
		End Property
	End Class

End Namespace
