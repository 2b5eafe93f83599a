Imports TelmeTia.Support.Base
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Base.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.ComponentModel

Namespace Support.UI
''' -----------------------------------------------------------------------------
''' Project	 : TelmeTia
''' Class	 : Support.UI.GridViewHelper
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' This class contains helper methods for working with DevExpress grids and grid
''' views in child care soft
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Public NotInheritable Class GridViewHelper

#Region " Members "

    ''' <summary>
    ''' Represents a method that takes in a parameter of type bool and returns void.
    ''' This is the signature of our "check all" handler method that that allows it to override our helper.
    ''' </summary>
    ''' <param name="checked">New checked value that we need to set for all rows</param>
    Public Delegate Sub MethodBooleanInvoker(ByVal [checked] As Boolean)

#End Region

#Region " Nested Types "

    ''' <summary>
    ''' This is a value type, so reading an entry from _gridHookCache yields a copy, and every
    ''' change must be written back into the dictionary or it is lost. There is one entry per form
    ''' Name, shared by every grid on that form.
    ''' </summary>
    Private Structure GridHelperHook

#Region " Members "

        ''' <summary>
        ''' Method that allows a caller to hook the SetGridDirty method of the main form so that changes to the grid
        ''' can be passed down to the form when data in grid rows is modified or changed
        ''' </summary>
        ''' <remarks>
        ''' When this variable is non-null, changes in the view will be passed
        ''' to the form to indicate that data is dirty and needs to be saved
        ''' </remarks>
        Friend SaveButtonDirtyEnablerDelegate As MethodInvoker

        ''' <summary>
        ''' Save button that corresponds to the save button to enable/disable
        ''' when data in the visual grid control is changed/updated and stored in the DataModel
        ''' </summary>
        ''' <remarks>
        ''' Save button must correspond to same form as the this.SaveButtonDirtyEnablerDelegate
        ''' points to
        ''' </remarks>
        Friend SaveButton As SimpleButton

#End Region

    End Structure

    ''' <summary>
    ''' This is also a value type, so changes made after reading an entry from _selectAllHookCache
    ''' take effect only once the copy is stored back. CheckEditBounds is filled in by header
    ''' painting, not by setup.
    ''' </summary>
    Private Structure SelectAllHelperHook

#Region " Members "

        ''' <summary>
        ''' Delegate variable that holds the same method as is defined in the grid control having the "check all" functionality built-in.
        ''' This is to allow the handler method to override the defined delegate.
        ''' </summary>
        Friend ToggleSelectAllDelegate As MethodBooleanInvoker

        ''' <summary>
        ''' Delegate variable that holds the "check" detection method for our "check all" checkbox.  This is needed to co-ordinate
        ''' with the caller so that we can render the "check all" checkbox correctly using proper logic that is built into the 
        ''' implementer of the detection delegate
        ''' </summary>
        Friend DetectCheckAllCheckStateDelegate As DetectCheckAllCheckStateDelegate

        ''' <summary>
        ''' Column that user clicks on to select all the rows
        ''' </summary>
        Friend CheckAllColumn As DevExpress.XtraGrid.Columns.GridColumn

        ''' <summary>
        ''' Checkbox that gets returned to us so we can determine bounds
        ''' </summary>
        Friend CheckAllCheckEdit As RepositoryItemCheckEdit

        ''' <summary>
        ''' Bounds of the checkedit
        ''' </summary>
        Friend CheckEditBounds As Rectangle

        ''' <summary>
        ''' The handler method that we call to check the "check all" row in the grid
        ''' </summary>
        Friend CheckFocusedRowDelegate As MethodBooleanInvoker

#End Region

    End Structure

#End Region

