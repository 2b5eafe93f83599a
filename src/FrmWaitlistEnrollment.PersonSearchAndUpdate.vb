' Finds possible existing matches for the sponsor, the optional secondary sponsor and each
' waitlist child, keeps each person's matches in a shared dictionary keyed "S", "S2" or the
' child's waitlist ID, and flags the people who have matches. The two popup handlers compare grid
' background colours with _originalBackColor to choose whether the merge button or the
' cancel-merge button is enabled. UpdateDuplicatePersonInformation loads a stored person and
' copies the entered details onto it. Where no stored address or phone matches the entered one, it
' adds a new record.
Imports System.ComponentModel
Imports TelmeTia.Support
Imports TelmeTia.Support.Collections
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Partial Friend NotInheritable Class FrmWaitlistEnrollment
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The search list and the read-back must use the same order: sponsor first, then the secondary
    ''' sponsor if present, then the children in _waitlistChildren order. Results are read by
    ''' position starting at 1, so if the two child loops walk the children differently, results
    ''' land on the wrong person.
    ''' </summary>
    Private Sub DoPersonSearch()
        Try
            Dim searchList As New List(Of Person)
            Dim indexCounter As Integer = 1
            ' Each call rebuilds the dictionary, so results from an earlier search are dropped.
            _searchResultsDictionary = New Dictionary(Of String, BindingList(Of Person))
            _searchResultsDictionary.Add("S", New BindingList(Of Person))
            searchList.Add(_sponsor)
            If Not _secondarySponsor Is Nothing Then
                _searchResultsDictionary.Add("S2", New BindingList(Of Person))
                searchList.Add(_secondarySponsor)
            End If
            For Each child As WaitlistChild In _waitlistChildren
                Dim newPerson As New Person
                newPerson.FirstName = child.FirstName
                newPerson.LastName = child.LastName
                newPerson.DOB = child.DOB
                searchList.Add(newPerson)
                ' Dictionary.Add throws ArgumentException if two children share a WaitListID.
                _searchResultsDictionary.Add(child.WaitListID.ToString(), New BindingList(Of Person))
            Next
            ' The False argument is passed through unchanged to the search. Entries are then read
            ' with keys 1, 2, … that line up with the positions in searchList.
            Dim searchResults = PersonSearchCollection.SearchResultsDictionaryByPersonList(searchList, False)
            ' "S" was added earlier in this same call, so this branch always runs and moves
            ' indexCounter to 2.
            If _searchResultsDictionary.ContainsKey("S") Then
                _searchResultsDictionary("S") = searchResults(1)
                If searchResults(1).Count > 0 Then
                    _sponsor.PossibleDuplicate = True
                    ' Both the working sponsor and its original copy are flagged, so the flag
                    ' holds whichever object is used later.
                    _originalSponsor.PossibleDuplicate = True
                    _showSponsorsLabel = True
                End If
                indexCounter += 1
            End If
            If _searchResultsDictionary.ContainsKey("S2") Then
                _searchResultsDictionary("S2") = searchResults(2)
                If searchResults(2).Count > 0 Then
                    _secondarySponsor.PossibleDuplicate = True
                    _originalSecondarySponsor.PossibleDuplicate = True
                    _showSponsorsLabel = True
                End If
                ' With a secondary sponsor, the first child reads result 3; without one, it reads
                ' result 2. For example, no secondary sponsor and two children gives sponsor→1,
                ' children→2 and 3.
                indexCounter += 1
            End If
            For Each child As WaitlistChild In _waitlistChildren
                If _searchResultsDictionary.ContainsKey(child.WaitListID.ToString()) Then
                    _searchResultsDictionary(child.WaitListID.ToString()) = searchResults(indexCounter)
                    If searchResults(indexCounter).Count > 0 Then
                        ' Children are flagged with the integer 1, while sponsors take True.
                        child.PossibleDuplicate = 1
                        _showChildLabel = True
                    End If
                    indexCounter += 1
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Hit-tests the children grid at the view's current mouse position. A cell still showing
    ''' _originalBackColor counts as not yet merged, so search/merge is offered. Any other colour,
    ''' or no cell under the pointer, offers cancel instead.
    ''' </summary>
    Private Sub PopupMenu1_Popup(sender As Object, e As EventArgs) Handles PopupMenu1.Popup
        Dim gridViewInfo = CType(GVChildren.GetViewInfo(), GridViewInfo)
        Dim hi As GridHitInfo = gridViewInfo.CalcHitInfo(New Point(gridViewInfo.MousePosition.X, gridViewInfo.MousePosition.Y), False)
        Dim ci As GridCellInfo = gridViewInfo.GetGridCellInfo(hi)
        ' AndAlso short-circuits, so a Nothing cell never reaches the Appearance access and falls
        ' to the Else branch.
        If (Not ci Is Nothing) AndAlso ci.Appearance.BackColor = _originalBackColor Then
            BtnChildSearchMerger.Enabled = True
            BtnCancelMergeChild.Enabled = False
        Else
            BtnChildSearchMerger.Enabled = False
            BtnCancelMergeChild.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the children menu, this checks the row appearance of the whole view on the selected
    ''' tab, not a single cell. Tab names are compared case-insensitively. If neither tab is
    ''' selected, both buttons keep their previous state.
    ''' </summary>
    Private Sub PopupMenu2_Popup(sender As Object, e As EventArgs) Handles PopupMenu2.Popup
        If String.Compare(TabControlSponsors.SelectedTabPage.Name, TabPrimarySponsor.Name, True) = 0 Then
            If GVSponsor.Appearance.Row.BackColor <> _originalBackColor Then
                BtnSearchMergeSponsor.Enabled = False
                BtnCancelMergeSponsors.Enabled = True
            Else
                BtnSearchMergeSponsor.Enabled = True
                BtnCancelMergeSponsors.Enabled = False
            End If
        ElseIf String.Compare(TabControlSponsors.SelectedTabPage.Name, Tab2ndSponsor.Name, True) = 0 Then
            If GVSecondSponsor.Appearance.Row.BackColor <> _originalBackColor Then
                BtnSearchMergeSponsor.Enabled = False
                BtnCancelMergeSponsors.Enabled = True
            Else
                BtnSearchMergeSponsor.Enabled = True
                BtnCancelMergeSponsors.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the stored person by ID and wraps every change in one BeginEdit/EndEdit pair. Names
    ''' are copied without any condition, even when blank. DOB, gender and email are copied only
    ''' when the entered value is usable and different. The edited object is returned to the caller.
    ''' </summary>
    Private Function UpdateDuplicatePersonInformation(personID As Integer, originalPerson As Person) As Person
        Try
            Dim updatedPerson As Person = Person.Load(personID, True, True)
            updatedPerson.BeginEdit()
            updatedPerson.FirstName = originalPerson.FirstName
            updatedPerson.LastName = originalPerson.LastName
            updatedPerson.MiddleInit = originalPerson.MiddleInit
            ' An entered DOB in year 1900 or earlier counts as no value. For example, an entered
            ' 1/1/1900 keeps the stored DOB even though the dates differ.
            If originalPerson.DOB.Date <> updatedPerson.DOB.Date Then
                If originalPerson.DOB.Year > 1900 Then
                    updatedPerson.DOB = originalPerson.DOB
                End If
            End If
            ' Gender and email are replaced only when the entered value is non-blank and differs
            ' ignoring case, so a blank entry never erases a stored value.
            If originalPerson.Gender.Trim.Length > 0 Then
                If String.Compare(originalPerson.Gender, updatedPerson.Gender, True) <> 0 Then
                    updatedPerson.Gender = originalPerson.Gender
                End If
            End If
            If originalPerson.Email.Trim.Length > 0 Then
                If String.Compare(originalPerson.Email, updatedPerson.Email, True) <> 0 Then
                    updatedPerson.Email = originalPerson.Email
                End If
            End If
            ' Only the first entered address is used. A stored address matches when Address1 and
            ' Address2 are equal after trimming, ignoring case. Every matching row gets its city,
            ' region, postal code and flags refreshed if any of them differ, and any match
            ' suppresses adding a new row.
            Dim newAddress As Boolean = True
            If originalPerson.Addresses.Count > 0 Then
                Dim sortOrder As Integer = 0
                For Each pa As PersonAddress In updatedPerson.Addresses
                    ' sortOrder ends as the highest SortOrder among all stored addresses, matched
                    ' or not. Stored orders 1 and 3 give the new address 4; with no stored
                    ' addresses it gets 1.
                    If pa.SortOrder > sortOrder Then
                        sortOrder = pa.SortOrder
                    End If
                    If String.Compare(pa.Address1.Trim, originalPerson.Addresses(0).Address1.Trim, True) = 0 _
                            AndAlso String.Compare(pa.Address2.Trim, originalPerson.Addresses(0).Address2.Trim, True) = 0 Then
                        If String.Compare(pa.City.Trim, originalPerson.Addresses(0).City.Trim, True) <> 0 _
                                OrElse String.Compare(pa.Region.Trim, originalPerson.Addresses(0).Region.Trim, True) <> 0 _
                                OrElse String.Compare(pa.PostalCode.Trim, originalPerson.Addresses(0).PostalCode.Trim, True) <> 0 _
                                OrElse pa.IsMailing <> originalPerson.Addresses(0).IsMailing _
                                OrElse pa.IsPrimaryPhysical <> originalPerson.Addresses(0).IsPrimaryPhysical Then
                            pa.BeginEdit()
                            pa.City = originalPerson.Addresses(0).City.Trim
                            pa.Region = originalPerson.Addresses(0).Region.Trim
                            pa.PostalCode = originalPerson.Addresses(0).PostalCode.Trim
                            pa.IsMailing = originalPerson.Addresses(0).IsMailing
                            pa.IsPrimaryPhysical = originalPerson.Addresses(0).IsPrimaryPhysical
                            pa.EndEdit()
                        End If
                        newAddress = False
                    End If
                Next
                If newAddress Then
                    ' Address1 and Address2 are copied untrimmed, although the match above
                    ' compared trimmed values.
                    Dim addr As New PersonAddress With
                        {
                            .PersonId = updatedPerson.PersonId,
                            .Address1 = originalPerson.Addresses(0).Address1,
                            .Address2 = originalPerson.Addresses(0).Address2,
                            .City = originalPerson.Addresses(0).City.Trim,
                            .Region = originalPerson.Addresses(0).Region.Trim,
                            .PostalCode = originalPerson.Addresses(0).PostalCode.Trim,
                            .IsPrimaryPhysical = originalPerson.Addresses(0).IsPrimaryPhysical,
                            .IsMailing = originalPerson.Addresses(0).IsMailing,
                            .SortOrder = sortOrder + 1,
                            .Comment = ""
                        }
                    updatedPerson.Addresses.Add(addr)
                End If
            End If
            ' At most the first two entered phones are used. newPhone2 starts True but is cleared
            ' when only one phone was entered, so PhoneNumbers(1) is read only when it exists.
            Dim newPhone1 = True
            Dim newPhone2 = True
            If originalPerson.PhoneNumbers.Count > 0 Then
                If originalPerson.PhoneNumbers.Count = 1 Then
                    newPhone2 = False
                End If
                Dim sortOrder As Integer = 0
                For Each pp As PersonPhoneNumber In updatedPerson.PhoneNumbers
                    If pp.SortOrder > sortOrder Then
                        sortOrder = pp.SortOrder
                    End If
                    ' Because of the ElseIf, a stored phone that matches the first entered number
                    ' is never also tested against the second. Area code and number must both
                    ' match, ignoring case. Only the phone type ID is updated on a match.
                    If String.Compare(pp.AreaCode, originalPerson.PhoneNumbers(0).AreaCode, True) = 0 _
                            AndAlso String.Compare(pp.Phone, originalPerson.PhoneNumbers(0).Phone, True) = 0 Then
                        If pp.PhoneNumberTId <> originalPerson.PhoneNumbers(0).PhoneNumberTId Then
                            pp.BeginEdit()
                            pp.PhoneNumberTId = originalPerson.PhoneNumbers(0).PhoneNumberTId
                            pp.EndEdit()
                        End If
                        newPhone1 = False
                    ElseIf originalPerson.PhoneNumbers.Count >= 2 AndAlso String.Compare(pp.AreaCode, originalPerson.PhoneNumbers(1).AreaCode, True) = 0 _
                            AndAlso String.Compare(pp.Phone, originalPerson.PhoneNumbers(1).Phone, True) = 0 Then
                        If pp.PhoneNumberTId <> originalPerson.PhoneNumbers(1).PhoneNumberTId Then
                            pp.BeginEdit()
                            pp.PhoneNumberTId = originalPerson.PhoneNumbers(1).PhoneNumberTId
                            pp.EndEdit()
                        End If
                        newPhone2 = False
                    End If
                Next
                If newPhone1 Then
                    ' Each added phone takes the next order after the highest stored one. With a
                    ' stored maximum of 2 and both numbers new, they get 3 and 4.
                    sortOrder += 1
                    Dim pn As New PersonPhoneNumber With
                        {
                            .PersonId = updatedPerson.PersonId,
                            .PhoneNumberTId = originalPerson.PhoneNumbers(0).PhoneNumberTId,
                            .AreaCode = originalPerson.PhoneNumbers(0).AreaCode,
                            .Phone = originalPerson.PhoneNumbers(0).Phone,
                            .Comment = "",
                            .SortOrder = sortOrder
                        }
                    updatedPerson.PhoneNumbers.Add(pn)
                End If
                If newPhone2 Then
                    sortOrder += 1
                    Dim pn As New PersonPhoneNumber With
                        {
                            .PersonId = updatedPerson.PersonId,
                            .PhoneNumberTId = originalPerson.PhoneNumbers(1).PhoneNumberTId,
                            .AreaCode = originalPerson.PhoneNumbers(1).AreaCode,
                            .Phone = originalPerson.PhoneNumbers(1).Phone,
                            .Comment = "",
                            .SortOrder = sortOrder
                        }
                    updatedPerson.PhoneNumbers.Add(pn)
                End If
            End If
            ' Closes the edit opened right after loading, covering all the name, date, address and
            ' phone changes.
            updatedPerson.EndEdit()
            Return updatedPerson
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Pairs a display text with an integer key; the constructor sets both properties.
    ''' </summary>
    Private Class LUEClassIntegerKey
        Public Property Description As String
        Public Property Key As Integer

        Public Sub New(description As String, key As Integer)
            Me.Description = description
            Me.Key = key
        End Sub
    End Class
End Class
