Namespace Support.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPersonSearch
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
        Me.GridView3 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPrimaryKey1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddressId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonId1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddress1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddress2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCity = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRegion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPostalCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colisMailing = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colisPrimaryPhysical = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComment1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirty1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsInEdit1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsNew1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.PersonBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView4 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPrimaryKey2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPhoneId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonId2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPhoneNumberTId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_PhoneTypes = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.TypesTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.colPhone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComment2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirty2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsInEdit2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsNew2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAreaCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colFullName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrimaryKey = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsChild = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CkhIsChild = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colFirstName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMiddleInit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDOB = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.DE_GridDate = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.colGender = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIdentificationNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPhotoData = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComment = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsInEdit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsNew = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BtnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnClear = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnFind = New DevExpress.XtraEditors.SimpleButton()
        Me.TxtIdentificationNumber = New DevExpress.XtraEditors.TextEdit()
        Me.Cbx_Identification = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Cbx_FName = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Cbx_LName = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TxtLName = New DevExpress.XtraEditors.TextEdit()
        Me.TxtFName = New DevExpress.XtraEditors.TextEdit()
        Me.TxtPhone = New DevExpress.XtraEditors.TextEdit()
        Me.TxtAreaCode = New DevExpress.XtraEditors.TextEdit()
        Me.TxtPostalCode = New DevExpress.XtraEditors.TextEdit()
        Me.TxtCity = New DevExpress.XtraEditors.TextEdit()
        Me.TxtAddress = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.LblZip = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.BtnNewPerson = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnSelect = New DevExpress.XtraEditors.SimpleButton()
        Me.LblSearchResults = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LblChildMaxAge = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Cbx_Category = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PersonBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_PhoneTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TypesTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkhIsChild, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DE_GridDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DE_GridDate.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtIdentificationNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Cbx_Identification.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Cbx_FName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Cbx_LName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtFName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtAreaCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPostalCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.Cbx_Category.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridView3
        '
        Me.GridView3.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPrimaryKey1, Me.colAddressId, Me.colPersonId1, Me.colAddress1, Me.colAddress2, Me.colCity, Me.colRegion, Me.colPostalCode, Me.colisMailing, Me.colisPrimaryPhysical, Me.colComment1, Me.colIsDirty1, Me.colIsInEdit1, Me.colIsNew1})
        Me.GridView3.GridControl = Me.GridControl1
        Me.GridView3.Name = "GridView3"
        Me.GridView3.OptionsCustomization.AllowColumnMoving = False
        Me.GridView3.OptionsCustomization.AllowGroup = False
        Me.GridView3.OptionsMenu.EnableColumnMenu = False
        Me.GridView3.OptionsMenu.EnableFooterMenu = False
        Me.GridView3.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView3.OptionsNavigation.UseTabKey = False
        Me.GridView3.OptionsView.ShowGroupPanel = False
        Me.GridView3.ViewCaption = "Address"
        '
        'colPrimaryKey1
        '
        Me.colPrimaryKey1.Caption = "PrimaryKey"
        Me.colPrimaryKey1.FieldName = "PrimaryKey"
        Me.colPrimaryKey1.Name = "colPrimaryKey1"
        Me.colPrimaryKey1.OptionsColumn.AllowEdit = False
        Me.colPrimaryKey1.OptionsColumn.AllowFocus = False
        Me.colPrimaryKey1.OptionsColumn.ReadOnly = True
        '
        'colAddressId
        '
        Me.colAddressId.Caption = "AddressId"
        Me.colAddressId.FieldName = "AddressId"
        Me.colAddressId.Name = "colAddressId"
        Me.colAddressId.OptionsColumn.AllowEdit = False
        Me.colAddressId.OptionsColumn.AllowFocus = False
        Me.colAddressId.OptionsColumn.ReadOnly = True
        '
        'colPersonId1
        '
        Me.colPersonId1.Caption = "PersonId"
        Me.colPersonId1.FieldName = "PersonId"
        Me.colPersonId1.Name = "colPersonId1"
        Me.colPersonId1.OptionsColumn.AllowEdit = False
        Me.colPersonId1.OptionsColumn.AllowFocus = False
        Me.colPersonId1.OptionsColumn.ReadOnly = True
        '
        'colAddress1
        '
        Me.colAddress1.Caption = "Address Line 1"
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
        Me.colAddress2.Caption = "Address Line 2"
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
        Me.colRegion.OptionsColumn.ReadOnly = True
        Me.colRegion.Visible = True
        Me.colRegion.VisibleIndex = 3
        '
        'colPostalCode
        '
        Me.colPostalCode.Caption = "Zip"
        Me.colPostalCode.FieldName = "PostalCode"
        Me.colPostalCode.Name = "colPostalCode"
        Me.colPostalCode.OptionsColumn.AllowEdit = False
        Me.colPostalCode.OptionsColumn.AllowFocus = False
        Me.colPostalCode.OptionsColumn.ReadOnly = True
        Me.colPostalCode.Visible = True
        Me.colPostalCode.VisibleIndex = 4
        '
        'colisMailing
        '
        Me.colisMailing.Caption = "isMailing"
        Me.colisMailing.FieldName = "isMailing"
        Me.colisMailing.Name = "colisMailing"
        Me.colisMailing.OptionsColumn.AllowEdit = False
        Me.colisMailing.OptionsColumn.AllowFocus = False
        Me.colisMailing.OptionsColumn.ReadOnly = True
        '
        'colisPrimaryPhysical
        '
        Me.colisPrimaryPhysical.Caption = "isPrimaryPhysical"
        Me.colisPrimaryPhysical.FieldName = "isPrimaryPhysical"
        Me.colisPrimaryPhysical.Name = "colisPrimaryPhysical"
        Me.colisPrimaryPhysical.OptionsColumn.AllowEdit = False
        Me.colisPrimaryPhysical.OptionsColumn.AllowFocus = False
        Me.colisPrimaryPhysical.OptionsColumn.ReadOnly = True
        '
        'colComment1
        '
        Me.colComment1.Caption = "Comment"
        Me.colComment1.FieldName = "Comment"
        Me.colComment1.Name = "colComment1"
        Me.colComment1.OptionsColumn.AllowEdit = False
        Me.colComment1.OptionsColumn.AllowFocus = False
        Me.colComment1.OptionsColumn.ReadOnly = True
        '
        'colIsDirty1
        '
        Me.colIsDirty1.Caption = "IsDirty"
        Me.colIsDirty1.FieldName = "IsDirty"
        Me.colIsDirty1.Name = "colIsDirty1"
        Me.colIsDirty1.OptionsColumn.AllowEdit = False
        Me.colIsDirty1.OptionsColumn.AllowFocus = False
        Me.colIsDirty1.OptionsColumn.ReadOnly = True
        '
        'colIsInEdit1
        '
        Me.colIsInEdit1.Caption = "IsInEdit"
        Me.colIsInEdit1.FieldName = "IsInEdit"
        Me.colIsInEdit1.Name = "colIsInEdit1"
        Me.colIsInEdit1.OptionsColumn.AllowEdit = False
        Me.colIsInEdit1.OptionsColumn.AllowFocus = False
        Me.colIsInEdit1.OptionsColumn.ReadOnly = True
        '
        'colIsNew1
        '
        Me.colIsNew1.Caption = "IsNew"
        Me.colIsNew1.FieldName = "IsNew"
        Me.colIsNew1.Name = "colIsNew1"
        Me.colIsNew1.OptionsColumn.AllowEdit = False
        Me.colIsNew1.OptionsColumn.AllowFocus = False
        Me.colIsNew1.OptionsColumn.ReadOnly = True
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.PersonBindingSource
        Me.GridControl1.EmbeddedNavigator.Padding = New System.Windows.Forms.Padding(3)
        GridLevelNode1.LevelTemplate = Me.GridView3
        GridLevelNode1.RelationName = "Addresses"
        GridLevelNode2.LevelTemplate = Me.GridView4
        GridLevelNode2.RelationName = "PhoneNumbers"
        Me.GridControl1.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1, GridLevelNode2})
        Me.GridControl1.Location = New System.Drawing.Point(12, 196)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Padding = New System.Windows.Forms.Padding(3)
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.DE_GridDate})
        Me.GridControl1.Size = New System.Drawing.Size(598, 325)
        Me.GridControl1.TabIndex = 3
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView4, Me.GridView1, Me.GridView3})
        '
        'PersonBindingSource
        '
        Me.PersonBindingSource.DataSource = GetType(Person)
        '
        'GridView4
        '
        Me.GridView4.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPrimaryKey2, Me.colPhoneId, Me.colPersonId2, Me.colPhoneNumberTId, Me.colPhone, Me.colComment2, Me.colIsDirty2, Me.colIsInEdit2, Me.colIsNew2, Me.colAreaCode})
        Me.GridView4.GridControl = Me.GridControl1
        Me.GridView4.Name = "GridView4"
        Me.GridView4.OptionsCustomization.AllowColumnMoving = False
        Me.GridView4.OptionsCustomization.AllowGroup = False
        Me.GridView4.OptionsMenu.EnableColumnMenu = False
        Me.GridView4.OptionsMenu.EnableFooterMenu = False
        Me.GridView4.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView4.OptionsNavigation.UseTabKey = False
        Me.GridView4.OptionsView.ShowGroupPanel = False
        Me.GridView4.ViewCaption = "Phone Number"
        '
        'colPrimaryKey2
        '
        Me.colPrimaryKey2.Caption = "PrimaryKey"
        Me.colPrimaryKey2.FieldName = "PrimaryKey"
        Me.colPrimaryKey2.Name = "colPrimaryKey2"
        Me.colPrimaryKey2.OptionsColumn.AllowEdit = False
        Me.colPrimaryKey2.OptionsColumn.AllowFocus = False
        Me.colPrimaryKey2.OptionsColumn.ReadOnly = True
        '
        'colPhoneId
        '
        Me.colPhoneId.Caption = "PhoneId"
        Me.colPhoneId.FieldName = "PhoneId"
        Me.colPhoneId.Name = "colPhoneId"
        Me.colPhoneId.OptionsColumn.AllowEdit = False
        Me.colPhoneId.OptionsColumn.AllowFocus = False
        Me.colPhoneId.OptionsColumn.ReadOnly = True
        '
        'colPersonId2
        '
        Me.colPersonId2.Caption = "PersonId"
        Me.colPersonId2.FieldName = "PersonId"
        Me.colPersonId2.Name = "colPersonId2"
        Me.colPersonId2.OptionsColumn.AllowEdit = False
        Me.colPersonId2.OptionsColumn.AllowFocus = False
        Me.colPersonId2.OptionsColumn.ReadOnly = True
        '
        'colPhoneNumberTId
        '
        Me.colPhoneNumberTId.Caption = "Telephone Class"
        Me.colPhoneNumberTId.ColumnEdit = Me.LUE_PhoneTypes
        Me.colPhoneNumberTId.FieldName = "PhoneNumberTId"
        Me.colPhoneNumberTId.Name = "colPhoneNumberTId"
        Me.colPhoneNumberTId.OptionsColumn.AllowEdit = False
        Me.colPhoneNumberTId.OptionsColumn.AllowFocus = False
        Me.colPhoneNumberTId.OptionsColumn.ReadOnly = True
        Me.colPhoneNumberTId.Visible = True
        Me.colPhoneNumberTId.VisibleIndex = 0
        '
        'LUE_PhoneTypes
        '
        Me.LUE_PhoneTypes.AllowFocused = False
        Me.LUE_PhoneTypes.AutoHeight = False
        Me.LUE_PhoneTypes.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, "", Nothing, Nothing, False)})
        Me.LUE_PhoneTypes.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("TypeDescription", "TypeDescription", 83, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near)})
        Me.LUE_PhoneTypes.DataSource = Me.TypesTableBindingSource
        Me.LUE_PhoneTypes.DisplayMember = "TypeDescription"
        Me.LUE_PhoneTypes.Name = "LUE_PhoneTypes"
        Me.LUE_PhoneTypes.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
        Me.LUE_PhoneTypes.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.LUE_PhoneTypes.ThrowExceptionOnInvalidLookUpEditValueType = True
        Me.LUE_PhoneTypes.UseParentBackground = True
        Me.LUE_PhoneTypes.ValueMember = "TypeId"
        '
        'TypesTableBindingSource
        '
        Me.TypesTableBindingSource.DataSource = GetType(TypesTable)
        '
        'colPhone
        '
        Me.colPhone.Caption = "Telephone Number"
        Me.colPhone.FieldName = "Phone"
        Me.colPhone.Name = "colPhone"
        Me.colPhone.OptionsColumn.AllowEdit = False
        Me.colPhone.OptionsColumn.AllowFocus = False
        Me.colPhone.OptionsColumn.ReadOnly = True
        Me.colPhone.Visible = True
        Me.colPhone.VisibleIndex = 2
        '
        'colComment2
        '
        Me.colComment2.Caption = "Comment"
        Me.colComment2.FieldName = "Comment"
        Me.colComment2.Name = "colComment2"
        Me.colComment2.OptionsColumn.AllowEdit = False
        Me.colComment2.OptionsColumn.AllowFocus = False
        Me.colComment2.OptionsColumn.ReadOnly = True
        '
        'colIsDirty2
        '
        Me.colIsDirty2.Caption = "IsDirty"
        Me.colIsDirty2.FieldName = "IsDirty"
        Me.colIsDirty2.Name = "colIsDirty2"
        Me.colIsDirty2.OptionsColumn.AllowEdit = False
        Me.colIsDirty2.OptionsColumn.AllowFocus = False
        Me.colIsDirty2.OptionsColumn.ReadOnly = True
        '
        'colIsInEdit2
        '
        Me.colIsInEdit2.Caption = "IsInEdit"
        Me.colIsInEdit2.FieldName = "IsInEdit"
        Me.colIsInEdit2.Name = "colIsInEdit2"
        Me.colIsInEdit2.OptionsColumn.AllowEdit = False
        Me.colIsInEdit2.OptionsColumn.AllowFocus = False
        Me.colIsInEdit2.OptionsColumn.ReadOnly = True
        '
        'colIsNew2
        '
        Me.colIsNew2.Caption = "IsNew"
        Me.colIsNew2.FieldName = "IsNew"
        Me.colIsNew2.Name = "colIsNew2"
        Me.colIsNew2.OptionsColumn.AllowEdit = False
        Me.colIsNew2.OptionsColumn.AllowFocus = False
        Me.colIsNew2.OptionsColumn.ReadOnly = True
        '
        'colAreaCode
        '
        Me.colAreaCode.Caption = "Area Code"
        Me.colAreaCode.FieldName = "AreaCode"
        Me.colAreaCode.Name = "colAreaCode"
        Me.colAreaCode.OptionsColumn.AllowEdit = False
        Me.colAreaCode.OptionsColumn.AllowFocus = False
        Me.colAreaCode.OptionsColumn.ReadOnly = True
        Me.colAreaCode.Visible = True
        Me.colAreaCode.VisibleIndex = 1
        '
        'GridView1
        '
        Me.GridView1.Appearance.EvenRow.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.EvenRow.Options.UseBackColor = True
        Me.GridView1.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GridView1.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.GridView1.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GridView1.Appearance.FocusedRow.Options.UseForeColor = True
        Me.GridView1.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GridView1.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.GridView1.Appearance.OddRow.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.OddRow.Options.UseBackColor = True
        Me.GridView1.Appearance.Row.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.Row.ForeColor = System.Drawing.Color.Black
        Me.GridView1.Appearance.Row.Options.UseBackColor = True
        Me.GridView1.Appearance.Row.Options.UseForeColor = True
        Me.GridView1.Appearance.SelectedRow.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colFullName, Me.colPrimaryKey, Me.colPersonId, Me.colIsChild, Me.colFirstName, Me.colMiddleInit, Me.colLastName, Me.colDOB, Me.colGender, Me.colIdentificationNumber, Me.colPhotoData, Me.colComment, Me.colIsDirty, Me.colIsInEdit, Me.colIsNew})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsDetail.AllowOnlyOneMasterRowExpanded = True
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsNavigation.AutoFocusNewRow = True
        Me.GridView1.OptionsView.EnableAppearanceEvenRow = True
        Me.GridView1.OptionsView.EnableAppearanceOddRow = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colFullName, DevExpress.Data.ColumnSortOrder.Ascending)})
        Me.GridView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'colFullName
        '
        Me.colFullName.Caption = "Full Name"
        Me.colFullName.FieldName = "FullNameLastFirst"
        Me.colFullName.Name = "colFullName"
        Me.colFullName.OptionsColumn.AllowEdit = False
        Me.colFullName.OptionsColumn.AllowFocus = False
        Me.colFullName.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colFullName.OptionsColumn.AllowIncrementalSearch = False
        Me.colFullName.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colFullName.OptionsColumn.AllowMove = False
        Me.colFullName.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colFullName.OptionsColumn.ReadOnly = True
        Me.colFullName.SortMode = DevExpress.XtraGrid.ColumnSortMode.DisplayText
        Me.colFullName.Visible = True
        Me.colFullName.VisibleIndex = 0
        Me.colFullName.Width = 173
        '
        'colPrimaryKey
        '
        Me.colPrimaryKey.Caption = "PrimaryKey"
        Me.colPrimaryKey.FieldName = "PrimaryKey"
        Me.colPrimaryKey.Name = "colPrimaryKey"
        Me.colPrimaryKey.OptionsColumn.ReadOnly = True
        '
        'colPersonId
        '
        Me.colPersonId.Caption = "PersonId"
        Me.colPersonId.FieldName = "PersonId"
        Me.colPersonId.Name = "colPersonId"
        Me.colPersonId.OptionsColumn.ReadOnly = True
        '
        'colIsChild
        '
        Me.colIsChild.Caption = "IsChild"
        Me.colIsChild.ColumnEdit = Me.CkhIsChild
        Me.colIsChild.FieldName = "IsChild"
        Me.colIsChild.Name = "colIsChild"
        Me.colIsChild.OptionsColumn.ReadOnly = True
        Me.colIsChild.Width = 73
        '
        'CkhIsChild
        '
        Me.CkhIsChild.AutoHeight = False
        Me.CkhIsChild.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.CkhIsChild.Name = "CkhIsChild"
        Me.CkhIsChild.PictureChecked = My.Resources.Resources.OK_16
        Me.CkhIsChild.PictureUnchecked = My.Resources.Resources.ErrorRoundRed_16
        '
        'colFirstName
        '
        Me.colFirstName.Caption = "FirstName"
        Me.colFirstName.FieldName = "FirstName"
        Me.colFirstName.Name = "colFirstName"
        Me.colFirstName.OptionsColumn.ReadOnly = True
        '
        'colMiddleInit
        '
        Me.colMiddleInit.Caption = "MiddleInit"
        Me.colMiddleInit.FieldName = "MiddleInit"
        Me.colMiddleInit.Name = "colMiddleInit"
        Me.colMiddleInit.OptionsColumn.ReadOnly = True
        '
        'colLastName
        '
        Me.colLastName.Caption = "LastName"
        Me.colLastName.FieldName = "LastName"
        Me.colLastName.Name = "colLastName"
        Me.colLastName.OptionsColumn.ReadOnly = True
        '
        'colDOB
        '
        Me.colDOB.AppearanceCell.Options.UseTextOptions = True
        Me.colDOB.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colDOB.AppearanceHeader.Options.UseTextOptions = True
        Me.colDOB.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colDOB.Caption = "DOB"
        Me.colDOB.ColumnEdit = Me.DE_GridDate
        Me.colDOB.DisplayFormat.FormatString = "M/d/yyyy"
        Me.colDOB.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colDOB.FieldName = "DOB"
        Me.colDOB.Name = "colDOB"
        Me.colDOB.OptionsColumn.AllowEdit = False
        Me.colDOB.OptionsColumn.AllowFocus = False
        Me.colDOB.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colDOB.OptionsColumn.AllowIncrementalSearch = False
        Me.colDOB.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colDOB.OptionsColumn.AllowMove = False
        Me.colDOB.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colDOB.OptionsColumn.ReadOnly = True
        Me.colDOB.OptionsFilter.AllowAutoFilter = False
        Me.colDOB.OptionsFilter.AllowFilter = False
        Me.colDOB.Visible = True
        Me.colDOB.VisibleIndex = 1
        Me.colDOB.Width = 76
        '
        'DE_GridDate
        '
        Me.DE_GridDate.AutoHeight = False
        Me.DE_GridDate.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject2, "", Nothing, Nothing, False)})
        Me.DE_GridDate.DisplayFormat.FormatString = "M/d/yyyy"
        Me.DE_GridDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.DE_GridDate.EditFormat.FormatString = "M/d/yyyy"
        Me.DE_GridDate.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.DE_GridDate.Mask.EditMask = "M/d/yyyy"
        Me.DE_GridDate.Name = "DE_GridDate"
        Me.DE_GridDate.NullDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DE_GridDate.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'colGender
        '
        Me.colGender.AppearanceCell.Options.UseTextOptions = True
        Me.colGender.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colGender.AppearanceHeader.Options.UseTextOptions = True
        Me.colGender.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colGender.Caption = "Gender"
        Me.colGender.FieldName = "Gender"
        Me.colGender.Name = "colGender"
        Me.colGender.OptionsColumn.AllowEdit = False
        Me.colGender.OptionsColumn.AllowFocus = False
        Me.colGender.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colGender.OptionsColumn.AllowIncrementalSearch = False
        Me.colGender.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colGender.OptionsColumn.AllowMove = False
        Me.colGender.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colGender.OptionsColumn.ReadOnly = True
        Me.colGender.Visible = True
        Me.colGender.VisibleIndex = 3
        Me.colGender.Width = 76
        '
        'colIdentificationNumber
        '
        Me.colIdentificationNumber.Caption = "Identification Number"
        Me.colIdentificationNumber.FieldName = "IdentificationNumber"
        Me.colIdentificationNumber.Name = "colIdentificationNumber"
        Me.colIdentificationNumber.OptionsColumn.AllowEdit = False
        Me.colIdentificationNumber.OptionsColumn.AllowFocus = False
        Me.colIdentificationNumber.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colIdentificationNumber.OptionsColumn.ReadOnly = True
        Me.colIdentificationNumber.Visible = True
        Me.colIdentificationNumber.VisibleIndex = 2
        Me.colIdentificationNumber.Width = 256
        '
        'colPhotoData
        '
        Me.colPhotoData.Caption = "PhotoData"
        Me.colPhotoData.FieldName = "PhotoData"
        Me.colPhotoData.Name = "colPhotoData"
        Me.colPhotoData.OptionsColumn.ReadOnly = True
        '
        'colComment
        '
        Me.colComment.Caption = "Comment"
        Me.colComment.FieldName = "Comment"
        Me.colComment.Name = "colComment"
        Me.colComment.OptionsColumn.ReadOnly = True
        '
        'colIsDirty
        '
        Me.colIsDirty.Caption = "IsDirty"
        Me.colIsDirty.FieldName = "IsDirty"
        Me.colIsDirty.Name = "colIsDirty"
        Me.colIsDirty.OptionsColumn.ReadOnly = True
        '
        'colIsInEdit
        '
        Me.colIsInEdit.Caption = "IsInEdit"
        Me.colIsInEdit.FieldName = "IsInEdit"
        Me.colIsInEdit.Name = "colIsInEdit"
        Me.colIsInEdit.OptionsColumn.ReadOnly = True
        '
        'colIsNew
        '
        Me.colIsNew.Caption = "IsNew"
        Me.colIsNew.FieldName = "IsNew"
        Me.colIsNew.Name = "colIsNew"
        Me.colIsNew.OptionsColumn.ReadOnly = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnCancel.CausesValidation = False
        Me.BtnCancel.Image = My.Resources.Resources.CancelForm_24
        Me.BtnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnCancel.Location = New System.Drawing.Point(616, 459)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(58, 62)
        Me.BtnCancel.TabIndex = 6
        Me.BtnCancel.Text = "Cancel"
        '
        'BtnClear
        '
        Me.BtnClear.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnClear.Image = My.Resources.Resources.EraserPink2_24
        Me.BtnClear.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnClear.Location = New System.Drawing.Point(616, 93)
        Me.BtnClear.Name = "BtnClear"
        Me.BtnClear.Size = New System.Drawing.Size(58, 62)
        Me.BtnClear.TabIndex = 2
        Me.BtnClear.Text = "Clear"
        '
        'BtnFind
        '
        Me.BtnFind.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnFind.Image = My.Resources.Resources.Search_24
        Me.BtnFind.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnFind.Location = New System.Drawing.Point(616, 25)
        Me.BtnFind.Name = "BtnFind"
        Me.BtnFind.Size = New System.Drawing.Size(58, 62)
        Me.BtnFind.TabIndex = 1
        Me.BtnFind.Text = "Find"
        '
        'TxtIdentificationNumber
        '
        Me.TxtIdentificationNumber.Location = New System.Drawing.Point(118, 83)
        Me.TxtIdentificationNumber.Name = "TxtIdentificationNumber"
        Me.TxtIdentificationNumber.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIdentificationNumber.Properties.Appearance.Options.UseFont = True
        Me.TxtIdentificationNumber.Properties.MaxLength = 200
        Me.TxtIdentificationNumber.Size = New System.Drawing.Size(234, 20)
        Me.TxtIdentificationNumber.TabIndex = 6
        '
        'Cbx_Identification
        '
        Me.Cbx_Identification.EditValue = "Starts With"
        Me.Cbx_Identification.Location = New System.Drawing.Point(12, 83)
        Me.Cbx_Identification.Name = "Cbx_Identification"
        Me.Cbx_Identification.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cbx_Identification.Properties.Appearance.Options.UseFont = True
        Me.Cbx_Identification.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Cbx_Identification.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.Cbx_Identification.Properties.Items.AddRange(New Object() {"Starts With", "Contains", "Ends With"})
        Me.Cbx_Identification.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.Cbx_Identification.Size = New System.Drawing.Size(100, 20)
        Me.Cbx_Identification.TabIndex = 5
        '
        'Cbx_FName
        '
        Me.Cbx_FName.EditValue = "Starts With"
        Me.Cbx_FName.Location = New System.Drawing.Point(263, 41)
        Me.Cbx_FName.Name = "Cbx_FName"
        Me.Cbx_FName.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cbx_FName.Properties.Appearance.Options.UseFont = True
        Me.Cbx_FName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Cbx_FName.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.Cbx_FName.Properties.Items.AddRange(New Object() {"Starts With", "Contains", "Ends With"})
        Me.Cbx_FName.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.Cbx_FName.Size = New System.Drawing.Size(100, 20)
        Me.Cbx_FName.TabIndex = 2
        '
        'Cbx_LName
        '
        Me.Cbx_LName.EditValue = "Contains"
        Me.Cbx_LName.Location = New System.Drawing.Point(12, 41)
        Me.Cbx_LName.Name = "Cbx_LName"
        Me.Cbx_LName.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cbx_LName.Properties.Appearance.Options.UseFont = True
        Me.Cbx_LName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Cbx_LName.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.Cbx_LName.Properties.Items.AddRange(New Object() {"Starts With", "Contains", "Ends With"})
        Me.Cbx_LName.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.Cbx_LName.Size = New System.Drawing.Size(100, 20)
        Me.Cbx_LName.TabIndex = 0
        '
        'TxtLName
        '
        Me.TxtLName.EditValue = ""
        Me.TxtLName.Location = New System.Drawing.Point(118, 41)
        Me.TxtLName.Name = "TxtLName"
        Me.TxtLName.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLName.Properties.Appearance.Options.UseFont = True
        Me.TxtLName.Properties.MaxLength = 30
        Me.TxtLName.Size = New System.Drawing.Size(100, 20)
        Me.TxtLName.TabIndex = 1
        '
        'TxtFName
        '
        Me.TxtFName.Location = New System.Drawing.Point(369, 41)
        Me.TxtFName.Name = "TxtFName"
        Me.TxtFName.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFName.Properties.Appearance.Options.UseFont = True
        Me.TxtFName.Properties.MaxLength = 30
        Me.TxtFName.Size = New System.Drawing.Size(100, 20)
        Me.TxtFName.TabIndex = 3
        '
        'TxtPhone
        '
        Me.TxtPhone.Location = New System.Drawing.Point(486, 125)
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhone.Properties.Appearance.Options.UseFont = True
        Me.TxtPhone.Properties.MaxLength = 50
        Me.TxtPhone.Size = New System.Drawing.Size(100, 20)
        Me.TxtPhone.TabIndex = 11
        '
        'TxtAreaCode
        '
        Me.TxtAreaCode.Location = New System.Drawing.Point(422, 125)
        Me.TxtAreaCode.Name = "TxtAreaCode"
        Me.TxtAreaCode.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAreaCode.Properties.Appearance.Options.UseFont = True
        Me.TxtAreaCode.Properties.MaxLength = 10
        Me.TxtAreaCode.Size = New System.Drawing.Size(50, 20)
        Me.TxtAreaCode.TabIndex = 10
        '
        'TxtPostalCode
        '
        Me.TxtPostalCode.Location = New System.Drawing.Point(224, 125)
        Me.TxtPostalCode.Name = "TxtPostalCode"
        Me.TxtPostalCode.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPostalCode.Properties.Appearance.Options.UseFont = True
        Me.TxtPostalCode.Properties.MaxLength = 15
        Me.TxtPostalCode.Size = New System.Drawing.Size(50, 20)
        Me.TxtPostalCode.TabIndex = 9
        '
        'TxtCity
        '
        Me.TxtCity.Location = New System.Drawing.Point(118, 125)
        Me.TxtCity.Name = "TxtCity"
        Me.TxtCity.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCity.Properties.Appearance.Options.UseFont = True
        Me.TxtCity.Properties.MaxLength = 25
        Me.TxtCity.Size = New System.Drawing.Size(100, 20)
        Me.TxtCity.TabIndex = 8
        '
        'TxtAddress
        '
        Me.TxtAddress.Location = New System.Drawing.Point(12, 125)
        Me.TxtAddress.Name = "TxtAddress"
        Me.TxtAddress.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress.Properties.Appearance.Options.UseFont = True
        Me.TxtAddress.Properties.MaxLength = 50
        Me.TxtAddress.Size = New System.Drawing.Size(100, 20)
        Me.TxtAddress.TabIndex = 7
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(489, 111)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl13.TabIndex = 9
        Me.LabelControl13.Text = "Telephone Number"
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(425, 111)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(51, 13)
        Me.LabelControl12.TabIndex = 8
        Me.LabelControl12.Text = "Area Code"
        '
        'LblZip
        '
        Me.LblZip.Location = New System.Drawing.Point(227, 111)
        Me.LblZip.Name = "LblZip"
        Me.LblZip.Size = New System.Drawing.Size(14, 13)
        Me.LblZip.TabIndex = 6
        Me.LblZip.Text = "Zip"
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(121, 111)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(19, 13)
        Me.LabelControl8.TabIndex = 4
        Me.LabelControl8.Text = "City"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(15, 111)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(42, 13)
        Me.LabelControl6.TabIndex = 2
        Me.LabelControl6.Text = "Address "
        '
        'BtnNewPerson
        '
        Me.BtnNewPerson.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnNewPerson.Appearance.Options.UseTextOptions = True
        Me.BtnNewPerson.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnNewPerson.Image = My.Resources.Resources.AddUser3_24
        Me.BtnNewPerson.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnNewPerson.Location = New System.Drawing.Point(616, 391)
        Me.BtnNewPerson.Name = "BtnNewPerson"
        Me.BtnNewPerson.Size = New System.Drawing.Size(58, 62)
        Me.BtnNewPerson.TabIndex = 5
        Me.BtnNewPerson.Text = "New Person"
        Me.BtnNewPerson.Visible = False
        '
        'BtnSelect
        '
        Me.BtnSelect.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnSelect.Enabled = False
        Me.BtnSelect.Image = My.Resources.Resources.TaskDone_24
        Me.BtnSelect.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.BtnSelect.Location = New System.Drawing.Point(616, 196)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.Size = New System.Drawing.Size(58, 62)
        Me.BtnSelect.TabIndex = 4
        Me.BtnSelect.Text = "Select"
        '
        'LblSearchResults
        '
        Me.LblSearchResults.Location = New System.Drawing.Point(15, 181)
        Me.LblSearchResults.Name = "LblSearchResults"
        Me.LblSearchResults.Size = New System.Drawing.Size(75, 13)
        Me.LblSearchResults.TabIndex = 15
        Me.LblSearchResults.Text = "Search Results:"
        '
        'GroupControl1
        '
        Me.GroupControl1.Appearance.BorderColor = System.Drawing.Color.Gray
        Me.GroupControl1.Appearance.Options.UseBorderColor = True
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.LblChildMaxAge)
        Me.GroupControl1.Controls.Add(Me.LabelControl12)
        Me.GroupControl1.Controls.Add(Me.TxtIdentificationNumber)
        Me.GroupControl1.Controls.Add(Me.TxtAddress)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.TxtAreaCode)
        Me.GroupControl1.Controls.Add(Me.Cbx_Identification)
        Me.GroupControl1.Controls.Add(Me.TxtPostalCode)
        Me.GroupControl1.Controls.Add(Me.Cbx_Category)
        Me.GroupControl1.Controls.Add(Me.LabelControl13)
        Me.GroupControl1.Controls.Add(Me.LabelControl5)
        Me.GroupControl1.Controls.Add(Me.TxtPhone)
        Me.GroupControl1.Controls.Add(Me.TxtFName)
        Me.GroupControl1.Controls.Add(Me.LabelControl6)
        Me.GroupControl1.Controls.Add(Me.LblZip)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.TxtCity)
        Me.GroupControl1.Controls.Add(Me.Cbx_FName)
        Me.GroupControl1.Controls.Add(Me.LabelControl8)
        Me.GroupControl1.Controls.Add(Me.Cbx_LName)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.TxtLName)
        Me.GroupControl1.Location = New System.Drawing.Point(12, 12)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(598, 156)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Search Criteria"
        '
        'LblChildMaxAge
        '
        Me.LblChildMaxAge.Appearance.Options.UseTextOptions = True
        Me.LblChildMaxAge.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LblChildMaxAge.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblChildMaxAge.Location = New System.Drawing.Point(507, 62)
        Me.LblChildMaxAge.Name = "LblChildMaxAge"
        Me.LblChildMaxAge.Size = New System.Drawing.Size(69, 13)
        Me.LblChildMaxAge.TabIndex = 19
        Me.LblChildMaxAge.Text = "Age Info Here"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(14, 69)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(103, 13)
        Me.LabelControl1.TabIndex = 17
        Me.LabelControl1.Text = "Identification Number"
        '
        'Cbx_Category
        '
        Me.Cbx_Category.EditValue = "Both"
        Me.Cbx_Category.Location = New System.Drawing.Point(507, 41)
        Me.Cbx_Category.Name = "Cbx_Category"
        Me.Cbx_Category.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cbx_Category.Properties.Appearance.Options.UseFont = True
        Me.Cbx_Category.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Cbx_Category.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.Cbx_Category.Properties.Items.AddRange(New Object() {"Both", "Child", "Adult"})
        Me.Cbx_Category.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.Cbx_Category.Size = New System.Drawing.Size(79, 20)
        Me.Cbx_Category.TabIndex = 4
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(510, 27)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl5.TabIndex = 5
        Me.LabelControl5.Text = "Adult/Child"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(266, 27)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(51, 13)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "First Name"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(15, 27)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Last Name"
        '
        'FrmPersonSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 533)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.LblSearchResults)
        Me.Controls.Add(Me.BtnNewPerson)
        Me.Controls.Add(Me.BtnSelect)
        Me.Controls.Add(Me.BtnClear)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnFind)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPersonSearch"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Person Search"
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PersonBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_PhoneTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TypesTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkhIsChild, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DE_GridDate.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DE_GridDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtIdentificationNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Cbx_Identification.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Cbx_FName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Cbx_LName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtFName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtAreaCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPostalCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.Cbx_Category.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TxtLName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TxtFName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BtnFind As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnNewPerson As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnClear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnSelect As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LblSearchResults As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents PersonBindingSource As BindingSource
    Friend WithEvents GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colPrimaryKey1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAddressId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPersonId1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAddress1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAddress2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCity As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRegion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPostalCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colisMailing As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colisPrimaryPhysical As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComment1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsDirty1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsInEdit1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsNew1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView4 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colPrimaryKey2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPhoneId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPersonId2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPhoneNumberTId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TypesTableBindingSource As BindingSource
    Friend WithEvents colPhone As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComment2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsDirty2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsInEdit2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsNew2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colPrimaryKey As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPersonId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsChild As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMiddleInit As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDOB As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGender As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIdentificationNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPhotoData As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComment As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFullName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsDirty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsInEdit As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsNew As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAreaCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TxtCity As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TxtAddress As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtPostalCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TxtPhone As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TxtAreaCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LblZip As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Cbx_LName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TxtIdentificationNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Cbx_Identification As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Cbx_FName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LUE_PhoneTypes As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents CkhIsChild As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents Cbx_Category As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents DE_GridDate As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblChildMaxAge As DevExpress.XtraEditors.LabelControl
End Class
End Namespace
