Namespace Support.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPersonsDuplicates
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colAddress1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddress2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCity = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRegion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPostalCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colisPrimaryPhysical = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colisMailing = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddressId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComment2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirty2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsInEdit2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsNew2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonId2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrimaryKey2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSortOrder = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView3 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPhoneNumberTId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_PhoneType = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colAreaCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPhone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComment3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPhoneId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirty3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsInEdit3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsNew3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonId3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrimaryKey3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSortOrder1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colFullNameFirstLast1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGender1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_Gender = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colDOB1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RIDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.colEmail1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColPossibleDuplicate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CE_SponsorPossibleDuplicate = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colFullNameLastFirst1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComment1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrimaryKey1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonId1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstName1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMiddleInit1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastName1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPhotoData1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPhotoImage1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPhotoDate1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIdentificationNumber1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colInitials1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAge1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colConfidence1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colKESCode1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirty1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsInEdit1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsNew1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PersonBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BtnSelect = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_PhoneType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RIDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RIDateEdit1.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_SponsorPossibleDuplicate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PersonBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colAddress1, Me.colAddress2, Me.colCity, Me.colRegion, Me.colPostalCode, Me.colisPrimaryPhysical, Me.colisMailing, Me.colAddressId, Me.colComment2, Me.colIsDirty2, Me.colIsInEdit2, Me.colIsNew2, Me.colPersonId2, Me.colPrimaryKey2, Me.colSortOrder})
        Me.GridView2.GridControl = Me.GridControl1
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView2.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView2.OptionsBehavior.ReadOnly = True
        Me.GridView2.OptionsView.ShowGroupPanel = False
        '
        'colAddress1
        '
        Me.colAddress1.Caption = " Line 1"
        Me.colAddress1.FieldName = "Address1"
        Me.colAddress1.Name = "colAddress1"
        Me.colAddress1.OptionsColumn.AllowEdit = False
        Me.colAddress1.OptionsColumn.AllowFocus = False
        Me.colAddress1.OptionsColumn.ReadOnly = True
        Me.colAddress1.Visible = True
        Me.colAddress1.VisibleIndex = 0
        '
        'colAddress2
        '
        Me.colAddress2.Caption = "Line 2"
        Me.colAddress2.FieldName = "Address2"
        Me.colAddress2.Name = "colAddress2"
        Me.colAddress2.OptionsColumn.AllowEdit = False
        Me.colAddress2.OptionsColumn.AllowFocus = False
        Me.colAddress2.OptionsColumn.ReadOnly = True
        Me.colAddress2.Visible = True
        Me.colAddress2.VisibleIndex = 1
        '
        'colCity
        '
        Me.colCity.Caption = "City"
        Me.colCity.FieldName = "City"
        Me.colCity.Name = "colCity"
        Me.colCity.OptionsColumn.AllowEdit = False
        Me.colCity.OptionsColumn.AllowFocus = False
        Me.colCity.OptionsColumn.ReadOnly = True
        Me.colCity.Visible = True
        Me.colCity.VisibleIndex = 2
        '
        'colRegion
        '
        Me.colRegion.Caption = "State"
        Me.colRegion.FieldName = "Region"
        Me.colRegion.Name = "colRegion"
        Me.colRegion.OptionsColumn.AllowEdit = False
        Me.colRegion.OptionsColumn.AllowFocus = False
        Me.colRegion.OptionsColumn.FixedWidth = True
        Me.colRegion.OptionsColumn.ReadOnly = True
        Me.colRegion.Visible = True
        Me.colRegion.VisibleIndex = 3
        '
        'colPostalCode
        '
        Me.colPostalCode.Caption = "Zip Code"
        Me.colPostalCode.FieldName = "PostalCode"
        Me.colPostalCode.Name = "colPostalCode"
        Me.colPostalCode.OptionsColumn.AllowEdit = False
        Me.colPostalCode.OptionsColumn.AllowFocus = False
        Me.colPostalCode.OptionsColumn.FixedWidth = True
        Me.colPostalCode.OptionsColumn.ReadOnly = True
        Me.colPostalCode.Visible = True
        Me.colPostalCode.VisibleIndex = 4
        '
        'colisPrimaryPhysical
        '
        Me.colisPrimaryPhysical.Caption = "Physical"
        Me.colisPrimaryPhysical.FieldName = "isPrimaryPhysical"
        Me.colisPrimaryPhysical.Name = "colisPrimaryPhysical"
        Me.colisPrimaryPhysical.OptionsColumn.AllowEdit = False
        Me.colisPrimaryPhysical.OptionsColumn.AllowFocus = False
        Me.colisPrimaryPhysical.OptionsColumn.FixedWidth = True
        Me.colisPrimaryPhysical.OptionsColumn.ReadOnly = True
        '
        'colisMailing
        '
        Me.colisMailing.Caption = "Mailing"
        Me.colisMailing.FieldName = "isMailing"
        Me.colisMailing.Name = "colisMailing"
        Me.colisMailing.OptionsColumn.AllowEdit = False
        Me.colisMailing.OptionsColumn.AllowFocus = False
        Me.colisMailing.OptionsColumn.FixedWidth = True
        Me.colisMailing.OptionsColumn.ReadOnly = True
        '
        'colAddressId
        '
        Me.colAddressId.FieldName = "AddressId"
        Me.colAddressId.Name = "colAddressId"
        '
        'colComment2
        '
        Me.colComment2.FieldName = "Comment"
        Me.colComment2.Name = "colComment2"
        '
        'colIsDirty2
        '
        Me.colIsDirty2.FieldName = "IsDirty"
        Me.colIsDirty2.Name = "colIsDirty2"
        '
        'colIsInEdit2
        '
        Me.colIsInEdit2.FieldName = "IsInEdit"
        Me.colIsInEdit2.Name = "colIsInEdit2"
        '
        'colIsNew2
        '
        Me.colIsNew2.FieldName = "IsNew"
        Me.colIsNew2.Name = "colIsNew2"
        '
        'colPersonId2
        '
        Me.colPersonId2.FieldName = "PersonId"
        Me.colPersonId2.Name = "colPersonId2"
        '
        'colPrimaryKey2
        '
        Me.colPrimaryKey2.FieldName = "PrimaryKey"
        Me.colPrimaryKey2.Name = "colPrimaryKey2"
        '
        'colSortOrder
        '
        Me.colSortOrder.FieldName = "SortOrder"
        Me.colSortOrder.Name = "colSortOrder"
        '
        'GridControl1
        '
        GridLevelNode1.LevelTemplate = Me.GridView2
        GridLevelNode1.RelationName = "Addresses"
        GridLevelNode2.LevelTemplate = Me.GridView3
        GridLevelNode2.RelationName = "PhoneNumbers"
        Me.GridControl1.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1, GridLevelNode2})
        Me.GridControl1.Location = New System.Drawing.Point(12, 12)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.LUE_Gender, Me.LUE_PhoneType, Me.RIDateEdit1, Me.CE_SponsorPossibleDuplicate})
        Me.GridControl1.Size = New System.Drawing.Size(601, 411)
        Me.GridControl1.TabIndex = 5
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView3, Me.GridView1, Me.GridView2})
        '
        'GridView3
        '
        Me.GridView3.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPhoneNumberTId, Me.colAreaCode, Me.colPhone, Me.colComment3, Me.colPhoneId, Me.colIsDirty3, Me.colIsInEdit3, Me.colIsNew3, Me.colPersonId3, Me.colPrimaryKey3, Me.colSortOrder1})
        Me.GridView3.GridControl = Me.GridControl1
        Me.GridView3.Name = "GridView3"
        Me.GridView3.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView3.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView3.OptionsBehavior.Editable = False
        Me.GridView3.OptionsBehavior.ReadOnly = True
        Me.GridView3.OptionsView.ShowGroupPanel = False
        '
        'colPhoneNumberTId
        '
        Me.colPhoneNumberTId.Caption = "Type"
        Me.colPhoneNumberTId.ColumnEdit = Me.LUE_PhoneType
        Me.colPhoneNumberTId.FieldName = "PhoneNumberTId"
        Me.colPhoneNumberTId.Name = "colPhoneNumberTId"
        Me.colPhoneNumberTId.Visible = True
        Me.colPhoneNumberTId.VisibleIndex = 0
        '
        'LUE_PhoneType
        '
        Me.LUE_PhoneType.AutoHeight = False
        Me.LUE_PhoneType.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, False, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, "", Nothing, Nothing, True)})
        Me.LUE_PhoneType.DisplayMember = "TypeDescription"
        Me.LUE_PhoneType.Name = "LUE_PhoneType"
        Me.LUE_PhoneType.ValueMember = "TypeId"
        '
        'colAreaCode
        '
        Me.colAreaCode.Caption = "Area Code"
        Me.colAreaCode.FieldName = "AreaCode"
        Me.colAreaCode.Name = "colAreaCode"
        Me.colAreaCode.Visible = True
        Me.colAreaCode.VisibleIndex = 1
        '
        'colPhone
        '
        Me.colPhone.Caption = "Phone"
        Me.colPhone.FieldName = "Phone"
        Me.colPhone.Name = "colPhone"
        Me.colPhone.Visible = True
        Me.colPhone.VisibleIndex = 2
        '
        'colComment3
        '
        Me.colComment3.Caption = "Comment"
        Me.colComment3.FieldName = "Comment"
        Me.colComment3.Name = "colComment3"
        Me.colComment3.Visible = True
        Me.colComment3.VisibleIndex = 3
        '
        'colPhoneId
        '
        Me.colPhoneId.FieldName = "PhoneId"
        Me.colPhoneId.Name = "colPhoneId"
        '
        'colIsDirty3
        '
        Me.colIsDirty3.FieldName = "IsDirty"
        Me.colIsDirty3.Name = "colIsDirty3"
        '
        'colIsInEdit3
        '
        Me.colIsInEdit3.FieldName = "IsInEdit"
        Me.colIsInEdit3.Name = "colIsInEdit3"
        '
        'colIsNew3
        '
        Me.colIsNew3.FieldName = "IsNew"
        Me.colIsNew3.Name = "colIsNew3"
        '
        'colPersonId3
        '
        Me.colPersonId3.FieldName = "PersonId"
        Me.colPersonId3.Name = "colPersonId3"
        '
        'colPrimaryKey3
        '
        Me.colPrimaryKey3.FieldName = "PrimaryKey"
        Me.colPrimaryKey3.Name = "colPrimaryKey3"
        '
        'colSortOrder1
        '
        Me.colSortOrder1.FieldName = "SortOrder"
        Me.colSortOrder1.Name = "colSortOrder1"
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colFullNameFirstLast1, Me.colGender1, Me.colDOB1, Me.colIdentificationNumber1, Me.colEmail1, Me.ColPossibleDuplicate, Me.colFullNameLastFirst1, Me.colComment1, Me.colPrimaryKey1, Me.colPersonId1, Me.colFirstName1, Me.colMiddleInit1, Me.colLastName1, Me.colPhotoData1, Me.colPhotoImage1, Me.colPhotoDate1, Me.colInitials1, Me.colAge1, Me.colConfidence1, Me.colKESCode1, Me.colIsDirty1, Me.colIsInEdit1, Me.colIsNew1})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsDetail.AllowExpandEmptyDetails = True
        Me.GridView1.OptionsFilter.AllowFilterEditor = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colFullNameFirstLast1
        '
        Me.colFullNameFirstLast1.Caption = "Name"
        Me.colFullNameFirstLast1.FieldName = "FullNameFirstLast"
        Me.colFullNameFirstLast1.Name = "colFullNameFirstLast1"
        Me.colFullNameFirstLast1.OptionsColumn.AllowEdit = False
        Me.colFullNameFirstLast1.OptionsColumn.AllowFocus = False
        Me.colFullNameFirstLast1.OptionsColumn.AllowSize = False
        Me.colFullNameFirstLast1.OptionsColumn.ReadOnly = True
        Me.colFullNameFirstLast1.Visible = True
        Me.colFullNameFirstLast1.VisibleIndex = 0
        Me.colFullNameFirstLast1.Width = 194
        '
        'colGender1
        '
        Me.colGender1.Caption = "Gender"
        Me.colGender1.ColumnEdit = Me.LUE_Gender
        Me.colGender1.FieldName = "Gender"
        Me.colGender1.Name = "colGender1"
        Me.colGender1.OptionsColumn.AllowEdit = False
        Me.colGender1.OptionsColumn.AllowFocus = False
        Me.colGender1.OptionsColumn.AllowSize = False
        Me.colGender1.OptionsColumn.FixedWidth = True
        Me.colGender1.OptionsColumn.ReadOnly = True
        Me.colGender1.Visible = True
        Me.colGender1.VisibleIndex = 1
        '
        'LUE_Gender
        '
        Me.LUE_Gender.AutoHeight = False
        Me.LUE_Gender.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, False, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject2, "", Nothing, Nothing, True)})
        Me.LUE_Gender.DisplayMember = "sex"
        Me.LUE_Gender.Name = "LUE_Gender"
        Me.LUE_Gender.ValueMember = "key"
        '
        'colDOB1
        '
        Me.colDOB1.Caption = "DOB"
        Me.colDOB1.ColumnEdit = Me.RIDateEdit1
        Me.colDOB1.FieldName = "DOB"
        Me.colDOB1.Name = "colDOB1"
        Me.colDOB1.OptionsColumn.AllowEdit = False
        Me.colDOB1.OptionsColumn.AllowFocus = False
        Me.colDOB1.OptionsColumn.AllowSize = False
        Me.colDOB1.OptionsColumn.FixedWidth = True
        Me.colDOB1.OptionsColumn.ReadOnly = True
        Me.colDOB1.Visible = True
        Me.colDOB1.VisibleIndex = 2
        Me.colDOB1.Width = 69
        '
        'RIDateEdit1
        '
        Me.RIDateEdit1.AutoHeight = False
        Me.RIDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RIDateEdit1.Name = "RIDateEdit1"
        Me.RIDateEdit1.NullDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.RIDateEdit1.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'colEmail1
        '
        Me.colEmail1.Caption = "Email"
        Me.colEmail1.FieldName = "Email"
        Me.colEmail1.Name = "colEmail1"
        Me.colEmail1.OptionsColumn.AllowEdit = False
        Me.colEmail1.OptionsColumn.AllowFocus = False
        Me.colEmail1.OptionsColumn.AllowSize = False
        Me.colEmail1.OptionsColumn.FixedWidth = True
        Me.colEmail1.OptionsColumn.ReadOnly = True
        Me.colEmail1.Visible = True
        Me.colEmail1.VisibleIndex = 4
        Me.colEmail1.Width = 150
        '
        'ColPossibleDuplicate
        '
        Me.ColPossibleDuplicate.ColumnEdit = Me.CE_SponsorPossibleDuplicate
        Me.ColPossibleDuplicate.FieldName = "PossibleDuplicate"
        Me.ColPossibleDuplicate.Name = "ColPossibleDuplicate"
        Me.ColPossibleDuplicate.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ColPossibleDuplicate.OptionsColumn.FixedWidth = True
        Me.ColPossibleDuplicate.OptionsColumn.ReadOnly = True
        Me.ColPossibleDuplicate.OptionsColumn.ShowCaption = False
        Me.ColPossibleDuplicate.OptionsFilter.AllowFilter = False
        Me.ColPossibleDuplicate.Width = 40
        '
        'CE_SponsorPossibleDuplicate
        '
        Me.CE_SponsorPossibleDuplicate.AutoHeight = False
        Me.CE_SponsorPossibleDuplicate.Caption = ""
        Me.CE_SponsorPossibleDuplicate.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.CE_SponsorPossibleDuplicate.Name = "CE_SponsorPossibleDuplicate"
        Me.CE_SponsorPossibleDuplicate.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_SponsorPossibleDuplicate.PictureChecked = Global.TelmeTia.My.Resources.Resources.AlertOrWarning1_16
        '
        'colFullNameLastFirst1
        '
        Me.colFullNameLastFirst1.FieldName = "FullNameLastFirst"
        Me.colFullNameLastFirst1.Name = "colFullNameLastFirst1"
        Me.colFullNameLastFirst1.OptionsColumn.ReadOnly = True
        '
        'colComment1
        '
        Me.colComment1.FieldName = "Comment"
        Me.colComment1.Name = "colComment1"
        '
        'colPrimaryKey1
        '
        Me.colPrimaryKey1.FieldName = "PrimaryKey"
        Me.colPrimaryKey1.Name = "colPrimaryKey1"
        '
        'colPersonId1
        '
        Me.colPersonId1.FieldName = "PersonId"
        Me.colPersonId1.Name = "colPersonId1"
        '
        'colFirstName1
        '
        Me.colFirstName1.FieldName = "FirstName"
        Me.colFirstName1.Name = "colFirstName1"
        '
        'colMiddleInit1
        '
        Me.colMiddleInit1.FieldName = "MiddleInit"
        Me.colMiddleInit1.Name = "colMiddleInit1"
        '
        'colLastName1
        '
        Me.colLastName1.FieldName = "LastName"
        Me.colLastName1.Name = "colLastName1"
        '
        'colPhotoData1
        '
        Me.colPhotoData1.FieldName = "PhotoData"
        Me.colPhotoData1.Name = "colPhotoData1"
        '
        'colPhotoImage1
        '
        Me.colPhotoImage1.FieldName = "PhotoImage"
        Me.colPhotoImage1.Name = "colPhotoImage1"
        Me.colPhotoImage1.OptionsColumn.ReadOnly = True
        '
        'colPhotoDate1
        '
        Me.colPhotoDate1.FieldName = "PhotoDate"
        Me.colPhotoDate1.Name = "colPhotoDate1"
        '
        'colIdentificationNumber1
        '
        Me.colIdentificationNumber1.Caption = "ID Number"
        Me.colIdentificationNumber1.FieldName = "IdentificationNumber"
        Me.colIdentificationNumber1.Name = "colIdentificationNumber1"
        Me.colIdentificationNumber1.OptionsColumn.AllowFocus = False
        Me.colIdentificationNumber1.OptionsColumn.ReadOnly = True
        Me.colIdentificationNumber1.OptionsFilter.AllowFilter = False
        Me.colIdentificationNumber1.Visible = True
        Me.colIdentificationNumber1.VisibleIndex = 3
        Me.colIdentificationNumber1.Width = 92
        '
        'colInitials1
        '
        Me.colInitials1.FieldName = "Initials"
        Me.colInitials1.Name = "colInitials1"
        Me.colInitials1.OptionsColumn.ReadOnly = True
        '
        'colAge1
        '
        Me.colAge1.FieldName = "Age"
        Me.colAge1.Name = "colAge1"
        Me.colAge1.OptionsColumn.ReadOnly = True
        '
        'colConfidence1
        '
        Me.colConfidence1.FieldName = "Confidence"
        Me.colConfidence1.Name = "colConfidence1"
        '
        'colKESCode1
        '
        Me.colKESCode1.FieldName = "KESCode"
        Me.colKESCode1.Name = "colKESCode1"
        '
        'colIsDirty1
        '
        Me.colIsDirty1.FieldName = "IsDirty"
        Me.colIsDirty1.Name = "colIsDirty1"
        Me.colIsDirty1.OptionsColumn.ReadOnly = True
        '
        'colIsInEdit1
        '
        Me.colIsInEdit1.FieldName = "IsInEdit"
        Me.colIsInEdit1.Name = "colIsInEdit1"
        Me.colIsInEdit1.OptionsColumn.ReadOnly = True
        '
        'colIsNew1
        '
        Me.colIsNew1.FieldName = "IsNew"
        Me.colIsNew1.Name = "colIsNew1"
        Me.colIsNew1.OptionsColumn.ReadOnly = True
        '
        'PersonBindingSource
        '
        Me.PersonBindingSource.DataSource = GetType(Person)
        '
        'BtnSelect
        '
        Me.BtnSelect.Image = Global.TelmeTia.My.Resources.Resources.TaskDone_24
        Me.BtnSelect.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnSelect.Location = New System.Drawing.Point(491, 429)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.Size = New System.Drawing.Size(58, 62)
        Me.BtnSelect.TabIndex = 1
        Me.BtnSelect.Text = "Select"
        '
        'BtnCancel
        '
        Me.BtnCancel.CausesValidation = False
        Me.BtnCancel.Image = Global.TelmeTia.My.Resources.Resources.CancelForm_24
        Me.BtnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnCancel.Location = New System.Drawing.Point(555, 429)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(58, 62)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "Cancel"
        '
        'FrmPersonsDuplicates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(625, 503)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnSelect)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPersonsDuplicates"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Possible Duplicate Persons"
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_PhoneType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RIDateEdit1.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RIDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_SponsorPossibleDuplicate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PersonBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnSelect As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PersonBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colAddress1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAddress2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCity As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRegion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPostalCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colisPrimaryPhysical As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colisMailing As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAddressId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComment2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsDirty2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsInEdit2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsNew2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPersonId2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrimaryKey2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSortOrder As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colPhoneNumberTId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LUE_PhoneType As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colAreaCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPhone As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComment3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPhoneId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsDirty3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsInEdit3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsNew3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPersonId3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrimaryKey3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSortOrder1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colFullNameFirstLast1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGender1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LUE_Gender As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colDOB1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RIDateEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents colEmail1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColPossibleDuplicate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CE_SponsorPossibleDuplicate As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents colFullNameLastFirst1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComment1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrimaryKey1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPersonId1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstName1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMiddleInit1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastName1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPhotoData1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPhotoImage1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPhotoDate1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIdentificationNumber1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colInitials1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAge1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colConfidence1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colKESCode1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsDirty1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsInEdit1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsNew1 As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
