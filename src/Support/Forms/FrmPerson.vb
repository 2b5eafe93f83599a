' Declares the designer half of a DevExpress XtraForm for editing a person. It holds grid columns
' and in-place repository editors for an address list and a phone list, with up, down, new and
' remove buttons for each list, plus a radio group, text boxes and a few private state fields.
' Dispose frees the designer's components container before passing control to the base form's
' cleanup.
Imports System.ComponentModel
Imports TelmeTia.Support.Collections
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid

Namespace Support.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class FrmPerson
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components may still be Nothing here, so it is checked first; when disposing is False,
        ' as during finalization, managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases so the form's own window handle and child controls are
        ' still released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these columns and editors. Repository items act as
    ''' in-place cell editors assigned to grid columns rather than as standalone controls.
    ''' </summary>
    Friend WithEvents TXTEditAddress1 As Repository.RepositoryItemTextEdit
    Friend WithEvents colAddress2 As GridColumn
    Friend WithEvents TxtEditAddress2 As Repository.RepositoryItemTextEdit
    Friend WithEvents colCity As GridColumn
    Friend WithEvents TxtEditCiy As Repository.RepositoryItemTextEdit
    Friend WithEvents colRegion As GridColumn
    Friend WithEvents TxtEditRegion As Repository.RepositoryItemTextEdit
    Friend WithEvents colPostalCode As GridColumn
    Friend WithEvents TxtEditPostalCode As Repository.RepositoryItemTextEdit
    Friend WithEvents colisMailing As GridColumn
    Friend WithEvents ChkEditMailing As Repository.RepositoryItemCheckEdit
    Friend WithEvents colisPrimaryPhysical As GridColumn
    Friend WithEvents ChkEditPhyical As Repository.RepositoryItemCheckEdit
    Friend WithEvents colComment As GridColumn
    Friend WithEvents TxtEditComment As Repository.RepositoryItemTextEdit
    Friend WithEvents colIsDirty As GridColumn
    Friend WithEvents colIsInEdit As GridColumn
    Friend WithEvents colIsNew As GridColumn
    Friend WithEvents ColSortOrder As GridColumn
    Friend WithEvents AddressCol As GridColumn
    Friend WithEvents MemoEditLongAddessString As Repository.RepositoryItemMemoEdit
    Friend WithEvents ColAddressInfo As GridColumn
    Friend WithEvents MemoEditGeneralInfo As Repository.RepositoryItemMemoEdit
    ''' <summary>
    ''' GC_Phone is the phone grid control and GV_Phone its GridView; the numbered column names
    ''' below avoid clashing with the same-named address fields above, since two fields can't share
    ''' a name.
    ''' </summary>
    Friend WithEvents GC_Phone As GridControl
    Friend WithEvents GV_Phone As GridView
    Friend WithEvents colPrimaryKey1 As GridColumn
    Friend WithEvents colPhoneId As GridColumn
    Friend WithEvents colPersonId1 As GridColumn
    Friend WithEvents colPhoneNumberTId As GridColumn
    Friend WithEvents colAreaCode As GridColumn
    Friend WithEvents colPhone As GridColumn
    Friend WithEvents colComment1 As GridColumn
    Friend WithEvents colIsDirty1 As GridColumn
    Friend WithEvents colIsInEdit1 As GridColumn
    Friend WithEvents colIsNew1 As GridColumn
    Friend WithEvents ColSortOrder2 As GridColumn
    Friend WithEvents ColTelephone As GridColumn
    Friend WithEvents ColTelephoneInfo As GridColumn
    Friend WithEvents RG_Gender As RadioGroup
    Friend WithEvents TxtEditAreaCode As Repository.RepositoryItemTextEdit
    Friend WithEvents TxtEditPhone As Repository.RepositoryItemTextEdit
    Friend WithEvents TxtEditPhoneComment As Repository.RepositoryItemTextEdit
    Friend WithEvents MemoEditLongPhoneNumber As Repository.RepositoryItemMemoEdit
    Friend WithEvents MemoPhoneInfo As Repository.RepositoryItemMemoEdit
    Friend WithEvents BtnAddressRemove As SimpleButton
    Friend WithEvents BtnAddressNew As SimpleButton
    Friend WithEvents BtnAddressUp As SimpleButton
    Friend WithEvents BtnAddressDown As SimpleButton
    Friend WithEvents BtnPhoneUp As SimpleButton
    Friend WithEvents BtnPhoneDown As SimpleButton
    Friend WithEvents BtnPhoneRemove As SimpleButton
    Friend WithEvents BtnPhoneNew As SimpleButton
    Friend WithEvents GroupControl1 As GroupControl
    Friend WithEvents GroupControl2 As GroupControl
    Friend WithEvents TxtSSN As TextEdit
    Friend WithEvents LblSSN As LabelControl
    Friend WithEvents TxtKESDElete As TextEdit
    Friend WithEvents LblKESDelete As LabelControl

    ''' <summary>
    ''' These are plain Private fields, so no Handles clause can attach to them, even though _btnKey
    ''' holds a SimpleButton.
    ''' </summary>
    Private _person As Person
    Private _school As School
    Private _personColl As PersonCollection
    Private _btnKey As SimpleButton
    ''' <summary>
    ''' _ctrlPressed starts as False, the Boolean default, until some code assigns it.
    ''' </summary>
    Private _ctrlPressed As Boolean

    ''' <summary>
    ''' As a Const, this string of punctuation characters is fixed at compile time and embedded
    ''' wherever it is used.
    ''' </summary>
    Private Const EMAIL_SYMBOLS As String = ".@!#$%*/?|^{}`~&'+-=_"

End Class
End Namespace
