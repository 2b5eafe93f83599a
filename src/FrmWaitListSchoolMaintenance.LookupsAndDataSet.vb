' Builds the lookup dictionaries and the in-memory DataSet that the wait-list school form binds
' to, and talks to the CRM sync service to fetch families and enrollments and to report enrolled
' children back. GridSetup fills the phone-type and relationship dictionaries and their reverse
' maps, which GetPhoneType and GetChildRelationship read, so it has to run before either is used.
' SetupDataset and the two table builders define the Sponsor and Child column layouts, and the
' Initialize*Row methods fill new rows with defaults of matching types. CleanupList packs the
' selected children into a delimited string, sends it to the CRM, then reloads the web-service
' data and refreshes the flyouts. The IncludeFamily variants decide whether a pending CRM family
' is kept, based on child status text and on matches against persons already imported.
Imports TelmeTia.CRMData
Imports TelmeTia.Support
Imports TelmeTia.Support.TelmeTia
Imports TelmeTia.Support.Collections
Imports TelmeTia.Support.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports ZalneVelLockScreenHelper.LockScreenHelper
Imports System.Drawing.Drawing2D
Imports System.Xml

Partial Friend NotInheritable Class FrmWaitListSchoolMaintenance
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Data Members "

#Region " Lookups "

#End Region

#End Region


#Region "Private Data Members - CRM "

