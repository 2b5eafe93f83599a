' Lets a user map each local school to a remote CRM location in a DevExpress grid, and save those
' mappings. On load, the form fills lookup editors with schools and stored CRM locations, builds
' the mapping rows, and auto-fills unmapped rows whose school name matches a location name. When
' shown, it checks CRM credentials through a login loop, then may download fresh centers and
' rebuild every list. The Save button's enabled state stands for unsaved changes: it drives the
' save prompt on close, and edits turn it on by reading the mapping collection's IsDirty flag.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports TelmeTia.CRMData
Imports System.Xml
Imports TelmeTia.Support
Imports TelmeTia.Support.TelmeTia
Imports TelmeTia.Support.TelmeTia.Collections

Public Class FrmCRMLocationMapping


    ''' <summary>
    ''' Counts login attempts within one call to HandleAuthenticationbyLoginForm. It is reset to 1
    ''' at the start of each call.
    ''' </summary>
    Private _loginCount As Integer = 1
    ''' <summary>
    ''' Set only after a successful login, and cleared when a new login starts. GetCRMCenters passes
    ''' it into its error details.
    ''' </summary>
    Private _userName As String = String.Empty

    Public Property UserId() As Integer
    Public Property SchoolId() As Integer
    Public Property IsChanged() As Boolean = False
    Public Property IsAuthenticated() As Boolean = False

    ''' <summary>
    ''' Rows bound to the grid, one per school. It is rebuilt by LoadZalnevelSchoolMapping after
    ''' every load, download or save.
    ''' </summary>
    Private _crmMappingList As CRMMappingCollections
    Private _masterCRMLocationList As BindingList(Of CRMLocationItem)
    ''' <summary>
    ''' Rebuilt each time a CRMLocationId cell opens for editing, so it only ever holds choices
    ''' valid for that row.
    ''' </summary>
    Private _crmLocationPickList As BindingList(Of CRMLocationItem)
    ''' <summary>
    ''' Distinct, non-blank CRMLocationId values currently assigned in _crmMappingList. It is used
    ''' to hide already-taken locations from the pick list.
    ''' </summary>
    Private _crmLocationsUsed As List(Of String)
    Private _masterZalnevelSchoolsList As BindingList(Of School)