#Region " Defines "

    ''' <summary>
    ''' Cache of delegates used to allow hooking of main forms from grid controls
    ''' </summary>
    ''' <remarks>
    ''' The key of the dictionary is the name of the form the grid control is on
    ''' The items stored within the dictionary are data structures that contain a 
    ''' collectin of delegates that hook various aspects of the main form to
    ''' and maintain surrogate data valules that reflect data currently displayed
    ''' in the grid control itself (these values are updated/maintained only
    ''' when the user changes data in the grid control)
    ''' </remarks>
    Private Shared _gridHookCache As Dictionary(Of String, GridHelperHook) = New Dictionary(Of String, GridHelperHook)()

    ''' <summary>
    ''' Cache of delegates used to allow hooking of select all grid controls
    ''' </summary>
    ''' <remarks>
    ''' The key of the dictionary is the name of the form the grid control is on concatenated with the name of the grid control
    ''' The items stored within the dictionary are data structures that contain a 
    ''' collection of delegates to toggle select all state, detect if all grid rows are checked, etc
    ''' </remarks>
    Private Shared _selectAllHookCache As Dictionary(Of String, SelectAllHelperHook) = New Dictionary(Of String, SelectAllHelperHook)()

    ''' <summary>
    ''' Represents a method that has no parameters and returns a bool.
    ''' This is the signature of our "check all" detection method which detects if all rows are selected.
    ''' </summary>
    ''' <returns>
    ''' TRUE  -   All rows are checked if the "check all" checkbox is in a "checked" state
    ''' FALSE -   All rows are unchecked
    ''' </returns>
    Delegate Function DetectCheckAllCheckStateDelegate() As Boolean

#End Region

#Region " Static Utility Methods "

    ''' <summary>
    ''' Posts the active editor value and validates the focused row of the focused view. When the
    ''' row is accepted, it asks the form to re-check its dirty state. The focused view must be a
    ''' GridView or the cast throws, and Invoke needs the grid's handle to exist.
    ''' </summary>
    Public Shared Sub ForceGridControlToValidateCurrentRow(ByVal grid As GridControl)
        If grid Is Nothing Then
            Throw New ArgumentNullException("grid")
        End If
        Dim view As GridView = CType(grid.FocusedView, GridView)
        Dim editing As Boolean = view.IsEditing

        If editing = True Then
            ' PostEditor saves the editor value without closing the editor, so a rejected row can
            ' reopen it below.
            grid.Invoke(New MethodInvoker(AddressOf view.PostEditor))
        End If

        ' UpdateCurrentRow returns False when row validation fails. In that case the editor is
        ' shown again so the user can keep editing the same cell.
        If view.UpdateCurrentRow = True Then
            GridViewHelper.InvokeDirtyChecker(grid.TopLevelControl.Name)
            grid.Invoke(New MethodInvoker(AddressOf view.ClearColumnErrors))
        Else
            If editing = True Then
                grid.Invoke(New MethodInvoker(AddressOf view.ShowEditor))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the dialog so that user can fix the validation error on the current row that exists
    ''' in the grid view, so that the focus can be changed to another record
    ''' </summary>
    ''' <param name="view">View of a grid that contains a row to edit</param>
    ''' <remarks>
    ''' 1. If error is empty - this function returns DialogResult.None
    ''' 2. If user doesn't want to fix error - row update is rolled back and DialogResult.No is returned
    ''' 3. If user wants to fix error - editor is activated and focus is set so that user can fix the error.
    '''    In this case, DialogResult.Yes is returned
    ''' </remarks>
    Public Shared Function ShowValidationErrorAndEditor(ByVal view As GridView) As DialogResult
        If view Is Nothing Then
            Throw New ArgumentNullException("view")
        End If

        Dim oldHandle As Integer = view.FocusedRowHandle
        Dim column As GridColumn = view.FocusedColumn
        Dim errorText As String = view.GetColumnError(column)

        ' Empty error text means the focused column has no error, so focus moves off the row and
        ' None is returned without prompting. Example with the new-item row at the top: focus goes
        ' to row 0, or to the new-item row when RowCount is 0.
        If errorText = String.Empty Then
            ' If no error is present for this column - since this is invoked due to an error only based on the code
            ' Force the grid to move to another row - assuming there is atleast one more row in the grid

            ' If there are atleast two rows, go to any row that's not focused (0 is fine)
            ' Assumption is that neither the row is deleted (if one added) or the current row is the first row
            If view.OptionsView.NewItemRowPosition = NewItemRowPosition.Top Then
                If view.RowCount > 0 Then
                    view.FocusedRowHandle = 0
                Else
                    view.FocusedRowHandle = GridControl.NewItemRowHandle
                End If
            Else
                If view.RowCount > 1 Then
                    ' With at least two rows, focus goes to RowCount - 1; for example, handle 4
                    ' when RowCount is 5.
                    view.FocusedRowHandle = view.RowCount - 1
                Else
                    view.FocusedRowHandle = GridControl.NewItemRowHandle
                End If
            End If
            Return DialogResult.None
        End If

        ' Yes is the default button, so pressing Enter keeps the user in the record.
        Dim result As DialogResult = XtraMessageBox.Show(errorText & " Do you want to correct the record?", "Validation Error", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        If result = DialogResult.No Then
            ' Discards the row's pending changes. If the canceled row was the new-item row and
            ' rows remain, the cell at row 0 in the column that held the error is selected.
            view.CancelUpdateCurrentRow()
            ' Current row was canceled
            If oldHandle = GridControl.NewItemRowHandle = True AndAlso view.RowCount > 0 Then
                If view.OptionsView.NewItemRowPosition = NewItemRowPosition.Top Then
                    view.FocusedRowHandle = 0
                End If
                view.SelectCell(0, column)
            End If
            view.Focus()

            ' Since this function is invoked only as a result of validation failure exception, implicitly invoke the dirty checker
            ' based on the assumption that the row is changed by user
            GridViewHelper.InvokeDirtyChecker(view.GridControl.TopLevelControl.Name)
        Else
            view.ShowEditor()
            Dim editor As BaseEdit = view.ActiveEditor
            If editor IsNot Nothing Then
                editor.Select()

                ' Popup editors also open their dropdown, so the choices are visible at once.
                If TypeOf editor Is PopupBaseEdit Then
                    CType(editor, PopupBaseEdit).ShowPopup()
                End If
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Sets up a grid control on a form to work properly with the Improved Child Care Soft.
    ''' </summary>
    ''' <param name="grid">The Grid Control that needs to be set up</param>
    ''' <remarks>
    ''' </remarks>
    Public Shared Sub SetupGridControl(ByVal grid As GridControl)
        If grid Is Nothing Then
            Throw New ArgumentNullException("grid")
        End If

        ' Setup some notifications to the top level form when there are changes
        ' this call will allow you to track when the grid changes.
        Dim resetFormNameHookData As Boolean = False
        Dim hostForm As XtraForm = Nothing
        ' Only grids hosted on an XtraForm get a hook entry and the HandleDestroyed cleanup. Other
        ' grids still get the view setup and key handling.
        If grid.TopLevelControl IsNot Nothing AndAlso TypeOf grid.TopLevelControl Is XtraForm Then
            resetFormNameHookData = True
            hostForm = CType(grid.TopLevelControl, XtraForm)
        End If
        If resetFormNameHookData = True Then
            SyncLock _gridHookCache
                Dim gridHook As GridHelperHook
                If _gridHookCache.ContainsKey(hostForm.Name) = False Then
                    gridHook = New GridHelperHook()
                Else
                    gridHook = _gridHookCache(hostForm.Name)
                End If
                gridHook.SaveButtonDirtyEnablerDelegate = Nothing
                gridHook.SaveButton = Nothing
                ' The structure copy has to be written back for the reset to take effect. Clearing
                ' the delegate and button here means dirty notifications stop for every grid of
                ' the same form hooked earlier through the save-button overload.
                _gridHookCache(hostForm.Name) = gridHook
            End SyncLock
        End If

        For Each view As GridView In grid.ViewCollection
            SetupGridView(view)
        Next

        ' Force the delete key to NOT work in the grid
        AddHandler grid.ProcessGridKey, AddressOf GenericProcessKeyHandler

        ' Code for memory leak fixes
        ' 1. Used Microsoft CLR profiler to find out the grid events are leaking
        ' 2. Used a custom code that respond to the grid HandleDestroyed event and performs cleanup
        If resetFormNameHookData = True Then
            AddHandler grid.HandleDestroyed, AddressOf GenericGridHandleDestroyed
        End If
    End Sub

    ''' <summary>
    ''' Sets up a grid control on a form to work properly with the Improved Child Care Soft.
    ''' They do the following:
    ''' - If detail views are specified, then we auto-uncollapse all detail records.
    ''' - If detail views are not specified, then we don't allow the user to uncollapse detail records, and
    '''   we hide the scroll bars.
    ''' - Setup's the row height in grids to be 22px, which looks best on many monitors
    ''' - Hide's the group panel
    ''' - Hide's the Find Panel
    ''' - Hide's the load/save layout options
    ''' - Removes all the extra items from the right-click menu on the grid control.
    ''' </summary>
    ''' <param name="grid">The Grid Control that needs to be set up</param>
    ''' <param name="saveButtonDirtyEnablerDelegate">Helps modify the control to enabling and disabling of the Save button on the forms when the information in grids gets modified.</param>
    ''' <remarks>
    ''' </remarks>
    Public Shared Sub SetupGridControl(ByVal grid As GridControl, ByVal saveButtonDirtyEnablerDelegate As MethodInvoker, ByRef saveButton As SimpleButton)
        If grid Is Nothing Then
            Throw New ArgumentNullException("grid")
        ElseIf TypeOf grid.TopLevelControl Is XtraForm = False Then
            Throw New ArgumentException("grid.TopLevelControl is invalid")
        ElseIf saveButtonDirtyEnablerDelegate Is Nothing Then
            Throw New ArgumentOutOfRangeException("saveButtonDirtyEnablerDelegate")
        ElseIf saveButton Is Nothing Then
            Throw New ArgumentNullException("saveButton")
        End If

        ' Setup some notifications to the top level form when there are changes
        ' this call will allow you to track when the grid changes.
        Dim hostForm As XtraForm = CType(grid.TopLevelControl, XtraForm)
        SyncLock _gridHookCache
            Dim gridHook As GridHelperHook
            If _gridHookCache.ContainsKey(hostForm.Name) = False Then
                gridHook = New GridHelperHook()
            Else
                gridHook = _gridHookCache(hostForm.Name)
            End If
            gridHook.SaveButtonDirtyEnablerDelegate = saveButtonDirtyEnablerDelegate
            gridHook.SaveButton = saveButton
            ' The button starts disabled and is enabled again by GenericCellValueChanging when a
            ' cell changes.
            gridHook.SaveButton.Enabled = False
            ' Written back because GridHelperHook is a value type. A later call for another grid
            ' on the same form replaces this delegate and button.
            _gridHookCache(hostForm.Name) = gridHook
        End SyncLock

        For Each view As GridView In grid.ViewCollection
            SetupGridView(view)

            AddHandler view.CellValueChanging, AddressOf GenericCellValueChanging
            AddHandler view.FocusedRowChanged, AddressOf GenericFocusedRowChanged
        Next

        ' Force the delete key to NOT work in the grid
        AddHandler grid.ProcessGridKey, AddressOf GenericProcessKeyHandler

        ' Code for memory leak fixes
        ' 1. Used Microsoft CLR profiler to find out the grid events are leaking
        ' 2. Used a custom code that respond to the grid HandleDestroyed event and performs cleanup
        AddHandler grid.HandleDestroyed, AddressOf GenericGridHandleDestroyed
    End Sub

    ''' <summary>
    ''' Sets up a grid view to work properly within the Improved Child Care Soft.
    ''' They do the following:
    ''' - If detail views are specified, then we auto-uncollapse all detail records.
    ''' - If detail views are not specified, then we don't allow the user to uncollapse detail records, and
    '''   we hide the scroll bars.
    ''' - Setup's the row height in grids to be 22px, which looks best on many monitors
    ''' - Hide's the group panel
    ''' - Hide's the Find Panel
    ''' - Hide's the load/save layout options
    ''' - Removes all the extra items from the right-click menu on the grid control.
    ''' </summary>
    ''' <param name="view">The Grid View that needs to be set up</param>
    ''' <remarks>
    ''' </remarks>
    Private Shared Sub SetupGridView(ByVal view As GridView)
        If view Is Nothing Then
            Throw New ArgumentOutOfRangeException("view")
        End If

        view.FocusRectStyle = DrawFocusRectStyle.CellFocus
        view.RowHeight = 22 ' px
        view.ShowButtonMode = ShowButtonModeEnum.ShowForFocusedRow
        view.ScrollStyle = ScrollStyleFlags.LiveVertScroll
        ' Set before the detail check below, which overrides it with Never for views that are not
        ' detail views.
        view.VertScrollVisibility = ScrollVisibility.Always

        view.OptionsBehavior.AutoSelectAllInEditor = False

        ' Row values are not cached while a row is being updated.
        view.OptionsBehavior.CacheValuesOnRowUpdating = DevExpress.Data.CacheRowValuesMode.Disabled

        ' Modifications to the Customization
        view.OptionsCustomization.AllowColumnMoving = False
        view.OptionsCustomization.AllowFilter = False
        view.OptionsCustomization.AllowGroup = False
        view.OptionsCustomization.AllowSort = False
        view.OptionsCustomization.AllowColumnResizing = False

        If view.IsDetailView = True Then
            view.OptionsDetail.AllowExpandEmptyDetails = True
            view.OptionsDetail.AllowOnlyOneMasterRowExpanded = True
        Else
            view.OptionsDetail.ShowDetailTabs = False
            view.VertScrollVisibility = ScrollVisibility.Never
        End If

        ' Modifications to the filters
        view.OptionsFilter.AllowFilterEditor = False

        ' Modifications to the right-click menu
        view.OptionsMenu.EnableColumnMenu = False
        view.OptionsMenu.EnableFooterMenu = False
        view.OptionsMenu.EnableGroupPanelMenu = False

        ' Modifications to the allowed navitation
        view.OptionsNavigation.EnterMoveNextColumn = True

        ' Modifications to the printing options
        view.OptionsPrint.ExpandAllDetails = True
        view.OptionsPrint.PrintDetails = True

        ' Modifications to the UI of the grid view:
        ' Allow the header to auto-expand to the maximum size
        view.OptionsView.RowAutoHeight = True
        view.OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.Never
        view.OptionsView.ShowGroupPanel = False

        ' Protects the Grid from Winter theme or Black Van Gogh theme being applied
        view.Appearance.Row.BackColor = Color.White
        ' These fixed colors match the values that UnhighlightFocusedRow restores.
        ' HighlightFocusedRow overrides the focused, selected and hidden-selection colors.
        view.Appearance.FocusedRow.BackColor = Color.White
        view.Appearance.HideSelectionRow.BackColor = Color.White
        view.Appearance.FocusedCell.BackColor = Color.White
        view.Appearance.Row.ForeColor = Color.Black
        view.Appearance.FocusedRow.ForeColor = Color.Black
        view.Appearance.SelectedRow.ForeColor = Color.Black
        view.Appearance.FocusedCell.ForeColor = Color.Black
        view.Appearance.HideSelectionRow.ForeColor = Color.Black

        ' Make all headers be bold
        Dim hasSpinEdit As Boolean = False
        ' Each pass wraps the current header font in a new bold Font, so repeated setup of the
        ' same view keeps headers bold.
        For i As Integer = 0 To view.Columns.Count - 1
            ' Bold
            Dim currentFont As Font = view.Columns(i).AppearanceHeader.Font
            view.Columns(i).AppearanceHeader.Font = New Font(currentFont, FontStyle.Bold)

            ' No header
            If view.Columns(i).Caption = String.Empty Then
                view.Columns(i).OptionsColumn.ShowCaption = False
            End If

            ' Track Spinners
            If hasSpinEdit = False AndAlso Not view.Columns(i).ColumnEdit Is Nothing AndAlso TypeOf view.Columns(i).ColumnEdit Is RepositoryItemBaseSpinEdit Then
                hasSpinEdit = True
            End If
        Next

        ' Spinners can cause validation off row cell text if they are still active
        ' inplace editor when new row cell filter is selected
        If hasSpinEdit = True Then
            ' MouseUp mode waits until the mouse button is released before showing an editor.
            view.OptionsBehavior.EditorShowMode = EditorShowMode.MouseUp
        End If
    End Sub

    ''' <summary>
    ''' Drops the form's hook entry when a hooked grid's window handle is destroyed, so the cache no
    ''' longer holds that form's delegate and save button.
    ''' </summary>
    Private Shared Sub GenericGridHandleDestroyed(ByVal sender As Object, ByVal e As EventArgs)

        Dim grid As GridControl = CType(sender, GridControl)
        ' If the top-level control is already gone, no entry is removed. The entry belongs to the
        ' whole form, so destroying any one hooked grid drops the save-button hook for all grids
        ' on that form.
        If grid.TopLevelControl IsNot Nothing Then
            Dim formName As String = grid.TopLevelControl.Name

            SyncLock _gridHookCache
                If _gridHookCache.ContainsKey(formName) Then
                    _gridHookCache.Remove(formName)
                End If
            End SyncLock
        End If
    End Sub

