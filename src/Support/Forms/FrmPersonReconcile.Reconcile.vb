' Builds and applies the person reconcile screen, which merges an incoming person (_person) into
' an existing record (_personReconciled). SetupOptions and SetupGrids configure captions, lookups
' and grid styling. ReconcileDriver renumbers and lists addresses, phones and email in checked
' lists, appending incoming items to the existing record, and returns whether any list mixes
' existing and incoming entries. SelectionComplete then writes the chosen email, merged comment
' and DOB, and points _person at the merged object. The event handlers keep only the active side's
' grid highlighted, switch the search buttons, and open a quick view on F3, Enter or double-click.
Imports System.Data.SqlClient
Imports TelmeTia.Support.UI
Imports TelmeTia.Support.Collections
Imports DevExpress
Imports DevExpress.Skins
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports System.Drawing

Namespace Support.Forms
Partial Friend NotInheritable Class FrmPersonReconcile
   Inherits DevExpress.XtraEditors.XtraForm

   'PERSON SETUP FUNCTIONS
#Region "PERSON SETUP FUNCTIONS"

   ''' <summary>
   ''' Picks the address format from the default options when there is no school, otherwise from
   ''' that school's options, and relabels the state and zip columns to match.
   ''' </summary>
   Private Sub SetupOptions()
      ' SET THE ADDRESS CAPTIONS FROM THE ADDRESS FORMAT OPTION
      Dim addressFormat As String
      ' A _schoolId of zero or below means no school context, so the default option is read
      ' instead of the school-level one.
      If _schoolId < 1 Then
         addressFormat = OptionsDefault.Load_Value_ByDescription("AddressFormat")
      Else
         addressFormat = OptionsSchool.Load_Value_ByDescriptionSchoolID("AddressFormat", _schoolId)
      End If

      ' The match is trimmed and case-insensitive, so " USA " and "Usa" both give US captions; any
      ' other value, including an empty one, gives Region and Postal Code captions.
      If addressFormat.Trim().ToLower() = "usa" Then
         _isUsaAddressFormat = True
      Else
         _isUsaAddressFormat = False
      End If

      ' Two column pairs are relabelled together, GridColumn29/GridColumn30 and
      ' GridColState/GridColZip, so both grids show the same wording.
      If _isUsaAddressFormat Then
         GridColumn29.Caption = "State"
         GridColumn30.Caption = "Zip Code"
         GridColState.Caption = "State"
         GridColZip.Caption = "Zip Code"
      Else
         GridColumn29.Caption = "Region"
         GridColumn30.Caption = "PostalCode"
         GridColState.Caption = "Region"
         GridColZip.Caption = "Postal Code"
      End If

      ' LOAD THE PHONE NUMBER TYPES
      Dim phoneTypes As TypesTableCollection = TypesTableCollection.Load("PhoneNumber")
      ' One loaded phone type collection is bound to both phone lookup editors.
      LUE_Phone.DataSource = phoneTypes
      LUE_Phone2.DataSource = phoneTypes
   End Sub

   ''' <summary>
   ''' Applies shared helper formatting to both grid controls, then gives the two master views
   ''' (GridView1 and GV_OriginalPerson) the same highlight colors and tabbed details, and strips
   ''' the indicator and focus rectangle from their nested views.
   ''' </summary>
   Private Sub SetupGrids()
      '************************************************************************
      ' PURPOSE:  setup the visual and functional options in the gridviews.
      '**************************************************************************
      ' SET UP FORMATTING FOR ORIGINAL AND SEARCH GRID CONTROLS
      GridViewHelper.SetupGridControl(GC_OriginalData)
      GridViewHelper.SetupGridControl(GridControlSearch)

      ' SETUP FORMATTING FOR MAIN DETAIL GRID CONTROL
      GridView1.OptionsDetail.ShowDetailTabs = True
      GridView1.OptionsView.ShowIndicator = False
      GridView1.FocusRectStyle = DrawFocusRectStyle.RowFocus
      ' HideSelectionRow uses the same colors as FocusedRow so the focused row stays highlighted
      ' after the grid loses focus; the GotFocus handlers below repaint these to white/black on
      ' whichever side is inactive.
      GridView1.Appearance.FocusedRow.BackColor = SkinsHelper.HighlightedItem
      GridView1.Appearance.FocusedRow.ForeColor = SkinsHelper.HighlightedText
      GridView1.Appearance.HideSelectionRow.BackColor = SkinsHelper.HighlightedItem
      GridView1.Appearance.HideSelectionRow.ForeColor = SkinsHelper.HighlightedText
      GridView1.OptionsCustomization.AllowSort = True


      ' SETUP FORMATTING FOR NESTED GRID CONTROLS
      GridView3.OptionsView.ShowIndicator = False
      ' Nested views draw no focus rectangle because A_SelectGrid_GotFocus moves focus back to the
      ' master view's parent row.
      GridView3.FocusRectStyle = DrawFocusRectStyle.None
      GridView4.OptionsView.ShowIndicator = False
      GridView4.FocusRectStyle = DrawFocusRectStyle.None

      ' SETUP COLOR FORMATTING FOR THE ORIGINAL DATA GRID CONTROLS
      GV_OriginalPerson.OptionsDetail.ShowDetailTabs = True
      GV_OriginalPerson.OptionsView.ShowIndicator = False

      GV_OriginalPerson.FocusRectStyle = DrawFocusRectStyle.RowFocus
      GV_OriginalPerson.Appearance.FocusedRow.BackColor = SkinsHelper.HighlightedItem
      GV_OriginalPerson.Appearance.FocusedRow.ForeColor = SkinsHelper.HighlightedText
      GV_OriginalPerson.Appearance.HideSelectionRow.BackColor = SkinsHelper.HighlightedItem
      GV_OriginalPerson.Appearance.HideSelectionRow.ForeColor = SkinsHelper.HighlightedText
      GV_OriginalPerson.OptionsCustomization.AllowSort = True

      GV_OriginalAddress.OptionsView.ShowIndicator = False
      GV_OriginalAddress.FocusRectStyle = DrawFocusRectStyle.None
      GV_OriginalPhone.OptionsView.ShowIndicator = False
      GV_OriginalPhone.FocusRectStyle = DrawFocusRectStyle.None

   End Sub
#End Region

   'RECONCILE FUNCTIONS
#Region "RECONCILE FUNCTIONS"

   ''' <summary>
   ''' Each address and phone gets a new SortOrder, existing items first and incoming items after,
   ''' and each incoming item is appended to _personReconciled; every list item starts checked.
   ''' Example: two existing addresses and one incoming address get sort orders 1, 2, 3, and the
   ''' third entry reads "NEW: ...". Returns the result of DoWeNeedReconcileScreen over the rebuilt
   ''' lists.
   ''' </summary>
   Private Function ReconcileDriver() As Boolean
      Dim item As DevExpress.XtraEditors.Controls.CheckedListBoxItem
      Dim comboItem As ComboBoxItem
      Dim itemText As String
      Dim sortOrder As Integer = 1

      ' Repainting is suspended while the lists are rebuilt; each BeginUpdate is paired with the
      ' EndUpdate calls at the end of this method.
      CLB_Addresses.BeginUpdate()
      CLB_Telephone.BeginUpdate()
      CLB_Emails.BeginUpdate()

      CLB_Addresses.Items.Clear()
      CLB_Telephone.Items.Clear()
      CLB_Emails.Items.Clear()

      ' EXISTING ADDRESSES
      If _personReconciled.Addresses.Count > 0 Then
         For i As Integer = 0 To _personReconciled.Addresses.Count - 1
            _personReconciled.Addresses(i).BeginEdit()
            ' SortOrder is changed inside BeginEdit/EndEdit, as for every other edit made in this
            ' method.
            _personReconciled.Addresses(i).SortOrder = sortOrder
            _personReconciled.Addresses(i).EndEdit()
            sortOrder += 1

            Dim address As PersonAddress = _personReconciled.Addresses(i)
            ' Label format is Address1, optional Address2, City, then Region and PostalCode joined
            ' by a space; Address2 and its trailing ", " are added only when Address2 is
            ' non-empty, then ", Mailing", ", Physical" and the comment follow when present.
            itemText = address.Address1.Trim() & ", " & IIf(address.Address2.Trim().Length > 0, address.Address2.Trim() & ", ", "").ToString() & address.City.Trim() & ", " & address.Region.Trim() & " " & address.PostalCode.Trim()
            If address.IsMailing Then
               itemText &= ", Mailing"
            End If
            If address.IsPrimaryPhysical Then
               itemText &= ", Physical"
            End If
            If address.Comment.Trim().Length > 0 Then
               itemText = itemText & ", " & address.Comment.Trim()
            End If

            ' The item value is the index within its own source collection, so existing and
            ' incoming items both start at "0"; only the "NEW: " text prefix distinguishes them.
            comboItem = New ComboBoxItem(itemText, i.ToString())
            item = New DevExpress.XtraEditors.Controls.CheckedListBoxItem(comboItem, True)
            CLB_Addresses.Items.Add(item)
            _personReconciled.Addresses(i).EndEdit()
         Next
      End If

      ' NEW ADDRESSES
      If _person.Addresses.Count > 0 Then
         ' This loop must run after the existing-address loop: the existing loop's bound was fixed
         ' before these appends, so incoming addresses are listed only once, with the "NEW: "
         ' prefix.
         For i As Integer = 0 To _person.Addresses.Count - 1
            _person.Addresses(i).BeginEdit()
            _person.Addresses(i).SortOrder = sortOrder
            _person.Addresses(i).EndEdit()
            sortOrder += 1
            ' The incoming address is appended to the reconciled collection; the loop bound comes
            ' from _person.Addresses, so the append does not change it.
            _personReconciled.Addresses.Add(_person.Addresses(i))

            Dim address As PersonAddress = _person.Addresses(i)
            itemText = "NEW: " & address.Address1.Trim() & ", " & IIf(address.Address2.Trim().Length > 0, address.Address2.Trim() & ", ", "").ToString() & address.City.Trim() & ", " & address.Region.Trim() & " " & address.PostalCode.Trim()
            If address.IsMailing Then
               itemText &= ", Mailing"
            End If
            If address.IsPrimaryPhysical Then
               itemText &= ", Physical"
            End If
            If address.Comment.Trim().Length > 0 Then
               itemText = itemText & ", " & address.Comment.Trim()
            End If

            comboItem = New ComboBoxItem(itemText, i.ToString())
            item = New DevExpress.XtraEditors.Controls.CheckedListBoxItem(comboItem, True)
            CLB_Addresses.Items.Add(item)
         Next
      End If

      ' Phones are numbered from 1 again, independently of the addresses.
      sortOrder = 1

      ' EXISTING PHONE NUMBERS
      If _personReconciled.PhoneNumbers.Count > 0 Then
         ' The type description is found by a linear scan matching TypeId; when no type matches,
         ' the label has no type prefix and starts with the area code.
         Dim phoneTypes As TypesTableCollection = TypesTableCollection.Load("PhoneNumber")
         For i As Integer = 0 To _personReconciled.PhoneNumbers.Count - 1
            _personReconciled.PhoneNumbers(i).BeginEdit()
            _personReconciled.PhoneNumbers(i).SortOrder = sortOrder
            _personReconciled.PhoneNumbers(i).EndEdit()
            sortOrder += 1

            ' Reset to empty so a phone with an unmatched type does not inherit the previous
            ' phone's prefix.
            itemText = ""
            Dim phone As PersonPhoneNumber = _personReconciled.PhoneNumbers(i)
            For Each phoneType As TypesTable In phoneTypes
               If phoneType.TypeId = phone.PhoneNumberTId Then
                  itemText = phoneType.TypeDescription.Trim() & ", "
                  Exit For
               End If
            Next
            itemText = itemText & phone.AreaCode.Trim() & ", " & phone.Phone.Trim()
            If phone.Comment.Trim().Length > 0 Then
               itemText = itemText & ", " & phone.Comment.Trim()
            End If

            comboItem = New ComboBoxItem(itemText, i.ToString())
            item = New DevExpress.XtraEditors.Controls.CheckedListBoxItem(comboItem, True)
            CLB_Telephone.Items.Add(item)
         Next
      End If

      ' NEW PHONE NUMBERS
      If _person.PhoneNumbers.Count > 0 Then
         Dim phoneTypes As TypesTableCollection = TypesTableCollection.Load("PhoneNumber")
         For i As Integer = 0 To _person.PhoneNumbers.Count - 1
            _person.PhoneNumbers(i).BeginEdit()
            _person.PhoneNumbers(i).SortOrder = sortOrder
            _person.PhoneNumbers(i).EndEdit()
            sortOrder += 1
            ' As with addresses, incoming phones are appended to the reconciled record after the
            ' existing ones were listed.
            _personReconciled.PhoneNumbers.Add(_person.PhoneNumbers(i))

            ' The "NEW: " prefix goes before the type description, giving "NEW: Type, AreaCode,
            ' Phone".
            itemText = "NEW: "
            Dim phone As PersonPhoneNumber = _person.PhoneNumbers(i)
            For Each phoneType As TypesTable In phoneTypes
               If phoneType.TypeId = phone.PhoneNumberTId Then
                  itemText = itemText & phoneType.TypeDescription.Trim() & ", "
                  Exit For
               End If
            Next
            itemText = itemText & phone.AreaCode.Trim() & ", " & phone.Phone.Trim()
            If phone.Comment.Trim().Length > 0 Then
               itemText = itemText & ", " & phone.Comment.Trim()
            End If

            comboItem = New ComboBoxItem(itemText, i.ToString())
            item = New DevExpress.XtraEditors.Controls.CheckedListBoxItem(comboItem, True)
            CLB_Telephone.Items.Add(item)
         Next
      End If

      ' EMAILS
      If _person.Email Is Nothing Then
         ' Null emails are replaced with empty strings on both objects so the Trim and ToLower
         ' comparisons below do not fail.
         _person.Email = ""
      End If
      If _personReconciled.Email Is Nothing Then
         _personReconciled.Email = ""
      End If

      ' Email cases: both present and different (trimmed, case-insensitive) give two items, the
      ' incoming one checked and the existing one unchecked; both equal give one checked item
      ' without a prefix; only one present gives one checked item; neither gives an empty list.
      ' Email items are plain strings, not ComboBoxItem values.
      If _person.Email.Trim().Length > 0 AndAlso _personReconciled.Email.Trim().Length > 0 Then
         If _person.Email.Trim().ToLower() <> _personReconciled.Email.Trim().ToLower() Then
            CLB_Emails.Items.Add("NEW: " & _person.Email.Trim(), True)
            CLB_Emails.Items.Add(_personReconciled.Email.Trim(), False)
         Else
            CLB_Emails.Items.Add(_person.Email.Trim(), True)
         End If
      ElseIf _person.Email.Trim().Length > 0 Then
         CLB_Emails.Items.Add("NEW: " & _person.Email.Trim(), True)
      ElseIf _personReconciled.Email.Trim().Length > 0 Then
         CLB_Emails.Items.Add(_personReconciled.Email.Trim(), True)
      End If

      ' No row starts selected in any of the three lists.
      CLB_Emails.SelectedIndex = -1
      CLB_Telephone.SelectedIndex = -1
      CLB_Addresses.SelectedIndex = -1

      CLB_Emails.EndUpdate()
      CLB_Telephone.EndUpdate()
      CLB_Addresses.EndUpdate()

      Return DoWeNeedReconcileScreen()
   End Function

   ''' <summary>
   ''' A list needs the screen when it has at least one "NEW:" item and at least one other item,
   ''' meaning existing and incoming values both exist. The lists are checked in order emails,
   ''' phones, addresses, and the first one that qualifies ends the check. Example: email items
   ''' "NEW: x" and "y" give 1 new of 2, so the screen is needed; one unprefixed item from matching
   ''' emails gives 0 new, so it is not.
   ''' </summary>
   Private Function DoWeNeedReconcileScreen() As Boolean
      Dim needScreen As Boolean
      Dim newCount As Integer = 0

      For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In CLB_Emails.Items
         ' Email items are cast to String, while the phone and address checks below read
         ' ComboBoxItem.Text; this matches how ReconcileDriver built each list.
         If DirectCast(item.Value, String).StartsWith("NEW:") Then
            newCount += 1
         End If
      Next

      If newCount > 0 AndAlso newCount <> CLB_Emails.Items.Count Then
         needScreen = True
      Else
         newCount = 0
         For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In CLB_Telephone.Items
            If DirectCast(item.Value, ComboBoxItem).Text.StartsWith("NEW:") Then
               newCount += 1
            End If
         Next

         If newCount > 0 AndAlso newCount <> CLB_Telephone.Items.Count Then
            needScreen = True
         Else
            newCount = 0
            For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In CLB_Addresses.Items
               If DirectCast(item.Value, ComboBoxItem).Text.StartsWith("NEW:") Then
                  newCount += 1
               End If
            Next

            If newCount > 0 AndAlso newCount <> CLB_Addresses.Items.Count Then
               needScreen = True
            Else
               needScreen = False
            End If
         End If
      End If

      Return needScreen
   End Function

   ''' <summary>
   ''' Only the email list's check states are read here; the email, comment and DOB are written
   ''' inside one BeginEdit/EndEdit on the reconciled person.
   ''' </summary>
   Private Sub SelectionComplete()
      _personReconciled.BeginEdit()
      _personReconciled.Email = ""
      ' The last checked item wins, with its "NEW: " prefix removed; CLB_Emails_ItemChecking keeps
      ' at most one item checked, and with none checked the email stays empty.
      For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In CLB_Emails.Items
         If item.CheckState = CheckState.Checked Then
            _personReconciled.Email = Replace(item.Value.ToString(), "NEW: ", "")
         End If
      Next

      If _person.Comment IsNot Nothing AndAlso _person.Comment.Trim().Length > 0 Then
         ' The merged comment is the existing text, a CRLF, then the incoming text, cut to 200
         ' characters. Example: 150 + 2 + 80 = 232 characters, so the last 32 characters of the
         ' incoming comment are dropped.
         _personReconciled.Comment = _personReconciled.Comment.Trim() & vbCrLf & _person.Comment.Trim()
         If _personReconciled.Comment.Length > 200 Then
            _personReconciled.Comment = _personReconciled.Comment.Substring(0, 200)
         End If
      End If

      ' The incoming DOB replaces the existing one only when it is later than 1/1/1900, the date
      ' the grids below show as blank.
      If _person.DOB.ToShortDateString().Length > 0 And _person.DOB > #1/1/1900# Then
         _personReconciled.DOB = _person.DOB
      End If

      _personReconciled.EndEdit()
      ' Person is a reference type, so after this _person and _personReconciled refer to the same
      ' object.
      _person = _personReconciled
   End Sub
#End Region

   'EVENTS
#Region "EVENTS"

   ''' <summary>
   ''' When a search-side view gets focus, the original grid's highlight is painted white/black so
   ''' only the search grid shows a highlighted row. Focus in a detail view is moved back to
   ''' GridView1.
   ''' </summary>
   Private Sub A_SelectGrid_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles GridView1.GotFocus, GridView3.GotFocus, GridView4.GotFocus

      Dim gv As DevExpress.XtraGrid.Views.Grid.GridView
      gv = sender

      ' Views are matched by Name rather than by reference.
      If (gv.Name = GridView3.Name) Or (gv.Name = GridView4.Name) Then
         GV_OriginalPerson.Appearance.FocusedRow.BackColor = Color.White
         GV_OriginalPerson.Appearance.FocusedRow.ForeColor = Color.Black

         GV_OriginalPerson.Appearance.HideSelectionRow.BackColor = Color.White
         GV_OriginalPerson.Appearance.HideSelectionRow.ForeColor = Color.Black

         GridView1.Appearance.FocusedRow.BackColor = SkinsHelper.HighlightedItem
         GridView1.Appearance.FocusedRow.ForeColor = SkinsHelper.HighlightedText
         GridView1.Appearance.HideSelectionRow.BackColor = SkinsHelper.HighlightedItem
         GridView1.Appearance.HideSelectionRow.ForeColor = SkinsHelper.HighlightedText

         ' SourceRowHandle is the master row that owns the detail view, so GridView1 stays on the
         ' parent person.
         GridView1.FocusedRowHandle = gv.SourceRowHandle
         GridView1.Focus()
      Else
         GV_OriginalPerson.Appearance.FocusedRow.BackColor = Color.White
         GV_OriginalPerson.Appearance.FocusedRow.ForeColor = Color.Black

         GV_OriginalPerson.Appearance.HideSelectionRow.BackColor = Color.White
         GV_OriginalPerson.Appearance.HideSelectionRow.ForeColor = Color.Black

         GridView1.Appearance.FocusedRow.BackColor = SkinsHelper.HighlightedItem
         GridView1.Appearance.FocusedRow.ForeColor = SkinsHelper.HighlightedText
         GridView1.Appearance.HideSelectionRow.BackColor = SkinsHelper.HighlightedItem
         GridView1.Appearance.HideSelectionRow.ForeColor = SkinsHelper.HighlightedText

         ' When GridView1 itself has focus, it is not a detail view, so its focused row is left as
         ' it is.
         If gv.IsDetailView Then GridView1.FocusedRowHandle = gv.SourceRowHandle
         GridView1.Focus()
      End If
   End Sub

   ''' <summary>
   ''' Mirrors A_SelectGrid_GotFocus for the original-data side: GridView1 goes white/black and
   ''' GV_OriginalPerson is highlighted and focused.
   ''' </summary>
   Private Sub A_Original_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles GV_OriginalPerson.GotFocus, GV_OriginalAddress.GotFocus, GV_OriginalPhone.GotFocus

      Dim gv As DevExpress.XtraGrid.Views.Grid.GridView
      gv = sender

      If (gv.Name = GV_OriginalAddress.Name) Or (gv.Name = GV_OriginalPhone.Name) Then
         GridView1.Appearance.FocusedRow.BackColor = Color.White
         GridView1.Appearance.FocusedRow.ForeColor = Color.Black

         GridView1.Appearance.HideSelectionRow.BackColor = Color.White
         GridView1.Appearance.HideSelectionRow.ForeColor = Color.Black

         GV_OriginalPerson.Appearance.FocusedRow.BackColor = SkinsHelper.HighlightedItem
         GV_OriginalPerson.Appearance.FocusedRow.ForeColor = SkinsHelper.HighlightedText
         GV_OriginalPerson.Appearance.HideSelectionRow.BackColor = SkinsHelper.HighlightedItem
         GV_OriginalPerson.Appearance.HideSelectionRow.ForeColor = SkinsHelper.HighlightedText

         GV_OriginalPerson.FocusedRowHandle = gv.SourceRowHandle
         GV_OriginalPerson.Focus()
      Else
         GridView1.Appearance.FocusedRow.BackColor = Color.White
         GridView1.Appearance.FocusedRow.ForeColor = Color.Black

         GridView1.Appearance.HideSelectionRow.BackColor = Color.White
         GridView1.Appearance.HideSelectionRow.ForeColor = Color.Black

         GV_OriginalPerson.Appearance.FocusedRow.BackColor = SkinsHelper.HighlightedItem
         GV_OriginalPerson.Appearance.FocusedRow.ForeColor = SkinsHelper.HighlightedText
         GV_OriginalPerson.Appearance.HideSelectionRow.BackColor = SkinsHelper.HighlightedItem
         GV_OriginalPerson.Appearance.HideSelectionRow.ForeColor = SkinsHelper.HighlightedText

         If gv.IsDetailView Then GV_OriginalPerson.FocusedRowHandle = gv.SourceRowHandle
         GV_OriginalPerson.Focus()
      End If
   End Sub

   Private Sub GC_OriginalData_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles GC_OriginalData.GotFocus
      ' Focus on the original grid enables Continue and disables Select;
      ' GridControlSearch_GotFocus does the reverse, so the buttons follow the grid that last had
      ' focus.
      BtnSearchContinue.Enabled = True
      BtnSearchSelect.Enabled = False

   End Sub
   Private Sub GridControlSearch_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles GridControlSearch.GotFocus
      BtnSearchContinue.Enabled = False
      BtnSearchSelect.Enabled = True
   End Sub

   Private Sub GridControlSearch_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GridControlSearch.KeyDown
      ' F3 toggles the detail rows of the focused person. Setting Handled and SuppressKeyPress
      ' stops the grid from also acting on the key.
      If e.KeyCode = Windows.Forms.Keys.F3 Then
         GridView1.SetMasterRowExpanded(GridView1.FocusedRowHandle, Not GridView1.GetMasterRowExpanded(GridView1.FocusedRowHandle))
         e.Handled = True
         e.SuppressKeyPress = True
      ElseIf e.KeyCode = Windows.Forms.Keys.Enter Then
         Try
            Dim person As Person = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), Person)
            ' A focused row that is not a Person returns early, before the key is marked handled,
            ' so the grid still receives that Enter.
            If person Is Nothing Then Return

            ' Display the person quick view form modally.
            Using frmQuickView As FrmPersonQuickView = New FrmPersonQuickView(person)
               frmQuickView.ShowDialog(Me)
            End Using
         Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "GridControlSearch_KeyDown", "Error", "")
         End Try

         e.Handled = True
         e.SuppressKeyPress = True

      End If
   End Sub

   Private Sub GC_OriginalData_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GC_OriginalData.KeyDown
      If e.KeyCode = Windows.Forms.Keys.F3 Then
         GV_OriginalPerson.SetMasterRowExpanded(GV_OriginalPerson.FocusedRowHandle, Not GV_OriginalPerson.GetMasterRowExpanded(GV_OriginalPerson.FocusedRowHandle))
         e.Handled = True
         e.SuppressKeyPress = True
      ElseIf e.KeyCode = Windows.Forms.Keys.Enter Then
         Try
            ' Enter on the original grid always shows _person, whichever row has focus.
            Using frmQuickView As FrmPersonQuickView = New FrmPersonQuickView(_person)
               frmQuickView.ShowDialog(Me)
            End Using
         Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "GC_OriginalData_KeyDown", "Error", "")
         End Try

         e.Handled = True
         e.SuppressKeyPress = True

      End If
   End Sub

   Private Sub GridControlSearch_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridControlSearch.MouseDoubleClick
      Try
         Dim hi As GridHitInfo = GridViewHelper.GetGridHitInfo(sender, e)
         ' Double-clicks outside a data cell are ignored; the person shown is the one on
         ' GridView1's focused row.
         If hi.Column Is Nothing Then Return
         If Not hi.InRow Then Return
         Dim person As Person = TryCast(GridView1.GetRow(GridView1.FocusedRowHandle), Person)
         If person Is Nothing Then Return
         Using frmQuickView As New FrmPersonQuickView(person)
            frmQuickView.ShowDialog(Me)
         End Using

         Return
      Catch ex As Exception
         ExceptionForm.ShowDialog(Me, ex, "GridControlSearch_MouseDoubleClick", "Error", "")
      End Try

   End Sub

   Private Sub GC_OriginalData_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GC_OriginalData.MouseDoubleClick
      Dim hi As GridHitInfo = GridViewHelper.GetGridHitInfo(sender, e)

      If hi.Column Is Nothing Then Return
      If Not hi.InRow Then Return

      ' Unlike the search grid's handler, this one has no Try block, so an exception from the
      ' quick view is not passed to ExceptionForm.
      Using frmQuickView As New FrmPersonQuickView(_person)
         frmQuickView.ShowDialog(Me)
      End Using
   End Sub

   Private Sub GV_OriginalPerson_CustomColumnDisplayText(
         ByVal sender As Object,
         ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs
         ) Handles GV_OriginalPerson.CustomColumnDisplayText
      ' HIDE THE PLACEHOLDER DATE OF BIRTH
      If (e.Column.Caption = "DOB") Then
         If DirectCast(e.Value, Date) = #1/1/1900# Then
            e.DisplayText = ""
         End If
      End If
   End Sub

   Private Sub GridView1_CustomColumnDisplayText(
         ByVal sender As Object,
         ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs
         ) Handles GridView1.CustomColumnDisplayText
      ' HIDE THE PLACEHOLDER DATE OF BIRTH
      If (e.Column.Caption = "DOB") Then
         If DirectCast(e.Value, Date) = #1/1/1900# Then
            e.DisplayText = ""
         End If
      End If

   End Sub
   ''' <summary>
   ''' ItemChecking fires before the new state applies, so unchecking every currently checked item
   ''' leaves only the clicked item checked. The indices are copied to a list first because changing
   ''' check states changes CheckedIndices while it is being enumerated.
   ''' </summary>
   Private Sub CLB_Emails_ItemChecking(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckingEventArgs) Handles CLB_Emails.ItemChecking
      'allows only one email to be selected
      Dim alCheckedList As New List(Of Integer)
      For Each emailIndexChecked As Integer In CLB_Emails.CheckedIndices
         alCheckedList.Add(emailIndexChecked)
      Next

      For Each checkedIndex As Integer In alCheckedList
         CLB_Emails.Items(checkedIndex).CheckState = CheckState.Unchecked
      Next
   End Sub
#End Region

End Class
End Namespace