#Region " Form Events "

    ''' <summary>
    ''' Blocks closing when unsaved edits exist, unless the user saves successfully or chooses to
    ''' discard them.
    ''' </summary>
    Private Sub FrmCRMLocationMapping_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Make sure that the CurrentRow is valid before leaving
        UI.GridViewHelper.ForceGridControlToValidateCurrentRow(GridControl1)

        ' Give controls a chance to go through their exit events
        Application.DoEvents()

        ' An enabled Save button is the only signal of unsaved changes checked here.
        If (BtnSave.Enabled = True) Then
            Dim resp As DialogResult = Forms.ExitForm.ShowDialog(Me, Forms.ExitForm.ButtonOptions.YesNoCancel, "", "")
            If (resp = System.Windows.Forms.DialogResult.Yes) Then
                Try
                    SaveAll()

                Catch ex As Exception
                    Forms.ExceptionForm.ShowDialog(Me, ex, "FrmCRMLocationMapping.FormClosing", "Error", "")
                    ' A failed save keeps the form open, so the edits are not lost.
                    e.Cancel = True
                    Exit Sub
                End Try

            ElseIf (resp = System.Windows.Forms.DialogResult.Cancel) Then
                ' Cancel returns the user to the grid and aborts the close. Choosing No falls
                ' through and closes without saving.
                GridView1.Focus()
                e.Cancel = True
                Exit Sub
            End If
        End If

        e.Cancel = False
    End Sub


    ''' <summary>
    ''' Order matters: editors are configured before data is bound, and both master lists must be
    ''' loaded before LoadZalnevelSchoolMapping runs AutoMapSchools. AutoMapSchools does nothing if
    ''' either list is Nothing.
    ''' </summary>
    Private Sub FrmCRMLocationMapping_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Try
            Cursor = Cursors.WaitCursor

            UI.FormHelper.SetupFormHelp(Me, False)
            GridSetup()
            SetupCRMLocationLUEs()

            LoadSchoolLUEData()

            ' Create CRM Locations
            LoadCRMLocationLUEData()

            ' Create Mapping Grid data
            LoadZalnevelSchoolMapping()

        Catch ex As Exception
            Cursor = Cursors.Default
            Forms.ExceptionForm.ShowDialog(Me, ex, " FrmCRMLocationMapping.Load", "Error", "Unexpected error loading screen")
            ' Any load failure closes the form rather than showing a partly filled grid.
            Close()
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Runs after Load, so a failed or declined login closes an already built form. Authentication
    ''' comes first, then the optional download when no mappings are stored.
    ''' </summary>
    Private Sub FrmCRMLocationMapping_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown


        Dim credentials As New CRMCredentialManager
        Try
            ' A login is forced when this session is not authenticated or no saved credentials
            ' exist, even if the other condition holds.
            If (IsAuthenticated = False OrElse credentials.HasValues() = False) Then
                Dim message As String = String.Format("You must have an account Login and Password with{0}{1} (www.telmetia.example) {0}to use the {1} Wait List Extra.{0}{0}Do you want to continue?",
                                                    Environment.NewLine, "TelmeTia")
                Dim res = XtraMessageBox.Show(Me, message,
                                                              String.Format("{0}", "TelmeTia"),
                                                              MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                              MessageBoxDefaultButton.Button2)
                If res = DialogResult.Yes Then
                    ' Up to three attempts. False means cancelled or too many failures.
                    Dim res2 As Boolean = HandleAuthenticationbyLoginForm()
                    If res2 = False Then
                        Dim message2 As String = String.Format("Your {1} Mapping was not completed.{0}{0}Mapping is required before you can utilize the {1} Wait List Extra.{0}{0}Please contact {1} concerning this problem.",
                                                                                                                              Environment.NewLine, "TelmeTia")
                        XtraMessageBox.Show(LookAndFeel, message2, "Mapping Failed", MessageBoxButtons.OK)
                        Me.Close()
                        Exit Sub
                    End If
                Else
                    Me.Close()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Dim message2 As String = String.Format("There was a problem validating the credentials. Error: {0}", ex.Message)
            XtraMessageBox.Show(Me, message2, "Mapping Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End Try

        ' Check for Zalnevel mapping to Remote CRM locations
        If (DatabaseHelper.CheckMappingsExists() = False) Then
            Dim message As String = String.Format("Zalnevel schools are not mapped to the Remote {1} System.{0}Mapping is required before you can utilize {1} Wait List in Zalnevel.{0}{0}Download {1} locations for mapping?",
                                                  Environment.NewLine, "TelmeTia")
            If (XtraMessageBox.Show(LookAndFeel, message,
                                    String.Format("Missing {0} Locations", "TelmeTia"),
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                    MessageBoxDefaultButton.Button2) = DialogResult.Yes) Then
                Cursor = Cursors.WaitCursor

                ' Refresh master CRM Locations list
                BtnDownLoadCRMLocations.PerformClick()

                ' AutoMap Schools if possible
                AutoMapSchools()

                Cursor = Cursors.Default
            End If
        End If

    End Sub

#End Region

#Region " Getcenters Methods "

    ''' <summary>
    ''' Fetches centers from the CRM service. On any failure it shows a warning and returns Nothing
    ''' instead of throwing, so callers must handle Nothing.
    ''' </summary>
    Private Function GetCRMCenters() As List(Of CRMData.CRMCenter)
        Dim CRMCenterList As List(Of CRMData.CRMCenter) = Nothing
        Try
            ' The service object is disposed by Using even when authentication fails and the
            ' exception below is thrown.
            Using CRMService As New CRMSyncService(DatabaseHelper.ConnectionString, UserId, "", "")
                If CRMService.Authenticated = True Then
                    CRMCenterList = CRMService.GetCenters(String.Empty)
                Else
                    Throw New Exception(String.Format("CRM Sync Service: Unable to authenticate with {0}. Contact {1} Support to resolve this.", "TelmeTia", "TelmeTia"))
                End If
            End Using

        Catch ex As Exception
            Dim additionalInfo As String = ErrorHelper.GetAdditionalInfo(_SchoolId, String.Empty, String.Empty, _userName, -1)
            XtraMessageBox.Show(Me, String.Format("An Error Occurred in FrmCRMLocationMapping: {0}{1}{2}", ex.Message, Environment.NewLine, additionalInfo), "CRM Get Centers", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' Remove Blank Records returned by GetCenters
        If (CRMCenterList IsNot Nothing) Then
            ' Iterates backwards so RemoveAt does not shift unvisited items. For example, with
            ' blanks at indexes 1 and 2 of 3, removing 2 and then 1 leaves index 0 untouched.
            For i = CRMCenterList.Count - 1 To 0 Step -1
                If String.IsNullOrEmpty(CRMCenterList(i).CRMLocationId) OrElse String.IsNullOrEmpty(CRMCenterList(i).Name) Then
                    CRMCenterList.RemoveAt(i)
                End If
            Next
        End If
        Return CRMCenterList
    End Function

#End Region

#Region " UI Click Buttion Events "

    ''' <summary>
    ''' Downloads centers, merges them into the stored location list, then reloads schools,
    ''' locations and mappings in that order. The mapping reload depends on the refreshed master
    ''' lists.
    ''' </summary>
    Private Sub BtnDownLoadCRMLocations_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDownLoadCRMLocations.Click

        Try
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Unauthenticated users get the login loop first. Cancelling it just ends the click
            ' with no download.
            If (IsAuthenticated = False) Then
                Dim res = HandleAuthenticationbyLoginForm()
                If (res = False) Then
                    Exit Sub
                End If
            End If

            ' If GetCRMCenters returned Nothing, the dictionary conversion throws, and the general
            ' Catch below reports it.
            CRMCenterList.CRMCenters = GetCRMCenters()
            Dim crmCenterDictionary = ListToCRMLocationDictionary(CRMCenterList.CRMCenters)

            ' create master list
            CRMLocationCollections.LoadUpdateCRMLocationsAfterDownload(_masterCRMLocationList, crmCenterDictionary)

            ' Update GUI
            LoadSchoolLUEData()
            LoadCRMLocationLUEData()
            LoadZalnevelSchoolMapping()

            Cursor = Cursors.Default
            XtraMessageBox.Show(LookAndFeel, String.Format("{0} Locations successfully downloaded and updated", "TelmeTia"), String.Format("{0} Locations", "TelmeTia"), MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Web.Services.Protocols.SoapException
            Cursor = Cursors.Default

            ' Extracts the text between two "(crmError)" markers (10 characters each). For
            ' example, with "x(crmError)Bad login(crmError)", the start is 1+10=11 and the end is
            ' 20-1=19, so Substring(11, 9) gives "Bad login".
            Dim start_index As Integer = ex.Message.IndexOf("(crmError)") + 10
            Dim end_index As Integer = ex.Message.IndexOf("(crmError)", start_index) - 1
            Dim CRMErrormsg As String = ex.Message
            If (start_index >= 0 AndAlso end_index > 0 AndAlso end_index > start_index) Then
                CRMErrormsg = ex.Message.Substring(start_index, end_index - start_index + 1)
                XtraMessageBox.Show(LookAndFeel, CRMErrormsg, "CRM Locations", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Forms.ExceptionForm.ShowDialog(Me, ex, "BtnDownLoadCRMLocations_Click", "CRM Locations", "")
            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            Forms.ExceptionForm.ShowDialog(Me, ex, "BtnDownLoadCRMLocations_Click", "Error", "")

        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click

        Try
            Close()

        Catch ex As Exception
            Forms.ExceptionForm.ShowDialog(Me, ex, "FrmCRMLocationMapping.BtnExit_Click", "Error", "")
        End Try

    End Sub

    ''' <summary>
    ''' Save failures leave the Save button enabled, since SaveAll only disables it after a
    ''' successful save.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click

        Cursor = Cursors.WaitCursor
        Try

            SaveAll()

        Catch ex As Exception
            Cursor = Cursors.Default
            Forms.ExceptionForm.ShowDialog(Me, ex, "BtnSave_Click", "Error", "")
        End Try

        Cursor = Cursors.Default
    End Sub

#End Region

#Region " Grid View Events "


    ''' <summary>
    ''' Keeps the Save button in step with the collection's IsDirty flag after a cell value is
    ''' committed. Nothing-valued changes are ignored.
    ''' </summary>
    Private Sub GridView1_CellValueChanged(sender As Object, e As CellValueChangedEventArgs)
        If (e.Value IsNot Nothing) Then
            GridView1.UpdateCurrentRow()

            ' Update Control status
            If (_crmMappingList.IsDirty = True) Then
                BtnSave.Enabled = True
            Else
                BtnSave.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wired to the pick-list editor in GridSetup. PostEditor pushes the choice into the row at
    ''' once, so IsDirty and the Save button update without leaving the cell.
    ''' </summary>
    Private Sub OnEditValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        GridView1.PostEditor()
        GridView1.UpdateCurrentRow()

        ' Update Control status
        If (_crmMappingList.IsDirty = True) Then
            BtnSave.Enabled = True
        Else
            BtnSave.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Gives each CRMLocationId cell its own lookup, listing only locations not used by other rows,
    ''' plus a blank entry to clear the mapping.
    ''' </summary>
    Private Sub GridView1_CustomRowCellEditForEditing(ByVal sender As Object, ByVal e As CustomRowCellEditEventArgs) Handles GridView1.CustomRowCellEditForEditing
        Try
            If String.Compare(e.Column.FieldName, "CRMLocationId", True) = 0 Then

                ' Remove crmLocationIDs current in use from new list, 
                RebuildUserCRMLocationIDList()

                ' Remove current value from the list if its in there.
                Dim val As String = DirectCast(e.CellValue, String)
                ' The row's own value is put back as available. For example, if rows use A and B
                ' and this row holds B, the used set becomes {A}, and the pick list shows blank, B
                ' and C from a master of A, B and C.
                If (_crmLocationsUsed.Contains(val) = True) Then
                    _crmLocationsUsed.Remove(val)
                End If

                ' Create bindling list for LUE to select only available crmLocationIDs    
                _crmLocationPickList = New BindingList(Of CRMLocationItem)()

                ' Always add a blank record
                Dim blankCrmLocation As New CRMLocationItem() With {.CRMLocationId = "", .CRMLocationName = ""}
                ' The explicit blank is added once at the top. The master list's own blank entry
                ' is skipped in the loop below.
                _crmLocationPickList.Add(blankCrmLocation)

                For Each crmLocation In _masterCRMLocationList
                    If (String.Compare(crmLocation.CRMLocationId, "", False) = 0) Then
                        ' Do not add empty value.
                    ElseIf (_crmLocationsUsed.Contains(crmLocation.CRMLocationId) = False) Then
                        _crmLocationPickList.Add(crmLocation)
                    End If
                Next

                LUECrmLocationsPickList.DataSource = _crmLocationPickList
                e.RepositoryItem = LUECrmLocationsPickList
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


#End Region

#Region " Private Methods "

    ''' <summary>
    ''' This sub will attempt to automatically map schools between zalnevel and CRM if 
    ''' the school name is the same.
    ''' </summary>
    Private Sub AutoMapSchools()
        ' For each row with an empty CRMLocationId, it looks up the school by SchoolId. The first
        ' CRM location whose name equals the school name, ignoring case, is assigned.
        If (_masterCRMLocationList IsNot Nothing AndAlso _masterZalnevelSchoolsList IsNot Nothing) Then
            For Each crmMapItem In _crmMappingList
                If (crmMapItem.CRMLocationId = "") Then ' check for a schoolId that does not have a location map
                    For Each proSchool In _masterZalnevelSchoolsList ' find a matching school location
                        If (proSchool.SchoolId = crmMapItem.SchoolId) Then
                            Dim schoolName As String = proSchool.SchoolName ' Save off Zalnevel School name
                            For Each crmLocation In _masterCRMLocationList ' If find a matching CRM name to your schoolName, 
                                If (crmLocation.CRMLocationName.Equals(schoolName, StringComparison.OrdinalIgnoreCase)) Then
                                    crmMapItem.CRMLocationId = crmLocation.CRMLocationId ' else put that value in the _crmMappingList
                                    GridView1.UpdateCurrentRow()
                                    BtnSave.Enabled = True
                                    ' This leaves only the CRM location loop. The outer loops then
                                    ' continue with the next school and the next mapping row.
                                    Exit For ' and continue to the next crmMapItem.
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reloads rows from storage, auto-maps before binding so the grid shows filled values, then
    ''' recomputes the used-location set from the bound rows.
    ''' </summary>
    Private Sub LoadZalnevelSchoolMapping()
        Try
            _crmLocationsUsed = New List(Of String)
            _crmMappingList = CRMMappingCollections.LoadAllSchoolMappingItemsIncludeUnmappedSchools()
            AutoMapSchools()

            GridControl1.DataSource = _crmMappingList
            RebuildUserCRMLocationIDList()

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub LoadCRMLocationLUEData()
        Try
            ' Replaces the master list object, so earlier references to the previous list no
            ' longer match what the editor shows.
            _masterCRMLocationList = CRMLocationCollections.LoadAllCRMLocationItems

            ' Always add a blank record
            Dim blankCrmLocation As New CRMLocationItem() With {.CRMLocationId = "", .CRMLocationName = "", .CRMOrganizationId = ""}
            ' The blank item lets rows with an empty CRMLocationId resolve to an empty display
            ' text in the master lookup.
            _masterCRMLocationList.Add(blankCrmLocation)

            LUECRMLocationsMaster.DataSource = _masterCRMLocationList
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Private Sub LoadSchoolLUEData()
        Try
            ' The loaded school list is also the source AutoMapSchools uses for school names.
            _masterZalnevelSchoolsList = Support.Collections.SchoolCollection.LoadAll(False)
            LUE_Schools.DisplayMember = "SchoolName"
            LUE_Schools.ValueMember = "SchoolId"
            LUE_Schools.DataSource = _masterZalnevelSchoolsList
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Persists the rows under UserId, then reloads them from storage. IsChanged tells the form's
    ''' opener that mappings were saved during this session.
    ''' </summary>
    Private Sub SaveAll()
        Try
            CRMMappingCollections.SaveSchoolMappingData(_crmMappingList, UserId)
            BtnSave.Enabled = False
            LoadZalnevelSchoolMapping()
            IsChanged = True
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub GridSetup()
        Try
            UI.GridViewHelper.SetupGridControl(GridControl1)
            GridView1.OptionsCustomization.AllowSort = False
            GridView1.OptionsCustomization.AllowFilter = False
            ' Wired here rather than by Handles, so pick-list choices trigger OnEditValueChanged.
            AddHandler LUECrmLocationsPickList.EditValueChanged, AddressOf OnEditValueChanged
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Both lookups bind on CRMLocationId but display only the name, because the ID column is
    ''' hidden.
    ''' </summary>
    Private Sub SetupCRMLocationLUEs()
        Try
            ' Code to replace the Designer code follow...
            LUECRMLocationsMaster.Columns.Clear()
            LUECRMLocationsMaster.Columns.Add(New LookUpColumnInfo("CRMLocationId", "CRMLocationId", 5))
            LUECRMLocationsMaster.Columns.Add(New LookUpColumnInfo("CRMLocationName", "CRMLocationName", 100))
            LUECRMLocationsMaster.Columns("CRMLocationId").Visible = False
            LUECRMLocationsMaster.DisplayMember = "CRMLocationName"
            LUECRMLocationsMaster.ValueMember = "CRMLocationId"

            ' Pick List
            LUECrmLocationsPickList.Columns.Clear()
            LUECrmLocationsPickList.Columns.Add(New LookUpColumnInfo("CRMLocationId", "CRMLocationId", 5))
            LUECrmLocationsPickList.Columns.Add(New LookUpColumnInfo("CRMLocationName", "CRMLocationName", 100))
            LUECrmLocationsPickList.Columns("CRMLocationId").Visible = False
            LUECrmLocationsPickList.DisplayMember = "CRMLocationName"
            LUECrmLocationsPickList.ValueMember = "CRMLocationId"

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the distinct set of non-blank CRMLocationId values from the current rows.
    ''' Duplicates across rows are stored once.
    ''' </summary>
    Private Sub RebuildUserCRMLocationIDList()

        Try
            ' Build list of crmLocationIDs in current use
            _crmLocationsUsed = New List(Of String)
            For Each crmItem In _crmMappingList
                If String.Compare(crmItem.CRMLocationId, "", False) = 0 Then
                    ' Do not add empty value.
                ElseIf (_crmLocationsUsed.Contains(crmItem.CRMLocationId) = False) Then
                    _crmLocationsUsed.Add(crmItem.CRMLocationId)
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Shows the login dialog repeatedly. Cancel returns False at once, and the third failed
    ''' attempt returns False when the count reaches 4. On success, it records the user and saves
    ''' the credentials, then returns True.
    ''' </summary>
    Private Function HandleAuthenticationbyLoginForm() As Boolean
        _userName = String.Empty
        Using myCRMLogin As New FrmCRMLogin(UserId)
            myCRMLogin.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent

            _loginCount = 1
            While True
                myCRMLogin.ShowDialog()
                If myCRMLogin.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If

                If Not myCRMLogin.IsAuthenticated Then
                    XtraMessageBox.Show(LookAndFeel, "Login Username and/or Password is incorrect", "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _loginCount += 1
                    If _loginCount >= 4 Then
                        Return False
                    End If
                Else
                    _userName = myCRMLogin.Username
                    IsAuthenticated = myCRMLogin.IsAuthenticated
                    Dim credentials As New CRMCredentialManager() With { _
                                                                          .UserName = myCRMLogin.Username, _
                                                                          .Password = myCRMLogin.Password _
                                                                        }
                    credentials.SaveValues(True)
                    Exit While
                End If
            End While
        End Using

        Return True
    End Function


#Region " Create Istance of CRMLocationItem when "

    ''' <summary>
    ''' Builds a location item from the three values taken from a downloaded center.
    ''' </summary>
    Private Function CreateCRMLocation(crmLocationId As String, crmLocationName As String, crmOrganizationId As String) As CRMLocationItem

        Return New CRMLocationItem() With {
            .CRMLocationId = crmLocationId, _
            .CRMLocationName = crmLocationName, _
            .CRMOrganizationId = crmOrganizationId
         }
    End Function


    ''' <summary>
    ''' Keys each center by CRMLocationId. ToDictionary throws on a Nothing list or on a duplicate
    ''' ID, and the exception is rethrown to the caller.
    ''' </summary>
    Function ListToCRMLocationDictionary(lst As List(Of CRMData.CRMCenter)) As Dictionary(Of String, CRMLocationItem)
        Try
            Dim finalDic = New Dictionary(Of String, CRMLocationItem)()
            Return lst.ToDictionary(
                Function(x) x.CRMLocationId,
                Function(x) CreateCRMLocation(crmLocationId:=x.CRMLocationId, crmLocationName:=x.Name, crmOrganizationId:=x.OrganizationId.ToString())
                )
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Parses "location" elements into items keyed by ID. Each element must contain crmLocationId
    ''' and locationName children. Items with blank values are skipped, and a repeated ID makes Add
    ''' throw.
    ''' </summary>
    Function XmlToCRMLocationDictionary(xmlStr As String) As Dictionary(Of String, CRMLocationItem)
        Try
            Dim result As New Dictionary(Of String, CRMLocationItem)()
            Dim myDoc As New XmlDocument()
            ' Setting XmlResolver to Nothing stops the parser from resolving external DTDs and
            ' entities.
            myDoc.XmlResolver = Nothing
            ' Only an ampersand with spaces on both sides is rewritten. Other bare ampersands
            ' still make LoadXml fail.
            xmlStr = xmlStr.Replace(" & ", " and ")
            myDoc.LoadXml(xmlStr)

            Dim locationList As XmlNodeList = myDoc.GetElementsByTagName("location")
            Dim location As CRMLocationItem
            For Each node As XmlNode In locationList
                location = New CRMLocationItem()
                location.CRMLocationId = node("crmLocationId").InnerText
                location.CRMLocationName = node("locationName").InnerText
                If location.CRMLocationId.Trim().Length <> 0 AndAlso location.CRMLocationName.Trim().Length <> 0 Then
                    result.Add(location.CRMLocationId, location)
                End If
            Next
            Return result

        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#End Region

End Class