#End Region

#Region " Generic Event Handlers "

    ''' <summary>
    ''' Force the grid control to save it's edits and validate the current row
    ''' </summary>
    ''' <param name="grid">Grid control to force</param>
    ''' <remarks>
    ''' Closes the editor only if the grid is actively editing a cell
    ''' </remarks>
    Public Shared Sub ForceGridControlToEndEditAndValidate(ByVal grid As GridControl)
        If grid Is Nothing Then
            Throw New ArgumentNullException("grid")
        End If
        Dim view As GridView = CType(grid.FocusedView, GridView)
        If view.IsEditing = True AndAlso Not view.ActiveEditor Is Nothing Then
            grid.Invoke(New MethodInvoker(AddressOf view.CloseEditor))
        End If
        If view.UpdateCurrentRow = True Then
            view.ClearColumnErrors()
            GridViewHelper.InvokeDirtyChecker(grid.TopLevelControl.Name)
        End If
    End Sub

    ''' <summary>
    ''' When a grid cell changes the save button is enabled via this method.
    ''' </summary>
    ''' <param name="sender">Grid view that owns the record</param>
    ''' <param name="e">Event arguments that match the cell that has changed</param>
    Public Shared Sub GenericCellValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs)
        ' Enables the button directly on a cell change, without calling the form's dirty-check
        ' delegate. The grid must still have a top-level control, or the name lookup throws.
        Dim formName As String = e.Column.View.GridControl.TopLevelControl.Name
        If _gridHookCache.ContainsKey(formName) Then
            Dim gridHook As GridHelperHook = _gridHookCache(formName)
            If Not gridHook.SaveButton Is Nothing Then
                gridHook.SaveButton.Enabled = True
            End If
        End If
    End Sub

    Public Shared Sub GenericFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs)
        ' Every change of focused row asks the form to re-check its dirty state.
        Dim formName As String = CType(sender, DevExpress.XtraGrid.Views.Base.BaseView).GridControl.TopLevelControl.Name
        GridViewHelper.InvokeDirtyChecker(formName)
    End Sub

    ''' <summary>
    ''' Called when a key is pressed in the grid
    ''' </summary>
    ''' <param name="sender">ChildCareClass or subclass that call the grid</param>
    ''' <param name="e">Key event structure</param>
    ''' <remarks>
    ''' Used to handle tab and tab processing for a forced edit on a multi-
    ''' line grid cell and other stuff that DevExpress dropped the ball on.
    ''' </remarks>
    Private Shared Sub GenericProcessKeyHandler(ByVal sender As Object, ByVal e As KeyEventArgs)

        ' Exceptions from Tab or Escape processing are swallowed and leave the key unhandled, so
        ' the grid applies its default behaviour.
        If e.Handled = False Then
            Try
                ' Call the shared process functions
                ' to process the tab key within the
                ' Grid control, and allow processing of
                ' arrow keys when the mouse is clicked
                ' out of the current cell into another
                ' cell
                Select Case e.KeyCode

                    Case Keys.Tab
                        GridViewHelper.ProcessGridTabKey(sender, e)

                    Case Keys.Escape
                        GridViewHelper.ProcessGridEscapeKey(sender, e)

                End Select

            Catch ex As Exception
                e.Handled = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Invokes a dirty-checker delegate assignned to a gridview (based on it's top level control)
    ''' </summary>
    ''' <param name="hookName">Top-level control name</param>
    ''' <remarks>
    ''' </remarks>
    Private Shared Sub InvokeDirtyChecker(ByVal hookName As String)
        ' The top-level control must have a non-empty Name. Names without a hook entry are
        ' ignored.
        If String.IsNullOrEmpty(hookName) = True Then
            Throw New ArgumentNullException("hookName")
        End If

        If _gridHookCache.ContainsKey(hookName) = True Then
            Dim gridHook As GridHelperHook = _gridHookCache(hookName)
            If Not gridHook.SaveButtonDirtyEnablerDelegate Is Nothing Then
                gridHook.SaveButtonDirtyEnablerDelegate.Invoke()
            End If
        End If
    End Sub

    Private Shared Sub ProcessGridEscapeKey(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim grid As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(grid.FocusedView, GridView)
        ' On the new-item row, Escape discards the pending row and moves focus to a data row: row
        ' 0 when the new-item row is on top, otherwise the last row when there are at least two.
        ' The key is then marked handled. On an existing row that is not being edited, only the
        ' dirty check runs, and the key is left to the grid.
        If view.FocusedRowHandle = GridControl.NewItemRowHandle Then
            view.CancelUpdateCurrentRow()
            Select Case view.OptionsView.NewItemRowPosition
                Case NewItemRowPosition.Top
                    If view.RowCount > 0 Then view.FocusedRowHandle = 0

                Case NewItemRowPosition.Bottom
                    If view.RowCount > 1 Then
                        view.FocusedRowHandle = view.RowCount - 1
                    Else
                        view.FocusedRowHandle = GridControl.NewItemRowHandle
                    End If

            End Select
            e.Handled = True

        ElseIf view.IsEditing = False Then
            ' NOTE: Don't use GridViewHelper.ProcessRowCancel() here as it sets the focused row to always be
            ' the new row (which is incorrect behavior in this instance)
            GridViewHelper.InvokeDirtyChecker(grid.TopLevelControl.Name)
        End If
    End Sub

    Private Shared Sub ProcessGridTabKey(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Establish some variables
        Dim focusNext As Boolean = False
        Dim grid As GridControl = CType(sender, GridControl)
        Dim view As GridView = CType(grid.FocusedView, GridView)
        Dim subjectRow As Object = view.GetFocusedRow
        Dim subjectData As EditableDataType = Nothing
        If subjectRow Is Nothing = False Then
            subjectData = TryCast(subjectRow, EditableDataType)
        End If

        ' Discover the last cell in the grid that can be tabbed through
        Dim lastColumn As GridColumn = Nothing
        ' Scans from the right for the last visible column that can take focus. It stays Nothing
        ' when no column can.
        For i As Integer = view.VisibleColumns.Count - 1 To 0 Step -1
            If view.VisibleColumns(i).OptionsColumn.AllowFocus = True Then
                lastColumn = view.VisibleColumns(i)
                Exit For
            End If
        Next

        ' Determine of the current grid cell that is focused is the last cell
        ' in the grid.  If so, we will try to move focus to the next control
        If view.FocusRectStyle = DrawFocusRectStyle.RowFocus Then
            ' With row focus, every Tab leaves the grid.
            focusNext = True
        ElseIf view.FocusRectStyle = DrawFocusRectStyle.CellFocus AndAlso Not lastColumn Is Nothing AndAlso view.FocusedColumn.VisibleIndex = lastColumn.VisibleIndex Then
            ' On the new-item row, Tab leaves the grid only when the focused row object is not an
            ' EditableDataType.
            If view.FocusedRowHandle = GridControl.NewItemRowHandle Then
                If subjectData Is Nothing Then
                    focusNext = True
                End If
            ElseIf view.FocusedRowHandle = view.RowCount - 1 Then
                ' On an existing row, only the last focusable cell of the last row hands focus to
                ' the next control.
                focusNext = True
            End If
        End If

        ' -----------------------------------------------------------------------------------
        ' Class can be populated from the grid
        ' ----------------------------------------------------------------------------------

        ' We explicitly force focus out of the grid if all items visible in grid have
        ' been tabbed through
        e.Handled = False
        If focusNext = True Then

            ' Focus has reached the end of the list, move the
            ' next control
            If view.FocusRectStyle = DrawFocusRectStyle.CellFocus Then
                ' Focus returns to the first focusable column before leaving, so tabbing back into
                ' the grid starts at the left.
                For Each column As GridColumn In view.VisibleColumns
                    If column.OptionsColumn.AllowFocus = True Then
                        view.FocusedColumn = column
                        Exit For
                    End If
                Next
            End If

            ' Then, release focus from the grid
            If Not subjectData Is Nothing Then subjectData.EndEdit()
            InvokeDirtyChecker(grid.TopLevelControl.Name)
            ' Moves forward to the next tab-stop control, searching nested containers and wrapping
            ' at the end of the form. When focus stays in the grid, Handled remains False and the
            ' grid moves to the next cell itself.
            grid.TopLevelControl.SelectNextControl(grid, True, True, True, True)
            e.Handled = True
        End If
    End Sub

#End Region

#Region " Row Highlighting Functions "

    ''' <summary>
    ''' Highlight the currently focused row of a grid view.
    ''' </summary>
    ''' <param name="gridView">Grid view to highlight</param>
    ''' <remarks>
    ''' The highlight color is set to the "Highlight" color from the Windows System Colors.
    ''' </remarks>
    Public Shared Sub HighlightFocusedRow(ByVal gridView As GridView)
        If gridView Is Nothing Then
            Throw New ArgumentNullException("gridView")
        End If
        ' SkinsHelper.HighlightedItem is the default color. In the overload below, only that exact
        ' color switches the text to SkinsHelper.HighlightedText.
        HighlightFocusedRow(gridView, SkinsHelper.HighlightedItem)
    End Sub

    ''' <summary>
    ''' Highlight the currently focused row of a grid view.
    ''' </summary>
    ''' <param name="gridView">Grid view to highlight</param>
    ''' <param name="highlightColor">Color to paint the row</param>
    ''' <remarks>
    ''' The highlight color is set to the "Highlight" color from the Windows System Colors.
    ''' </remarks>
    Public Shared Sub HighlightFocusedRow(ByVal gridView As GridView, ByVal highlightColor As Color)
        If gridView Is Nothing Then
            Throw New ArgumentNullException("gridView")
        End If
        ' EndUpdate runs in Finally, so the batched appearance changes are released even when an
        ' assignment throws.
        gridView.Appearance.BeginUpdate()
        Try
            gridView.Appearance.FocusedRow.BackColor = highlightColor
            gridView.Appearance.HideSelectionRow.BackColor = highlightColor
            gridView.Appearance.FocusedCell.BackColor = highlightColor
            gridView.Appearance.SelectedRow.BackColor = highlightColor

            ' When we have to highlight the row, change the font so it's always readable
            ' by going to white text.  And, when we have to remove the highlight, change the
            ' text back to black.  This approach is more consistent than Default text for the rows
            If highlightColor = SkinsHelper.HighlightedItem Then
                gridView.Appearance.FocusedRow.ForeColor = SkinsHelper.HighlightedText
                gridView.Appearance.HideSelectionRow.ForeColor = SkinsHelper.HighlightedText
                gridView.Appearance.FocusedCell.ForeColor = SkinsHelper.HighlightedText
                gridView.Appearance.SelectedRow.ForeColor = SkinsHelper.HighlightedText
            Else
                gridView.Appearance.FocusedRow.ForeColor = Color.Black
                gridView.Appearance.HideSelectionRow.ForeColor = Color.Black
                gridView.Appearance.FocusedCell.ForeColor = Color.Black
                gridView.Appearance.SelectedRow.ForeColor = Color.Black
            End If

            gridView.RefreshRow(gridView.FocusedRowHandle)
        Finally
            gridView.Appearance.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Unhighlight the current row of a grid view.
    ''' </summary>
    ''' <param name="gridView">Grid view to unhighlight</param>
    ''' <remarks>
    ''' The highlight color is set to white which is what we use elsewhere for grid
    ''' view backgrounds
    ''' </remarks>
    Public Shared Sub UnhighlightFocusedRow(ByVal gridView As GridView)
        If gridView Is Nothing Then
            Throw New ArgumentNullException("gridView")
        End If
        ' Restores the same white background and black text used by SetupGridView for the focused,
        ' selected and hidden-selection states.
        gridView.BeginUpdate()
        Try
            gridView.Appearance.FocusedRow.BackColor = Color.White
            gridView.Appearance.FocusedRow.ForeColor = Color.Black
            gridView.Appearance.HideSelectionRow.BackColor = Color.White
            gridView.Appearance.HideSelectionRow.ForeColor = Color.Black
            gridView.Appearance.FocusedCell.BackColor = Color.White
            gridView.Appearance.FocusedCell.ForeColor = Color.Black
            gridView.Appearance.SelectedRow.BackColor = Color.White
            gridView.Appearance.SelectedRow.ForeColor = Color.Black
            gridView.RefreshRow(gridView.FocusedRowHandle)
        Finally
            gridView.EndUpdate()
        End Try
    End Sub

