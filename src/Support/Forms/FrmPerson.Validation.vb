' Sets up the person form's address layout and phone-type lookups from stored options, and checks
' required names before the form is accepted. SetupOptions prefers the school's own address format
' when a school with a positive id is set, and loads phone types into both a dictionary and the
' second phone lookup. ValidateForm reports the first missing name and returns False.
Imports TelmeTia.Support.Collections
Namespace Support.Forms
Partial Friend NotInheritable Class FrmPerson
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Class Level Variables "

#End Region

#Region " Private Procedures "

    Private Sub SetupOptions()
        Dim _addressFormat As String
        ' A missing school or an id below 1 falls back to the default options.
        If _school Is Nothing OrElse _school.SchoolId < 1 Then
            _addressFormat = OptionsDefault.Load_Value_ByDescription("AddressFormat")
        Else
            _addressFormat = OptionsSchool.Load_Value_ByDescriptionSchoolID("AddressFormat", _school.SchoolId)
        End If

        ' Only the exact value "USA" selects the three-line US layout; any other value gets
        ' Region/PostalCode captions and four lines.
        If _addressFormat = "USA" Then
            _isUsaAddressFormat = True
            colRegion.Caption = "State"
            colPostalCode.Caption = "Zip Code"
            MemoEditLongAddessString.LinesCount = 3
        Else
            _isUsaAddressFormat = False
            colRegion.Caption = "Region"
            colPostalCode.Caption = "PostalCode"
            MemoEditLongAddessString.LinesCount = 4
        End If

        Dim typesTableCollection As TypesTableCollection = TypesTableCollection.Load("PhoneNumber")
        For Each typesTable As TypesTable In typesTableCollection
            ' Dictionary.Add throws on a repeated TypeId, including when this runs again without
            ' clearing _phoneTypesDict.
            _phoneTypesDict.Add(typesTable.TypeId, typesTable.TypeDescription)
        Next

        LUE_Phone2.DataSource = typesTableCollection

    End Sub

    Private Function ValidateForm() As Boolean
        Try
            ' Last name is checked first, so when both names are blank only the last-name message
            ' appears.
            If TxtLastName.Text.Trim.Length = 0 Then
                TxtLastName.Focus()
                DevExpress.XtraEditors.XtraMessageBox.Show(Me.LookAndFeel, "The last name is required for this person. Please Correct.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Return False
            End If

            If TxtFirstName.Text.Trim.Length = 0 Then
                TxtFirstName.Focus()
                DevExpress.XtraEditors.XtraMessageBox.Show(Me.LookAndFeel, "The first name is required for this person. Please correct", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Return False
            End If
            Return True
        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmPerson.ValidateForm", "Error", "Unexpected error validating form")
            ' Clearing DialogResult keeps the form open after an unexpected error.
            Me.DialogResult = DialogResult.None
            Return False
        End Try

    End Function

#End Region

End Class
End Namespace
