Imports System.ComponentModel
Imports TelmeTia.Support.DataAccessLayer
Namespace Support.Base.Generics
	'/ <summary>
	'/ The base class for other non-editable generic collection classes
	'/ </summary>
	Public MustInherit Class Collection(Of T As DataType)
		Inherits BindingList(Of T)
		Implements ICloneable
		Implements INotifyPropertyChanged

#Region " Private Variables and Attributes "

		''' <summary>
		''' One shared Reset argument with index -1. CancelNew raises it so bound controls reload
		''' the whole list, and the ListChanged handler ignores Reset, so raising it never changes
		''' the dirty flag.
		''' </summary>
		Protected resetEvent As ListChangedEventArgs = New ListChangedEventArgs(ListChangedType.Reset, -1)
		''' <summary>
		''' Changed only through SetDirty, which raises PropertyChanged for "IsDirty" only when the
		''' value actually flips.
		''' </summary>
		Private m_isDirty As Boolean = False

#End Region

#Region " Public Properties and Methods "

		''' <summary>
		''' Creates a new instance of the <see cref="Collection(Of T)"/> object.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub 'New

		''' <summary>
		''' Creates a new instance of the <see cref="Collection(Of T)"/> object.
		''' </summary>
		''' <param name="list"></param>
		Public Sub New(ByVal list As List(Of T))
			MyBase.New(list)
		End Sub 'New

		''' <summary>
		''' Force a set dirty
		''' </summary>
		''' <param name="itemObj"></param>
		Public Overloads Sub Add(ByVal itemObj As T)
			MyBase.Add(itemObj)
			' Only a dirty item raises the flag here. Adding a clean item leaves the flag as it
			' was, even if that item is new.
			If (itemObj.IsDirty) Then SetDirty(True)
		End Sub

		''' <summary>
		''' This is a generic collection .  We always want to support searching
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		Protected NotOverridable Overrides ReadOnly Property SupportsSearchingCore() As Boolean
			Get
				Return True
			End Get
		End Property

		''' <summary>
		''' This is a generic collection override to support searching of simple types
		''' </summary>
		''' <param name="prop"></param>
		''' <param name="key"></param>
		''' <returns></returns>
		Protected NotOverridable Overrides Function FindCore(ByVal prop As PropertyDescriptor, ByVal key As Object) As Integer
			' Linear scan that returns the first match. Object.Equals lets a Nothing key match a
			' property whose value is Nothing.
			For index = 0 To Me.Count - 1
				Dim item As T = MyBase.Item(index)
				If Object.Equals(prop.GetValue(item), key) Then
					Return index
				End If
			Next
			Return -1
		End Function

		''' <summary>
		''' This function finds an item that matches a SQL primary key/identifier
		''' </summary>
		''' <param name="primaryKeyId"></param>
		''' <returns></returns>
		Public Function FindItemByPrimaryKey(ByVal primaryKeyId As Int32) As T
			Dim foundIndex = FindIndexByPrimaryKey(primaryKeyId)
			If foundIndex = -1 Then
				Return Nothing
			Else
				Return MyBase.Item(foundIndex)
			End If
		End Function

		''' <summary>
		''' This function finds an item that matches a SQL primary key/identifier
		''' </summary>
		''' <param name="primaryKeyId"></param>
		''' <returns></returns>
		Public Function FindIndexByPrimaryKey(ByVal primaryKeyId As Int32) As Integer
			' First item with this key wins, and -1 means no match. FindItemByPrimaryKey turns -1
			' into Nothing.
			SyncLock Me.Items
				For index = 0 To Me.Items.Count - 1
					If Me.Items(index).PrimaryKey = primaryKeyId Then
						Return index
					End If
				Next
			End SyncLock
			Return -1
		End Function

		''' <summary>
		''' Cancel the new object at the index position requested
		''' </summary>
		''' <param name="itemIndex"></param>
		Public NotOverridable Overrides Sub CancelNew(ByVal itemIndex As Integer)
			MyBase.CancelNew(itemIndex)

			' Check to make sure the cancelled item wasn't the last item that was
			' keeping the collection from being flagged as clean
			SetDirty(ForceDirtyCheck())
			' Bound controls rebuild from the Reset. The ListChanged handler skips Reset, so the
			' flag set just above stands.
			MyBase.OnListChanged(resetEvent)
		End Sub

		''' <summary>
		''' Checks the current value of m_isDirty against the passed in value
		''' and updates m_isDirty AND raises a PropertyChanged event if these values
		''' are different.
		''' </summary>
		''' <param name="dirtyFlag">The new value of m_isDirty</param>
		Protected Sub SetDirty(ByVal dirtyFlag As Boolean)
			' Skipping equal values means many items reporting dirty in a row raise a single
			' PropertyChanged.
			If dirtyFlag <> m_isDirty Then
				m_isDirty = dirtyFlag
				NotifyPropertyChanged("IsDirty")
			End If
		End Sub

		''' <summary>
		''' Check the items for the dirty flag
		''' </summary>
		Protected Function ForceDirtyCheck() As Boolean
			' New items count as changes even when not dirty. This scans every item, so it is used
			' only when the flag may have to drop.
			SyncLock Me.Items
				For Each item As T In Me.Items
					If item.IsDirty OrElse item.IsNew Then
						Return True
					End If
				Next
				Return False
			End SyncLock
		End Function

		''' <summary>
		''' Reports the dirty status of the collection
		''' </summary>
		<[ReadOnly](True)> _
		Public ReadOnly Property IsDirty() As Boolean
			Get
				Return m_isDirty
			End Get
		End Property

		''' <summary>
		''' Returns a list of items in the collection that have been modified
		''' and are flagged as IsDirty = true
		''' </summary>
		''' <returns></returns>
		Protected Function GetChanges() As List(Of T)
			' Returns a separate list, so callers can remove entries from Items while looping over
			' it.
			Dim changeList As New List(Of T)
			SyncLock Me.Items
				For Each item As T In Me.Items
					If item.IsDirty OrElse item.IsNew Then
						changeList.Add(item)
					End If
				Next
			End SyncLock
			Return changeList
		End Function

		''' <summary>
		''' Used to reset the data in the collection
		''' </summary>
		Public Overridable Sub CancelChanges()

			' Remove all items flagged as New = true
			Dim changeList = Me.GetChanges
			SyncLock changeList
				For Each item As T In changeList
					If item.IsNew Then
						' The loop runs over the snapshot from GetChanges, so removing from the
						' inner list does not disturb it. Removing from Items raises no
						' ListChanged event.
						MyBase.Items.RemoveAt(MyBase.Items.IndexOf(item))
					End If
				Next
			End SyncLock

			SetDirty(False)
		End Sub

		''' <summary>
		''' Deletes the full list
		''' </summary>
		Public Overridable Sub Delete()
			Me.Delete(Nothing)
		End Sub

		''' <summary>
		''' Delete the complete list of items
		''' </summary>
		Public Overridable Sub Delete(ByVal existingTransaction As SqlClient.SqlTransaction)

			' clone list at item level & delete item by item
			SyncLock Me.Items
				' Every item delete shares one transaction, which is the caller's when one is
				' passed. If an item throws, CommitTransaction is not reached and the list keeps
				' its items.
				Using adoHelper = New SqlDataAccessLayer
					With adoHelper
						.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

						.BeginTransaction()

						For Each item As T In Me.Items
							item.Delete(.Transaction)
						Next

						.CommitTransaction()
					End With
				End Using
			End SyncLock

			' Strip this item from the collection
			MyBase.Items.Clear()
			' Clearing the inner Items raises no ListChanged event, so the flag has to be reset by
			' hand.
			SetDirty(False)
			MyBase.OnListChanged(resetEvent)

		End Sub

#End Region
#Region " ICloneable "
		''' <summary>
		''' Duplicate the object
		''' </summary>
		''' <returns></returns>
		Public Overridable Function Clone() As Object _
		  Implements ICloneable.Clone
			' Shallow copy: the clone shares the same inner item list and the same item objects.
			Return MemberwiseClone()
		End Function
#End Region

#Region " Batch Operations "

		''' <summary>
		''' Save only the rows that are dirtied AND flagged as an update
		''' </summary>
		Public Sub SaveChanges()
			SaveChanges(Nothing)
		End Sub

		''' <summary>
		''' Save only the rows that are dirtied AND flagged as an update
		''' </summary>
		Public Sub SaveChanges(ByVal existingTransaction As SqlClient.SqlTransaction)

			' clone list at item level & save item by item
			Dim changeList = GetChanges()
			SyncLock changeList
				' Only new or dirty items are saved, all in one transaction. If a save throws, the
				' commit and the flag reset below are skipped.
				Using adoHelper = New SqlDataAccessLayer
					With adoHelper
						.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

						.BeginTransaction()

						For Each item As T In changeList
							item.Save(.Transaction)
						Next

						.CommitTransaction()
					End With
				End Using
			End SyncLock

			SetDirty(False)

		End Sub

#End Region

#Region " Change Detection "

		''' <summary>
		''' Catches the ListChanged events for the collection and sets the serialization format accordingly
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		Protected Sub GenericBaseCollection_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles Me.ListChanged

			' ItemAdded is not handled here because Add and AddNewCore set the flag themselves.
			Select Case e.ListChangedType
				Case ListChangedType.Reset
					' Don't respond to reset operations
				Case ListChangedType.ItemChanged
					' Reponse if items change (NOTE: this includes items flagged as New/SubActions
					If (Not e.PropertyDescriptor Is Nothing) AndAlso e.PropertyDescriptor.Name = "IsDirty" Then
						' A dirty item can raise the flag directly. A clean one needs a full scan,
						' since other items may still be dirty.
						If Me.Items(e.NewIndex).IsDirty Then
							SetDirty(True)
						Else
							SetDirty(Me.ForceDirtyCheck)
						End If
					End If
				Case ListChangedType.ItemDeleted
					SetDirty(Me.ForceDirtyCheck)
			End Select

		End Sub

#End Region

#Region " INotifyPropertyChanged "
		Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) _
		  Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

		''' <summary>
		''' Raises the PropertyChanged event for the specified property
		''' </summary>
		''' <param name="propertyName"></param>
		''' <remarks></remarks>
		Protected Sub NotifyPropertyChanged(ByVal propertyName As String)
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub
#End Region

	End Class
End Namespace
