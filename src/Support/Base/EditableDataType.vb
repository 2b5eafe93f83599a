Imports System.ComponentModel
Imports System.Data.SqlClient

Namespace Support.Base
	''' <summary>
	''' A data object that reads and writes itself through the Internal* methods of its subclass,
	''' and supports IEditableObject for forms and grids. A transaction argument may be Nothing; the
	''' subclass then runs in its own transaction.
	''' </summary>
	Public MustInherit Class EditableDataType
		Inherits DataType
		Implements IEditableObject

#Region " Private Variables and Attributes "

		Private _isInEdit As Boolean = False
		''' <summary>
		''' A clone taken by BeginEdit; CancelEdit restores it.
		''' </summary>
		Private _editCopy As Object
		Private _wasDirtyBeforeEdit As Boolean

#End Region

#Region " Persistence Methods of the Subclass "

		Protected MustOverride Sub InternalRead()

		Protected MustOverride Sub InternalInsert(ByVal existingTransaction As SqlTransaction)

		Protected MustOverride Sub InternalUpdate(ByVal existingTransaction As SqlTransaction)

		Protected MustOverride Sub InternalDelete(ByVal existingTransaction As SqlTransaction)

#End Region

#Region " Public Properties and Methods "

		<[ReadOnly](True)>
		Public ReadOnly Property IsInEdit() As Boolean
			Get
				Return _isInEdit
			End Get
		End Property

		''' <summary>
		''' Reads the object by its key, then takes the values read as the loaded, clean state.
		''' </summary>
		Public Overrides Sub Load()
			InternalRead()
			SetNewFlag(False)
			StoreLoadedData()
		End Sub

		''' <summary>
		''' Inserts a new object, or updates a changed one (also when only a child collection
		''' changed); an unchanged object is left alone. Afterwards the object is existing and clean.
		''' </summary>
		Public Overrides Sub Save(Optional ByVal existingTransaction As SqlTransaction = Nothing)
			If IsNew Then
				InternalInsert(existingTransaction)
			ElseIf IsDirty OrElse AreChildCollectionsDirty Then
				InternalUpdate(existingTransaction)
			Else
				Return
			End If
			SetNewFlag(False)
			StoreLoadedData()
		End Sub

		Public Overrides Sub Delete(Optional ByVal existingTransaction As SqlTransaction = Nothing)
			InternalDelete(existingTransaction)
		End Sub

#End Region

#Region " IEditableObject "

		''' <summary>
		''' Starts an edit (nested calls are ignored). An existing object that was filled by a loader
		''' takes its current values as the loaded state here, so the edit is measured against them.
		''' </summary>
		Public Sub BeginEdit() Implements IEditableObject.BeginEdit
			If _isInEdit Then Return
			If Not IsNew AndAlso _originallyLoadedData Is Nothing Then
				Dim wasDirty As Boolean = IsDirty
				StoreLoadedData()
				If wasDirty Then SetDirty(True)
			End If
			_wasDirtyBeforeEdit = IsDirty
			_editCopy = Clone()
			_isInEdit = True
		End Sub

		''' <summary>
		''' Keeps the changes made since BeginEdit.
		''' </summary>
		Public Sub EndEdit() Implements IEditableObject.EndEdit
			ClearEditState()
		End Sub

		''' <summary>
		''' Puts back the values and dirty flag of BeginEdit.
		''' </summary>
		Public Sub CancelEdit() Implements IEditableObject.CancelEdit
			If Not _isInEdit Then Return
			Dim copy As Object = _editCopy
			ClearEditState()
			RestoreOriginalValues(copy)
			SetDirty(_wasDirtyBeforeEdit)
		End Sub

		Protected Overrides Sub ClearEditState()
			_isInEdit = False
			_editCopy = Nothing
		End Sub

#End Region

#Region " Change Detection "

		''' <summary>
		''' Handler for the ListChanged events of child collections: a change there re-evaluates
		''' the dirty flag through AreChildCollectionsDirty.
		''' </summary>
		Protected Sub InternalCollection_ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
			If e.ListChangedType <> ListChangedType.Reset Then CheckDirty(False)
		End Sub

#End Region

	End Class
End Namespace
