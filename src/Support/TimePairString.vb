' Holds two time strings as an immutable pair; IsClosed is true only when both equal "-1", so a
' pair like ("-1", "09:00") is not closed.
Imports TelmeTia.Support

Namespace Support

	Public Structure TimePairString
		Private ReadOnly _time1 As String, _time2 As String

		Sub New(t1 As String, t2 As String)
			_time1 = t1
			_time2 = t2
		End Sub

		Public ReadOnly Property Time1 As String
			Get
				Return _time1
			End Get
		End Property

		Public ReadOnly Property Time2 As String
			Get
				Return _time2
			End Get
		End Property

		Public ReadOnly Property IsClosed As Boolean
			Get
				Return _time1 = "-1" AndAlso _time2 = "-1"
			End Get
		End Property

	End Structure

End Namespace
