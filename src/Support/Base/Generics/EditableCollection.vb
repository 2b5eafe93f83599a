Namespace Support.Base.Generics
	''' <summary>
	''' Items also report through DirtyChanged, so an edit inside any item updates the collection
	''' flag without depending on ListChanged.
	''' </summary>
	Public MustInherit Class EditableCollection(Of T As EditableDataType)
		Inherits Collection(Of T)

		''' <summary>
		''' Creates a new instance of the <see cref="EditableCollection(Of T)"/> object.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub 'New

		''' <summary>
		''' Creates a new instance of the <see cref="EditableCollection(Of T)"/> object.
		''' </summary>
		''' <param name="list"></param>
		Public Sub New(ByVal list As List(Of T))
			MyBase.New(list)

			' When rehydrating editable objects, check for dirty status and attach child events
			Dim itemIsDirty As Boolean = False
			' Every loaded item gets the handler. If any item already arrives dirty, the
			' collection starts dirty.
			For Each item As T In list
				' Check for dirty status (only applicable for object fetch, reset)
				If Not itemIsDirty AndAlso item.IsDirty Then
					itemIsDirty = True
				End If
				' Attach the child event handler
				AddHandler item.DirtyChanged, AddressOf HandleItemDirtyChanged
			Next

			' Force a dirty here is child items are dirty during fetch or in a reset state 
			If itemIsDirty Then SetDirty(True)
		End Sub 'New

		''' <summary>
		''' This override handles the registration for editable arrays
		''' </summary>
		''' <param name="itemObj"></param>
		Public Overloads Sub Add(ByVal itemObj As T)
			AddHandler itemObj.DirtyChanged, AddressOf HandleItemDirtyChanged
			MyBase.Add(itemObj)
		End Sub

		''' <summary>
		''' This override handles the registration for editable arrays
		''' </summary>
		Protected Overrides Function AddNewCore() As Object
			' We cannot recreate the item with a call to new.
			Dim newItem As Object = MyBase.AddNewCore()
			' Rows created by AddNew get the handler and mark the collection dirty at once, so an
			' unsaved new row counts as a change before any edit.
			AddHandler CType(newItem, T).DirtyChanged, AddressOf HandleItemDirtyChanged
			SetDirty(True)
			Return newItem
		End Function

		''' <summary>
		''' Used to reset the data in the collection
		''' </summary>
		Public NotOverridable Overrides Sub CancelChanges()

			Dim changeList = GetChanges()
			SyncLock changeList
				For Each item As T In changeList
					If item.IsNew Then
						' The handler is detached before removal so the dropped item can no longer
						' move the flag. Existing items are reverted to their loaded data instead.
						RemoveHandler item.DirtyChanged, AddressOf HandleItemDirtyChanged
						MyBase.Items.RemoveAt(MyBase.Items.IndexOf(item))
					Else
						item.RevertToLoadedData()
					End If
				Next
			End SyncLock

			MyBase.ResetBindings()

			SetDirty(False)

		End Sub


#Region " Change Detection "

		Private Sub HandleItemDirtyChanged(ByVal isDirtyFlag As Boolean)
			' Going dirty needs no scan. Going clean scans all items, since another may still be
			' dirty.
			If isDirtyFlag <> MyBase.IsDirty Then
				If Not isDirtyFlag Then
					'We only want expensive dirty checking if the object has been edited to be clean.
					isDirtyFlag = MyBase.ForceDirtyCheck()
				End If
				MyBase.SetDirty(isDirtyFlag)
			End If
		End Sub

#End Region

	End Class
End Namespace
