Namespace Support.Forms
Partial Friend NotInheritable Class FrmPerson
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents TypesTableBindingSource As BindingSource
    Friend WithEvents PE_Photo As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents BtnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnContinue As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TxtLastName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents MemoComments As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents TxtMI As DevExpress.XtraEditors.TextEdit
    Friend WithEvents DE_DOB As DevExpress.XtraEditors.DateEdit
    Friend WithEvents TxtFirstName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBLAge As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PersonBindingSource As BindingSource
    Friend WithEvents BindingSource1 As BindingSource
    Friend WithEvents LUE_Phone2 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents DE_GridDOB As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents Lbl_PhotDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Grp_StartPage As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CBE_Gender As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnEscape As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRemovePhoto As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TextIdentificationNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents DE_Photo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GC_Address As DevExpress.XtraGrid.GridControl
    Friend WithEvents GV_Address As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colPrimaryKey As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAddressId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPersonId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAddress1 As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
