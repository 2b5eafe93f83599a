' Lets the user decide whether a newly entered person duplicates someone already on file. The form
' first lists candidate matches; the user can go back, keep the new entry, or pick a match.
' Picking a match loads that person's full record and either closes at once, or switches to a
' second panel where the user ticks which addresses and phone numbers to keep. The two panels
' share the same location and swap visibility. The caller reads CloseType, and Person where it
' applies, after the form closes.
Imports TelmeTia.Support.Collections
Imports TelmeTia.Support.UI

Namespace Support.Forms
    Partial Friend NotInheritable Class FrmPersonReconcile
        Inherits DevExpress.XtraEditors.XtraForm

        ''' <summary>
        ''' Remains empty if the form is closed without using one of the buttons, so callers should
        ''' treat "" as its own outcome.
        ''' </summary>
        Private _closeType As String = ""
        Private _isUsaAddressFormat As Boolean = True

        Public Sub New(ByRef person As Person, ByRef personColl As PersonCollection, schoolID As Integer)
            InitializeComponent()
            _person = person
            _personColl = personColl
            _schoolId = schoolID
        End Sub

        Public Property Person() As Person
            Get
                Return _person
            End Get
            Set(ByVal value As Person)
                _person = value
            End Set
        End Property

        Public ReadOnly Property CloseType() As String
            Get
                Return Me._closeType
            End Get
        End Property

        Private Sub FrmPersonReconcile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            FormHelper.SetupFormHelp(Me, False)
            Call SetupGrids()
            Call SetupOptions()
            ' Both panels are placed at the origin so that toggling Visible swaps one for the
            ' other in the same space.
            Grp_Reconcile.Location = New Point(0, 0)
            Grp_SearchResults.Location = New Point(0, 0)
            Grp_SearchResults.Visible = True
            Grp_Reconcile.Visible = False

            PersonBindingSource.DataSource = _person

            Dim personWord As String = "people"
            If _personColl.Count = 1 Then personWord = "person"
            Lbl_SearchResults.Text = $"Found {_personColl.Count} {personWord} that may be a match to the person you just entered.{vbCrLf}If there is a match, highlight the person in the list below and click the Select button."

            ' Pumps pending messages so the label text paints before the grid is bound.
            Application.DoEvents()

            GridControlSearch.DataSource = _personColl

            ' With no candidates there is no row to focus, so focusing and highlighting are
            ' skipped.
            If GridView1.RowCount > 0 Then
                GridView1.Focus()
                GridView1.FocusedRowHandle = 0
                GridViewHelper.HighlightFocusedRow(GridView1)
            End If

            GC_OriginalData.DataSource = _person
            ' Expands the first master row so the original person's detail rows are visible.
            GV_OriginalPerson.SetMasterRowExpanded(0, True)
        End Sub

        Private Sub BtnSearchReturn_Click(sender As Object, e As EventArgs) Handles BtnSearchReturn.Click, BtnBack2.Click
            ' Going back from either panel discards any lists of removed addresses and phones from
            ' an earlier selection.
            _deadAddressColl = Nothing
            _deadPhoneColl = Nothing
            _closeType = "goback"
            Me.Close()
        End Sub

        Private Sub BtnSearchContinue_Click(sender As Object, e As EventArgs) Handles BtnSearchContinue.Click
            _closeType = "save"
            Me.Close()
        End Sub

        Private Sub BtnSearchSelect_Click(sender As Object, e As EventArgs) Handles BtnSearchSelect.Click
            Dim selectedRow As Person = CType(GridView1.GetRow(GridView1.FocusedRowHandle), Person)
            If selectedRow Is Nothing Then Exit Sub
            ' The full record is reloaded by id rather than using the grid row object.
            _personReconciled = Global.TelmeTia.Support.Person.Load(selectedRow.PersonId, True, True)
            If ReconcileDriver() Then
                Grp_Reconcile.Visible = True
                Grp_SearchResults.Visible = False
            Else
                ' When no reconciliation panel is needed, the loaded match replaces the entered
                ' person, so Person returns it to the caller.
                _person = _personReconciled
                _closeType = "noreconcile"
                Me.Close()
            End If
        End Sub

        Private Sub BtnSelect_Click(sender As Object, e As EventArgs) Handles BtnSelect.Click
            Dim addressColl As PersonAddressCollection = PersonAddressCollection.Load(-1)
            _deadAddressColl = PersonAddressCollection.Load(-1)
            Dim phoneColl As PersonPhoneNumberCollection = PersonPhoneNumberCollection.Load(-1)
            _deadPhoneColl = PersonPhoneNumberCollection.Load(-1)

            _personReconciled.BeginEdit()

            ' Relies on checklist item i matching Addresses(i) by position; unchecked entries go
            ' to the removal list.
            For i As Integer = 0 To CLB_Addresses.Items.Count - 1
                If CLB_Addresses.Items(i).CheckState = CheckState.Checked Then
                    addressColl.Add(_personReconciled.Addresses(i))
                Else
                    _deadAddressColl.Add(_personReconciled.Addresses(i))
                End If
            Next
            _personReconciled.Addresses = addressColl

            ' Uses the same positional pairing between checklist items and PhoneNumbers.
            For i As Integer = 0 To CLB_Telephone.Items.Count - 1
                If CLB_Telephone.Items(i).CheckState = CheckState.Checked Then
                    phoneColl.Add(_personReconciled.PhoneNumbers(i))
                Else
                    _deadPhoneColl.Add(_personReconciled.PhoneNumbers(i))

                End If
            Next
            _personReconciled.PhoneNumbers = phoneColl

            _personReconciled.EndEdit()

            Call SelectionComplete()

            _closeType = "reconciled"
            Me.Close()
        End Sub

    End Class
End Namespace