#End Region

#Region " Mouse Helper Methods "

    ''' <summary>
    ''' Calls the delegate only when the click hit a data row or cell, never the new-item row. A
    ''' sender that is not a GridControl is ignored.
    ''' </summary>
    Public Shared Sub HandleRowClick(ByVal sender As Object, ByVal e As MouseEventArgs, ByVal methodToInvoke As MethodInvoker)
        If methodToInvoke Is Nothing Then
            Throw New ArgumentNullException("methodToInvoke")
        End If

        Dim hitInfo As GridHitInfo = GetGridHitInfo(sender, e)
        If hitInfo Is Nothing = False AndAlso IsGridHitInfoValid(hitInfo) = True Then
            methodToInvoke.Invoke()
        End If
    End Sub

    Public Shared Sub HandleRowClick(ByVal sender As Object, ByVal e As MouseEventArgs, ByVal methodToInvoke As DevExpress.XtraGrid.Views.Base.MethodIntInvoker, ByVal value As Integer)
        If methodToInvoke Is Nothing Then
            Throw New ArgumentNullException("methodToInvoke")
        End If

        Dim hitInfo As GridHitInfo = GetGridHitInfo(sender, e)
        If hitInfo Is Nothing = False AndAlso IsGridHitInfoValid(hitInfo) = True Then
            methodToInvoke.Invoke(value)
        End If
    End Sub

    ''' <summary>
    ''' The column is matched by its Name property, not by its caption or field name.
    ''' </summary>
    Public Shared Sub HandleRowClick(ByVal sender As Object, ByVal e As MouseEventArgs, ByVal methodToInvoke As MethodInvoker, ByVal columnName As String)
        If String.IsNullOrEmpty(columnName) = True Then
            Throw New ArgumentNullException("columnName")
        ElseIf methodToInvoke Is Nothing Then
            Throw New ArgumentNullException("methodToInvoke")
        End If

        Dim hitInfo As GridHitInfo = GetGridHitInfo(sender, e)
        If hitInfo Is Nothing = False AndAlso Not hitInfo.Column Is Nothing AndAlso hitInfo.Column.Name = columnName AndAlso IsGridHitInfoValid(hitInfo) = True Then
            methodToInvoke.Invoke()
        End If
    End Sub

    Public Shared Sub HandleRowClick(ByVal sender As Object, ByVal e As MouseEventArgs, ByVal methodToInvoke As DevExpress.XtraGrid.Views.Base.MethodIntInvoker, ByVal columnName As String, ByVal value As Integer)
        If String.IsNullOrEmpty(columnName) = True Then
            Throw New ArgumentNullException("columnName")
        ElseIf methodToInvoke Is Nothing Then
            Throw New ArgumentNullException("methodToInvoke")
        End If

        Dim hitInfo As GridHitInfo = GetGridHitInfo(sender, e)
        If hitInfo Is Nothing = False AndAlso Not hitInfo.Column Is Nothing AndAlso hitInfo.Column.Name = columnName AndAlso IsGridHitInfoValid(hitInfo) = True Then
            methodToInvoke.Invoke(value)
        End If
    End Sub

    ''' <summary>
    ''' Hit testing uses the grid's focused view, which may differ from the view under the mouse in
    ''' master-detail grids.
    ''' </summary>
    Public Shared Function GetGridHitInfo(ByVal sender As Object, ByVal e As MouseEventArgs) As GridHitInfo
        Dim view As GridView = GetClickedGridView(sender, e)
        If view Is Nothing Then
            Return Nothing
        Else
            Return view.CalcHitInfo(e.Location)
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing when the sender is not a GridControl or its focused view is not a GridView.
    ''' It throws only when the sender is Nothing.
    ''' </summary>
    Public Shared Function GetClickedGridView(ByVal sender As Object, ByVal e As MouseEventArgs) As GridView
        If sender Is Nothing Then
            Throw New ArgumentNullException("sender")
        End If

        Dim senderView As GridControl = TryCast(sender, GridControl)
        If senderView Is Nothing Then Return Nothing

        Return TryCast(senderView.FocusedView, GridView)
    End Function

    ''' <summary>
    ''' A hit on the row itself or on one of its cells both count. The new-item row is always
    ''' rejected.
    ''' </summary>
    Public Shared Function IsGridHitInfoValid(ByVal hitInfo As GridHitInfo) As Boolean
        If hitInfo Is Nothing = True Then
            Return False
        Else
            ' This call only works on the InRowCell page, and not for any other page
            ' If we call it for any other page, it returns that the hitInfo is invalid.  This is why
            ' there is an extra check inside the brackets
            Return (hitInfo.InRow = True OrElse hitInfo.InRowCell = True) AndAlso hitInfo.IsValid = True AndAlso hitInfo.RowHandle <> GridControl.NewItemRowHandle
        End If
    End Function

#End Region

#Region " Utility Grid Methods "

    ''' <summary>
    ''' Toggles the specified column one step up or down depending on the sort direction provided 
    ''' in the grid control
    ''' </summary>
    ''' <param name="gv">Grid control that contains the focused row to switch positions</param>
    ''' <remarks>
    ''' Grid control and underlying focused row are both updated to reflect new sort orders
    ''' </remarks>
    Public Shared Sub SortFocusedRecord(ByVal gv As GridView, ByVal direction As SortDirection)
        If gv Is Nothing Then
            Throw New ArgumentNullException("gv")


            ' Fix for when 0 rows exist and you click 
            ' the up/down arrow - the focus was being removed
        ElseIf gv.RowCount = 0 Then
            ' With no rows, on the new-item row, or when the record is already first (Up) or the
            ' last data row (Down), nothing moves and only focus returns to the view.
            gv.Focus()

        ElseIf gv.FocusedRowHandle = GridControl.NewItemRowHandle Then
            gv.Focus()

        ElseIf direction = SortDirection.Up AndAlso gv.FocusedRowHandle = 0 Then
            gv.Focus()

        ElseIf direction = SortDirection.Down AndAlso gv.FocusedRowHandle >= gv.DataRowCount - 1 Then
            gv.Focus()

        Else

            ' Get the moving row objects
            Dim row1 As Object = gv.GetRow(gv.FocusedRowHandle)
            Dim moving As ISortable = TryCast(row1, ISortable)
            If moving Is Nothing Then
                ' Both records must implement ISortable, otherwise InvalidCastException is thrown
                ' before any update starts.
                Throw New InvalidCastException("Record to swap does not implement ISortable")
            End If

            ' Get the object we are passing through
            Dim row2 As Object = gv.GetRow(gv.FocusedRowHandle + direction)
            Dim passing As ISortable = TryCast(row2, ISortable)
            If passing Is Nothing Then
                Throw New InvalidCastException("Record to swap with does not implement ISortable")
            End If

            ' Determine if we have editable data types
            Dim mdt1 As EditableDataType = TryCast(row1, EditableDataType)
            Dim mdt2 As EditableDataType = TryCast(row2, EditableDataType)
            Dim beginEdited As Boolean = Not mdt1 Is Nothing AndAlso Not mdt2 Is Nothing

            ' Begin the data update
            gv.BeginDataUpdate()
            ' Both records enter edit mode only when both are EditableDataType, so the pair is
            ' committed or canceled together.
            If beginEdited = True Then
                mdt1.BeginEdit()
                mdt2.BeginEdit()
            End If

            Try
                ' Sort the information up (graphically and data-wise)
                Dim swap As Integer = moving.SortOrder
                moving.SortOrder = passing.SortOrder
                passing.SortOrder = swap

                ' If the Moving row is not saved to the database, it should not save passing row as well to the database.
                If beginEdited = True Then
                    mdt1.EndEdit()
                    mdt2.EndEdit()
                End If
            Catch
                If beginEdited = True Then
                    mdt1.CancelEdit()
                    mdt2.CancelEdit()
                End If
                Throw
            Finally
                gv.EndDataUpdate()
                ' If the focused row is hidden after the update, it is scrolled into view.
                If gv.IsRowVisible(gv.FocusedRowHandle) = RowVisibleState.Hidden Then
                    gv.MakeRowVisible(gv.FocusedRowHandle, False)
                End If
                gv.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' "Focuses" a given grid view cell and will activate the editor upon request.
    ''' </summary>
    ''' <param name="gridView">GridView that contains the cell to focus</param>
    ''' <param name="rowHandle">If relative handles are required, simply pass in GridView.GetRowHandle(rowIndex).  This is generally NOT necessary.</param>
    ''' <param name="column">GridColumn object to focus</param>
    ''' <param name="activateEditor">TRUE to activate the editor, while FALSE to return focus to the standard GridView UI</param>
    ''' <remarks>
    ''' </remarks>
    Public Shared Sub FocusCell(ByVal gridView As GridView, ByVal rowHandle As Integer, ByVal column As GridColumn, ByVal activateEditor As Boolean)
        If gridView Is Nothing Then Throw New ArgumentNullException("gridview")
        gridView.Focus()
        gridView.FocusedRowHandle = rowHandle
        gridView.FocusedColumn = column
        gridView.MakeRowVisible(rowHandle, True)

        ' When activateEditor is True the column must be editable, because ActiveEditor is
        ' selected without a null check. Nothing is activated when the view has no rows.
        If gridView.RowCount > 0 AndAlso activateEditor Then
            gridView.ShowEditor()
            gridView.ActiveEditor.Select()
        End If
    End Sub

