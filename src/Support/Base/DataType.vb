Imports System.ComponentModel
Imports System.Data.SqlClient

Namespace Support.Base
	''' <summary>
	''' The base of every data object: the new and dirty flags, change notification and the copy of
	''' the values as last loaded or saved. Dirty means "differs from the loaded copy" (through the
	''' subclass's Equals), so editing a value back makes the object clean again. A new object has
	''' no loaded copy and turns dirty on any change.
	''' </summary>
	Public MustInherit Class DataType
		Implements INotifyPropertyChanged
		Implements ICloneable

#Region " Private Variables and Attributes "

		Private _isNew As Boolean = True
		Private _isDirty As Boolean = False
		''' <summary>
		''' A clone of the object as last loaded or saved (see StoreLoadedData), or Nothing. A
		''' stored copy points at itself, so restoring from it keeps it as the loaded copy.
		''' </summary>
		Protected _originallyLoadedData As Object

#End Region

#Region " Events "

		''' <summary>
		''' Raised only when IsDirty actually flips.
		''' </summary>
		Public Event DirtyChanged(ByVal isDirty As Boolean)

		Public Event PropertyChanged As PropertyChangedEventHandler _
		  Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region " Abstract Members "

		''' <summary>
		''' The SQL primary key of the object.
		''' </summary>
		Public MustOverride Property PrimaryKey() As Integer

		Public MustOverride Sub Load()

		Public MustOverride Sub Save(Optional ByVal existingTransaction As SqlTransaction = Nothing)

		Public MustOverride Sub Delete(Optional ByVal existingTransaction As SqlTransaction = Nothing)

		''' <summary>
		''' Copies the values of obj (a clone of the same type) back into this object.
		''' </summary>
		Protected MustOverride Sub RestoreOriginalValues(ByVal obj As Object)

#End Region

#Region " Public Properties and Methods "

		<[ReadOnly](True)>
		Public ReadOnly Property IsNew() As Boolean
			Get
				Return _isNew
			End Get
		End Property

		<[ReadOnly](True)>
		Public ReadOnly Property IsDirty() As Boolean
			Get
				Return _isDirty
			End Get
		End Property

		''' <summary>
		''' The values as last loaded or saved, or Nothing when the object was never loaded.
		''' </summary>
		Protected ReadOnly Property LoadedData() As Object
			Get
				Return _originallyLoadedData
			End Get
		End Property

		''' <summary>
		''' True when a child collection holds unsaved changes; such changes also make the object
		''' dirty and are saved through InternalUpdate.
		''' </summary>
		Protected Overridable ReadOnly Property AreChildCollectionsDirty() As Boolean
			Get
				Return False
			End Get
		End Property

		''' <summary>
		''' A shallow copy without event subscribers and outside any edit.
		''' </summary>
		Public Overridable Function Clone() As Object Implements ICloneable.Clone
			Dim copy As DataType = DirectCast(MemberwiseClone(), DataType)
			copy.PropertyChangedEvent = Nothing
			copy.DirtyChangedEvent = Nothing
			copy.ClearEditState()
			Return copy
		End Function

		''' <summary>
		''' Puts the loaded values back and clears the dirty flag. Without loaded values only the
		''' flag is cleared.
		''' </summary>
		Public Sub RevertToLoadedData()
			If _originallyLoadedData IsNot Nothing Then RestoreOriginalValues(_originallyLoadedData)
			SetDirty(False)
		End Sub

#End Region

#Region " Loaded Data "

		''' <summary>
		''' Takes the current values as the loaded state and marks the object clean.
		''' </summary>
		Friend Sub StoreLoadedData()
			Dim copy As DataType = DirectCast(Clone(), DataType)
			copy._originallyLoadedData = copy
			_originallyLoadedData = copy
			SetDirty(False)
		End Sub

		''' <summary>
		''' Replaces the loaded state with data (used when values are restored from a copy).
		''' </summary>
		Friend Sub StoreLoadedData(ByVal data As Object)
			_originallyLoadedData = data
		End Sub

#End Region

#Region " Flags and Change Detection "

		''' <summary>
		''' Marks the object as new (saved by insert) or existing. An existing object that has no
		''' loaded values has just been filled by a loader, so it is clean.
		''' </summary>
		Protected Sub SetNewFlag(ByVal isNew As Boolean)
			_isNew = isNew
			If Not isNew AndAlso _originallyLoadedData Is Nothing Then SetDirty(AreChildCollectionsDirty)
		End Sub

		''' <summary>
		''' Changes the dirty flag and raises DirtyChanged and PropertyChanged("IsDirty") when it flips.
		''' </summary>
		Protected Sub SetDirty(ByVal isDirty As Boolean)
			If isDirty <> _isDirty Then
				_isDirty = isDirty
				RaiseEvent DirtyChanged(isDirty)
				RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsDirty"))
			End If
		End Sub

		''' <summary>
		''' Re-evaluates the dirty flag after a change. A new object is dirty once anything changes;
		''' an existing one is dirty when it differs from its loaded values. An existing object
		''' without loaded values (filled by a loader, outside an edit) keeps its flag.
		''' </summary>
		Protected Sub CheckDirty(ByVal valueChanged As Boolean)
			Dim dirty As Boolean = _isDirty
			If _isNew Then
				dirty = dirty OrElse valueChanged
			ElseIf _originallyLoadedData IsNot Nothing Then
				Try
					dirty = Not Me.Equals(_originallyLoadedData)
				Catch ex As Exception
					dirty = True
				End Try
			End If
			SetDirty(dirty OrElse AreChildCollectionsDirty)
		End Sub

		''' <summary>
		''' Updates the dirty flag, then raises PropertyChanged for the property.
		''' </summary>
		Protected Sub NotifyPropertyChanged(ByVal propertyName As String)
			CheckDirty(True)
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub

		''' <summary>
		''' Overridden by EditableDataType to drop its edit state from clones.
		''' </summary>
		Protected Overridable Sub ClearEditState()
		End Sub

#End Region

	End Class
End Namespace
