' A modal picker that lists a given set of persons in a grid so the user can choose one, with the
' choice read back through SelectedPerson after the form closes. Load binds the list and prepares
' the grids and lookup editors, and Shown then puts focus on the first row. Select stores the
' focused person and Cancel clears it, and both close the form. Double-clicking a data row opens a
' quick view of that person without closing the picker.
Imports System.ComponentModel
Imports TelmeTia.Support.UI
Imports TelmeTia.Support.Collections

Namespace Support.Forms
Public Class FrmPersonsDuplicates

    Private _personList As BindingList(Of Person)
    Private _phoneTypeList As List(Of TypesTable) = New List(Of TypesTable)
    Private _genderList As List(Of Gender) = New List(Of Gender)

    Public Property SelectedPerson As Person

    Sub New(personList As BindingList(Of Person))

        ' Stored before InitializeComponent so the Load handler can bind it.
        _personList = personList

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region " FRMPERSONS_xxxx "

    Private Sub FrmPersonsDuplicates_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Using New UI.HourglassHelper
                ' The grid is bound to the caller's own BindingList, so it shows that collection
                ' rather than a copy.
                GridControl1.DataSource = _personList

                Me.GeneralSetup()

            End Using

        Catch ex As Exception
            ' Any failure in binding or setup is reported here, and the form still opens.
            ExceptionForm.ShowDialog(Me, ex, "FrmPersonsDuplicates.Load", "Error", "")
        End Try

    End Sub

    Private Sub FrmPersonsDuplicates_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Focus Grid
        If GridView1.RowCount > 0 Then
            ' Focus is set only when rows exist, because an empty grid has no row to focus.
            GridView1.FocusedRowHandle = 0
        End If
        GridView1.Focus()

    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click

        ' A null result tells the caller that nothing was chosen.
        Me.SelectedPerson = Nothing
        Me.Close()

    End Sub

    Private Sub BtnSelect_Click(sender As Object, e As EventArgs) Handles BtnSelect.Click

        ' GetFocusedRow gives Nothing when no row is focused, so in that case SelectedPerson ends
        ' up null, just as it does after Cancel.
        Dim person As Person = CType(GridView1.GetFocusedRow, Person)

        If person Is Nothing Then
            SelectedPerson = Nothing
        Else
            SelectedPerson = person
        End If
        Me.Close()

    End Sub

    Private Sub GridControl1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles GridControl1.MouseDoubleClick

        ' Allow DoubleClick? 
        If GridView1.RowCount = 0 Then Return

        ' Hit Test
        Dim hi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = UI.GridViewHelper.GetGridHitInfo(sender, e)
        ' Double-clicks on headers or empty space are ignored.
        If hi.Column Is Nothing OrElse hi.InRow = False Then Return

        ' Edit 
        Dim selPerson As Person = CType(GridView1.GetFocusedRow, Person)
        ' Only persons with a positive id open the quick view, so a person with id 0 is skipped.
        If selPerson Is Nothing OrElse selPerson.PersonId <= 0 Then Return

        Using newPopup As FrmPersonQuickView = New Support.Forms.FrmPersonQuickView(selPerson)
            newPopup.ShowDialog()
        End Using

    End Sub

    Private Sub GeneralSetup()

        UI.GridViewHelper.SetupGridControl(GridControl1)

        GridView1.OptionsDetail.ShowDetailTabs = True
        GridView2.OptionsDetail.ShowDetailTabs = False
        GridView3.OptionsDetail.ShowDetailTabs = False

        ' Focus Cell Grid
        GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        GridView1.Appearance.FocusedRow.BackColor = SkinsHelper.HighlightedItem
        GridView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always

        ' Focus Cell Grid
        GridView2.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        GridView3.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus

        ' DropDown list 
        _genderList.Add(New Gender("Female", "F"))
        _genderList.Add(New Gender("Male", "M"))
        _genderList.Add(New Gender("Unknown", "U"))
        LUE_Gender.DataSource = _genderList

        ' Load Phone Types
        Dim phoneTypes As TypesTableCollection = TypesTableCollection.Load("PhoneNumber")
        For Each typeT As TypesTable In phoneTypes
            _phoneTypeList.Add(typeT)
        Next
        LUE_PhoneType.DataSource = _phoneTypeList

    End Sub

#End Region


End Class
End Namespace