#End Region

#Region " Helper Methods for Grid:Check-All grid header "

    ''' <summary>
    ''' Sets up the specified grid control's "Check All" column so that it behaves consistently with the rest of the app as well as
    ''' draws itself appropriately
    ''' </summary>
    ''' <param name="targetColumn">Column that contains the Check-All checkbox</param>
    ''' <remarks></remarks>
    Public Shared Sub SetupCheckAllGridColumnHeader( _
        ByVal targetColumn As GridColumn, _
        ByVal toggleSelectAllDelegate As MethodBooleanInvoker, _
        ByVal detectCheckAllCheckStateDelegate As DetectCheckAllCheckStateDelegate, _
        ByVal checkFocusedRowDelegate As MethodBooleanInvoker)
        If targetColumn Is Nothing Then
            Throw New ArgumentNullException("targetColumn")
        ElseIf toggleSelectAllDelegate Is Nothing Then
            Throw New ArgumentNullException("toggleSelectAllDelegate")
        ElseIf detectCheckAllCheckStateDelegate Is Nothing Then
            Throw New ArgumentNullException("detectCheckAllCheckStateDelegate")
        ElseIf checkFocusedRowDelegate Is Nothing Then
            Throw New ArgumentNullException("checkFocusedRowDelegate")
        End If

        ' Get the grid control and figure out if we already have hooked this logic
        Dim gridControl As GridControl = targetColumn.View.GridControl
        ' The key joins the form Name and the grid Name with no separator, and every check-all
        ' handler below rebuilds it the same way. The grid must already be on a form at this
        ' point.
        Dim hookKey As String = gridControl.TopLevelControl.Name & gridControl.Name
        ' Any earlier entry for this grid is dropped first, so a fresh hook is built and the
        ' handlers below are attached again on every call, each only once.
        If _selectAllHookCache.ContainsKey(hookKey) Then _selectAllHookCache.Remove(hookKey)
        Dim selectAllHook As SelectAllHelperHook
        If _selectAllHookCache.ContainsKey(hookKey) = False Then
            selectAllHook = New SelectAllHelperHook()
            RemoveHandler CType(targetColumn.View, GridView).CustomDrawColumnHeader, AddressOf GridViewHelper.Generic_CustomDrawColumnHeader
            AddHandler CType(targetColumn.View, GridView).CustomDrawColumnHeader, AddressOf GridViewHelper.Generic_CustomDrawColumnHeader
            RemoveHandler gridControl.MouseUp, AddressOf GridViewHelper.Generic_CheckAll_MouseUp
            AddHandler gridControl.MouseUp, AddressOf GridViewHelper.Generic_CheckAll_MouseUp
            RemoveHandler gridControl.HandleDestroyed, AddressOf Generic_CheckAll_HandleDestroyed
            AddHandler gridControl.HandleDestroyed, AddressOf Generic_CheckAll_HandleDestroyed
        Else
            selectAllHook = _selectAllHookCache(hookKey)
        End If

        ' Get the checkedit object for custom-draw
        Dim checkEdit As RepositoryItemCheckEdit = Nothing
        ' A column without a CheckEdit editor gets a new repository CheckEdit added to the grid
        ' and assigned to it, replacing any other editor.
        If targetColumn.ColumnEdit Is Nothing = True OrElse TypeOf targetColumn.ColumnEdit Is RepositoryItemCheckEdit = False Then
            checkEdit = CType(gridControl.RepositoryItems.Add("CheckEdit"), DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)
            targetColumn.ColumnEdit = checkEdit
        ElseIf TypeOf targetColumn.ColumnEdit Is RepositoryItemCheckEdit Then
            checkEdit = CType(targetColumn.ColumnEdit, DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)
        End If

        ' Keep separate event handler for checkedit as we don't need to
        ' mimic 2 clicks (one from mouse-up, other from here) for doing select all
        RemoveHandler checkEdit.CheckedChanged, AddressOf Generic_CheckAll_CheckChanged
        AddHandler checkEdit.CheckedChanged, AddressOf Generic_CheckAll_CheckChanged

        ' Set the column, delegate and check edit references in the hook
        With selectAllHook
            .CheckAllColumn = targetColumn
            .CheckAllCheckEdit = CType(targetColumn.ColumnEdit, RepositoryItemCheckEdit)
            .DetectCheckAllCheckStateDelegate = detectCheckAllCheckStateDelegate
            .ToggleSelectAllDelegate = toggleSelectAllDelegate
            .CheckFocusedRowDelegate = checkFocusedRowDelegate
        End With
        ' Stored back because the hook is a structure.
        _selectAllHookCache(hookKey) = selectAllHook
    End Sub

    Private Shared Sub Generic_CustomDrawColumnHeader(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.ColumnHeaderCustomDrawEventArgs)
        Dim gridView As GridView = CType(sender, GridView)
        Dim gridControl As GridControl = gridView.GridControl
        Dim hookKey As String = gridControl.TopLevelControl.Name & gridControl.Name
        If _selectAllHookCache.ContainsKey(hookKey) = True Then
            Dim hook As SelectAllHelperHook = _selectAllHookCache(hookKey)
            ' The hook is a structure copy, and CheckEditBounds is passed ByRef, so the drawing
            ' routine writes the new checkbox rectangle into this copy. The next line stores it
            ' back so that the MouseUp hit test uses the rectangle from the latest paint. Until
            ' the header has been painted once, the stored rectangle is empty and header clicks
            ' are ignored.
            GridViewHelper.DrawCheckAllGridColumnHeader(hook.CheckAllColumn, hook.CheckAllCheckEdit, hook.CheckEditBounds, hook.DetectCheckAllCheckStateDelegate.Invoke, e)
            _selectAllHookCache(hookKey) = hook
        End If
    End Sub

    Private Shared Sub Generic_CheckAll_CheckChanged(ByVal sender As Object, ByVal e As EventArgs)
        If sender Is Nothing = True Then Return

        Dim editor As CheckEdit = CType(sender, CheckEdit)
        ' The in-place editor's Parent is expected to be the GridControl; a different non-null
        ' parent makes the cast throw.
        Dim control As GridControl = CType(editor.Parent, GridControl)
        If control Is Nothing = True Then Return

        ' Determine the keys
        Dim gridView As GridView = CType(control.FocusedView, GridView)
        Dim hookKey As String = control.TopLevelControl.Name & control.Name

        ' Select all with the new check state
        Dim selectAllHook As SelectAllHelperHook
        If _selectAllHookCache.TryGetValue(hookKey, selectAllHook) = False Then Return
        ' The editor's new value goes to the focused-row delegate. The row is then posted, totals
        ' are recalculated, and the header is repainted so its checkbox reflects the detector's
        ' result.
        selectAllHook.CheckFocusedRowDelegate.Invoke(editor.Checked)

        ' Update the grid
        gridView.UpdateCurrentRow()
        gridView.UpdateTotalSummary()
        gridView.InvalidateColumnHeader(selectAllHook.CheckAllColumn)
    End Sub

    Private Shared Sub Generic_CheckAll_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim gridControl As GridControl = CType(sender, GridControl)
        Dim gridName As String = gridControl.TopLevelControl.Name & gridControl.Name
        Dim selectAllHook As SelectAllHelperHook
        If _selectAllHookCache.TryGetValue(gridName, selectAllHook) = False Then Return
        ' The current state is negated so that a click flips it. When the detector reports all
        ' rows checked, the toggle delegate is called with False.
        GridViewHelper.ProcessMouseUpForSelectAllHeaderClick(sender, e, selectAllHook.CheckAllColumn, selectAllHook.CheckEditBounds, selectAllHook.ToggleSelectAllDelegate, Not selectAllHook.DetectCheckAllCheckStateDelegate.Invoke)
    End Sub

    ''' <summary>
    ''' Draws a specified "check-all" check box into the specified grid column header
    ''' </summary>
    ''' <param name="targetColumn">Column that contains the Check-All checkbox</param>
    ''' <param name="checkEditSelectAll">CheckedEdit object to draw with</param>
    ''' <param name="checkEditSelectAllRectangle">Boundaries of the CheckEdit itself</param>
    ''' <param name="checked">True if the check-all checkbox is checked, False if unchecked</param>
    ''' <param name="e">Event arguments</param>
    ''' <remarks>
    ''' When 'Checked' is False, this checkbox is drawn as unchecked. When 'Checked' is True, those
    ''' matrices for which RowStatusDescriptor.Checked is True are checked.
    ''' </remarks>
    Public Shared Sub DrawCheckAllGridColumnHeader( _
        ByVal targetColumn As GridColumn, _
        ByVal checkEditSelectAll As RepositoryItemCheckEdit, _
        ByRef checkEditSelectAllRectangle As Rectangle, _
        ByVal [checked] As Boolean, _
        ByVal e As ColumnHeaderCustomDrawEventArgs)
        If targetColumn Is Nothing Then
            Throw New ArgumentNullException("targetColumn")
        ElseIf checkEditSelectAll Is Nothing Then
            Throw New ArgumentNullException("checkEditSelectAll")
        End If

        Try
            ' Only the target column is drawn here. Other headers keep default drawing because
            ' Handled stays False.
            If Not e.Column Is Nothing AndAlso e.Column Is targetColumn Then
                ' Set the check with less padding is so small - less than 14 px will
                ' cause us to display incorrectly - so this safeguard is just eye-candy
                ' so if the cell is too small, just max-out our padding to be 0px.
                Dim horizontal As Integer = Convert.ToInt32(CDbl(e.Bounds.Width - 14) / 2)
                Dim vertical As Integer = Convert.ToInt32(CDbl(e.Bounds.Height - 14) / 2)
                ' Example: height 20 gives 3. Height 17 gives 1.5, which rounds to 2 and is then
                ' raised to the 3 px minimum.
                If vertical < 3 Then vertical = 3

                ' Update the rectangle for the checkbox.  Note that 14x14 px
                ' is a magic number for the bounding rectangle that check edits take
                checkEditSelectAllRectangle = New Rectangle( _
                    e.Bounds.Left + horizontal, _
                    e.Bounds.Top + vertical, _
                    12, 12)

                ' Draw the background of the gridview Button Object
                e.Painter.DrawObject(e.Info)

                ' Draw the check by leveraging our static Draw routine in the PaintHelper class
                PaintHelper.DrawCheckBox(e.Graphics, checkEditSelectAll, checkEditSelectAllRectangle, [checked])

                ' Make sure that the event is handled so that the caller knows
                ' that it does not have to do the draw process
                e.Handled = True
            End If
        Catch
            ' A drawing exception leaves the event unhandled, so the grid draws the standard
            ' header instead.
            e.Handled = False
        End Try
    End Sub

    ''' <summary>
    ''' This method will check the current mouse click and see if the user hit the check-all check box 
    ''' and will toggle the check states for all rows.
    ''' </summary>
    ''' <param name="sender">NotNull Object availble from MouseUp Event</param>
    ''' <param name="e">NotNull MouseEventArgs available from MouseUp Events</param>
    ''' <param name="column">NotNull column object that contains checkbox</param>
    ''' <param name="checkEditHitRectangle">Current Hit-rectangle bounds for the checkedit object</param>
    ''' <param name="checkAll">Method delegate that checks for all.  Must accept CheckState for ease of clearing</param>
    ''' <param name="checkValue">True if the status of the checkall is 'checked', false if the status is 'unchecked'</param>
    ''' <remarks>
    ''' This method should be called in main-form's MouseUp method with the following call:
    ''' GridViewHelper.ProcessMouseUpForSelectAllHeaderClick(sender, e, column, checkEditHitRectangle, AddressOf CheckAllFunction)
    ''' where CheckAllFunction handles the checking of the matrices {void CheckAll(CheckState state)}
    ''' </remarks>
    Public Shared Sub ProcessMouseUpForSelectAllHeaderClick( _
        ByVal sender As Object, _
        ByVal e As MouseEventArgs, _
        ByVal column As GridColumn, _
        ByVal checkEditHitRectangle As Rectangle, _
        ByVal checkAll As MethodBooleanInvoker, _
        ByVal checkValue As Boolean)
        Dim isDataUpdate As Boolean = False
        Dim view As BaseView = Nothing
        Try

            Dim hitInfo As GridHitInfo = GridViewHelper.GetGridHitInfo(sender, e)
            ' Acts only when the click lands on the given column and inside the checkbox
            ' rectangle. Other header clicks are ignored.
            If Not hitInfo Is Nothing AndAlso Not hitInfo.Column Is Nothing AndAlso hitInfo.Column Is column AndAlso checkEditHitRectangle.Contains(hitInfo.HitPoint) Then
                view = CType(sender, GridControl).FocusedView
                ' The data update lets all rows change with one refresh. EndDataUpdate runs in
                ' Finally even when the delegate throws, and the exception still propagates.
                view.BeginDataUpdate()
                isDataUpdate = True
                checkAll.Invoke(checkValue)
            End If

        Finally
            If isDataUpdate AndAlso Not view Is Nothing Then
                ' Ensure we end our data update if we start it
                view.EndDataUpdate()
            End If
        End Try
    End Sub

    Private Shared Sub Generic_CheckAll_HandleDestroyed(ByVal sender As Object, ByVal e As EventArgs)
        Static count As Integer
        count += 1
        Console.WriteLine(CStr(count) & ", Generic_CheckAll_HandleDestroyed")
        Dim grid As GridControl = CType(sender, GridControl)

        ' Uses the same form-plus-grid key as SetupCheckAllGridColumnHeader, so the grid's entry
        ' is removed when its handle is destroyed.
        Dim hookName As String = grid.TopLevelControl.Name & grid.Name

        SyncLock _selectAllHookCache
            If _selectAllHookCache.ContainsKey(hookName) Then
                _selectAllHookCache.Remove(hookName)
            End If
        End SyncLock
    End Sub

#End Region

End Class

End Namespace