#End Region

    ''' <summary>
    ''' Returns an empty string when no child qualifies or the CRM call succeeds, and returns a
    ''' ready-to-show message when authentication fails or the CRM reports an error. Exceptions
    ''' raised outside the service block propagate to the caller. RefreshParent is set before
    ''' anything else, so it is true even when nothing is sent.
    ''' </summary>
    Public Function CleanupList(wlCleanupList As List(Of WaitlistChild), sponsorPersonId As Integer) As String

        RefreshParent = True

        Dim resultMsg As String = ""
        Dim enrolledChildren As String = ""

        Try

            For Each kid As WaitlistChild In wlCleanupList
                ' Only selected children with a positive WaitListID and a positive PersonId are
                ' sent. Any other entries in the list are skipped silently.
                If kid.WaitListID > 0 AndAlso kid.PersonId > 0 AndAlso kid.IsSelected = True Then
                    ' Each child becomes a "waitListId|personId|date," segment. For example,
                    ' WaitListID 12 and PersonId 34 with no usable enrollment date add "12|34|
                    ' 01/01/1900,".
                    enrolledChildren &= String.Format("{0}|{1}", kid.WaitListID, kid.PersonId)
                    ' Dates in year 1900 or earlier are not formatted. This includes an unset
                    ' DateTime, which has year 1, and the 1900 default. They get the fixed text,
                    ' which keeps its leading space.
                    If kid.EnrollmentDate.Year > 1900 Then
                        enrolledChildren &= String.Format("|{0:MM/dd/yyyy},", kid.EnrollmentDate)
                    Else
                        enrolledChildren &= "| 01/01/1900,"
                    End If
                End If
            Next

            ' When no child qualified, the CRM is not contacted and no reload happens, so the
            ' method returns the empty message.
            If enrolledChildren.Length > 0 Then
                ' Only the trailing comma is removed. Two children therefore give
                ' "12|34|d1,56|78|d2", with the segments separated by commas and the fields by
                ' pipes.
                enrolledChildren = enrolledChildren.TrimEnd(","c)

                ' The sponsor and family IDs come from the focused row of the child grid, not from
                ' the list passed in. The focus must therefore be on the family being cleaned up.
                ' CInt throws if either cell holds DBNull.
                Dim row As DataRow = GV_Child.GetDataRow(GV_Child.FocusedRowHandle)
                Dim sponsorId As Integer = CInt(row("SponsorID"))
                Dim familyId As Integer = CInt(row("FamilyID"))

                ' The result starts as an empty instance so that the ErrorMessage check below can
                ' run even when authentication failed and the service was never called. In that
                ' case the code still reloads the data and then returns the authentication
                ' message.
                Dim result As New CRMExportServiceResult()

                ' A new service is created for each call. The Using block disposes it even when
                ' the Return inside the Catch leaves early.
                Using crmService As New CRMSyncService(DatabaseHelper.ConnectionString, _zalnevelUser.ZalneVelUserId, "", "")
                    Try
                        If crmService.Authenticated Then
                            result = crmService.CompleteExportsInCRM(_crmSchoolMapping.CRMLocationId,
                                                                     familyId,
                                                                     enrolledChildren,
                                                                     String.Format("{0}", sponsorId),
                                                                     String.Format("{0}", sponsorPersonId))
                        Else
                            ' Authentication failure is reported through the returned message
                            ' instead of being thrown.
                            resultMsg = String.Format("CRM Sync Service: Unable to authenticate with {0}. Contact {1} Support to resolve this.", "TelmeTia", "TelmeTia")
                        End If

                    Catch ex As Exception
                        ' Any exception from the export call is turned into a user message that
                        ' includes ex.Message, and the method returns at once. The reload below is
                        ' skipped in this case.
                        resultMsg = String.Format("The selected children were successfully enrolled in Zalnevel.{0}The attempt to notify {1} of the enrollment(s) failed.{0}{0}", Environment.NewLine, "TelmeTia")
                        resultMsg &= String.Format("Please log onto the Child Care Web Site to mark these children {0}enrolled or contact {1} for assistance.{0}{0}", Environment.NewLine, "TelmeTia")
                        resultMsg &= String.Format("Error: {0}", ex.Message)
                        Return resultMsg
                    End Try
                End Using

                ' An error reported by the service gets the same wording as a thrown one. It also
                ' returns before the reload.
                If Not String.IsNullOrEmpty(result.ErrorMessage) Then
                    resultMsg = String.Format("The selected children were successfully enrolled in Zalnevel.{0}The attempt to notify {1} of the enrollment(s) failed.{0}{0}", Environment.NewLine, "TelmeTia")
                    resultMsg &= String.Format("Please log onto the Child Care Web Site to mark these children {0}enrolled or contact {1} for assistance.{0}{0}", Environment.NewLine, "TelmeTia")
                    resultMsg &= String.Format("Error: {0}", result.ErrorMessage)
                    Return resultMsg
                End If

                ' The flag is false for as long as LoadWebServiceData runs and is set back to true
                ' afterwards, so any code that reads it sees the load as still in progress.
                _loadComplete = False

                'Pulls the wait lists with no children (like this one you just cleaned up) and the corresponding waitlist pending item.
                LoadWebServiceData()

                _loadComplete = True

                'Shows the blank flyouts (called when moving from "wait list with children" to "wait list without children"
                GV_Child_FocusedRowChanged(Nothing, Nothing)
            End If

        Catch soapEx As Web.Services.Protocols.SoapException
            ' Bare Throw rethrows the same exception with its stack trace intact. The SOAP case is
            ' listed separately but behaves exactly like the general case.
            Throw
        Catch ex As Exception
            Throw
        End Try

        Return resultMsg
    End Function

    ''' <summary>
    ''' Builds a Person from the sponsor row stored under sponsorId. A missing key throws
    ''' KeyNotFoundException. Each DirectCast needs the exact stored type, so a DBNull cell throws
    ''' InvalidCastException; rows filled by InitializeSponsorRow avoid that. DOB is read as a
    ''' String and parsed, so this only works for rows from a table whose DOB column is String,
    ''' meaning a version other than 1.
    ''' </summary>
    Private Function ConvertSponsorToPerson(dict As Dictionary(Of Integer, DataRow), sponsorId As Integer) As Support.Person

        Try
            Dim dr As DataRow = dict.Item(sponsorId)
            Dim sponsorPerson As Support.Person

            sponsorPerson = New Support.Person
            With sponsorPerson
                .LastName = DirectCast(dr.Item("LastName"), String)
                .FirstName = DirectCast(dr.Item("FirstName"), String)
                .MiddleInit = DirectCast(dr.Item("MI"), String)
                .Gender = DirectCast(dr.Item("Gender"), String)
                .Email = DirectCast(dr.Item("Email"), String)
                ' Empty collections are created here so that the single address and the optional
                ' phones below can be added.
                .Addresses = New PersonAddressCollection()
                .PhoneNumbers = New PersonPhoneNumberCollection()
                .DOB = DateTime.Parse(DirectCast(dr.Item("DOB"), String))
                .FamilyId = DirectCast(dr.Item("FamilyID"), Integer)
            End With

            ' The row stores exactly one address in flat columns, so the person always ends up
            ' with one address. The "isPhysical" read matches the "IsPhysical" column because
            ' DataRow column names fall back to a case-insensitive match.
            Dim personAddr As New PersonAddress()
            personAddr.Address1 = DirectCast(dr.Item("AddressLine1"), String)
            personAddr.Address2 = DirectCast(dr.Item("AddressLine2"), String)
            personAddr.City = DirectCast(dr.Item("City"), String)
            personAddr.Region = DirectCast(dr.Item("Region"), String)
            personAddr.PostalCode = DirectCast(dr.Item("PostalCode"), String)
            personAddr.IsMailing = DirectCast(dr.Item("isMailing"), Boolean)
            personAddr.IsPrimaryPhysical = DirectCast(dr.Item("isPhysical"), Boolean)

            sponsorPerson.Addresses.Add(personAddr)

            'Phone1 
            Dim aPhone As String = DirectCast(dr.Item("Phone1"), String)

            ' A phone is added only when the number is not blank after trimming. With two phone
            ' slots, the person gets zero, one or two numbers.
            If aPhone.Trim.Length > 0 Then
                Dim personPhoneNo As New PersonPhoneNumber

                personPhoneNo.AreaCode = DirectCast(dr.Item("AreaCode1"), String)
                personPhoneNo.Phone = aPhone
                personPhoneNo.PhoneNumberTId = DirectCast(dr.Item("Phone1TID"), Integer)

                sponsorPerson.PhoneNumbers.Add(personPhoneNo)
            End If

            'Phone2
            aPhone = DirectCast(dr.Item("Phone2"), String)

            ' Same rule for the second slot. Phone2 can be added even when Phone1 was blank.
            If aPhone.Trim.Length > 0 Then
                Dim personPhoneNo As New PersonPhoneNumber

                personPhoneNo.AreaCode = DirectCast(dr.Item("AreaCode2"), String)
                personPhoneNo.Phone = aPhone
                personPhoneNo.PhoneNumberTId = DirectCast(dr.Item("Phone2TID"), Integer)

                sponsorPerson.PhoneNumbers.Add(personPhoneNo)
            End If

            Return sponsorPerson
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Ids that GridSetup did not load return "Unknown". This includes the -1 that
    ''' InitializeSponsorRow stores in Phone1TID and Phone2TID.
    ''' </summary>
    Private Function GetPhoneType(phoneTypeID As Integer) As String

        If _phoneTypesDict.ContainsKey(phoneTypeID) Then
            Return _phoneTypesDict.Item(phoneTypeID)
        Else
            Return "Unknown"
        End If

    End Function

    ''' <summary>
    ''' Same fallback for relationships, so the -1 default ChildRelTID from InitializeChildRow shows
    ''' as "Unknown".
    ''' </summary>
    Private Function GetChildRelationship(childRelTID As Integer) As String
        If _relationshipDict.ContainsKey(childRelTID) Then
            Return _relationshipDict.Item(childRelTID).TypeDescription
        Else
            Return "Unknown"
        End If
    End Function

    Private Function GetGender(genderKey As String) As String

        ' The comparison is case-insensitive, so "m" gives "Male". Any other code, including "U",
        ' gives "Unknown". A Nothing key throws on ToUpper.
        Select Case genderKey.ToUpper
            Case "M"
                Return "Male"

            Case "F"
                Return "Female"

            Case Else
                Return "Unknown"

        End Select

    End Function

    Private Function GetCleanString(targetObject As Object) As String
        ' Commas become spaces, so "Smith, Jr" becomes "Smith  Jr". A non-string argument fails
        ' the DirectCast.
        Return DirectCast(targetObject, String).Replace(",", " ")
    End Function

    ''' <summary>
    ''' Must run once, before the lookup helpers are used. The dictionaries are filled with Add, so
    ''' a second call, or a phone TypeId that repeats, throws ArgumentException.
    ''' </summary>
    Private Sub GridSetup()

        'Setup the phone type dictionary
        'which is used when finding the phone type description of a Tid
        'Also prepare the ChildRel dictionary so that it can be used to look up the RelationShipDescription
        'given the TypeID ChildRel_TID
        Dim aPhoneList As TypesTableCollection
        ' The "PhoneNumber" type table supplies the id-to-description pairs used by GetPhoneType.
        aPhoneList = TypesTableCollection.Load("PhoneNumber")

        For Each Ttable As TypesTable In aPhoneList
            _phoneTypesDict.Add(Ttable.TypeId, Ttable.TypeDescription)
        Next

        ' The same read-only list is the data source of the relationship lookup editor and the
        ' source of the id dictionary. Duplicate TypeIDs are skipped for the dictionary, so the
        ' first one wins.
        _relationshipList = New TypesTableReadOnlyList("ChildRel", False)
        _relationshipDict = New Dictionary(Of Integer, TypesTableReadOnly)

        For Each tableRec As TypesTableReadOnly In _relationshipList
            If Not _relationshipDict.ContainsKey(tableRec.TypeID) Then
                _relationshipDict.Add(tableRec.TypeID, tableRec)
            End If
        Next

        LUE_Relationships.DataSource = _relationshipList

#Region " Setup Reverse Lookup tables "

        ' The reverse maps turn description text back into ids. Their keys are descriptions and
        ' they are filled with Add, so two types sharing a description would throw here.
        For Each kvpair As KeyValuePair(Of Integer, String) In _phoneTypesDict
            _crmReversePhoneTypesDict.Add(kvpair.Value, kvpair.Key)
        Next

        For Each rel As TypesTableReadOnly In _relationshipList
            _crmReverseRelationshipDict.Add(rel.TypeDescription, rel.TypeID)
        Next
#End Region


        ' The codes F, M and U match what GetGender decodes and the "U" default written by the
        ' Initialize*Row methods.
        _genderList.Add(New Gender("Female", "F"))
        _genderList.Add(New Gender("Male", "M"))
        _genderList.Add(New Gender("Unknown", "U"))
        LUE_Gender.DataSource = _genderList

        ' Shared grid styling is applied first, and the settings below then override focus,
        ' scrolling and sorting for this grid.
        GridViewHelper.SetupGridControl(GC_Child)

        GV_Child.FocusRectStyle = DrawFocusRectStyle.CellFocus
        GV_Child.VertScrollVisibility = ScrollVisibility.Always
        GV_Child.OptionsBehavior.SmartVertScrollBar = False

        ' Sorting has to be allowed on the view and on each column. The five listed columns are
        ' the ones the user can sort.
        GV_Child.OptionsCustomization.AllowSort = True
        colFullName.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        colGender.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        colDOB.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        colRelationship.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        colDate.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True

        LblSponsor.Appearance.BorderColor = SkinsHelper.GridBorder
        Lbl2ndSponsor.Appearance.BorderColor = SkinsHelper.GridBorder

    End Sub

    'Typical error:   java.lang.IllegalArgumentException: Person # must not be less than 0 (parameter 2)
    Private Function HandleCRMUploadError(xmlStr As String) As String

        ' Turns an XML error reply into a numbered message. Every <error> element becomes a line
        ' such as "  1.text", and the list is wrapped in enrollment-failure text. Malformed XML
        ' makes LoadXml throw, and the exception is rethrown.
        Try
            Dim msg As String = ""
            Dim xmlDoc As New XmlDocument
            ' With no resolver, external entities and DTDs referenced by the reply are not fetched
            ' while loading.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.LoadXml(xmlStr)
            Dim errMsgs As XmlNodeList = xmlDoc.GetElementsByTagName("error")
            Dim errQty As Integer = 0

            For Each errNode As XmlNode In errMsgs
                errQty += 1
                ' Two error elements give "  1.first" and "  2.second", each on its own line.
                msg &= String.Format("  {0}.{1}{2}", errQty, errNode.InnerText.Trim, Environment.NewLine)
            Next

            ' When there are no error elements, or they contain only whitespace, the empty string
            ' is returned without the wrapper text.
            If msg.Trim.Length > 0 Then

                msg = String.Format("The selected children were successfully enrolled in Zalnevel.{0}The attempt to notify {2} of the enrollment(s) failed.{0}Error Message: {0}{1}{0}",
                                    Environment.NewLine,
                                    msg,
                                    "TelmeTia")

                msg &= String.Format("Please log onto the {1} Web Site to mark these children {0}enrolled or contact {1} for assistance.", Environment.NewLine, "TelmeTia")

            End If

            Return msg
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when authentication fails or any exception occurs, after showing a warning
    ''' box, so callers must check for Nothing. Authentication failure is thrown on purpose so that
    ''' it reaches the same message box.
    ''' </summary>
    Private Function GetCRMFamilies(crmOrganizationId As String) As List(Of CRMPendingExport)
        Dim familiesList As List(Of CRMPendingExport) = Nothing
        Try
            Using crmService As New CRMSyncService(DatabaseHelper.ConnectionString, UserId, "", "")
                If crmService.Authenticated Then
                    familiesList = crmService.GetFamilies(crmOrganizationId)
                Else
                    Throw New Exception(String.Format("CRM Sync Service: Unable to authenticate with {0}. Contact {1} Support to resolve this.", "TelmeTia", "TelmeTia"))
                End If
            End Using
        Catch ex As Exception
            ' Null-conditional access lets the error context be built even when no CRM school
            ' mapping is loaded.
            Dim additionalInfo As String = ErrorHelper.GetAdditionalInfo(_schoolId, _crmSchoolMapping?.CRMLocationId, _crmSchoolMapping?.CRMOrganizationId, _userName, _crmSchoolMapping?.CRMCenterId)
            XtraMessageBox.Show(Me, String.Format("An Error Occurred: {0}{1}{2}", ex.Message, Environment.NewLine, additionalInfo), "CRM Get Families", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return familiesList
    End Function

    ''' <summary>
    ''' Same pattern as GetCRMFamilies, for a single enrollment set addressed by a link. It returns
    ''' Nothing after the warning on any failure.
    ''' </summary>
    Private Function GetEnrollments(enrollmentLink As String) As CRMEnrollments
        Dim enrollmentsList As CRMEnrollments = Nothing
        Try
            Using crmService As New CRMSyncService(DatabaseHelper.ConnectionString, UserId, "", "")
                If crmService.Authenticated Then
                    enrollmentsList = crmService.GetEnrollments(enrollmentLink)
                Else
                    Throw New Exception(String.Format("CRM Sync Service: Unable to authenticate with {0}. Contact {1} Support to resolve this.", "TelmeTia", "TelmeTia"))
                End If
            End Using
        Catch ex As Exception
            Dim additionalInfo As String = ErrorHelper.GetAdditionalInfo(_schoolId, _crmSchoolMapping?.CRMLocationId, _crmSchoolMapping?.CRMOrganizationId, _userName, _crmSchoolMapping?.CRMCenterId)
            XtraMessageBox.Show(Me, String.Format("An Error Occurred: {0}{1}{2}", ex.Message, Environment.NewLine, additionalInfo), "CRM Get Enrollments", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return enrollmentsList
    End Function

    ''' <summary>
    ''' This overload passes centerId to the service unchanged, including the default of -1, and
    ''' returns Nothing after a warning on failure.
    ''' </summary>
    Private Function GetEnrollments(Optional centerId As Integer = -1) As List(Of CRMEnrollments)
        Dim enrollmentsList As List(Of CRMEnrollments) = Nothing
        Try
            Using crmService As New CRMSyncService(DatabaseHelper.ConnectionString, UserId, "", "")
                If crmService.Authenticated Then
                    enrollmentsList = crmService.GetEnrollments(centerId)
                Else
                    Throw New Exception(String.Format("CRM Sync Service: Unable to authenticate with {0}. Contact {1} Support to resolve this.", "TelmeTia", "TelmeTia"))
                End If
            End Using
        Catch ex As Exception
            Dim additionalInfo As String = ErrorHelper.GetAdditionalInfo(_schoolId, _crmSchoolMapping?.CRMLocationId, _crmSchoolMapping?.CRMOrganizationId, _userName, _crmSchoolMapping?.CRMCenterId)
            XtraMessageBox.Show(Me, String.Format("An Error Occurred: {0}{1}{2}", ex.Message, Environment.NewLine, additionalInfo), "CRM Get Enrollments", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return enrollmentsList
    End Function

    ''' <summary>
    ''' Child is added before Sponsor, so their table indexes are 0 and 1. The other four tables are
    ''' named but have no columns, and no relations are defined between any of the tables.
    ''' </summary>
    Private Function SetupDataset(version As Integer) As DataSet

        Dim ds As New DataSet
        Dim sponsorDt As DataTable = GetSponsorDataTable(version)
        Dim childDt As DataTable = GetChildDataTable(version)
        Dim qstonsRespDt As New DataTable("QuestionResponses")
        Dim schoolQstnsDt As New DataTable("SchoolQuestions")
        Dim answersDt As New DataTable("Answers")
        Dim secondarySponsorDt As New DataTable("SecondarySponsor")

        ds.Tables.Add(childDt)
        ds.Tables.Add(sponsorDt)
        ds.Tables.Add(qstonsRespDt)
        ds.Tables.Add(schoolQstnsDt)
        ds.Tables.Add(answersDt)
        ds.Tables.Add(secondarySponsorDt)

        Return ds
    End Function

    ''' <summary>
    ''' Each column's type decides what DirectCast can read back later. Ids are Int32, flags are
    ''' Boolean, and most other fields are String.
    ''' </summary>
    Private Function GetSponsorDataTable(version As Integer) As DataTable

        Try
            Dim sponsorDt As New DataTable("Sponsor")
            Dim aColumn As DataColumn

            aColumn = New DataColumn("SponsorID")
            aColumn.DataType = System.Type.GetType("System.Int32")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("FamilyID")
            aColumn.DataType = System.Type.GetType("System.Int32")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("LastName")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("FirstName")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("MI")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("Gender")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            ' Version 1 stores sponsor DOB as DateTime. Every other version stores it as String,
            ' which is the form ConvertSponsorToPerson parses.
            Select Case version
                Case 1
                    aColumn = New DataColumn("DOB")
                    aColumn.DataType = System.Type.GetType("System.DateTime")
                Case Else
                    aColumn = New DataColumn("DOB")
                    aColumn.DataType = System.Type.GetType("System.String")
            End Select

            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("AddressLine1")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("AddressLine2")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("City")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("Region")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            ' The address flags are Boolean and default to True in InitializeSponsorRow.
            aColumn = New DataColumn("isMailing")
            aColumn.DataType = System.Type.GetType("System.Boolean")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("IsPhysical")
            aColumn.DataType = System.Type.GetType("System.Boolean")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("PostalCode")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("AreaCode1")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("Phone1")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("Phone1TID")
            aColumn.DataType = System.Type.GetType("System.Int32")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("Phone1TypeString")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("AreaCode2")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("Phone2")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("Phone2TID")
            aColumn.DataType = System.Type.GetType("System.Int32")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("Phone2TypeString")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("Email")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("SchoolID")
            aColumn.DataType = System.Type.GetType("System.Int32")
            sponsorDt.Columns.Add(aColumn)

            ' CRMInfo holds the HTML fragments that FormatCRMInformation builds.
            aColumn = New DataColumn("CRMInfo")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            aColumn = New DataColumn("CRMChildRel")
            aColumn.DataType = System.Type.GetType("System.String")
            sponsorDt.Columns.Add(aColumn)

            Return sponsorDt

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Builds the Child table. Its DOB column is added as DateTime.
    ''' </summary>
    Private Function GetChildDataTable(version As Integer) As DataTable

        Try
            Dim childDt As New DataTable("Child")

            Dim aColumn As DataColumn

            aColumn = New DataColumn("ChildID")
            aColumn.DataType = System.Type.GetType("System.Int32")
            childDt.Columns.Add(aColumn)

            aColumn = New DataColumn("SponsorID")
            aColumn.DataType = System.Type.GetType("System.Int32")
            childDt.Columns.Add(aColumn)

            aColumn = New DataColumn("FamilyID")
            aColumn.DataType = System.Type.GetType("System.Int32")
            childDt.Columns.Add(aColumn)

            aColumn = New DataColumn("LastName")
            aColumn.DataType = System.Type.GetType("System.String")
            childDt.Columns.Add(aColumn)

            aColumn = New DataColumn("FirstName")
            aColumn.DataType = System.Type.GetType("System.String")
            childDt.Columns.Add(aColumn)

            aColumn = New DataColumn("MI")
            aColumn.DataType = System.Type.GetType("System.String")
            childDt.Columns.Add(aColumn)

            aColumn = New DataColumn("FullName")
            aColumn.DataType = System.Type.GetType("System.String")
            childDt.Columns.Add(aColumn)

            aColumn = New DataColumn("Gender")
            aColumn.DataType = System.Type.GetType("System.String")
            childDt.Columns.Add(aColumn)

            Select Case version
                Case 1
                    aColumn = New DataColumn("DOB")
                    aColumn.DataType = System.Type.GetType("System.DateTime")
                Case Else
                    aColumn = New DataColumn("DOB")
                    aColumn.DataType = System.Type.GetType("System.String")
            End Select

            aColumn = New DataColumn("DOB")
            aColumn.DataType = System.Type.GetType("System.DateTime")
            childDt.Columns.Add(aColumn)

            aColumn = New DataColumn("ChildRelTID")
            aColumn.DataType = System.Type.GetType("System.Int32")
            childDt.Columns.Add(aColumn)

            aColumn = New DataColumn("Comment")
            aColumn.DataType = System.Type.GetType("System.String")
            childDt.Columns.Add(aColumn)

            aColumn = New DataColumn("DateAndTime")
            aColumn.DataType = System.Type.GetType("System.DateTime")
            childDt.Columns.Add(aColumn)

            aColumn = New DataColumn("CRMInfo")
            aColumn.DataType = System.Type.GetType("System.String")
            childDt.Columns.Add(aColumn)

            ' Int32 flags that start at 0 in InitializeChildRow.
            aColumn = New DataColumn("IsAlreadyImported")
            aColumn.DataType = System.Type.GetType("System.Int32")
            childDt.Columns.Add(aColumn)

            aColumn = New DataColumn("IsMissingNameData")
            aColumn.DataType = System.Type.GetType("System.Int32")
            childDt.Columns.Add(aColumn)

            Return childDt
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets every column except ChildID, so that later reads do not meet DBNull. The -1 ids and the
    ''' "U" gender fall through to "Unknown" in the lookup helpers, and DateAndTime records when the
    ''' row was initialized.
    ''' </summary>
    Private Sub InitializeChildRow(ByRef childRow As DataRow, version As Integer)

        childRow("SponsorID") = -1
        childRow("FamilyID") = -1
        childRow("LastName") = String.Empty
        childRow("FirstName") = String.Empty
        childRow("MI") = String.Empty
        childRow("FullName") = String.Empty
        childRow("Gender") = "U"
        Select Case version
            Case 1
                childRow("DOB") = New DateTime(1900, 1, 1)
            Case Else
                ' For versions other than 1, the DOB default is written as date text.
                childRow("DOB") = "1-1-1900"
        End Select
        childRow("ChildRelTID") = -1
        childRow("Comment") = String.Empty
        childRow("DateAndTime") = Now
        childRow("CRMInfo") = String.Empty
        childRow("IsAlreadyImported") = 0 'unknown - will check the database ExternalSystemId table for matching first name, last name, dob, and fee payer
        childRow("IsMissingNameData") = 0

    End Sub

    ''' <summary>
    ''' Sets every sponsor column, so that the DirectCast reads in ConvertSponsorToPerson find typed
    ''' values instead of DBNull. Both phone type ids are -1, and the phones are blank, which
    ''' ConvertSponsorToPerson skips.
    ''' </summary>
    Private Sub InitializeSponsorRow(ByRef sponsorRow As DataRow, version As Integer)

        sponsorRow("FamilyID") = -1
        sponsorRow("SponsorID") = -1
        sponsorRow("LastName") = String.Empty
        sponsorRow("FirstName") = String.Empty
        sponsorRow("MI") = String.Empty
        sponsorRow("Gender") = "U"

        Select Case version
            Case 1
                ' The DOB default must match the column type that GetSponsorDataTable chose for
                ' the same version: a DateTime for 1, text otherwise.
                sponsorRow("DOB") = New DateTime(1900, 1, 1)
            Case Else
                sponsorRow("DOB") = "1-1-1900"
        End Select

        sponsorRow("AddressLine1") = String.Empty
        sponsorRow("AddressLine2") = String.Empty
        sponsorRow("City") = String.Empty
        sponsorRow("Region") = String.Empty
        sponsorRow("isMailing") = True
        sponsorRow("IsPhysical") = True
        sponsorRow("PostalCode") = String.Empty

        sponsorRow("AreaCode1") = String.Empty
        sponsorRow("Phone1") = String.Empty
        sponsorRow("Phone1TID") = -1
        sponsorRow("Phone1TypeString") = String.Empty

        sponsorRow("AreaCode2") = String.Empty
        sponsorRow("Phone2") = String.Empty
        sponsorRow("Phone2TID") = -1
        sponsorRow("Phone2TypeString") = String.Empty

        sponsorRow("Email") = String.Empty
        sponsorRow("SchoolID") = -1
        sponsorRow("CRMInfo") = String.Empty
        sponsorRow("CRMChildRel") = String.Empty

    End Sub

    ''' <summary>
    ''' Appends one underlined HTML label and its value, ending in a line break. With existing "",
    ''' header "Notes" and data " hi ", the result is "
    ''' &lt;u&gt;Notes&lt;/u&gt;:&amp;nbsp&amp;nbsp&amp;nbsp hi&lt;/br&gt;". Blank or Nothing data
    ''' returns existingData unchanged.
    ''' </summary>
    Private Function FormatCRMInformation(header As String,
                                          existingData As String,
                                          dataToAppend As String) As String
        If dataToAppend Is Nothing OrElse dataToAppend.Trim.Length = 0 Then
            Return existingData
        Else
            Return String.Format("{0} <u>{1}</u>:{2}{3}</br>", existingData, header, "&nbsp&nbsp&nbsp ", dataToAppend.Trim)
        End If
    End Function

    ''' <summary>
    ''' Returns False when every child's status contains statusToExclude, and an empty family counts
    ''' as that case. Children whose status Values are Nothing never count as excluded. Otherwise it
    ''' returns True as soon as one child has no match in PersonsAlreadyImportedList on first name,
    ''' last name, DOB and gender, and False when all of them match. For example, three children
    ''' with one excluded status, all already imported, give False.
    ''' </summary>
    Private Function IncludeFamily_v2(family As CRMPendingExport, statusToExclude As String) As Boolean

        Dim childCount As Integer = family.Children.Count

        If family.Children.FindAll(Function(c) c.Status.Values IsNot Nothing AndAlso c.Status.Values.Name.Contains(statusToExclude)).Count = childCount Then
            Return False
        Else
            Dim localVerifiedCount As Integer = 0

            ' At least one child's name in the default family is present in Zalnevel
            ' This could be due to a family being split into two families
            For Each child In family.Children
                ' Matching requires all four fields to be equal exactly. String comparison here is
                ' case-sensitive, so a difference in casing counts as not imported.
                If ExternalSystemMapping.PersonsAlreadyImportedList.Exists(Function(importCandidate) importCandidate.ChildFirstName = child.FirstName AndAlso importCandidate.ChildLastName = child.LastName AndAlso importCandidate.ChildDOB = child.DateOfBirth AndAlso importCandidate.ChildGender = child.Gender) Then
                    localVerifiedCount += 1
                Else
                    Return True
                End If
            Next

            If localVerifiedCount <> childCount Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True at the first child whose status name does not contain statusToExclude, and
    ''' False when all of them do or the family has no children. It reads Status.Values.Name
    ''' directly, so each child needs a non-null status with non-null Values.
    ''' </summary>
    Private Function IncludeFamily(family As CRMPendingExport, statusToExclude As String) As Boolean
        Dim childCount As Integer = family.Children.Count

        Dim excludedCount As Integer = 0

        ' At least one child's name in the default family is present in Zalnevel
        ' This could be due to a family being split into two families
        For Each child In family.Children
            ' Contains is an ordinal, case-sensitive substring test, so "Enrolled" also matches a
            ' status named "Not Enrolled".
            If child.Status.Values.Name.Contains(statusToExclude) Then
                excludedCount += 1
            Else
                Return True
            End If
        Next

        If excludedCount <> childCount Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Ignores status and returns True as soon as any child has no imported match on name, DOB and
    ''' gender. It returns False when every child matches or the family is empty.
    ''' </summary>
    Private Function IncludeFamilyAllEnrolled(family As CRMPendingExport) As Boolean
        Dim childCount As Integer = family.Children.Count
        Dim localVerifiedCount As Integer = 0

        ' At least one child's name in the default family is present in Zalnevel
        ' This could be due to a family being split into two families
        For Each child In family.Children
            If ExternalSystemMapping.PersonsAlreadyImportedList.Exists(Function(importCandidate) importCandidate.ChildFirstName = child.FirstName AndAlso importCandidate.ChildLastName = child.LastName AndAlso importCandidate.ChildDOB = child.DateOfBirth AndAlso importCandidate.ChildGender = child.Gender) Then
                localVerifiedCount += 1
            Else
                Return True
            End If
        Next

        If localVerifiedCount <> childCount Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A null-safe version of the status test: a missing type or missing Values gives False instead
    ''' of throwing. It uses the same case-sensitive substring match, so "Enrolled" does not match
    ''' "enrolled".
    ''' </summary>
    Private Function StatusContains(childStatusType As CRMType, statusName As String) As Boolean
        Return childStatusType IsNot Nothing AndAlso
            childStatusType.Values IsNot Nothing AndAlso
            childStatusType.Values.Name.Contains(statusName)
    End Function

End Class
