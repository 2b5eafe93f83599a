Namespace Support.Forms
Partial NotInheritable Class FrmPersonReconcile
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

        components = New System.ComponentModel.Container()
        Dim GridLevelNode5 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode6 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.GridView3 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColState = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColZip = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn12 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn13 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn14 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlSearch = New DevExpress.XtraGrid.GridControl()
        Me.GridView4 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPrimaryKey2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn15 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonId2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn16 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_Phone2 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridColumn17 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComment2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirty2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsInEdit2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsNew2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn18 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ColConfidence = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ChkBoxThreeWay = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colFullName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn19 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn20 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsChild = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMiddleInit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDOB = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGender = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIdentificationNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPhotoData = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn21 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn22 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn23 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn24 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GV_OriginalAddress = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn25 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn26 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn27 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn28 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn29 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn30 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn31 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn32 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn33 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn34 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn35 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn36 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_OriginalData = New DevExpress.XtraGrid.GridControl()
        Me.PersonBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GV_OriginalPhone = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn37 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn38 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn39 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn40 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_Phone = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridColumn41 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn42 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn43 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn44 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn45 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn46 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GV_OriginalPerson = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn47 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn48 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn49 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn50 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn51 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn52 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn53 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn54 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn55 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn62 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn56 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn57 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn58 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn59 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn60 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn61 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Grp_SearchResults = New DevExpress.XtraEditors.GroupControl()
        Me.Lbl_SearchResults = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.BtnSearchContinue = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnSearchReturn = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnSearchSelect = New DevExpress.XtraEditors.SimpleButton()
        Me.Grp_Reconcile = New DevExpress.XtraEditors.GroupControl()
        Me.BtnCancel3 = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.CLB_Emails = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.CLB_Telephone = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.CLB_Addresses = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.BtnBack2 = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnSelect = New DevExpress.XtraEditors.SimpleButton()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.TypesTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_Phone2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkBoxThreeWay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_OriginalAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GC_OriginalData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PersonBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_OriginalPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_Phone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_OriginalPerson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grp_SearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grp_SearchResults.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grp_Reconcile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grp_Reconcile.SuspendLayout()
        CType(Me.CLB_Emails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CLB_Telephone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CLB_Addresses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TypesTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridView3
        '
        Me.GridView3.Appearance.EvenRow.BackColor = System.Drawing.Color.White
        Me.GridView3.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.GridView3.Appearance.FocusedCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView3.Appearance.FocusedCell.ForeColor = System.Drawing.Color.Black
        Me.GridView3.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GridView3.Appearance.FocusedCell.Options.UseFont = True
        Me.GridView3.Appearance.FocusedCell.Options.UseForeColor = True
        Me.GridView3.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.GridView3.Appearance.FocusedRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView3.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.GridView3.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GridView3.Appearance.FocusedRow.Options.UseFont = True
        Me.GridView3.Appearance.FocusedRow.Options.UseForeColor = True
        Me.GridView3.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView3.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6, Me.GridColState, Me.GridColZip, Me.GridColumn9, Me.GridColumn10, Me.GridColumn11, Me.GridColumn12, Me.GridColumn13, Me.GridColumn14})
        Me.GridView3.GridControl = Me.GridControlSearch
        Me.GridView3.Name = "GridView3"
        Me.GridView3.OptionsBehavior.Editable = False
        Me.GridView3.OptionsCustomization.AllowFilter = False
        Me.GridView3.OptionsMenu.EnableFooterMenu = False
        Me.GridView3.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView3.OptionsView.ShowGroupPanel = False
        Me.GridView3.ViewCaption = "Address"
        '
        'GridColumn1
        '
        Me.GridColumn1.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn1.AppearanceHeader.Options.UseFont = True
        Me.GridColumn1.Caption = "PrimaryKey"
        Me.GridColumn1.FieldName = "PrimaryKey"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.ReadOnly = True
        '
        'GridColumn2
        '
        Me.GridColumn2.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn2.AppearanceHeader.Options.UseFont = True
        Me.GridColumn2.Caption = "AddressId"
        Me.GridColumn2.FieldName = "AddressId"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.ReadOnly = True
        '
        'GridColumn3
        '
        Me.GridColumn3.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn3.AppearanceHeader.Options.UseFont = True
        Me.GridColumn3.Caption = "PersonId"
        Me.GridColumn3.FieldName = "PersonId"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.ReadOnly = True
        '
        'GridColumn4
        '
        Me.GridColumn4.AppearanceCell.Options.UseFont = True
        Me.GridColumn4.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn4.AppearanceHeader.Options.UseFont = True
        Me.GridColumn4.Caption = "Address Line 1"
        Me.GridColumn4.FieldName = "Address1"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        Me.GridColumn4.OptionsColumn.AllowFocus = False
        Me.GridColumn4.OptionsColumn.ReadOnly = True
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 0
        Me.GridColumn4.Width = 146
        '
        'GridColumn5
        '
        Me.GridColumn5.AppearanceCell.Options.UseFont = True
        Me.GridColumn5.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn5.AppearanceHeader.Options.UseFont = True
        Me.GridColumn5.Caption = "Address Line 2"
        Me.GridColumn5.FieldName = "Address2"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.OptionsColumn.AllowEdit = False
        Me.GridColumn5.OptionsColumn.AllowFocus = False
        Me.GridColumn5.OptionsColumn.ReadOnly = True
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 1
        Me.GridColumn5.Width = 120
        '
        'GridColumn6
        '
        Me.GridColumn6.AppearanceCell.Options.UseFont = True
        Me.GridColumn6.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn6.AppearanceHeader.Options.UseFont = True
        Me.GridColumn6.Caption = "City"
        Me.GridColumn6.FieldName = "City"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.OptionsColumn.AllowEdit = False
        Me.GridColumn6.OptionsColumn.AllowFocus = False
        Me.GridColumn6.OptionsColumn.ReadOnly = True
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 2
        Me.GridColumn6.Width = 134
        '
        'GridColState
        '
        Me.GridColState.AppearanceCell.Options.UseFont = True
        Me.GridColState.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColState.AppearanceHeader.Options.UseFont = True
        Me.GridColState.Caption = "State"
        Me.GridColState.FieldName = "Region"
        Me.GridColState.Name = "GridColState"
        Me.GridColState.OptionsColumn.AllowEdit = False
        Me.GridColState.OptionsColumn.AllowFocus = False
        Me.GridColState.OptionsColumn.ReadOnly = True
        Me.GridColState.Visible = True
        Me.GridColState.VisibleIndex = 3
        Me.GridColState.Width = 85
        '
        'GridColZip
        '
        Me.GridColZip.AppearanceCell.Options.UseFont = True
        Me.GridColZip.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColZip.AppearanceHeader.Options.UseFont = True
        Me.GridColZip.Caption = "Zip"
        Me.GridColZip.FieldName = "PostalCode"
        Me.GridColZip.Name = "GridColZip"
        Me.GridColZip.OptionsColumn.AllowEdit = False
        Me.GridColZip.OptionsColumn.AllowFocus = False
        Me.GridColZip.OptionsColumn.ReadOnly = True
        Me.GridColZip.Visible = True
        Me.GridColZip.VisibleIndex = 4
        Me.GridColZip.Width = 89
        '
        'GridColumn9
        '
        Me.GridColumn9.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn9.AppearanceHeader.Options.UseFont = True
        Me.GridColumn9.Caption = "isMailing"
        Me.GridColumn9.FieldName = "isMailing"
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.OptionsColumn.ReadOnly = True
        '
        'GridColumn10
        '
        Me.GridColumn10.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn10.AppearanceHeader.Options.UseFont = True
        Me.GridColumn10.Caption = "isPrimaryPhysical"
        Me.GridColumn10.FieldName = "isPrimaryPhysical"
        Me.GridColumn10.Name = "GridColumn10"
        Me.GridColumn10.OptionsColumn.ReadOnly = True
        '
        'GridColumn11
        '
        Me.GridColumn11.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn11.AppearanceHeader.Options.UseFont = True
        Me.GridColumn11.Caption = "Comment"
        Me.GridColumn11.FieldName = "Comment"
        Me.GridColumn11.Name = "GridColumn11"
        Me.GridColumn11.OptionsColumn.ReadOnly = True
        '
        'GridColumn12
        '
        Me.GridColumn12.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn12.AppearanceHeader.Options.UseFont = True
        Me.GridColumn12.Caption = "IsDirty"
        Me.GridColumn12.FieldName = "IsDirty"
        Me.GridColumn12.Name = "GridColumn12"
        Me.GridColumn12.OptionsColumn.ReadOnly = True
        '
        'GridColumn13
        '
        Me.GridColumn13.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn13.AppearanceHeader.Options.UseFont = True
        Me.GridColumn13.Caption = "IsInEdit"
        Me.GridColumn13.FieldName = "IsInEdit"
        Me.GridColumn13.Name = "GridColumn13"
        Me.GridColumn13.OptionsColumn.ReadOnly = True
        '
        'GridColumn14
        '
        Me.GridColumn14.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn14.AppearanceHeader.Options.UseFont = True
        Me.GridColumn14.Caption = "IsNew"
        Me.GridColumn14.FieldName = "IsNew"
        Me.GridColumn14.Name = "GridColumn14"
        Me.GridColumn14.OptionsColumn.ReadOnly = True
        '
        'GridControlSearch
        '
        GridLevelNode5.LevelTemplate = Me.GridView3
        GridLevelNode5.RelationName = "Addresses"
        GridLevelNode6.LevelTemplate = Me.GridView4
        GridLevelNode6.RelationName = "PhoneNumbers"
        Me.GridControlSearch.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode5, GridLevelNode6})
        Me.GridControlSearch.Location = New System.Drawing.Point(12, 89)
        Me.GridControlSearch.MainView = Me.GridView1
        Me.GridControlSearch.Name = "GridControlSearch"
        Me.GridControlSearch.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.LUE_Phone2, Me.ChkBoxThreeWay})
        Me.GridControlSearch.Size = New System.Drawing.Size(612, 198)
        Me.GridControlSearch.TabIndex = 0
        Me.GridControlSearch.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView4, Me.GridView1, Me.GridView3})
        '
        'GridView4
        '
        Me.GridView4.Appearance.EvenRow.BackColor = System.Drawing.Color.White
        Me.GridView4.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.GridView4.Appearance.FocusedCell.BorderColor = System.Drawing.Color.Black
        Me.GridView4.Appearance.FocusedCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView4.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GridView4.Appearance.FocusedCell.Options.UseBorderColor = True
        Me.GridView4.Appearance.FocusedCell.Options.UseFont = True
        Me.GridView4.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.GridView4.Appearance.FocusedRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView4.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.GridView4.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GridView4.Appearance.FocusedRow.Options.UseFont = True
        Me.GridView4.Appearance.FocusedRow.Options.UseForeColor = True
        Me.GridView4.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView4.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPrimaryKey2, Me.GridColumn15, Me.colPersonId2, Me.GridColumn16, Me.GridColumn17, Me.colComment2, Me.colIsDirty2, Me.colIsInEdit2, Me.colIsNew2, Me.GridColumn18})
        Me.GridView4.GridControl = Me.GridControlSearch
        Me.GridView4.Name = "GridView4"
        Me.GridView4.OptionsCustomization.AllowFilter = False
        Me.GridView4.OptionsMenu.EnableFooterMenu = False
        Me.GridView4.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView4.OptionsView.ShowGroupPanel = False
        Me.GridView4.ViewCaption = "Phone Number"
        '
        'colPrimaryKey2
        '
        Me.colPrimaryKey2.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPrimaryKey2.AppearanceHeader.Options.UseFont = True
        Me.colPrimaryKey2.Caption = "PrimaryKey"
        Me.colPrimaryKey2.FieldName = "PrimaryKey"
        Me.colPrimaryKey2.Name = "colPrimaryKey2"
        Me.colPrimaryKey2.OptionsColumn.AllowFocus = False
        Me.colPrimaryKey2.OptionsColumn.ReadOnly = True
        '
        'GridColumn15
        '
        Me.GridColumn15.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn15.AppearanceHeader.Options.UseFont = True
        Me.GridColumn15.Caption = "PhoneId"
        Me.GridColumn15.FieldName = "PhoneId"
        Me.GridColumn15.Name = "GridColumn15"
        Me.GridColumn15.OptionsColumn.AllowFocus = False
        Me.GridColumn15.OptionsColumn.ReadOnly = True
        '
        'colPersonId2
        '
        Me.colPersonId2.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPersonId2.AppearanceHeader.Options.UseFont = True
        Me.colPersonId2.Caption = "PersonId"
        Me.colPersonId2.FieldName = "PersonId"
        Me.colPersonId2.Name = "colPersonId2"
        Me.colPersonId2.OptionsColumn.AllowFocus = False
        Me.colPersonId2.OptionsColumn.ReadOnly = True
        '
        'GridColumn16
        '
        Me.GridColumn16.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn16.AppearanceHeader.Options.UseFont = True
        Me.GridColumn16.Caption = "Telephone Class"
        Me.GridColumn16.ColumnEdit = Me.LUE_Phone2
        Me.GridColumn16.FieldName = "PhoneNumberTId"
        Me.GridColumn16.Name = "GridColumn16"
        Me.GridColumn16.OptionsColumn.AllowEdit = False
        Me.GridColumn16.OptionsColumn.AllowFocus = False
        Me.GridColumn16.OptionsColumn.ReadOnly = True
        Me.GridColumn16.Visible = True
        Me.GridColumn16.VisibleIndex = 0
        '
        'LUE_Phone2
        '
        Me.LUE_Phone2.AutoHeight = False
        Me.LUE_Phone2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LUE_Phone2.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("TypeDescription", "Name2")})
        Me.LUE_Phone2.DisplayMember = "TypeDescription"
        Me.LUE_Phone2.DropDownRows = 1
        Me.LUE_Phone2.Name = "LUE_Phone2"
        Me.LUE_Phone2.ReadOnly = True
        Me.LUE_Phone2.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.Never
        Me.LUE_Phone2.ValueMember = "TypeId"
        '
        'GridColumn17
        '
        Me.GridColumn17.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn17.AppearanceHeader.Options.UseFont = True
        Me.GridColumn17.Caption = "Telephone Number"
        Me.GridColumn17.FieldName = "Phone"
        Me.GridColumn17.Name = "GridColumn17"
        Me.GridColumn17.OptionsColumn.AllowEdit = False
        Me.GridColumn17.OptionsColumn.AllowFocus = False
        Me.GridColumn17.OptionsColumn.ReadOnly = True
        Me.GridColumn17.Visible = True
        Me.GridColumn17.VisibleIndex = 2
        '
        'colComment2
        '
        Me.colComment2.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colComment2.AppearanceHeader.Options.UseFont = True
        Me.colComment2.Caption = "Comment"
        Me.colComment2.FieldName = "Comment"
        Me.colComment2.Name = "colComment2"
        Me.colComment2.OptionsColumn.AllowEdit = False
        Me.colComment2.OptionsColumn.AllowFocus = False
        Me.colComment2.OptionsColumn.ReadOnly = True
        Me.colComment2.Visible = True
        Me.colComment2.VisibleIndex = 3
        '
        'colIsDirty2
        '
        Me.colIsDirty2.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colIsDirty2.AppearanceHeader.Options.UseFont = True
        Me.colIsDirty2.Caption = "IsDirty"
        Me.colIsDirty2.FieldName = "IsDirty"
        Me.colIsDirty2.Name = "colIsDirty2"
        Me.colIsDirty2.OptionsColumn.AllowFocus = False
        Me.colIsDirty2.OptionsColumn.ReadOnly = True
        '
        'colIsInEdit2
        '
        Me.colIsInEdit2.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colIsInEdit2.AppearanceHeader.Options.UseFont = True
        Me.colIsInEdit2.Caption = "IsInEdit"
        Me.colIsInEdit2.FieldName = "IsInEdit"
        Me.colIsInEdit2.Name = "colIsInEdit2"
        Me.colIsInEdit2.OptionsColumn.AllowFocus = False
        Me.colIsInEdit2.OptionsColumn.ReadOnly = True
        '
        'colIsNew2
        '
        Me.colIsNew2.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colIsNew2.AppearanceHeader.Options.UseFont = True
        Me.colIsNew2.Caption = "IsNew"
        Me.colIsNew2.FieldName = "IsNew"
        Me.colIsNew2.Name = "colIsNew2"
        Me.colIsNew2.OptionsColumn.AllowFocus = False
        Me.colIsNew2.OptionsColumn.ReadOnly = True
        '
        'GridColumn18
        '
        Me.GridColumn18.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn18.AppearanceHeader.Options.UseFont = True
        Me.GridColumn18.Caption = "Area Code"
        Me.GridColumn18.FieldName = "AreaCode"
        Me.GridColumn18.Name = "GridColumn18"
        Me.GridColumn18.OptionsColumn.AllowEdit = False
        Me.GridColumn18.OptionsColumn.AllowFocus = False
        Me.GridColumn18.OptionsColumn.ReadOnly = True
        Me.GridColumn18.Visible = True
        Me.GridColumn18.VisibleIndex = 1
        '
        'GridView1
        '
        Me.GridView1.Appearance.Empty.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.Empty.ForeColor = System.Drawing.Color.Black
        Me.GridView1.Appearance.Empty.Options.UseBackColor = True
        Me.GridView1.Appearance.Empty.Options.UseFont = True
        Me.GridView1.Appearance.Empty.Options.UseForeColor = True
        Me.GridView1.Appearance.EvenRow.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.EvenRow.Options.UseBackColor = True
        Me.GridView1.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.FocusedCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView1.Appearance.FocusedCell.ForeColor = System.Drawing.Color.Black
        Me.GridView1.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GridView1.Appearance.FocusedCell.Options.UseFont = True
        Me.GridView1.Appearance.FocusedCell.Options.UseForeColor = True
        Me.GridView1.Appearance.FocusedRow.BackColor = System.Drawing.Color.Wheat
        Me.GridView1.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.GridView1.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GridView1.Appearance.FocusedRow.Options.UseForeColor = True
        Me.GridView1.Appearance.GroupRow.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.GroupRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView1.Appearance.GroupRow.ForeColor = System.Drawing.Color.Black
        Me.GridView1.Appearance.GroupRow.Options.UseBackColor = True
        Me.GridView1.Appearance.GroupRow.Options.UseFont = True
        Me.GridView1.Appearance.GroupRow.Options.UseForeColor = True
        Me.GridView1.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView1.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GridView1.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridView1.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView1.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.GridView1.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.GridView1.Appearance.HideSelectionRow.Options.UseFont = True
        Me.GridView1.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.GridView1.Appearance.OddRow.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.OddRow.Options.UseBackColor = True
        Me.GridView1.Appearance.Row.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView1.Appearance.Row.ForeColor = System.Drawing.Color.Black
        Me.GridView1.Appearance.Row.Options.UseBackColor = True
        Me.GridView1.Appearance.Row.Options.UseFont = True
        Me.GridView1.Appearance.Row.Options.UseForeColor = True
        Me.GridView1.Appearance.SelectedRow.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.SelectedRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView1.Appearance.SelectedRow.ForeColor = System.Drawing.Color.Black
        Me.GridView1.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GridView1.Appearance.SelectedRow.Options.UseFont = True
        Me.GridView1.Appearance.SelectedRow.Options.UseForeColor = True
        Me.GridView1.Appearance.TopNewRow.BackColor = System.Drawing.Color.White
        Me.GridView1.Appearance.TopNewRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView1.Appearance.TopNewRow.ForeColor = System.Drawing.Color.Black
        Me.GridView1.Appearance.TopNewRow.Options.UseBackColor = True
        Me.GridView1.Appearance.TopNewRow.Options.UseFont = True
        Me.GridView1.Appearance.TopNewRow.Options.UseForeColor = True
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ColConfidence, Me.colFullName, Me.GridColumn19, Me.GridColumn20, Me.colIsChild, Me.colFirstName, Me.colMiddleInit, Me.colLastName, Me.colDOB, Me.colGender, Me.colIdentificationNumber, Me.colPhotoData, Me.GridColumn21, Me.GridColumn22, Me.GridColumn23, Me.GridColumn24})
        Me.GridView1.GridControl = Me.GridControlSearch
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowColumnResizing = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsDetail.AllowOnlyOneMasterRowExpanded = True
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsNavigation.AutoFocusNewRow = True
        Me.GridView1.OptionsNavigation.UseTabKey = False
        Me.GridView1.OptionsView.EnableAppearanceEvenRow = True
        Me.GridView1.OptionsView.EnableAppearanceOddRow = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.ColConfidence, DevExpress.Data.ColumnSortOrder.Descending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colFullName, DevExpress.Data.ColumnSortOrder.Ascending)})
        Me.GridView1.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        '
        'ColConfidence
        '
        Me.ColConfidence.ColumnEdit = Me.ChkBoxThreeWay
        Me.ColConfidence.FieldName = "Confidence"
        Me.ColConfidence.Name = "ColConfidence"
        Me.ColConfidence.OptionsColumn.AllowEdit = False
        Me.ColConfidence.OptionsColumn.AllowFocus = False
        Me.ColConfidence.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ColConfidence.OptionsFilter.AllowFilter = False
        Me.ColConfidence.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
        Me.ColConfidence.Visible = True
        Me.ColConfidence.VisibleIndex = 0
        Me.ColConfidence.Width = 25
        '
        'ChkBoxThreeWay
        '
        Me.ChkBoxThreeWay.AutoHeight = False
        Me.ChkBoxThreeWay.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ChkBoxThreeWay.Name = "ChkBoxThreeWay"
        Me.ChkBoxThreeWay.PictureChecked = My.Resources.Resources.LightGreen_16
        Me.ChkBoxThreeWay.PictureGrayed = My.Resources.Resources.LightOrange16
        Me.ChkBoxThreeWay.PictureUnchecked = My.Resources.Resources.LightGrey16
        Me.ChkBoxThreeWay.ValueChecked = 2
        Me.ChkBoxThreeWay.ValueGrayed = 1
        Me.ChkBoxThreeWay.ValueUnchecked = 0
        '
        'colFullName
        '
        Me.colFullName.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colFullName.AppearanceHeader.Options.UseFont = True
        Me.colFullName.AppearanceHeader.Options.UseTextOptions = True
        Me.colFullName.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colFullName.Caption = "Full Name"
        Me.colFullName.FieldName = "FullNameLastFirst"
        Me.colFullName.Name = "colFullName"
        Me.colFullName.OptionsColumn.AllowEdit = False
        Me.colFullName.OptionsColumn.AllowFocus = False
        Me.colFullName.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colFullName.OptionsColumn.ReadOnly = True
        Me.colFullName.SortMode = DevExpress.XtraGrid.ColumnSortMode.DisplayText
        Me.colFullName.Visible = True
        Me.colFullName.VisibleIndex = 1
        Me.colFullName.Width = 181
        '
        'GridColumn19
        '
        Me.GridColumn19.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn19.AppearanceHeader.Options.UseFont = True
        Me.GridColumn19.Caption = "PrimaryKey"
        Me.GridColumn19.FieldName = "PrimaryKey"
        Me.GridColumn19.Name = "GridColumn19"
        Me.GridColumn19.OptionsColumn.AllowFocus = False
        Me.GridColumn19.OptionsColumn.ReadOnly = True
        '
        'GridColumn20
        '
        Me.GridColumn20.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn20.AppearanceHeader.Options.UseFont = True
        Me.GridColumn20.Caption = "PersonId"
        Me.GridColumn20.FieldName = "PersonId"
        Me.GridColumn20.Name = "GridColumn20"
        Me.GridColumn20.OptionsColumn.AllowFocus = False
        Me.GridColumn20.OptionsColumn.ReadOnly = True
        '
        'colIsChild
        '
        Me.colIsChild.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colIsChild.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colIsChild.AppearanceHeader.Options.UseFont = True
        Me.colIsChild.Caption = "IsChild"
        Me.colIsChild.FieldName = "IsChild"
        Me.colIsChild.Name = "colIsChild"
        Me.colIsChild.OptionsColumn.AllowFocus = False
        Me.colIsChild.OptionsColumn.ReadOnly = True
        Me.colIsChild.Width = 73
        '
        'colFirstName
        '
        Me.colFirstName.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colFirstName.AppearanceHeader.Options.UseFont = True
        Me.colFirstName.Caption = "FirstName"
        Me.colFirstName.FieldName = "FirstName"
        Me.colFirstName.Name = "colFirstName"
        Me.colFirstName.OptionsColumn.AllowFocus = False
        Me.colFirstName.OptionsColumn.ReadOnly = True
        '
        'colMiddleInit
        '
        Me.colMiddleInit.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colMiddleInit.AppearanceHeader.Options.UseFont = True
        Me.colMiddleInit.Caption = "MiddleInit"
        Me.colMiddleInit.FieldName = "MiddleInit"
        Me.colMiddleInit.Name = "colMiddleInit"
        Me.colMiddleInit.OptionsColumn.AllowFocus = False
        Me.colMiddleInit.OptionsColumn.ReadOnly = True
        '
        'colLastName
        '
        Me.colLastName.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colLastName.AppearanceHeader.Options.UseFont = True
        Me.colLastName.Caption = "LastName"
        Me.colLastName.FieldName = "LastName"
        Me.colLastName.Name = "colLastName"
        Me.colLastName.OptionsColumn.AllowFocus = False
        Me.colLastName.OptionsColumn.ReadOnly = True
        '
        'colDOB
        '
        Me.colDOB.AppearanceCell.Options.UseTextOptions = True
        Me.colDOB.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colDOB.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colDOB.AppearanceHeader.Options.UseFont = True
        Me.colDOB.Caption = "DOB"
        Me.colDOB.DisplayFormat.FormatString = "M/d/yyyy"
        Me.colDOB.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colDOB.FieldName = "DOB"
        Me.colDOB.Name = "colDOB"
        Me.colDOB.OptionsColumn.AllowFocus = False
        Me.colDOB.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colDOB.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colDOB.OptionsColumn.ReadOnly = True
        Me.colDOB.Visible = True
        Me.colDOB.VisibleIndex = 2
        Me.colDOB.Width = 68
        '
        'colGender
        '
        Me.colGender.AppearanceCell.Options.UseTextOptions = True
        Me.colGender.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colGender.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colGender.AppearanceHeader.Options.UseFont = True
        Me.colGender.AppearanceHeader.Options.UseTextOptions = True
        Me.colGender.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colGender.Caption = "Gender"
        Me.colGender.FieldName = "Gender"
        Me.colGender.Name = "colGender"
        Me.colGender.OptionsColumn.AllowEdit = False
        Me.colGender.OptionsColumn.AllowFocus = False
        Me.colGender.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colGender.OptionsColumn.ReadOnly = True
        Me.colGender.Visible = True
        Me.colGender.VisibleIndex = 4
        Me.colGender.Width = 70
        '
        'colIdentificationNumber
        '
        Me.colIdentificationNumber.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colIdentificationNumber.AppearanceHeader.Options.UseFont = True
        Me.colIdentificationNumber.AppearanceHeader.Options.UseTextOptions = True
        Me.colIdentificationNumber.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colIdentificationNumber.Caption = "Identification Number"
        Me.colIdentificationNumber.FieldName = "IdentificationNumber"
        Me.colIdentificationNumber.Name = "colIdentificationNumber"
        Me.colIdentificationNumber.OptionsColumn.AllowEdit = False
        Me.colIdentificationNumber.OptionsColumn.AllowFocus = False
        Me.colIdentificationNumber.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colIdentificationNumber.OptionsColumn.ReadOnly = True
        Me.colIdentificationNumber.Visible = True
        Me.colIdentificationNumber.VisibleIndex = 3
        Me.colIdentificationNumber.Width = 230
        '
        'colPhotoData
        '
        Me.colPhotoData.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colPhotoData.AppearanceHeader.Options.UseFont = True
        Me.colPhotoData.Caption = "PhotoData"
        Me.colPhotoData.FieldName = "PhotoData"
        Me.colPhotoData.Name = "colPhotoData"
        Me.colPhotoData.OptionsColumn.AllowFocus = False
        Me.colPhotoData.OptionsColumn.ReadOnly = True
        '
        'GridColumn21
        '
        Me.GridColumn21.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn21.AppearanceHeader.Options.UseFont = True
        Me.GridColumn21.Caption = "Comment"
        Me.GridColumn21.FieldName = "Comment"
        Me.GridColumn21.Name = "GridColumn21"
        Me.GridColumn21.OptionsColumn.AllowFocus = False
        Me.GridColumn21.OptionsColumn.ReadOnly = True
        '
        'GridColumn22
        '
        Me.GridColumn22.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn22.AppearanceHeader.Options.UseFont = True
        Me.GridColumn22.Caption = "IsDirty"
        Me.GridColumn22.FieldName = "IsDirty"
        Me.GridColumn22.Name = "GridColumn22"
        Me.GridColumn22.OptionsColumn.AllowFocus = False
        Me.GridColumn22.OptionsColumn.ReadOnly = True
        '
        'GridColumn23
        '
        Me.GridColumn23.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn23.AppearanceHeader.Options.UseFont = True
        Me.GridColumn23.Caption = "IsInEdit"
        Me.GridColumn23.FieldName = "IsInEdit"
        Me.GridColumn23.Name = "GridColumn23"
        Me.GridColumn23.OptionsColumn.AllowFocus = False
        Me.GridColumn23.OptionsColumn.ReadOnly = True
        '
        'GridColumn24
        '
        Me.GridColumn24.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn24.AppearanceHeader.Options.UseFont = True
        Me.GridColumn24.Caption = "IsNew"
        Me.GridColumn24.FieldName = "IsNew"
        Me.GridColumn24.Name = "GridColumn24"
        Me.GridColumn24.OptionsColumn.AllowFocus = False
        Me.GridColumn24.OptionsColumn.ReadOnly = True
        '
        'GV_OriginalAddress
        '
        Me.GV_OriginalAddress.Appearance.EvenRow.BackColor = System.Drawing.Color.White
        Me.GV_OriginalAddress.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.GV_OriginalAddress.Appearance.FocusedCell.ForeColor = System.Drawing.Color.Black
        Me.GV_OriginalAddress.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GV_OriginalAddress.Appearance.FocusedCell.Options.UseFont = True
        Me.GV_OriginalAddress.Appearance.FocusedCell.Options.UseForeColor = True
        Me.GV_OriginalAddress.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.GV_OriginalAddress.Appearance.FocusedRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GV_OriginalAddress.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.GV_OriginalAddress.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GV_OriginalAddress.Appearance.FocusedRow.Options.UseFont = True
        Me.GV_OriginalAddress.Appearance.FocusedRow.Options.UseForeColor = True
        Me.GV_OriginalAddress.Appearance.HeaderPanel.Options.UseFont = True
        Me.GV_OriginalAddress.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn7, Me.GridColumn8, Me.GridColumn25, Me.GridColumn26, Me.GridColumn27, Me.GridColumn28, Me.GridColumn29, Me.GridColumn30, Me.GridColumn31, Me.GridColumn32, Me.GridColumn33, Me.GridColumn34, Me.GridColumn35, Me.GridColumn36})
        Me.GV_OriginalAddress.GridControl = Me.GC_OriginalData
        Me.GV_OriginalAddress.Name = "GV_OriginalAddress"
        Me.GV_OriginalAddress.OptionsBehavior.Editable = False
        Me.GV_OriginalAddress.OptionsCustomization.AllowColumnMoving = False
        Me.GV_OriginalAddress.OptionsCustomization.AllowFilter = False
        Me.GV_OriginalAddress.OptionsCustomization.AllowGroup = False
        Me.GV_OriginalAddress.OptionsCustomization.AllowSort = False
        Me.GV_OriginalAddress.OptionsFilter.AllowColumnMRUFilterList = False
        Me.GV_OriginalAddress.OptionsFilter.AllowFilterEditor = False
        Me.GV_OriginalAddress.OptionsFilter.AllowMRUFilterList = False
        Me.GV_OriginalAddress.OptionsMenu.EnableColumnMenu = False
        Me.GV_OriginalAddress.OptionsMenu.EnableFooterMenu = False
        Me.GV_OriginalAddress.OptionsMenu.EnableGroupPanelMenu = False
        Me.GV_OriginalAddress.OptionsView.ShowGroupPanel = False
        Me.GV_OriginalAddress.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        Me.GV_OriginalAddress.ViewCaption = "Address"
        '
        'GridColumn7
        '
        Me.GridColumn7.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn7.AppearanceHeader.Options.UseFont = True
        Me.GridColumn7.Caption = "PrimaryKey"
        Me.GridColumn7.FieldName = "PrimaryKey"
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.OptionsColumn.ReadOnly = True
        '
        'GridColumn8
        '
        Me.GridColumn8.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn8.AppearanceHeader.Options.UseFont = True
        Me.GridColumn8.Caption = "AddressId"
        Me.GridColumn8.FieldName = "AddressId"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.OptionsColumn.ReadOnly = True
        '
        'GridColumn25
        '
        Me.GridColumn25.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn25.AppearanceHeader.Options.UseFont = True
        Me.GridColumn25.Caption = "PersonId"
        Me.GridColumn25.FieldName = "PersonId"
        Me.GridColumn25.Name = "GridColumn25"
        Me.GridColumn25.OptionsColumn.ReadOnly = True
        '
        'GridColumn26
        '
        Me.GridColumn26.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn26.AppearanceHeader.Options.UseFont = True
        Me.GridColumn26.Caption = "Address Line 1"
        Me.GridColumn26.FieldName = "Address1"
        Me.GridColumn26.Name = "GridColumn26"
        Me.GridColumn26.OptionsColumn.AllowEdit = False
        Me.GridColumn26.OptionsColumn.AllowFocus = False
        Me.GridColumn26.OptionsColumn.ReadOnly = True
        Me.GridColumn26.Visible = True
        Me.GridColumn26.VisibleIndex = 0
        Me.GridColumn26.Width = 140
        '
        'GridColumn27
        '
        Me.GridColumn27.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn27.AppearanceHeader.Options.UseFont = True
        Me.GridColumn27.Caption = "Address Line 2"
        Me.GridColumn27.FieldName = "Address2"
        Me.GridColumn27.Name = "GridColumn27"
        Me.GridColumn27.OptionsColumn.AllowEdit = False
        Me.GridColumn27.OptionsColumn.AllowFocus = False
        Me.GridColumn27.OptionsColumn.ReadOnly = True
        Me.GridColumn27.Visible = True
        Me.GridColumn27.VisibleIndex = 1
        Me.GridColumn27.Width = 120
        '
        'GridColumn28
        '
        Me.GridColumn28.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn28.AppearanceHeader.Options.UseFont = True
        Me.GridColumn28.Caption = "City"
        Me.GridColumn28.FieldName = "City"
        Me.GridColumn28.Name = "GridColumn28"
        Me.GridColumn28.OptionsColumn.AllowEdit = False
        Me.GridColumn28.OptionsColumn.AllowFocus = False
        Me.GridColumn28.OptionsColumn.ReadOnly = True
        Me.GridColumn28.Visible = True
        Me.GridColumn28.VisibleIndex = 2
        Me.GridColumn28.Width = 134
        '
        'GridColumn29
        '
        Me.GridColumn29.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn29.AppearanceHeader.Options.UseFont = True
        Me.GridColumn29.Caption = "State"
        Me.GridColumn29.FieldName = "Region"
        Me.GridColumn29.Name = "GridColumn29"
        Me.GridColumn29.OptionsColumn.AllowEdit = False
        Me.GridColumn29.OptionsColumn.AllowFocus = False
        Me.GridColumn29.OptionsColumn.ReadOnly = True
        Me.GridColumn29.Visible = True
        Me.GridColumn29.VisibleIndex = 3
        Me.GridColumn29.Width = 85
        '
        'GridColumn30
        '
        Me.GridColumn30.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn30.AppearanceHeader.Options.UseFont = True
        Me.GridColumn30.Caption = "Zip"
        Me.GridColumn30.FieldName = "PostalCode"
        Me.GridColumn30.Name = "GridColumn30"
        Me.GridColumn30.OptionsColumn.AllowEdit = False
        Me.GridColumn30.OptionsColumn.AllowFocus = False
        Me.GridColumn30.OptionsColumn.ReadOnly = True
        Me.GridColumn30.Visible = True
        Me.GridColumn30.VisibleIndex = 4
        Me.GridColumn30.Width = 78
        '
        'GridColumn31
        '
        Me.GridColumn31.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn31.AppearanceHeader.Options.UseFont = True
        Me.GridColumn31.Caption = "isMailing"
        Me.GridColumn31.FieldName = "isMailing"
        Me.GridColumn31.Name = "GridColumn31"
        Me.GridColumn31.OptionsColumn.ReadOnly = True
        '
        'GridColumn32
        '
        Me.GridColumn32.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn32.AppearanceHeader.Options.UseFont = True
        Me.GridColumn32.Caption = "isPrimaryPhysical"
        Me.GridColumn32.FieldName = "isPrimaryPhysical"
        Me.GridColumn32.Name = "GridColumn32"
        Me.GridColumn32.OptionsColumn.ReadOnly = True
        '
        'GridColumn33
        '
        Me.GridColumn33.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn33.AppearanceHeader.Options.UseFont = True
        Me.GridColumn33.Caption = "Comment"
        Me.GridColumn33.FieldName = "Comment"
        Me.GridColumn33.Name = "GridColumn33"
        Me.GridColumn33.OptionsColumn.ReadOnly = True
        '
        'GridColumn34
        '
        Me.GridColumn34.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn34.AppearanceHeader.Options.UseFont = True
        Me.GridColumn34.Caption = "IsDirty"
        Me.GridColumn34.FieldName = "IsDirty"
        Me.GridColumn34.Name = "GridColumn34"
        Me.GridColumn34.OptionsColumn.ReadOnly = True
        '
        'GridColumn35
        '
        Me.GridColumn35.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn35.AppearanceHeader.Options.UseFont = True
        Me.GridColumn35.Caption = "IsInEdit"
        Me.GridColumn35.FieldName = "IsInEdit"
        Me.GridColumn35.Name = "GridColumn35"
        Me.GridColumn35.OptionsColumn.ReadOnly = True
        '
        'GridColumn36
        '
        Me.GridColumn36.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn36.AppearanceHeader.Options.UseFont = True
        Me.GridColumn36.Caption = "IsNew"
        Me.GridColumn36.FieldName = "IsNew"
        Me.GridColumn36.Name = "GridColumn36"
        Me.GridColumn36.OptionsColumn.ReadOnly = True
        '
        'GC_OriginalData
        '
        Me.GC_OriginalData.DataSource = Me.PersonBindingSource
        GridLevelNode1.LevelTemplate = Me.GV_OriginalAddress
        GridLevelNode1.RelationName = "Addresses"
        GridLevelNode2.LevelTemplate = Me.GV_OriginalPhone
        GridLevelNode2.RelationName = "PhoneNumbers"
        Me.GC_OriginalData.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1, GridLevelNode2})
        Me.GC_OriginalData.Location = New System.Drawing.Point(12, 320)
        Me.GC_OriginalData.MainView = Me.GV_OriginalPerson
        Me.GC_OriginalData.Name = "GC_OriginalData"
        Me.GC_OriginalData.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.LUE_Phone})
        Me.GC_OriginalData.Size = New System.Drawing.Size(612, 169)
        Me.GC_OriginalData.TabIndex = 2
        Me.GC_OriginalData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_OriginalPhone, Me.GV_OriginalPerson, Me.GV_OriginalAddress})
        '
        'PersonBindingSource
        '
        Me.PersonBindingSource.DataSource = GetType(Person)
        '
        'GV_OriginalPhone
        '
        Me.GV_OriginalPhone.Appearance.EvenRow.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPhone.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPhone.Appearance.FocusedCell.BorderColor = System.Drawing.Color.Black
        Me.GV_OriginalPhone.Appearance.FocusedCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GV_OriginalPhone.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GV_OriginalPhone.Appearance.FocusedCell.Options.UseBorderColor = True
        Me.GV_OriginalPhone.Appearance.FocusedCell.Options.UseFont = True
        Me.GV_OriginalPhone.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPhone.Appearance.FocusedRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GV_OriginalPhone.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.GV_OriginalPhone.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GV_OriginalPhone.Appearance.FocusedRow.Options.UseFont = True
        Me.GV_OriginalPhone.Appearance.FocusedRow.Options.UseForeColor = True
        Me.GV_OriginalPhone.Appearance.HeaderPanel.Options.UseFont = True
        Me.GV_OriginalPhone.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn37, Me.GridColumn38, Me.GridColumn39, Me.GridColumn40, Me.GridColumn41, Me.GridColumn42, Me.GridColumn43, Me.GridColumn44, Me.GridColumn45, Me.GridColumn46})
        Me.GV_OriginalPhone.GridControl = Me.GC_OriginalData
        Me.GV_OriginalPhone.Name = "GV_OriginalPhone"
        Me.GV_OriginalPhone.OptionsCustomization.AllowColumnMoving = False
        Me.GV_OriginalPhone.OptionsCustomization.AllowFilter = False
        Me.GV_OriginalPhone.OptionsCustomization.AllowGroup = False
        Me.GV_OriginalPhone.OptionsCustomization.AllowSort = False
        Me.GV_OriginalPhone.OptionsFilter.AllowColumnMRUFilterList = False
        Me.GV_OriginalPhone.OptionsFilter.AllowFilterEditor = False
        Me.GV_OriginalPhone.OptionsFilter.AllowMRUFilterList = False
        Me.GV_OriginalPhone.OptionsMenu.EnableColumnMenu = False
        Me.GV_OriginalPhone.OptionsMenu.EnableFooterMenu = False
        Me.GV_OriginalPhone.OptionsMenu.EnableGroupPanelMenu = False
        Me.GV_OriginalPhone.OptionsView.ShowGroupPanel = False
        Me.GV_OriginalPhone.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        Me.GV_OriginalPhone.ViewCaption = "Phone Number"
        '
        'GridColumn37
        '
        Me.GridColumn37.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn37.AppearanceHeader.Options.UseFont = True
        Me.GridColumn37.Caption = "PrimaryKey"
        Me.GridColumn37.FieldName = "PrimaryKey"
        Me.GridColumn37.Name = "GridColumn37"
        Me.GridColumn37.OptionsColumn.ReadOnly = True
        '
        'GridColumn38
        '
        Me.GridColumn38.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn38.AppearanceHeader.Options.UseFont = True
        Me.GridColumn38.Caption = "PhoneId"
        Me.GridColumn38.FieldName = "PhoneId"
        Me.GridColumn38.Name = "GridColumn38"
        Me.GridColumn38.OptionsColumn.ReadOnly = True
        '
        'GridColumn39
        '
        Me.GridColumn39.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn39.AppearanceHeader.Options.UseFont = True
        Me.GridColumn39.Caption = "PersonId"
        Me.GridColumn39.FieldName = "PersonId"
        Me.GridColumn39.Name = "GridColumn39"
        Me.GridColumn39.OptionsColumn.ReadOnly = True
        '
        'GridColumn40
        '
        Me.GridColumn40.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn40.AppearanceHeader.Options.UseFont = True
        Me.GridColumn40.Caption = "Phone Type"
        Me.GridColumn40.ColumnEdit = Me.LUE_Phone
        Me.GridColumn40.FieldName = "PhoneNumberTId"
        Me.GridColumn40.Name = "GridColumn40"
        Me.GridColumn40.OptionsColumn.AllowEdit = False
        Me.GridColumn40.OptionsColumn.AllowFocus = False
        Me.GridColumn40.OptionsColumn.ReadOnly = True
        Me.GridColumn40.Visible = True
        Me.GridColumn40.VisibleIndex = 0
        '
        'LUE_Phone
        '
        Me.LUE_Phone.AutoHeight = False
        Me.LUE_Phone.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, False, False, False, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject4, "", Nothing, Nothing, False)})
        Me.LUE_Phone.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("TypeDescription", "Name1")})
        Me.LUE_Phone.DisplayMember = "TypeDescription"
        Me.LUE_Phone.Name = "LUE_Phone"
        Me.LUE_Phone.ReadOnly = True
        Me.LUE_Phone.ShowFooter = False
        Me.LUE_Phone.ShowHeader = False
        Me.LUE_Phone.ShowLines = False
        Me.LUE_Phone.ValueMember = "TypeId"
        '
        'GridColumn41
        '
        Me.GridColumn41.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn41.AppearanceHeader.Options.UseFont = True
        Me.GridColumn41.Caption = "Telephone Number"
        Me.GridColumn41.FieldName = "Phone"
        Me.GridColumn41.Name = "GridColumn41"
        Me.GridColumn41.OptionsColumn.AllowEdit = False
        Me.GridColumn41.OptionsColumn.AllowFocus = False
        Me.GridColumn41.OptionsColumn.ReadOnly = True
        Me.GridColumn41.Visible = True
        Me.GridColumn41.VisibleIndex = 2
        '
        'GridColumn42
        '
        Me.GridColumn42.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn42.AppearanceHeader.Options.UseFont = True
        Me.GridColumn42.Caption = "Comment"
        Me.GridColumn42.FieldName = "Comment"
        Me.GridColumn42.Name = "GridColumn42"
        Me.GridColumn42.OptionsColumn.AllowEdit = False
        Me.GridColumn42.OptionsColumn.AllowFocus = False
        Me.GridColumn42.OptionsColumn.ReadOnly = True
        Me.GridColumn42.Visible = True
        Me.GridColumn42.VisibleIndex = 3
        '
        'GridColumn43
        '
        Me.GridColumn43.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn43.AppearanceHeader.Options.UseFont = True
        Me.GridColumn43.Caption = "IsDirty"
        Me.GridColumn43.FieldName = "IsDirty"
        Me.GridColumn43.Name = "GridColumn43"
        Me.GridColumn43.OptionsColumn.ReadOnly = True
        '
        'GridColumn44
        '
        Me.GridColumn44.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn44.AppearanceHeader.Options.UseFont = True
        Me.GridColumn44.Caption = "IsInEdit"
        Me.GridColumn44.FieldName = "IsInEdit"
        Me.GridColumn44.Name = "GridColumn44"
        Me.GridColumn44.OptionsColumn.ReadOnly = True
        '
        'GridColumn45
        '
        Me.GridColumn45.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn45.AppearanceHeader.Options.UseFont = True
        Me.GridColumn45.Caption = "IsNew"
        Me.GridColumn45.FieldName = "IsNew"
        Me.GridColumn45.Name = "GridColumn45"
        Me.GridColumn45.OptionsColumn.ReadOnly = True
        '
        'GridColumn46
        '
        Me.GridColumn46.AppearanceCell.Options.UseFont = True
        Me.GridColumn46.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn46.AppearanceHeader.Options.UseFont = True
        Me.GridColumn46.Caption = "Area Code"
        Me.GridColumn46.FieldName = "AreaCode"
        Me.GridColumn46.Name = "GridColumn46"
        Me.GridColumn46.OptionsColumn.AllowEdit = False
        Me.GridColumn46.OptionsColumn.AllowFocus = False
        Me.GridColumn46.OptionsColumn.ReadOnly = True
        Me.GridColumn46.Visible = True
        Me.GridColumn46.VisibleIndex = 1
        '
        'GV_OriginalPerson
        '
        Me.GV_OriginalPerson.Appearance.Empty.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPerson.Appearance.Empty.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GV_OriginalPerson.Appearance.Empty.ForeColor = System.Drawing.Color.Black
        Me.GV_OriginalPerson.Appearance.Empty.Options.UseBackColor = True
        Me.GV_OriginalPerson.Appearance.Empty.Options.UseFont = True
        Me.GV_OriginalPerson.Appearance.Empty.Options.UseForeColor = True
        Me.GV_OriginalPerson.Appearance.EvenRow.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPerson.Appearance.EvenRow.Options.UseBackColor = True
        Me.GV_OriginalPerson.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPerson.Appearance.FocusedCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GV_OriginalPerson.Appearance.FocusedCell.ForeColor = System.Drawing.Color.Black
        Me.GV_OriginalPerson.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GV_OriginalPerson.Appearance.FocusedCell.Options.UseFont = True
        Me.GV_OriginalPerson.Appearance.FocusedCell.Options.UseForeColor = True
        Me.GV_OriginalPerson.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPerson.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.GV_OriginalPerson.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GV_OriginalPerson.Appearance.FocusedRow.Options.UseForeColor = True
        Me.GV_OriginalPerson.Appearance.GroupRow.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPerson.Appearance.GroupRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GV_OriginalPerson.Appearance.GroupRow.ForeColor = System.Drawing.Color.Black
        Me.GV_OriginalPerson.Appearance.GroupRow.Options.UseBackColor = True
        Me.GV_OriginalPerson.Appearance.GroupRow.Options.UseFont = True
        Me.GV_OriginalPerson.Appearance.GroupRow.Options.UseForeColor = True
        Me.GV_OriginalPerson.Appearance.HeaderPanel.Options.UseFont = True
        Me.GV_OriginalPerson.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GV_OriginalPerson.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GV_OriginalPerson.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPerson.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GV_OriginalPerson.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.GV_OriginalPerson.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.GV_OriginalPerson.Appearance.HideSelectionRow.Options.UseFont = True
        Me.GV_OriginalPerson.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.GV_OriginalPerson.Appearance.OddRow.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPerson.Appearance.OddRow.Options.UseBackColor = True
        Me.GV_OriginalPerson.Appearance.Row.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPerson.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GV_OriginalPerson.Appearance.Row.ForeColor = System.Drawing.Color.Black
        Me.GV_OriginalPerson.Appearance.Row.Options.UseBackColor = True
        Me.GV_OriginalPerson.Appearance.Row.Options.UseFont = True
        Me.GV_OriginalPerson.Appearance.Row.Options.UseForeColor = True
        Me.GV_OriginalPerson.Appearance.SelectedRow.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPerson.Appearance.SelectedRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GV_OriginalPerson.Appearance.SelectedRow.ForeColor = System.Drawing.Color.Black
        Me.GV_OriginalPerson.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_OriginalPerson.Appearance.SelectedRow.Options.UseFont = True
        Me.GV_OriginalPerson.Appearance.SelectedRow.Options.UseForeColor = True
        Me.GV_OriginalPerson.Appearance.TopNewRow.BackColor = System.Drawing.Color.White
        Me.GV_OriginalPerson.Appearance.TopNewRow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GV_OriginalPerson.Appearance.TopNewRow.ForeColor = System.Drawing.Color.Black
        Me.GV_OriginalPerson.Appearance.TopNewRow.Options.UseBackColor = True
        Me.GV_OriginalPerson.Appearance.TopNewRow.Options.UseFont = True
        Me.GV_OriginalPerson.Appearance.TopNewRow.Options.UseForeColor = True
        Me.GV_OriginalPerson.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn47, Me.GridColumn48, Me.GridColumn49, Me.GridColumn50, Me.GridColumn51, Me.GridColumn52, Me.GridColumn53, Me.GridColumn54, Me.GridColumn55, Me.GridColumn62, Me.GridColumn56, Me.GridColumn57, Me.GridColumn58, Me.GridColumn59, Me.GridColumn60, Me.GridColumn61})
        Me.GV_OriginalPerson.GridControl = Me.GC_OriginalData
        Me.GV_OriginalPerson.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.GV_OriginalPerson.Name = "GV_OriginalPerson"
        Me.GV_OriginalPerson.OptionsBehavior.Editable = False
        Me.GV_OriginalPerson.OptionsCustomization.AllowColumnMoving = False
        Me.GV_OriginalPerson.OptionsCustomization.AllowFilter = False
        Me.GV_OriginalPerson.OptionsCustomization.AllowGroup = False
        Me.GV_OriginalPerson.OptionsCustomization.AllowSort = False
        Me.GV_OriginalPerson.OptionsDetail.AllowOnlyOneMasterRowExpanded = True
        Me.GV_OriginalPerson.OptionsFilter.AllowColumnMRUFilterList = False
        Me.GV_OriginalPerson.OptionsFilter.AllowFilterEditor = False
        Me.GV_OriginalPerson.OptionsFilter.AllowMRUFilterList = False
        Me.GV_OriginalPerson.OptionsMenu.EnableColumnMenu = False
        Me.GV_OriginalPerson.OptionsMenu.EnableFooterMenu = False
        Me.GV_OriginalPerson.OptionsMenu.EnableGroupPanelMenu = False
        Me.GV_OriginalPerson.OptionsNavigation.AutoFocusNewRow = True
        Me.GV_OriginalPerson.OptionsNavigation.UseTabKey = False
        Me.GV_OriginalPerson.OptionsView.EnableAppearanceEvenRow = True
        Me.GV_OriginalPerson.OptionsView.EnableAppearanceOddRow = True
        Me.GV_OriginalPerson.OptionsView.ShowGroupPanel = False
        Me.GV_OriginalPerson.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.GridColumn47, DevExpress.Data.ColumnSortOrder.Ascending)})
        Me.GV_OriginalPerson.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        '
        'GridColumn47
        '
        Me.GridColumn47.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn47.AppearanceHeader.Options.UseFont = True
        Me.GridColumn47.AppearanceHeader.Options.UseTextOptions = True
        Me.GridColumn47.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.GridColumn47.Caption = "Full Name"
        Me.GridColumn47.FieldName = "FullNameLastFirst"
        Me.GridColumn47.Name = "GridColumn47"
        Me.GridColumn47.OptionsColumn.AllowEdit = False
        Me.GridColumn47.OptionsColumn.AllowFocus = False
        Me.GridColumn47.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridColumn47.OptionsColumn.ReadOnly = True
        Me.GridColumn47.OptionsFilter.AllowAutoFilter = False
        Me.GridColumn47.OptionsFilter.AllowFilter = False
        Me.GridColumn47.SortMode = DevExpress.XtraGrid.ColumnSortMode.DisplayText
        Me.GridColumn47.Visible = True
        Me.GridColumn47.VisibleIndex = 0
        Me.GridColumn47.Width = 198
        '
        'GridColumn48
        '
        Me.GridColumn48.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn48.AppearanceHeader.Options.UseFont = True
        Me.GridColumn48.Caption = "PrimaryKey"
        Me.GridColumn48.FieldName = "PrimaryKey"
        Me.GridColumn48.Name = "GridColumn48"
        Me.GridColumn48.OptionsColumn.ReadOnly = True
        '
        'GridColumn49
        '
        Me.GridColumn49.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn49.AppearanceHeader.Options.UseFont = True
        Me.GridColumn49.Caption = "PersonId"
        Me.GridColumn49.FieldName = "PersonId"
        Me.GridColumn49.Name = "GridColumn49"
        Me.GridColumn49.OptionsColumn.ReadOnly = True
        '
        'GridColumn50
        '
        Me.GridColumn50.AppearanceCell.Options.UseTextOptions = True
        Me.GridColumn50.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridColumn50.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn50.AppearanceHeader.Options.UseFont = True
        Me.GridColumn50.Caption = "IsChild"
        Me.GridColumn50.FieldName = "IsChild"
        Me.GridColumn50.Name = "GridColumn50"
        Me.GridColumn50.OptionsColumn.ReadOnly = True
        Me.GridColumn50.Width = 73
        '
        'GridColumn51
        '
        Me.GridColumn51.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn51.AppearanceHeader.Options.UseFont = True
        Me.GridColumn51.Caption = "FirstName"
        Me.GridColumn51.FieldName = "FirstName"
        Me.GridColumn51.Name = "GridColumn51"
        Me.GridColumn51.OptionsColumn.ReadOnly = True
        '
        'GridColumn52
        '
        Me.GridColumn52.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn52.AppearanceHeader.Options.UseFont = True
        Me.GridColumn52.Caption = "MiddleInit"
        Me.GridColumn52.FieldName = "MiddleInit"
        Me.GridColumn52.Name = "GridColumn52"
        Me.GridColumn52.OptionsColumn.ReadOnly = True
        '
        'GridColumn53
        '
        Me.GridColumn53.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn53.AppearanceHeader.Options.UseFont = True
        Me.GridColumn53.Caption = "LastName"
        Me.GridColumn53.FieldName = "LastName"
        Me.GridColumn53.Name = "GridColumn53"
        Me.GridColumn53.OptionsColumn.ReadOnly = True
        '
        'GridColumn54
        '
        Me.GridColumn54.AppearanceCell.Options.UseTextOptions = True
        Me.GridColumn54.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridColumn54.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn54.AppearanceHeader.Options.UseFont = True
        Me.GridColumn54.Caption = "DOB"
        Me.GridColumn54.DisplayFormat.FormatString = "M/d/yyyy"
        Me.GridColumn54.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.GridColumn54.FieldName = "DOB"
        Me.GridColumn54.Name = "GridColumn54"
        Me.GridColumn54.OptionsColumn.AllowFocus = False
        Me.GridColumn54.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridColumn54.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridColumn54.OptionsColumn.ReadOnly = True
        Me.GridColumn54.OptionsFilter.AllowAutoFilter = False
        Me.GridColumn54.OptionsFilter.AllowFilter = False
        Me.GridColumn54.Visible = True
        Me.GridColumn54.VisibleIndex = 1
        '
        'GridColumn55
        '
        Me.GridColumn55.AppearanceCell.Options.UseTextOptions = True
        Me.GridColumn55.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridColumn55.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn55.AppearanceHeader.Options.UseFont = True
        Me.GridColumn55.AppearanceHeader.Options.UseTextOptions = True
        Me.GridColumn55.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridColumn55.Caption = "Gender"
        Me.GridColumn55.FieldName = "Gender"
        Me.GridColumn55.Name = "GridColumn55"
        Me.GridColumn55.OptionsColumn.AllowEdit = False
        Me.GridColumn55.OptionsColumn.AllowFocus = False
        Me.GridColumn55.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridColumn55.OptionsColumn.ReadOnly = True
        Me.GridColumn55.OptionsFilter.AllowAutoFilter = False
        Me.GridColumn55.OptionsFilter.AllowFilter = False
        Me.GridColumn55.Visible = True
        Me.GridColumn55.VisibleIndex = 3
        Me.GridColumn55.Width = 71
        '
        'GridColumn62
        '
        Me.GridColumn62.AppearanceHeader.Options.UseTextOptions = True
        Me.GridColumn62.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.GridColumn62.Caption = "Identification Number"
        Me.GridColumn62.FieldName = "IdentificationNumber"
        Me.GridColumn62.Name = "GridColumn62"
        Me.GridColumn62.OptionsColumn.AllowEdit = False
        Me.GridColumn62.OptionsColumn.AllowFocus = False
        Me.GridColumn62.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridColumn62.OptionsColumn.ReadOnly = True
        Me.GridColumn62.OptionsFilter.AllowAutoFilter = False
        Me.GridColumn62.OptionsFilter.AllowFilter = False
        Me.GridColumn62.Visible = True
        Me.GridColumn62.VisibleIndex = 2
        Me.GridColumn62.Width = 250
        '
        'GridColumn56
        '
        Me.GridColumn56.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn56.AppearanceHeader.Options.UseFont = True
        Me.GridColumn56.Caption = "Email"
        Me.GridColumn56.FieldName = "Email"
        Me.GridColumn56.Name = "GridColumn56"
        Me.GridColumn56.OptionsColumn.AllowEdit = False
        Me.GridColumn56.OptionsColumn.AllowFocus = False
        Me.GridColumn56.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridColumn56.OptionsColumn.ReadOnly = True
        Me.GridColumn56.OptionsFilter.AllowAutoFilter = False
        Me.GridColumn56.OptionsFilter.AllowFilter = False
        Me.GridColumn56.Width = 250
        '
        'GridColumn57
        '
        Me.GridColumn57.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn57.AppearanceHeader.Options.UseFont = True
        Me.GridColumn57.Caption = "PhotoData"
        Me.GridColumn57.FieldName = "PhotoData"
        Me.GridColumn57.Name = "GridColumn57"
        Me.GridColumn57.OptionsColumn.ReadOnly = True
        '
        'GridColumn58
        '
        Me.GridColumn58.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn58.AppearanceHeader.Options.UseFont = True
        Me.GridColumn58.Caption = "Comment"
        Me.GridColumn58.FieldName = "Comment"
        Me.GridColumn58.Name = "GridColumn58"
        Me.GridColumn58.OptionsColumn.ReadOnly = True
        '
        'GridColumn59
        '
        Me.GridColumn59.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn59.AppearanceHeader.Options.UseFont = True
        Me.GridColumn59.Caption = "IsDirty"
        Me.GridColumn59.FieldName = "IsDirty"
        Me.GridColumn59.Name = "GridColumn59"
        Me.GridColumn59.OptionsColumn.ReadOnly = True
        '
        'GridColumn60
        '
        Me.GridColumn60.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn60.AppearanceHeader.Options.UseFont = True
        Me.GridColumn60.Caption = "IsInEdit"
        Me.GridColumn60.FieldName = "IsInEdit"
        Me.GridColumn60.Name = "GridColumn60"
        Me.GridColumn60.OptionsColumn.ReadOnly = True
        '
        'GridColumn61
        '
        Me.GridColumn61.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridColumn61.AppearanceHeader.Options.UseFont = True
        Me.GridColumn61.Caption = "IsNew"
        Me.GridColumn61.FieldName = "IsNew"
        Me.GridColumn61.Name = "GridColumn61"
        Me.GridColumn61.OptionsColumn.ReadOnly = True
        '
        'Grp_SearchResults
        '
        Me.Grp_SearchResults.Controls.Add(Me.Lbl_SearchResults)
        Me.Grp_SearchResults.Controls.Add(Me.LabelControl1)
        Me.Grp_SearchResults.Controls.Add(Me.PictureBox1)
        Me.Grp_SearchResults.Controls.Add(Me.GC_OriginalData)
        Me.Grp_SearchResults.Controls.Add(Me.LabelControl8)
        Me.Grp_SearchResults.Controls.Add(Me.GridControlSearch)
        Me.Grp_SearchResults.Controls.Add(Me.BtnSearchContinue)
        Me.Grp_SearchResults.Controls.Add(Me.BtnSearchReturn)
        Me.Grp_SearchResults.Controls.Add(Me.BtnSearchSelect)
        Me.Grp_SearchResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grp_SearchResults.Location = New System.Drawing.Point(0, 0)
        Me.Grp_SearchResults.Name = "Grp_SearchResults"
        Me.Grp_SearchResults.ShowCaption = False
        Me.Grp_SearchResults.Size = New System.Drawing.Size(700, 501)
        Me.Grp_SearchResults.TabIndex = 0
        Me.Grp_SearchResults.Visible = False
        '
        'Lbl_SearchResults
        '
        Me.Lbl_SearchResults.Appearance.Options.UseTextOptions = True
        Me.Lbl_SearchResults.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Lbl_SearchResults.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Lbl_SearchResults.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.Lbl_SearchResults.Location = New System.Drawing.Point(110, 55)
        Me.Lbl_SearchResults.Name = "Lbl_SearchResults"
        Me.Lbl_SearchResults.Size = New System.Drawing.Size(468, 28)
        Me.Lbl_SearchResults.TabIndex = 8
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.Location = New System.Drawing.Point(110, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(514, 37)
        Me.LabelControl1.TabIndex = 7
        Me.LabelControl1.Text = "Notice! The person you have entered may already exist in the system. Review the l" &
    "ist of people below to check for a possible match."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Info_Round_Green_48
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(92, 71)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(15, 305)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(128, 13)
        Me.LabelControl8.TabIndex = 3
        Me.LabelControl8.Text = "New Person - Just Entered"
        '
        'BtnSearchContinue
        '
        Me.BtnSearchContinue.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnSearchContinue.Image = My.Resources.Resources.GreenCheckmark_24
        Me.BtnSearchContinue.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnSearchContinue.Location = New System.Drawing.Point(630, 320)
        Me.BtnSearchContinue.Name = "BtnSearchContinue"
        Me.BtnSearchContinue.Size = New System.Drawing.Size(58, 62)
        Me.BtnSearchContinue.TabIndex = 3
        Me.BtnSearchContinue.Text = "Save "
        '
        'BtnSearchReturn
        '
        Me.BtnSearchReturn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnSearchReturn.Image = My.Resources.Resources.ReturnToForm_24
        Me.BtnSearchReturn.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnSearchReturn.Location = New System.Drawing.Point(630, 427)
        Me.BtnSearchReturn.Name = "BtnSearchReturn"
        Me.BtnSearchReturn.Size = New System.Drawing.Size(58, 62)
        Me.BtnSearchReturn.TabIndex = 4
        Me.BtnSearchReturn.Text = "Go Back"
        '
        'BtnSearchSelect
        '
        Me.BtnSearchSelect.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnSearchSelect.Appearance.Options.UseTextOptions = True
        Me.BtnSearchSelect.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnSearchSelect.Enabled = False
        Me.BtnSearchSelect.Image = My.Resources.Resources.TaskDone_24
        Me.BtnSearchSelect.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnSearchSelect.Location = New System.Drawing.Point(630, 89)
        Me.BtnSearchSelect.Name = "BtnSearchSelect"
        Me.BtnSearchSelect.Size = New System.Drawing.Size(58, 62)
        Me.BtnSearchSelect.TabIndex = 1
        Me.BtnSearchSelect.Text = "Select"
        '
        'Grp_Reconcile
        '
        Me.Grp_Reconcile.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Grp_Reconcile.AppearanceCaption.Options.UseFont = True
        Me.Grp_Reconcile.Controls.Add(Me.BtnCancel3)
        Me.Grp_Reconcile.Controls.Add(Me.LabelControl12)
        Me.Grp_Reconcile.Controls.Add(Me.CLB_Emails)
        Me.Grp_Reconcile.Controls.Add(Me.CLB_Telephone)
        Me.Grp_Reconcile.Controls.Add(Me.LabelControl11)
        Me.Grp_Reconcile.Controls.Add(Me.CLB_Addresses)
        Me.Grp_Reconcile.Controls.Add(Me.LabelControl9)
        Me.Grp_Reconcile.Controls.Add(Me.BtnBack2)
        Me.Grp_Reconcile.Controls.Add(Me.BtnSelect)
        Me.Grp_Reconcile.Cursor = System.Windows.Forms.Cursors.Default
        Me.Grp_Reconcile.Location = New System.Drawing.Point(5000, 0)
        Me.Grp_Reconcile.Name = "Grp_Reconcile"
        Me.Grp_Reconcile.Size = New System.Drawing.Size(700, 501)
        Me.Grp_Reconcile.TabIndex = 1
        Me.Grp_Reconcile.Text = " Reconcile Address, Telephone and Email  Information"
        Me.Grp_Reconcile.Visible = False
        '
        'BtnCancel3
        '
        Me.BtnCancel3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnCancel3.Image = My.Resources.Resources.CancelForm_24
        Me.BtnCancel3.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnCancel3.Location = New System.Drawing.Point(635, 990)
        Me.BtnCancel3.Name = "BtnCancel3"
        Me.BtnCancel3.Size = New System.Drawing.Size(58, 62)
        Me.BtnCancel3.TabIndex = 3
        Me.BtnCancel3.Text = "Cancel"
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(15, 415)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(177, 13)
        Me.LabelControl12.TabIndex = 11
        Me.LabelControl12.Text = "Emails to Reconcile - Select Only One"
        '
        'CLB_Emails
        '
        Me.CLB_Emails.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CLB_Emails.Appearance.Options.UseFont = True
        Me.CLB_Emails.CheckOnClick = True
        Me.CLB_Emails.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.CLB_Emails.Location = New System.Drawing.Point(12, 431)
        Me.CLB_Emails.Name = "CLB_Emails"
        Me.CLB_Emails.Size = New System.Drawing.Size(612, 49)
        Me.CLB_Emails.TabIndex = 2
        '
        'CLB_Telephone
        '
        Me.CLB_Telephone.Appearance.Options.UseFont = True
        Me.CLB_Telephone.CheckOnClick = True
        Me.CLB_Telephone.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.CLB_Telephone.Location = New System.Drawing.Point(12, 238)
        Me.CLB_Telephone.Name = "CLB_Telephone"
        Me.CLB_Telephone.Size = New System.Drawing.Size(612, 170)
        Me.CLB_Telephone.TabIndex = 1
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(15, 222)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(354, 13)
        Me.LabelControl11.TabIndex = 0
        Me.LabelControl11.Text = "Telephone Numbers to Reconcile - Check All Telephone Numbers to Retain"
        '
        'CLB_Addresses
        '
        Me.CLB_Addresses.Appearance.Options.UseFont = True
        Me.CLB_Addresses.CheckOnClick = True
        Me.CLB_Addresses.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.CLB_Addresses.Location = New System.Drawing.Point(12, 43)
        Me.CLB_Addresses.Name = "CLB_Addresses"
        Me.CLB_Addresses.Size = New System.Drawing.Size(612, 171)
        Me.CLB_Addresses.TabIndex = 0
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(15, 27)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(257, 13)
        Me.LabelControl9.TabIndex = 9
        Me.LabelControl9.Text = "Address To Reconcile - Check All Addresses To Retain"
        '
        'BtnBack2
        '
        Me.BtnBack2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnBack2.Image = My.Resources.Resources.ReturnToForm_24
        Me.BtnBack2.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnBack2.Location = New System.Drawing.Point(635, 358)
        Me.BtnBack2.Name = "BtnBack2"
        Me.BtnBack2.Size = New System.Drawing.Size(58, 62)
        Me.BtnBack2.TabIndex = 4
        Me.BtnBack2.Text = "Go Back"
        '
        'BtnSelect
        '
        Me.BtnSelect.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnSelect.Appearance.Options.UseTextOptions = True
        Me.BtnSelect.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnSelect.Image = My.Resources.Resources.ExitForm_24
        Me.BtnSelect.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnSelect.Location = New System.Drawing.Point(635, 426)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.Size = New System.Drawing.Size(58, 62)
        Me.BtnSelect.TabIndex = 5
        Me.BtnSelect.Text = "Continue"
        '
        'BindingSource1
        '
        Me.BindingSource1.DataSource = GetType(TypesTable)
        '
        'TypesTableBindingSource
        '
        Me.TypesTableBindingSource.DataSource = GetType(TypesTable)
        '
        'FrmPersonReconcile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 501)
        Me.Controls.Add(Me.Grp_Reconcile)
        Me.Controls.Add(Me.Grp_SearchResults)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPersonReconcile"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Person Reconcile"
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_Phone2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkBoxThreeWay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_OriginalAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GC_OriginalData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PersonBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_OriginalPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_Phone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_OriginalPerson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grp_SearchResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grp_SearchResults.ResumeLayout(False)
        Me.Grp_SearchResults.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grp_Reconcile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grp_Reconcile.ResumeLayout(False)
        Me.Grp_Reconcile.PerformLayout()
        CType(Me.CLB_Emails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CLB_Telephone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CLB_Addresses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TypesTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
End Namespace
