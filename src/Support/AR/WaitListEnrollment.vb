Imports System.Data.SqlClient
Imports TelmeTia.Support.AR.Collections

Namespace Support.AR

    ''' <summary>
    ''' Writes an enrollment from the wait list: the sponsors and children as persons, the account
    ''' and its payors, each child's child-school row, relationships, enrollment and log entry are
    ''' written in one transaction, which is rolled back on any failure. Once it has committed, the
    ''' CRM child ids are recorded through ExternalSystemMapping.UpdatePersonAsEnrolled.
    ''' </summary>
    Public NotInheritable Class WaitListEnrollment

        ''' <summary>
        ''' Open-ended enrollment end, 2070-12-31 23:59.
        ''' </summary>
        Private Shared ReadOnly OpenEndDate As Date = Constants.MAX_DATE.AddDays(1).AddMinutes(-1)

        ''' <summary>
        ''' Enrolls the selected children into an existing account. The existing payer is related to
        ''' each child with payerRelationshipID; sponsors flagged in payers (1 = primary, 2 =
        ''' second) are added as payors of the account.
        ''' </summary>
        Public Shared Sub WaitListEnrollmentExistingAccount(school As School, primarySponsor As Person, secondSponsor As Person, payer As Person,
                                                            children As List(Of WaitlistChild), primaryRelationshipID As Integer,
                                                            secondRelationshipID As Integer, payerRelationshipID As Integer, accountID As Integer,
                                                            logTypeID As Integer, userID As Integer, payers As Integer,
                                                            originals As Dictionary(Of String, String))
            Enroll(school, primarySponsor, secondSponsor, payer, children, primaryRelationshipID, secondRelationshipID, payerRelationshipID,
                   accountID, Nothing, logTypeID, userID, payers, originals)
        End Sub

        ''' <summary>
        ''' Creates the account accountKey for the school and enrolls the selected children into
        ''' it. Sponsors flagged in payers (1 = primary, 2 = second) become its payors.
        ''' </summary>
        Public Shared Sub WaitListEnrollmentNewAccount(school As School, primarySponsor As Person, secondSponsor As Person,
                                                       children As List(Of WaitlistChild), primaryRelationshipID As Integer,
                                                       secondRelationshipID As Integer, accountKey As String, logTypeID As Integer,
                                                       userID As Integer, payers As Integer, originals As Dictionary(Of String, String))
            Enroll(school, primarySponsor, secondSponsor, Nothing, children, primaryRelationshipID, secondRelationshipID, 0,
                   0, accountKey, logTypeID, userID, payers, originals)
        End Sub

        ''' <summary>
        ''' accountKey Nothing means the existing account accountID is used.
        ''' </summary>
        Private Shared Sub Enroll(school As School, primarySponsor As Person, secondSponsor As Person, payer As Person,
                                  children As List(Of WaitlistChild), primaryRelationshipID As Integer, secondRelationshipID As Integer,
                                  payerRelationshipID As Integer, accountID As Integer, accountKey As String, logTypeID As Integer,
                                  userID As Integer, payers As Integer, originals As Dictionary(Of String, String))
            Dim selected As List(Of WaitlistChild) = children.FindAll(Function(c) c.IsSelected)

            ' Everything read on other connections is read before the transaction starts, so no
            ' read waits on rows this transaction has locked.
            Dim mappingKey As Integer = ExternalSystemMapping.PersonMappingKey
            Dim sponsorNote As String = MergeNote(originals, "Sponsor1", primarySponsor) & MergeNote(originals, "Sponsor2", secondSponsor)
            Dim childPersons As New List(Of Person)
            Dim logComments As New List(Of String)
            For Each wc As WaitlistChild In selected
                childPersons.Add(ChildPerson(wc))
                Dim comment As String = If(wc.QAString, "").Trim() & sponsorNote
                If wc.PersonId > 0 Then comment &= MergeNote(originals, wc.WaitListID.ToString(), childPersons(childPersons.Count - 1))
                logComments.Add(comment.Trim())
            Next

            Dim insertedPersons As New List(Of Person)
            Using dal As New SqlDataAccessLayer()
                dal.CreateConnection(DatabaseHelper.ConnectionString)
                dal.BeginTransaction()
                Try
                    Dim tx As SqlTransaction = dal.Transaction

                    SavePerson(primarySponsor, tx, insertedPersons)
                    SavePerson(secondSponsor, tx, insertedPersons)

                    If accountKey IsNot Nothing Then
                        Dim account As New Account With {.SchoolId = school.SchoolId, .AccountKey = accountKey}
                        account.InsertAccountOnly(tx)
                        accountID = account.AccountId
                    End If
                    If (payers And 1) = 1 Then AddPayor(accountID, primarySponsor, tx)
                    If (payers And 2) = 2 Then AddPayor(accountID, secondSponsor, tx)

                    For i As Integer = 0 To selected.Count - 1
                        Dim wc As WaitlistChild = selected(i)
                        Dim child As Person = childPersons(i)
                        SavePerson(child, tx, insertedPersons)

                        ' The child-school row: a new one gets the chosen classroom, an existing
                        ' one is moved to it.
                        Dim childSchool As ChildSchool = ChildSchool.LoadBySchoolPersonIDWithTransaction(school.SchoolId, child.PersonId, tx)
                        If childSchool.ChildSchoolId = 0 Then
                            childSchool.SchoolId = school.SchoolId
                            childSchool.PersonId = child.PersonId
                            childSchool.PrimaryWorkAreaId = Math.Max(wc.ClassroomID, 0)
                            childSchool.InsertWithWorkarea(tx)
                        ElseIf wc.ClassroomID > 0 AndAlso childSchool.PrimaryWorkAreaId <> wc.ClassroomID Then
                            childSchool.BeginEdit()
                            childSchool.PrimaryWorkAreaId = wc.ClassroomID
                            childSchool.EndEdit()
                            childSchool.Save(tx)
                        End If
                        Dim childSchoolId As Integer = childSchool.ChildSchoolId

                        Dim accountChild As AccountChildRel = AccountChildRel.LoadWithTransaction(accountID, childSchoolId, tx)
                        If accountChild.AccountChildRelId = 0 Then
                            accountChild.AccountId = accountID
                            accountChild.ChildSchoolId = childSchoolId
                            accountChild.Save(tx)
                        End If

                        Dim viewOrder As Integer = 0
                        AddRelationship(primarySponsor, primaryRelationshipID, childSchoolId, viewOrder, tx)
                        AddRelationship(secondSponsor, secondRelationshipID, childSchoolId, viewOrder, tx)
                        AddRelationship(payer, payerRelationshipID, childSchoolId, viewOrder, tx)

                        If wc.EnrollmentStatus > 0 Then
                            AddEnrollment(dal, wc, childSchoolId)
                        End If

                        If logTypeID > 0 Then
                            Dim comment As String = logComments(i)
                            If comment.Length > 4000 Then comment = comment.Remove(4000)
                            Dim log As New LogTableChild With {.TargetId = childSchoolId, .CommentDate = Now, .OriginalDate = Now,
                                                               .LogSheetTID = logTypeID, .ZalneVelUserId = userID, .Comment = comment}
                            log.Save(tx)
                        End If
                    Next

                    dal.CommitTransaction()
                Catch
                    Try
                        dal.RollbackTransaction()
                    Catch
                        ' The original failure is the one reported.
                    End Try
                    ' Ids handed out inside the rolled-back transaction do not exist.
                    For Each p As Person In insertedPersons
                        p.PersonId = 0
                    Next
                    Throw
                End Try
            End Using

            ' The caller reports the enrolled children to the CRM by their person ids. The CRM child
            ' ids are recorded on a connection of their own, so only once the enrollment is committed.
            For i As Integer = 0 To selected.Count - 1
                selected(i).PersonId = childPersons(i).PersonId
                ExternalSystemMapping.UpdatePersonAsEnrolled(school.SchoolId, mappingKey, childPersons(i).PersonId, selected(i).WaitListID.ToString())
            Next
        End Sub

        ''' <summary>
        ''' The person to save for a wait-list child: the merged person updated with the entered
        ''' names (and DOB and gender when given), or a new person.
        ''' </summary>
        Private Shared Function ChildPerson(wc As WaitlistChild) As Person
            Dim p As Person = If(wc.PersonId > 0, Person.Load(wc.PersonId), New Person())
            p.BeginEdit()
            p.FirstName = If(wc.FirstName, "")
            p.MiddleInit = If(wc.MiddleInit, "")
            p.LastName = If(wc.LastName, "")
            If wc.DOB.Year > 1900 Then p.DOB = wc.DOB.Date
            If Not String.IsNullOrEmpty(wc.Gender) AndAlso wc.Gender.Trim().Length > 0 Then p.Gender = wc.Gender.Trim().ToUpper()
            p.EndEdit()
            Return p
        End Function

        ''' <summary>
        ''' Updates a merged person that has changes, or inserts a person without an id. The insert
        ''' goes through a fresh Person, because a wait-list sponsor carries a CRM family id, which
        ''' marks it as not new. Nothing is a sponsor that is not imported.
        ''' </summary>
        Private Shared Sub SavePerson(p As Person, tx As SqlTransaction, insertedPersons As List(Of Person))
            If p Is Nothing Then Return
            If p.PersonId > 0 Then
                p.Save(tx)
                Return
            End If
            Dim newPerson As New Person With {.FirstName = p.FirstName, .MiddleInit = p.MiddleInit, .LastName = p.LastName, .DOB = p.DOB,
                                              .Gender = p.Gender, .Email = p.Email, .PhotoData = p.PhotoData, .PhotoDate = p.PhotoDate,
                                              .Comment = p.Comment, .IdentificationNumber = p.IdentificationNumber,
                                              .Addresses = p.Addresses, .PhoneNumbers = p.PhoneNumbers}
            newPerson.Save(tx)
            If newPerson.PersonId <= 0 Then
                Throw New InvalidOperationException(String.Format("{0} could not be saved.", p.FullNameFirstLast))
            End If
            p.PersonId = newPerson.PersonId
            insertedPersons.Add(p)
        End Sub

        ''' <summary>
        ''' Adds the person as the account's next payor, unless already a payor of it.
        ''' </summary>
        Private Shared Sub AddPayor(accountID As Integer, p As Person, tx As SqlTransaction)
            If p Is Nothing OrElse p.PersonId <= 0 Then Return
            Dim rel As New AccountPayorRel With {.AccountId = accountID, .PersonId = p.PersonId}
            rel.LoadByAccountIDPersonID(tx)
            If rel.AccountPayorRelId > 0 Then Return
            rel.SortOrder = AccountPayorRelCollection.GetNextSortOrder(accountID, tx)
            rel.Save(tx)
        End Sub

        ''' <summary>
        ''' Relates the adult to the child (lives with, emergency contact and pickup), unless already
        ''' related or not imported.
        ''' </summary>
        Private Shared Sub AddRelationship(adult As Person, relationshipID As Integer, childSchoolId As Integer, ByRef viewOrder As Integer, tx As SqlTransaction)
            If adult Is Nothing OrElse adult.PersonId <= 0 OrElse relationshipID <= 0 Then Return
            If ChildRelCollection.GetCountChldRelByPersonIDChildSchoolID(adult.PersonId, childSchoolId, tx) > 0 Then Return
            viewOrder += 1
            Dim rel As New ChildRel(If(adult.FirstName.Length > 0, adult.FirstName, Constants.UNKNOWN), adult.MiddleInit,
                                    If(adult.LastName.Length > 0, adult.LastName, Constants.UNKNOWN), adult.PhotoData) With {
                .ChildSchoolId = childSchoolId, .PersonId = adult.PersonId, .ChildRelTId = relationshipID,
                .IsLivesWith = True, .IsEmergency = True, .IsPickup = True, .SortOrder = viewOrder, .PUSortOrder = viewOrder}
            rel.Save(tx)
        End Sub

        ''' <summary>
        ''' Starts the chosen status on the chosen date (today when none), closing the open period
        ''' before it. A period that ended before the date needs no closing.
        ''' </summary>
        Private Shared Sub AddEnrollment(dal As SqlDataAccessLayer, wc As WaitlistChild, childSchoolId As Integer)
            Dim startDate As Date = If(wc.EnrollmentDate.Year > 1900, wc.EnrollmentDate.Date, Date.Today)
            Dim enrollment As New Enrollment With {.ChildSchoolId = childSchoolId, .StartDate = startDate, .EndDate = OpenEndDate,
                                                   .EnrollmentStatusTId = wc.EnrollmentStatus}
            If enrollment.OWLSaveBatchItem(dal) Then Return

            Dim tx As SqlTransaction = dal.Transaction
            Dim current As Enrollment = Enrollment.OWLLoad(childSchoolId, startDate, tx)
            If current IsNot Nothing AndAlso current.EndDate < startDate Then
                enrollment.Save(tx)
            Else
                Throw New InvalidOperationException(String.Format("{0}: the enrollment status on {1} is already set or another period covers that date.",
                                                                  wc.FullnameFirstLast, startDate.ToShortDateString()))
            End If
        End Sub

        ''' <summary>
        ''' A log line naming the existing person a wait-list person was merged with, or "".
        ''' </summary>
        Private Shared Function MergeNote(originals As Dictionary(Of String, String), key As String, p As Person) As String
            If originals Is Nothing OrElse p Is Nothing OrElse p.PersonId <= 0 OrElse Not originals.ContainsKey(key) Then Return ""
            Return String.Format("{0}Merged with existing person {1} (ID {2}).", Environment.NewLine, originals(key), p.PersonId)
        End Function

    End Class

End Namespace
