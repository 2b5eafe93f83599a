Imports TelmeTia.Support.Base.Generics

Namespace Support.Base.Collections
	''' <summary>
	''' The detail comments that belong to one log entry (LogTableBase.DetailRecordComment).
	''' </summary>
	Public NotInheritable Class LogTableDetailCommentCollection
		Inherits EditableCollection(Of LogTableComment)

		Public Sub New()
			MyBase.New()
		End Sub

	End Class
End Namespace
