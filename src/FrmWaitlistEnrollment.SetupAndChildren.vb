' Prepares the waitlist enrollment form. It fills lookups and combo boxes from type tables,
' configures the children and sponsor grids, and loads a school's accounts. It also handles
' adding, merging and removing the waitlisted children. LoadAccount builds _accountDict plus an
' all-accounts and a visible-only combo list; AccountComboReset and
' DefaultToExistingAccountIfFound both read those lists, so LoadAccount must run before either of
' them. DefaultToExistingAccountIfFound calls AccountComboReset to rebuild the account combo
' before it assigns a selection. The child handlers edit _waitlistChildren and _replacedRowList,
' and compare grid rows against _originalWaitlistChildren to tell rows added here from original
' rows.
Imports System.ComponentModel
Imports TelmeTia.Support
Imports TelmeTia.Support.Forms
Imports TelmeTia.Support.UI
Imports TelmeTia.Support.Collections
Imports TelmeTia.Support.AR
Imports TelmeTia.Support.AR.Collections
Imports DevExpress.XtraBars

Partial Class FrmWaitlistEnrollment
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Methods"

    ''' <summary>
    ''' Fills every lookup and combo editor from type tables or fixed lists and sets grid display
    ''' options; the second-sponsor grids are configured only when _secondarySponsor is set.
    ''' </summary>
    Private Sub GeneralSetup()

        LblChildrenToEnroll.Text = ""

        'setup hover box for payors account information
        LblPayor.BackColor = SkinsHelper.ToolTipBackColor
        LblPayor.Appearance.BorderColor = SkinsHelper.GridBorder

        ' PHONE CONTROLS: Load Phone type for lookupedit
        Dim phoneTypes = TypesTableCollection.Load("PhoneNumber")
        For Each typesTable As TypesTable In phoneTypes
            ' One shared _phoneTypeList backs both phone type lookups, so both offer the same
            ' entries.
            _phoneTypeList.Add(typesTable)
        Next

        LUE_PhoneType.DataSource = _phoneTypeList
        LUE_SecondPhoneType.DataSource = _phoneTypeList

        ' LOGGING COMBO: Load logging Combo Box
        Dim loggingTypes = TypesTableCollection.Load("LogSheetChild")

        ' This entry sits at index 0, which shifts every logging type down by one combo index.
        CBELogging.Properties.Items.Add(New ComboBoxItem("Do Not Log", "-1")) 'blank entry to allow them to deselect

        ' itemCnt is raised before the comparison so it equals the combo index of the current
        ' type. For example, a match on the third logging type gives index 3. With no match the
        ' index stays 0 and "Do Not Log" is selected.
        Dim itemCnt As Integer = 0
        Dim logTypeSelectedItemIndex As Integer = 0
        For Each typesTable As TypesTable In loggingTypes
            itemCnt += 1
            CBELogging.Properties.Items.Add(New ComboBoxItem(typesTable.TypeDescription, typesTable.TypeId.ToString()))
            If typesTable.TypeId = LogTypeID Then
                logTypeSelectedItemIndex = itemCnt
            End If
        Next

        CBELogging.SelectedIndex = logTypeSelectedItemIndex

        ' CHILD RELATIONSHIP: Load Relationship drop down list
        Dim childRelList = New TypesTableReadOnlyList("ChildRel", False)
        itemCnt = 0
        ' -1 means no type matched _childRelID; sponsor 1 then keeps no selection.
        Dim defaultSponsorRelIndex As Integer = -1
        For Each typesTable As TypesTableReadOnly In childRelList
            itemCnt += 1
            ' This list has no leading blank entry, so the combo index is itemCnt - 1; a match on
            ' the first type gives index 0.
            If typesTable.TypeID = _childRelID Then defaultSponsorRelIndex = itemCnt - 1
            Cbe_RelationshipSponsor1.Properties.Items.Add(New ComboBoxItem(typesTable.TypeDescription, typesTable.TypeID.ToString()))
            Cbe_RelationshipSponsor2.Properties.Items.Add(New ComboBoxItem(typesTable.TypeDescription, typesTable.TypeID.ToString()))
            Cbe_RelationshipPayer.Properties.Items.Add(New ComboBoxItem(typesTable.TypeDescription, typesTable.TypeID.ToString()))
        Next

        ' The guard keeps SelectedIndex 0 from being set on an empty combo; the payer relationship
        ' defaults to the first type, and sponsor 2 is left unselected.
        If itemCnt > 0 Then
            If defaultSponsorRelIndex >= 0 Then Cbe_RelationshipSponsor1.SelectedIndex = defaultSponsorRelIndex
            Cbe_RelationshipPayer.SelectedIndex = 0
        End If

        ' ENROLLMENT STATUS: Load enrollment status Combo Box
        Dim enrollStatusList = New TypesTableReadOnlyList("EnrollmentStatus", False)
        ' The blank entry with key -1 comes first so a status can be left unset.
        _enrollStatusList.Add(New LUEClassIntegerKey(" ", -1))
        For Each typesTable As TypesTableReadOnly In enrollStatusList
            _enrollStatusList.Add(New LUEClassIntegerKey(typesTable.TypeDescription, typesTable.TypeID))
        Next

        LUE_EnrollmentStatus.DataSource = _enrollStatusList

        ' GENDER: Setup gender type list
        _genderList.Add(New Gender("Female", "F"))
        ' The same three-item gender list feeds the child, sponsor and second sponsor lookups,
        ' stored as F, M or U.
        _genderList.Add(New Gender("Male", "M"))
        _genderList.Add(New Gender("Unknown", "U"))

        LUE_Gender.DataSource = _genderList
        LUE_SponsorGender.DataSource = _genderList
        LUE_2ndSponsorGender.DataSource = _genderList

        GridViewHelper.SetupGridControl(GCChildren)

        GridViewHelper.SetupGridControl(GC_Sponsor)
        GridViewHelper.SetupGridControl(GC_SecondSponsor)

        GVChildren.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        GVChildren.OptionsCustomization.AllowSort = True

        ' Captures the default row background of the children grid before anything else changes
        ' it.
        _originalBackColor = GVChildren.Appearance.Row.BackColor

        GVSponsor.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        GVSponsor.OptionsCustomization.AllowSort = True
        GVSponsor.OptionsDetail.ShowDetailTabs = True

        GVAddress.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        GVAddress.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        GVAddress.OptionsCustomization.AllowSort = True

        GVPhone.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        GVPhone.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        GVPhone.OptionsCustomization.AllowSort = True

        ' Without a second sponsor its tab is hidden and its grids are left unconfigured.
        If _secondarySponsor Is Nothing Then
            Tab2ndSponsor.Visible = False
        Else

            GVSecondSponsor.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
            GVSecondSponsor.OptionsCustomization.AllowSort = True
            GVSecondSponsor.OptionsDetail.ShowDetailTabs = True

            GVSecondAddress.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
            GVSecondAddress.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
            GVSecondAddress.OptionsCustomization.AllowSort = True

            GVSecondPhone.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
            GVSecondPhone.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
            GVSecondPhone.OptionsCustomization.AllowSort = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the account combo from whichever prepared list the hidden-accounts checkbox selects
    ''' and selects the first item when there is one. Any item chosen before is discarded, so
    ''' callers must set their selection after this call.
    ''' </summary>
    Public Sub AccountComboReset()

        Try

            Dim acctComboList As List(Of BasicItem)
            If ChkHiddenAccounts.Checked Then acctComboList = _acctComboListAll Else acctComboList = _acctComboListVisible

            CBEAccountKey.Properties.Items.Clear()
            CBEAccountKey.Text = ""

            For Each bi As BasicItem In acctComboList
                CBEAccountKey.Properties.Items.Add(bi)

            Next

            If CBEAccountKey.Properties.Items.Count > 0 Then CBEAccountKey.SelectedIndex = 0

        Catch ex As Exception
            ' Rethrows unchanged so the caller receives the original exception and stack.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads every account brief for the school and groups the rows by AccountId, since one account
    ''' can return several rows. Only the first row of each id adds a combo entry, so each account
    ''' appears once in each combo list.
    ''' </summary>
    Private Sub LoadAccount(ByVal schoolId As Integer)

        Try

            Dim accountList = AccountBriefReadOnlyItemList.LoadAccountBriefReadOnlyList(schoolId)
            _accountDict = New Dictionary(Of Integer, List(Of AccountBriefReadOnlyItem))
            _acctComboListAll = New List(Of BasicItem)
            _acctComboListVisible = New List(Of BasicItem)
            CBEAccountKey.Properties.Items.Clear()

            Dim hidden As Integer
            For Each acct As AccountBriefReadOnlyItem In accountList
                ' Later rows for an already seen account are only appended to its group.
                ' DefaultToExistingAccountIfFound searches those groups for a payor name match.
                If _accountDict.ContainsKey(acct.AccountId) Then
                    _accountDict.Item(acct.AccountId).Add(acct)
                Else
                    'assign IsHidden to the ItemNum property as an integer
                    If acct.IsHidden Then hidden = 1 Else hidden = 0
                    'load all accounts to combo list
                    _acctComboListAll.Add(New BasicItem(acct.AccountKey, hidden, acct.AccountId)) 'acct number ItemNum: should be ItemBool

                    'if a visible account add to second combo list
                    If Not acct.IsHidden Then
                        ' Hidden accounts go only to the all list, so unchecking the hidden
                        ' checkbox leaves them out of the combo.
                        _acctComboListVisible.Add(New BasicItem(acct.AccountKey, hidden, acct.AccountId)) 'acct number ItemNum: should be ItemBool
                    End If
                    Dim acctBriefList As New List(Of AccountBriefReadOnlyItem)
                    acctBriefList.Add(acct)
                    _accountDict.Add(acct.AccountId, acctBriefList)
                End If
            Next

            ' The second radio option (picking an existing account) is offered only when the
            ' school has at least one account; DefaultToExistingAccountIfFound checks this flag
            ' before it falls back to hidden accounts.
            If accountList.Count > 0 Then
                RGAccountKey.Properties.Items(1).Enabled = True
            Else
                RGAccountKey.Properties.Items(1).Enabled = False
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reuses the existing binding list when there is one, clearing it instead of replacing it. The
    ''' entries are "Unknown" (-1) followed by the classrooms of _originalSchoolID.
    ''' </summary>
    Private Sub LoadClassrooms()

        If _classroomList Is Nothing Then
            _classroomList = New BindingList(Of LUEClassIntegerKey)
        Else
            _classroomList.Clear()
        End If

        Dim classrooms As ClassroomCollection
        classrooms = ClassroomCollection.LoadBySchoolIDNew(_originalSchoolID, False)
        _classroomList.Add(New LUEClassIntegerKey("Unknown", -1))

        If classrooms IsNot Nothing AndAlso classrooms.Count > 0 Then
            For Each Classroom As Classroom In classrooms
                _classroomList.Add(New LUEClassIntegerKey(Classroom.ClassroomName, Classroom.WorkAreaId))
            Next
        End If

        ' Every child's ClassroomID is reset to -1, the "Unknown" key, so no child keeps an id
        ' that may be absent from the reloaded list.
        For Each wl As WaitlistChild In _waitlistChildren
            wl.ClassroomID = -1
        Next

        LUE_Classroom.DataSource = _classroomList

    End Sub

    ''' <summary>
    ''' Each sponsor is wrapped in a one-item list so its grid shows a single master row, which is
    ''' then expanded to show the detail tabs.
    ''' </summary>
    Private Sub SetupSponsors()

        Dim sponsorList As New List(Of Person)
        sponsorList.Add(_sponsor)
        GC_Sponsor.DataSource = sponsorList
        GVSponsor.ExpandMasterRow(GVSponsor.FocusedRowHandle)

        If Not _secondarySponsor Is Nothing Then
            Dim secondSponsorList As New List(Of Person)
            secondSponsorList.Add(_secondarySponsor)
            GC_SecondSponsor.DataSource = secondSponsorList
            GVSecondSponsor.ExpandMasterRow(GVSponsor.FocusedRowHandle)
            ' A present second sponsor is marked for import by default.
            CBE_SecondImport.Checked = True
        Else
            Tab2ndSponsor.PageVisible = False

        End If
    End Sub

    ''' <summary>
    ''' Searches the account groups for a row whose PayorName equals the sponsor's first-last full
    ''' name. The first pass looks for primary payers (SortOrder 0). The second pass runs only if
    ''' the first selected nothing and looks for any other SortOrder, reported as secondary payer.
    ''' On success it selects the existing-account radio option and the matching combo item, and
    ''' shows the warning label and yellow dot.
    ''' </summary>
    Private Sub DefaultToExistingAccountIfFound()

        Dim foundExistingAcct As Boolean = False

        ' The warning stays hidden unless one of the passes below succeeds.
        lblExistingAccount.Visible = False
        picYellowDot.Visible = False

        ' Example: sponsor matches a SortOrder 0 row of account 7, which is hidden. The visible
        ' lookup fails, and because the existing-account option is enabled the all list is tried.
        ' The checkbox is checked, the combo is rebuilt with hidden accounts, and account 7 is
        ' selected and reported.
        For Each list In _accountDict.Values

            Dim payorAcct = list.Find(Function(acct As AccountBriefReadOnlyItem) acct.PayorName = _sponsor.FullNameFirstLast AndAlso acct.SortOrder = 0)
            If payorAcct IsNot Nothing AndAlso payorAcct.AccountId > 0 Then
                Dim bi = _acctComboListVisible.Find(Function(bItem As BasicItem) bItem.PrimaryKey = payorAcct.AccountId)
                If bi IsNot Nothing AndAlso bi.PrimaryKey > 0 Then
                    ChkHiddenAccounts.Checked = False
                    ' The combo must be rebuilt from the matching list first; EditValue is then
                    ' set to the item instance found in the rebuilt items.
                    AccountComboReset()
                    CBEAccountKey.EditValue = CBEAccountKey.Properties.Items.OfType(Of Support.BasicItem).FirstOrDefault(Function(item) item.PrimaryKey = bi.PrimaryKey)
                    ' The match counts only when the combo really holds the item and its text is
                    ' not empty.
                    If CBEAccountKey.EditValue IsNot Nothing AndAlso CType(CBEAccountKey.EditValue, Support.BasicItem).ItemText.Length > 0 Then
                        RGAccountKey.SelectedIndex = 1
                        lblExistingAccount.Text = $"This guardian appears to be a Primary Payer on this account: [{CBEAccountKey.EditValue}]. Review and confirm before importing."
                        lblExistingAccount.Visible = True
                        picYellowDot.Visible = True
                        foundExistingAcct = True
                        Exit For
                    End If
                ElseIf RGAccountKey.Properties.Items(1).Enabled Then
                    bi = _acctComboListAll.Find(Function(bItem As BasicItem) bItem.PrimaryKey = payorAcct.AccountId)
                    If bi IsNot Nothing AndAlso bi.PrimaryKey > 0 Then
                        ChkHiddenAccounts.Checked = True
                        AccountComboReset()
                        CBEAccountKey.EditValue = CBEAccountKey.Properties.Items.OfType(Of Support.BasicItem).FirstOrDefault(Function(item) item.PrimaryKey = bi.PrimaryKey)
                        If CBEAccountKey.EditValue IsNot Nothing AndAlso CType(CBEAccountKey.EditValue, Support.BasicItem).ItemText.Length > 0 Then
                            RGAccountKey.SelectedIndex = 1
                            lblExistingAccount.Visible = True
                            picYellowDot.Visible = True
                            lblExistingAccount.Text = $"This guardian appears to be a Primary Payer on this account: [{CBEAccountKey.EditValue}]. Review and confirm before importing."
                            foundExistingAcct = True
                            Exit For
                        End If
                    End If

                End If

                ' The search stops at the first group with a matching payor, even if that account
                ' could not be selected.
                Exit For
            End If

        Next

        If Not foundExistingAcct Then
            For Each list In _accountDict.Values
                ' Same steps as the first pass, but for rows with a SortOrder other than 0; the
                ' label then says Secondary Payer.
                Dim payorAcct = list.Find(Function(acct As AccountBriefReadOnlyItem) acct.PayorName = _sponsor.FullNameFirstLast AndAlso Not acct.SortOrder = 0)
                If payorAcct IsNot Nothing AndAlso payorAcct.AccountId > 0 Then
                    Dim bi = _acctComboListVisible.Find(Function(bItem As BasicItem) bItem.PrimaryKey = payorAcct.AccountId)
                    If bi IsNot Nothing AndAlso bi.PrimaryKey > 0 Then
                        ChkHiddenAccounts.Checked = False
                        AccountComboReset()
                        CBEAccountKey.EditValue = CBEAccountKey.Properties.Items.OfType(Of Support.BasicItem).FirstOrDefault(Function(item) item.PrimaryKey = bi.PrimaryKey)
                        If CBEAccountKey.EditValue IsNot Nothing AndAlso CType(CBEAccountKey.EditValue, Support.BasicItem).ItemText.Length > 0 Then
                            RGAccountKey.SelectedIndex = 1
                            lblExistingAccount.Text = $"This guardian appears to be a Secondary Payer on this account: [{CBEAccountKey.EditValue}]. Review and confirm before importing."
                            lblExistingAccount.Visible = True
                            picYellowDot.Visible = True
                            Exit For
                        End If
                    ElseIf RGAccountKey.Properties.Items(1).Enabled Then
                        bi = _acctComboListAll.Find(Function(bItem As BasicItem) bItem.PrimaryKey = payorAcct.AccountId)
                        If bi IsNot Nothing AndAlso bi.PrimaryKey > 0 Then
                            ChkHiddenAccounts.Checked = True
                            AccountComboReset()
                            CBEAccountKey.EditValue = CBEAccountKey.Properties.Items.OfType(Of Support.BasicItem).FirstOrDefault(Function(item) item.PrimaryKey = bi.PrimaryKey)
                            If CBEAccountKey.EditValue IsNot Nothing AndAlso CType(CBEAccountKey.EditValue, Support.BasicItem).ItemText.Length > 0 Then
                                RGAccountKey.SelectedIndex = 1
                                lblExistingAccount.Text = $"This guardian appears to be a Secondary Payer on this account: [{CBEAccountKey.EditValue}]. Review and confirm before importing."
                                lblExistingAccount.Visible = True
                                picYellowDot.Visible = True
                                Exit For
                            End If
                        End If

                    End If

                    ' As in the first pass, only the first group with a matching payor is tried.
                    Exit For
                End If
            Next
        End If

    End Sub

#End Region


#Region "Events"

    ''' <summary>
    ''' Opens a person search and, unless it is cancelled or returns no person, appends a new
    ''' WaitlistChild with WaitListID 0 built from that person. The row is added at the end of
    ''' _waitlistChildren, which is what CancelMergeOrCancelAddNewPerson relies on to recognise
    ''' added rows.
    ''' </summary>
    Private Sub BarBtnAddExistingChild_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarBtnAddExistingChild.ItemClick
        If Not GVChildren Is Nothing Then
            Try
                Using frmPersonSearch = New FrmPersonSearch(_originalSchool, True)
                    frmPersonSearch.ShowDialog(Me)

                    If Not frmPersonSearch.Cancel And Not frmPersonSearch.Person Is Nothing Then
                        Dim newWaitListChild = New WaitlistChild With {.WaitListID = 0,
                         .PersonId = frmPersonSearch.Person.PersonId,
                         .IsSelected = False,
                         .FirstName = frmPersonSearch.Person.FirstName,
                         .MiddleInit = frmPersonSearch.Person.MiddleInit,
                         .LastName = frmPersonSearch.Person.LastName,
                         .DOB = frmPersonSearch.Person.DOB,
                         .Gender = frmPersonSearch.Person.Gender}

                        _waitlistChildren.Add(newWaitListChild)
                        GCChildren.RefreshDataSource()
                        GVChildren.Focus()
                    End If


                End Using
            Catch ex As Exception
                ExceptionForm.ShowDialog(Me, ex, "BarBtnReplaceExistingSponsor_ItemClick", "Error", "")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Opens the new-person form and adds the person as a child only when the form was not
    ''' cancelled and the person has a positive PersonId.
    ''' </summary>
    Private Sub BarBtnAddNewChild_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarBtnAddNewChild.ItemClick
        If Not GVChildren Is Nothing Then

            Try
                Dim addExistingChild As Boolean
                Using frmPerson = New FrmPerson(_originalSchool)
                    frmPerson.ShowDialog(Me)

                    addExistingChild = If(frmPerson.Person.PersonId > 0 And Not frmPerson.Cancel, True, False)

                    If addExistingChild Then
                        Dim newWaitListChild = New WaitlistChild With {.WaitListID = 0,
                     .PersonId = frmPerson.Person.PersonId,
                     .IsSelected = False,
                     .FirstName = frmPerson.Person.FirstName,
                     .MiddleInit = frmPerson.Person.MiddleInit,
                     .LastName = frmPerson.Person.LastName,
                     .DOB = frmPerson.Person.DOB,
                     .Gender = frmPerson.Person.Gender}
                        _waitlistChildren.Add(newWaitListChild)
                        GCChildren.RefreshDataSource()
                        GVChildren.Focus()
                    End If

                End Using
            Catch ex As Exception
                ExceptionForm.ShowDialog(Me, ex, "BarBtnReplaceWithNewSponsor_ItemClick", "Error", "")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Links the focused child to an existing person chosen by search, after the user confirms. The
    ''' row handle goes into _replacedRowList, the child takes the chosen PersonId, and Merging is
    ''' set so the existing person is updated at enrollment.
    ''' </summary>
    Private Sub BtnChildSearchMerger_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnChildSearchMerger.ItemClick
        If Not GVChildren Is Nothing Then
            Try
                Using frmPersonSearch = New FrmPersonSearch(_originalSchool, True)
                    frmPersonSearch.ShowDialog(Me)

                    If Not frmPersonSearch.Cancel And Not frmPersonSearch.Person Is Nothing Then
                        Dim selectedChild = CType(GVChildren.GetRow(GVChildren.FocusedRowHandle), WaitlistChild)
                        Dim msg = String.Format("Would you like to merge the child {0} with the existing person {1}? {2}This will update the existing person with any new information when you complete the enrollment process.", selectedChild.FullnameFirstLast, frmPersonSearch.Person.FullNameFirstLast, Environment.NewLine)
                        If ConfirmationMessageBox(msg, "Merge Child") = DialogResult.No Then Return
                        _replacedRowList.Add(GVChildren.FocusedRowHandle)
                        selectedChild.PersonId = frmPersonSearch.Person.PersonId
                        selectedChild.Merging = True
                        GVChildren.UpdateCurrentRow()
                    End If
                End Using
            Catch ex As Exception
                ExceptionForm.ShowDialog(Me, ex, " BtnChildSearchMerger_ItemClick", "Error", "")
            End Try
        End If
    End Sub

    Private Sub BtnCancelMergeChild_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnCancelMergeChild.ItemClick
        CancelMergeOrCancelAddNewPerson()
    End Sub

    ''' <summary>
    ''' Undoes the last change to the focused child. Rows beyond the original children were added in
    ''' this form and are removed; original rows have their merge reverted.
    ''' </summary>
    Private Sub CancelMergeOrCancelAddNewPerson()

        If Not GVChildren Is Nothing Then


            Dim selectedChild = CType(GVChildren.GetRow(GVChildren.FocusedRowHandle), WaitlistChild)
            Dim msgString As String
            Dim childIndex = GVChildren.GetDataSourceRowIndex(GVChildren.FocusedRowHandle)

            ' The data source index, not the row handle, is compared so grid sorting does not
            ' matter. Example: with 3 original children, an added child at index 3 exceeds 2 and
            ' is removed, while index 1 is treated as a merge.
            If childIndex > _originalWaitlistChildren.Count - 1 Then

                msgString = "Are you sure you want to remove the currently selected child, which was added by you using the Add New Child or Add Existing Child buttons?"
                If ConfirmationMessageBox(msgString, "Remove Added Child") = DialogResult.No Then
                    Exit Sub
                Else
                    _waitlistChildren.RemoveAt(childIndex)
                End If

            Else
                msgString = "Are you sure you want to cancel the merge and reset to the original child?"
                If ConfirmationMessageBox(msgString, "Cancel Merge") = DialogResult.No Then
                    Exit Sub
                Else
                    _replacedRowList.Remove(GVChildren.FocusedRowHandle)
                    ' PersonId 0 unlinks the existing person, and PossibleDuplicate is set back to
                    ' 1 so the child is flagged again.
                    selectedChild.PersonId = 0
                    selectedChild.Merging = False
                    selectedChild.PossibleDuplicate = 1
                    GVChildren.UpdateCurrentRow()
                End If

            End If

            GVChildren.RefreshData()

        End If

    End Sub

    Private Sub DDBtnAddUser_Click(sender As Object, e As EventArgs) Handles DDBtnAddChild.Click
        ' A plain click on the drop-down button runs the add existing child action; Nothing is
        ' passed because that handler ignores its arguments.
        BarBtnAddExistingChild_ItemClick(Nothing, Nothing)
    End Sub

    Private Sub DDBtnAddUser_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles DDBtnAddChild.PreviewKeyDown
        ' F4 opens the button's drop-down menu from the keyboard.
        If e.KeyCode = Keys.F4 Then
            DDBtnAddChild.ShowDropDown()
        End If
    End Sub

    Private Sub BtnCancelMergeSponsors_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnCancelMergeSponsors.ItemClick
        CancelMergeSponsors()
    End Sub

#End Region

End Class
