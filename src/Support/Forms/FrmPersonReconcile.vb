' Designer-generated half of a DevExpress XtraForm: it releases the designer's component container
' on disposal and declares the WithEvents controls the form uses. These include one grid control,
' three grid views whose names mark address, phone and person data, their columns, binding
' sources, lookup and check-box editors, labels and a picture box. The private fields keep
' person-related state that stays between the form's event handlers.
Imports TelmeTia.Support.Forms
Imports TelmeTia.Support.Collections
Namespace Support.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class FrmPersonReconcile
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer's container may be Nothing, so it is checked first. It is only disposed on
        ' an explicit Dispose call (disposing True), not from finalization, where managed objects
        ' must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is True, so the XtraForm always releases its
        ' own window handle and resources after the container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls through Handles clauses. Assigning a new
    ''' object to one of these fields moves those handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents GC_OriginalData As DevExpress.XtraGrid.GridControl
    Friend WithEvents PersonBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GV_OriginalAddress As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn25 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn26 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn27 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn28 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn29 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn30 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn31 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn32 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn33 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn34 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn35 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn36 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GV_OriginalPhone As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn37 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn38 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn39 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn40 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn41 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn42 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn43 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn44 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn45 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn46 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GV_OriginalPerson As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn47 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn48 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn49 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn50 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn51 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn52 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn53 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn54 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn55 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn62 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn56 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn57 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn58 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn59 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn60 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn61 As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' The three BindingSource fields carry data between the controls and their sources; their
    ''' DataSource values are not set in the lines here.
    ''' </summary>
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents TypesTableBindingSource As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' These RepositoryItemLookUpEdit entries are editor templates that grid columns use to edit
    ''' cells, not controls placed directly on the form.
    ''' </summary>
    Friend WithEvents LUE_Phone2 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents LUE_Phone As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Lbl_SearchResults As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ColConfidence As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' RepositoryItemCheckEdit gives grid cells a check-box editor; like the lookup items, it only
    ''' takes effect once a column is assigned to it.
    ''' </summary>
    Friend WithEvents ChkBoxThreeWay As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit

#Region " Private Members "
    ''' <summary>
    ''' Until assigned, the reference fields are Nothing and _schoolId is 0, so any code that reads
    ''' them must allow for those defaults.
    ''' </summary>
    Private _person As Person
    Private _personColl As PersonCollection
    Private _schoolId As Integer
    ''' <summary>
    ''' These address and phone collections are kept apart from _person's own data; each stays
    ''' Nothing until filled, so it must be checked before it is enumerated.
    ''' </summary>
    Private _deadAddressColl As PersonAddressCollection
    Private _deadPhoneColl As PersonPhoneNumberCollection
    ''' <summary>
    ''' _personReconciled is a second Person reference, separate from _person; the two may point to
    ''' the same object or to different ones.
    ''' </summary>
    Private _personReconciled As Person
#End Region
End Class
End Namespace
