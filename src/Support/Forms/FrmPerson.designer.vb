Namespace Support.Forms
Partial Class FrmPerson
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.PersonBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.LUE_Phone2 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.TypesTableBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DE_GridDOB = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.TxtEditAreaCode = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.TxtEditPhone = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.TxtEditPhoneComment = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.MemoEditLongPhoneNumber = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.MemoPhoneInfo = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.DE_Photo = New DevExpress.XtraEditors.LabelControl()
        Me.TextIdentificationNumber = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.btnRemovePhoto = New DevExpress.XtraEditors.SimpleButton()
        Me.CBE_Gender = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Lbl_PhotDate = New DevExpress.XtraEditors.LabelControl()
        Me.LBLAge = New DevExpress.XtraEditors.LabelControl()
        Me.PE_Photo = New DevExpress.XtraEditors.PictureEdit()
        Me.TxtLastName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TxtEmail = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.MemoComments = New DevExpress.XtraEditors.MemoEdit()
        Me.TxtMI = New DevExpress.XtraEditors.TextEdit()
        Me.DE_DOB = New DevExpress.XtraEditors.DateEdit()
        Me.TxtFirstName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.BtnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnContinue = New DevExpress.XtraEditors.SimpleButton()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.Grp_StartPage = New DevExpress.XtraEditors.GroupControl()
        Me.TxtKESDElete = New DevExpress.XtraEditors.TextEdit()
        Me.LblKESDelete = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.GC_Phone = New DevExpress.XtraGrid.GridControl()
        Me.GV_Phone = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPrimaryKey1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPhoneId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonId1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPhoneNumberTId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAreaCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPhone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComment1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirty1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsInEdit1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsNew1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColSortOrder2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColTelephone = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColTelephoneInfo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BtnPhoneNew = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnPhoneDown = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnPhoneRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnPhoneUp = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.GC_Address = New DevExpress.XtraGrid.GridControl()
        Me.GV_Address = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPrimaryKey = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddressId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAddress1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TXTEditAddress1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colAddress2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TxtEditAddress2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colCity = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TxtEditCiy = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colRegion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TxtEditRegion = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colPostalCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TxtEditPostalCode = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colisMailing = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ChkEditMailing = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colisPrimaryPhysical = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ChkEditPhyical = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colComment = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TxtEditComment = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.colIsDirty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsInEdit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsNew = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColSortOrder = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AddressCol = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MemoEditLongAddessString = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.ColAddressInfo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.MemoEditGeneralInfo = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.BtnAddressUp = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnAddressNew = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnAddressDown = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnAddressRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.RG_Gender = New DevExpress.XtraEditors.RadioGroup()
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.TxtSSN = New DevExpress.XtraEditors.TextEdit()
        Me.LblSSN = New DevExpress.XtraEditors.LabelControl()
        Me.BtnEscape = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PersonBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_Phone2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TypesTableBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DE_GridDOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DE_GridDOB.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtEditAreaCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtEditPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtEditPhoneComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoEditLongPhoneNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoPhoneInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextIdentificationNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBE_Gender.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PE_Photo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLastName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoComments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtMI.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DE_DOB.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DE_DOB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtFirstName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grp_StartPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grp_StartPage.SuspendLayout()
        CType(Me.TxtKESDElete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.GC_Phone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_Phone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.GC_Address, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GV_Address, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTEditAddress1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtEditAddress2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtEditCiy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtEditRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtEditPostalCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkEditMailing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkEditPhyical, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtEditComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoEditLongAddessString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoEditGeneralInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RG_Gender.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSSN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PersonBindingSource
        '
        Me.PersonBindingSource.DataSource = GetType(Person)
        '
        'LUE_Phone2
        '
        Me.LUE_Phone2.AutoHeight = False
        Me.LUE_Phone2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LUE_Phone2.DataSource = Me.TypesTableBindingSource
        Me.LUE_Phone2.DisplayMember = "TypeDescription"
        Me.LUE_Phone2.Name = "LUE_Phone2"
        Me.LUE_Phone2.ValueMember = "TypeId"
        '
        'TypesTableBindingSource
        '
        Me.TypesTableBindingSource.DataSource = GetType(TypesTable)
        '
        'DE_GridDOB
        '
        Me.DE_GridDOB.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DE_GridDOB.Appearance.Options.UseFont = True
        Me.DE_GridDOB.AutoHeight = False
        Me.DE_GridDOB.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DE_GridDOB.DisplayFormat.FormatString = "M/d/yyyy"
        Me.DE_GridDOB.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.DE_GridDOB.EditFormat.FormatString = "M/d/yyyy"
        Me.DE_GridDOB.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.DE_GridDOB.Name = "DE_GridDOB"
        Me.DE_GridDOB.NullDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DE_GridDOB.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'TxtEditAreaCode
        '
        Me.TxtEditAreaCode.AutoHeight = False
        Me.TxtEditAreaCode.MaxLength = 10
        Me.TxtEditAreaCode.Name = "TxtEditAreaCode"
        '
        'TxtEditPhone
        '
        Me.TxtEditPhone.AutoHeight = False
        Me.TxtEditPhone.MaxLength = 50
        Me.TxtEditPhone.Name = "TxtEditPhone"
        '
        'TxtEditPhoneComment
        '
        Me.TxtEditPhoneComment.AutoHeight = False
        Me.TxtEditPhoneComment.MaxLength = 30
        Me.TxtEditPhoneComment.Name = "TxtEditPhoneComment"
        '
        'MemoEditLongPhoneNumber
        '
        Me.MemoEditLongPhoneNumber.Name = "MemoEditLongPhoneNumber"
        Me.MemoEditLongPhoneNumber.ReadOnly = True
        '
        'MemoPhoneInfo
        '
        Me.MemoPhoneInfo.Name = "MemoPhoneInfo"
        Me.MemoPhoneInfo.ReadOnly = True
        '
        'DE_Photo
        '
        Me.DE_Photo.Appearance.Options.UseTextOptions = True
        Me.DE_Photo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.DE_Photo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.DE_Photo.Location = New System.Drawing.Point(552, 129)
        Me.DE_Photo.Name = "DE_Photo"
        Me.DE_Photo.Size = New System.Drawing.Size(78, 13)
        Me.DE_Photo.TabIndex = 48
        Me.DE_Photo.Text = "[ Date ]"
        '
        'TextIdentificationNumber
        '
        Me.TextIdentificationNumber.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PersonBindingSource, "IdentificationNumber", True))
        Me.TextIdentificationNumber.EditValue = ""
        Me.TextIdentificationNumber.Location = New System.Drawing.Point(11, 68)
        Me.TextIdentificationNumber.Name = "TextIdentificationNumber"
        Me.TextIdentificationNumber.Properties.MaxLength = 30
        Me.TextIdentificationNumber.Size = New System.Drawing.Size(170, 20)
        Me.TextIdentificationNumber.TabIndex = 5
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(14, 53)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(103, 13)
        Me.LabelControl13.TabIndex = 46
        Me.LabelControl13.Text = "Identification Number"
        '
        'btnRemovePhoto
        '
        Me.btnRemovePhoto.Appearance.Options.UseTextOptions = True
        Me.btnRemovePhoto.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.btnRemovePhoto.Image = Global.TelmeTia.My.Resources.Resources.RemoveImage_24
        Me.btnRemovePhoto.Location = New System.Drawing.Point(552, 154)
        Me.btnRemovePhoto.Name = "btnRemovePhoto"
        Me.btnRemovePhoto.Size = New System.Drawing.Size(78, 46)
        Me.btnRemovePhoto.TabIndex = 12
        Me.btnRemovePhoto.Text = "Remove Photo"
        '
        'CBE_Gender
        '
        Me.CBE_Gender.EditValue = "Unknown"
        Me.CBE_Gender.Location = New System.Drawing.Point(535, 23)
        Me.CBE_Gender.Name = "CBE_Gender"
        Me.CBE_Gender.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBE_Gender.Properties.Appearance.Options.UseFont = True
        Me.CBE_Gender.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBE_Gender.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.CBE_Gender.Properties.Items.AddRange(New Object() {"Unknown", "Female", "Male"})
        Me.CBE_Gender.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CBE_Gender.Size = New System.Drawing.Size(82, 20)
        Me.CBE_Gender.TabIndex = 4
        '
        'Lbl_PhotDate
        '
        Me.Lbl_PhotDate.Appearance.Options.UseTextOptions = True
        Me.Lbl_PhotDate.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.Lbl_PhotDate.Location = New System.Drawing.Point(552, 110)
        Me.Lbl_PhotDate.Name = "Lbl_PhotDate"
        Me.Lbl_PhotDate.Size = New System.Drawing.Size(78, 13)
        Me.Lbl_PhotDate.TabIndex = 44
        Me.Lbl_PhotDate.Text = "Photo Saved On"
        Me.Lbl_PhotDate.Visible = False
        '
        'LBLAge
        '
        Me.LBLAge.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LBLAge.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLAge.Appearance.Options.UseBackColor = True
        Me.LBLAge.Appearance.Options.UseFont = True
        Me.LBLAge.Appearance.Options.UseTextOptions = True
        Me.LBLAge.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LBLAge.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LBLAge.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LBLAge.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LBLAge.Location = New System.Drawing.Point(416, 45)
        Me.LBLAge.Name = "LBLAge"
        Me.LBLAge.Size = New System.Drawing.Size(111, 17)
        Me.LBLAge.TabIndex = 43
        '
        'PE_Photo
        '
        Me.PE_Photo.CausesValidation = False
        Me.PE_Photo.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PersonBindingSource, "PhotoImage", True))
        Me.PE_Photo.Location = New System.Drawing.Point(638, 8)
        Me.PE_Photo.Name = "PE_Photo"
        Me.PE_Photo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.PE_Photo.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PE_Photo.Properties.Appearance.Options.UseBackColor = True
        Me.PE_Photo.Properties.Appearance.Options.UseFont = True
        Me.PE_Photo.Properties.NullText = "No photo"
        Me.PE_Photo.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.Image
        Me.PE_Photo.Properties.ShowMenu = False
        Me.PE_Photo.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        Me.PE_Photo.Size = New System.Drawing.Size(144, 192)
        Me.PE_Photo.TabIndex = 13
        Me.PE_Photo.TabStop = True
        '
        'TxtLastName
        '
        Me.TxtLastName.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PersonBindingSource, "LastName", True))
        Me.TxtLastName.EditValue = ""
        Me.TxtLastName.Location = New System.Drawing.Point(11, 23)
        Me.TxtLastName.Name = "TxtLastName"
        Me.TxtLastName.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLastName.Properties.Appearance.Options.UseFont = True
        Me.TxtLastName.Properties.MaxLength = 30
        Me.TxtLastName.Size = New System.Drawing.Size(170, 20)
        Me.TxtLastName.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelControl1.Location = New System.Drawing.Point(203, 8)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(51, 13)
        Me.LabelControl1.TabIndex = 31
        Me.LabelControl1.Text = "First Name"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelControl2.Location = New System.Drawing.Point(386, 8)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(26, 13)
        Me.LabelControl2.TabIndex = 32
        Me.LabelControl2.Text = "Initial"
        '
        'TxtEmail
        '
        Me.TxtEmail.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PersonBindingSource, "Email", True))
        Me.TxtEmail.Location = New System.Drawing.Point(340, 68)
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmail.Properties.Appearance.Options.UseFont = True
        Me.TxtEmail.Properties.MaxLength = 50
        Me.TxtEmail.Size = New System.Drawing.Size(213, 20)
        Me.TxtEmail.TabIndex = 7
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Options.UseTextOptions = True
        Me.LabelControl3.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelControl3.Location = New System.Drawing.Point(14, 8)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl3.TabIndex = 30
        Me.LabelControl3.Text = "Last Name"
        '
        'MemoComments
        '
        Me.MemoComments.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PersonBindingSource, "Comment", True))
        Me.MemoComments.EditValue = ""
        Me.MemoComments.Location = New System.Drawing.Point(11, 110)
        Me.MemoComments.Name = "MemoComments"
        Me.MemoComments.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MemoComments.Properties.Appearance.Options.UseFont = True
        Me.MemoComments.Properties.MaxLength = 198
        Me.MemoComments.Size = New System.Drawing.Size(312, 90)
        Me.MemoComments.TabIndex = 9
        '
        'TxtMI
        '
        Me.TxtMI.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PersonBindingSource, "MiddleInit", True))
        Me.TxtMI.EditValue = ""
        Me.TxtMI.Location = New System.Drawing.Point(387, 23)
        Me.TxtMI.Name = "TxtMI"
        Me.TxtMI.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMI.Properties.Appearance.Options.UseFont = True
        Me.TxtMI.Properties.MaxLength = 1
        Me.TxtMI.Size = New System.Drawing.Size(23, 20)
        Me.TxtMI.TabIndex = 2
        '
        'DE_DOB
        '
        Me.DE_DOB.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PersonBindingSource, "DOB", True))
        Me.DE_DOB.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DE_DOB.Location = New System.Drawing.Point(427, 23)
        Me.DE_DOB.Name = "DE_DOB"
        Me.DE_DOB.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.DE_DOB.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DE_DOB.Properties.Appearance.Options.UseFont = True
        Me.DE_DOB.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DE_DOB.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.DE_DOB.Properties.MaxValue = New Date(2078, 12, 31, 0, 0, 0, 0)
        Me.DE_DOB.Properties.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DE_DOB.Properties.NullDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DE_DOB.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DE_DOB.Size = New System.Drawing.Size(90, 20)
        Me.DE_DOB.TabIndex = 3
        '
        'TxtFirstName
        '
        Me.TxtFirstName.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PersonBindingSource, "FirstName", True))
        Me.TxtFirstName.EditValue = ""
        Me.TxtFirstName.Location = New System.Drawing.Point(199, 23)
        Me.TxtFirstName.Name = "TxtFirstName"
        Me.TxtFirstName.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFirstName.Properties.Appearance.Options.UseFont = True
        Me.TxtFirstName.Properties.MaxLength = 30
        Me.TxtFirstName.Size = New System.Drawing.Size(170, 20)
        Me.TxtFirstName.TabIndex = 1
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Options.UseTextOptions = True
        Me.LabelControl4.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelControl4.Location = New System.Drawing.Point(430, 8)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(61, 13)
        Me.LabelControl4.TabIndex = 34
        Me.LabelControl4.Text = "Date of Birth"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Options.UseTextOptions = True
        Me.LabelControl7.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelControl7.Location = New System.Drawing.Point(14, 94)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl7.TabIndex = 36
        Me.LabelControl7.Text = "Comments"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Options.UseTextOptions = True
        Me.LabelControl5.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelControl5.Location = New System.Drawing.Point(537, 8)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(35, 13)
        Me.LabelControl5.TabIndex = 33
        Me.LabelControl5.Text = "Gender"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Options.UseTextOptions = True
        Me.LabelControl6.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelControl6.Location = New System.Drawing.Point(343, 53)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(24, 13)
        Me.LabelControl6.TabIndex = 35
        Me.LabelControl6.Text = "Email"
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnCancel.Image = Global.TelmeTia.My.Resources.Resources.CancelForm_24
        Me.BtnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnCancel.Location = New System.Drawing.Point(724, 464)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(58, 62)
        Me.BtnCancel.TabIndex = 18
        Me.BtnCancel.Text = "Cancel"
        '
        'BtnContinue
        '
        Me.BtnContinue.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnContinue.Enabled = False
        Me.BtnContinue.Image = Global.TelmeTia.My.Resources.Resources.ExitForm_24
        Me.BtnContinue.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnContinue.Location = New System.Drawing.Point(660, 464)
        Me.BtnContinue.Name = "BtnContinue"
        Me.BtnContinue.Size = New System.Drawing.Size(58, 62)
        Me.BtnContinue.TabIndex = 17
        Me.BtnContinue.Text = "Continue"
        '
        'BindingSource1
        '
        Me.BindingSource1.DataSource = GetType(TypesTable)
        '
        'Grp_StartPage
        '
        Me.Grp_StartPage.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Grp_StartPage.Controls.Add(Me.TxtKESDElete)
        Me.Grp_StartPage.Controls.Add(Me.LblKESDelete)
        Me.Grp_StartPage.Controls.Add(Me.GroupControl2)
        Me.Grp_StartPage.Controls.Add(Me.GroupControl1)
        Me.Grp_StartPage.Controls.Add(Me.RG_Gender)
        Me.Grp_StartPage.Controls.Add(Me.LBLAge)
        Me.Grp_StartPage.Controls.Add(Me.btnRemovePhoto)
        Me.Grp_StartPage.Controls.Add(Me.PE_Photo)
        Me.Grp_StartPage.Controls.Add(Me.BtnExit)
        Me.Grp_StartPage.Controls.Add(Me.BtnSave)
        Me.Grp_StartPage.Controls.Add(Me.TxtSSN)
        Me.Grp_StartPage.Controls.Add(Me.TextIdentificationNumber)
        Me.Grp_StartPage.Controls.Add(Me.DE_Photo)
        Me.Grp_StartPage.Controls.Add(Me.LblSSN)
        Me.Grp_StartPage.Controls.Add(Me.LabelControl13)
        Me.Grp_StartPage.Controls.Add(Me.BtnContinue)
        Me.Grp_StartPage.Controls.Add(Me.BtnCancel)
        Me.Grp_StartPage.Controls.Add(Me.Lbl_PhotDate)
        Me.Grp_StartPage.Controls.Add(Me.CBE_Gender)
        Me.Grp_StartPage.Controls.Add(Me.MemoComments)
        Me.Grp_StartPage.Controls.Add(Me.LabelControl1)
        Me.Grp_StartPage.Controls.Add(Me.LabelControl7)
        Me.Grp_StartPage.Controls.Add(Me.LabelControl6)
        Me.Grp_StartPage.Controls.Add(Me.LabelControl5)
        Me.Grp_StartPage.Controls.Add(Me.TxtLastName)
        Me.Grp_StartPage.Controls.Add(Me.LabelControl4)
        Me.Grp_StartPage.Controls.Add(Me.TxtFirstName)
        Me.Grp_StartPage.Controls.Add(Me.LabelControl2)
        Me.Grp_StartPage.Controls.Add(Me.DE_DOB)
        Me.Grp_StartPage.Controls.Add(Me.TxtMI)
        Me.Grp_StartPage.Controls.Add(Me.TxtEmail)
        Me.Grp_StartPage.Controls.Add(Me.LabelControl3)
        Me.Grp_StartPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grp_StartPage.Location = New System.Drawing.Point(0, 0)
        Me.Grp_StartPage.Name = "Grp_StartPage"
        Me.Grp_StartPage.Size = New System.Drawing.Size(794, 538)
        Me.Grp_StartPage.TabIndex = 0
        Me.Grp_StartPage.Text = "GroupControl1"
        '
        'TxtKESDElete
        '
        Me.TxtKESDElete.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PersonBindingSource, "KESCode", True))
        Me.TxtKESDElete.EditValue = ""
        Me.TxtKESDElete.Location = New System.Drawing.Point(559, 68)
        Me.TxtKESDElete.Name = "TxtKESDElete"
        Me.TxtKESDElete.Properties.Mask.EditMask = "n2"
        Me.TxtKESDElete.Properties.MaxLength = 6
        Me.TxtKESDElete.Size = New System.Drawing.Size(58, 20)
        Me.TxtKESDElete.TabIndex = 8
        '
        'LblKESDelete
        '
        Me.LblKESDelete.Location = New System.Drawing.Point(562, 53)
        Me.LblKESDelete.Name = "LblKESDelete"
        Me.LblKESDelete.Size = New System.Drawing.Size(46, 13)
        Me.LblKESDelete.TabIndex = 56
        Me.LblKESDelete.Text = "KES Code"
        '
        'GroupControl2
        '
        Me.GroupControl2.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.GroupControl2.AppearanceCaption.Options.UseFont = True
        Me.GroupControl2.Controls.Add(Me.GC_Phone)
        Me.GroupControl2.Controls.Add(Me.BtnPhoneNew)
        Me.GroupControl2.Controls.Add(Me.BtnPhoneDown)
        Me.GroupControl2.Controls.Add(Me.BtnPhoneRemove)
        Me.GroupControl2.Controls.Add(Me.BtnPhoneUp)
        Me.GroupControl2.Location = New System.Drawing.Point(401, 206)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(381, 252)
        Me.GroupControl2.TabIndex = 15
        Me.GroupControl2.Text = "Phone Information"
        '
        'GC_Phone
        '
        Me.GC_Phone.DataMember = "PhoneNumbers"
        Me.GC_Phone.DataSource = Me.PersonBindingSource
        Me.GC_Phone.Dock = System.Windows.Forms.DockStyle.Top
        Me.GC_Phone.Location = New System.Drawing.Point(2, 23)
        Me.GC_Phone.MainView = Me.GV_Phone
        Me.GC_Phone.Name = "GC_Phone"
        Me.GC_Phone.Size = New System.Drawing.Size(377, 185)
        Me.GC_Phone.TabIndex = 0
        Me.GC_Phone.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_Phone})
        '
        'GV_Phone
        '
        Me.GV_Phone.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.GV_Phone.Appearance.FocusedCell.ForeColor = System.Drawing.Color.Black
        Me.GV_Phone.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GV_Phone.Appearance.FocusedCell.Options.UseForeColor = True
        Me.GV_Phone.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.GV_Phone.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.GV_Phone.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GV_Phone.Appearance.FocusedRow.Options.UseForeColor = True
        Me.GV_Phone.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.White
        Me.GV_Phone.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.GV_Phone.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.GV_Phone.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.GV_Phone.Appearance.SelectedRow.BackColor = System.Drawing.Color.White
        Me.GV_Phone.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GV_Phone.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPrimaryKey1, Me.colPhoneId, Me.colPersonId1, Me.colPhoneNumberTId, Me.colAreaCode, Me.colPhone, Me.colComment1, Me.colIsDirty1, Me.colIsInEdit1, Me.colIsNew1, Me.ColSortOrder2, Me.ColTelephone, Me.ColTelephoneInfo})
        Me.GV_Phone.GridControl = Me.GC_Phone
        Me.GV_Phone.Name = "GV_Phone"
        Me.GV_Phone.OptionsBehavior.Editable = False
        Me.GV_Phone.OptionsFilter.AllowFilterEditor = False
        Me.GV_Phone.OptionsMenu.EnableColumnMenu = False
        Me.GV_Phone.OptionsMenu.EnableFooterMenu = False
        Me.GV_Phone.OptionsMenu.EnableGroupPanelMenu = False
        Me.GV_Phone.OptionsView.ShowGroupPanel = False
        Me.GV_Phone.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.ColSortOrder2, DevExpress.Data.ColumnSortOrder.Ascending)})
        Me.GV_Phone.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'colPrimaryKey1
        '
        Me.colPrimaryKey1.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colPrimaryKey1.AppearanceHeader.Options.UseFont = True
        Me.colPrimaryKey1.Caption = "PrimaryKey"
        Me.colPrimaryKey1.FieldName = "PrimaryKey"
        Me.colPrimaryKey1.Name = "colPrimaryKey1"
        Me.colPrimaryKey1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        '
        'colPhoneId
        '
        Me.colPhoneId.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colPhoneId.AppearanceHeader.Options.UseFont = True
        Me.colPhoneId.Caption = "PhoneId"
        Me.colPhoneId.FieldName = "PhoneId"
        Me.colPhoneId.Name = "colPhoneId"
        '
        'colPersonId1
        '
        Me.colPersonId1.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colPersonId1.AppearanceHeader.Options.UseFont = True
        Me.colPersonId1.Caption = "PersonId"
        Me.colPersonId1.FieldName = "PersonId"
        Me.colPersonId1.Name = "colPersonId1"
        Me.colPersonId1.Width = 60
        '
        'colPhoneNumberTId
        '
        Me.colPhoneNumberTId.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colPhoneNumberTId.AppearanceHeader.Options.UseFont = True
        Me.colPhoneNumberTId.Caption = "Type"
        Me.colPhoneNumberTId.FieldName = "PhoneNumberTId"
        Me.colPhoneNumberTId.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.colPhoneNumberTId.Name = "colPhoneNumberTId"
        Me.colPhoneNumberTId.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPhoneNumberTId.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPhoneNumberTId.OptionsColumn.AllowMove = False
        Me.colPhoneNumberTId.OptionsColumn.AllowSize = False
        Me.colPhoneNumberTId.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPhoneNumberTId.OptionsFilter.AllowFilter = False
        Me.colPhoneNumberTId.Width = 55
        '
        'colAreaCode
        '
        Me.colAreaCode.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colAreaCode.AppearanceHeader.Options.UseFont = True
        Me.colAreaCode.Caption = "Area Code"
        Me.colAreaCode.ColumnEdit = Me.TxtEditAreaCode
        Me.colAreaCode.FieldName = "AreaCode"
        Me.colAreaCode.Name = "colAreaCode"
        Me.colAreaCode.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colAreaCode.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colAreaCode.OptionsColumn.AllowMove = False
        Me.colAreaCode.OptionsColumn.AllowSize = False
        Me.colAreaCode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colAreaCode.OptionsFilter.AllowFilter = False
        '
        'colPhone
        '
        Me.colPhone.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colPhone.AppearanceHeader.Options.UseFont = True
        Me.colPhone.Caption = "Phone Number"
        Me.colPhone.ColumnEdit = Me.TxtEditPhone
        Me.colPhone.FieldName = "Phone"
        Me.colPhone.Name = "colPhone"
        Me.colPhone.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPhone.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPhone.OptionsColumn.AllowMove = False
        Me.colPhone.OptionsColumn.AllowSize = False
        Me.colPhone.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPhone.OptionsFilter.AllowFilter = False
        Me.colPhone.Width = 139
        '
        'colComment1
        '
        Me.colComment1.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colComment1.AppearanceHeader.Options.UseFont = True
        Me.colComment1.Caption = "Comment"
        Me.colComment1.ColumnEdit = Me.TxtEditPhoneComment
        Me.colComment1.FieldName = "Comment"
        Me.colComment1.Name = "colComment1"
        Me.colComment1.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colComment1.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colComment1.OptionsColumn.AllowMove = False
        Me.colComment1.OptionsColumn.AllowSize = False
        Me.colComment1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colComment1.OptionsFilter.AllowFilter = False
        Me.colComment1.Width = 272
        '
        'colIsDirty1
        '
        Me.colIsDirty1.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colIsDirty1.AppearanceHeader.Options.UseFont = True
        Me.colIsDirty1.Caption = "IsDirty"
        Me.colIsDirty1.FieldName = "IsDirty"
        Me.colIsDirty1.Name = "colIsDirty1"
        Me.colIsDirty1.OptionsColumn.ReadOnly = True
        '
        'colIsInEdit1
        '
        Me.colIsInEdit1.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colIsInEdit1.AppearanceHeader.Options.UseFont = True
        Me.colIsInEdit1.Caption = "IsInEdit"
        Me.colIsInEdit1.FieldName = "IsInEdit"
        Me.colIsInEdit1.Name = "colIsInEdit1"
        Me.colIsInEdit1.OptionsColumn.ReadOnly = True
        '
        'colIsNew1
        '
        Me.colIsNew1.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colIsNew1.AppearanceHeader.Options.UseFont = True
        Me.colIsNew1.Caption = "IsNew"
        Me.colIsNew1.FieldName = "IsNew"
        Me.colIsNew1.Name = "colIsNew1"
        Me.colIsNew1.OptionsColumn.ReadOnly = True
        '
        'ColSortOrder2
        '
        Me.ColSortOrder2.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ColSortOrder2.AppearanceHeader.Options.UseFont = True
        Me.ColSortOrder2.Caption = "SortOrder"
        Me.ColSortOrder2.FieldName = "SortOrder"
        Me.ColSortOrder2.Name = "ColSortOrder2"
        Me.ColSortOrder2.Width = 60
        '
        'ColTelephone
        '
        Me.ColTelephone.Caption = "Telephone"
        Me.ColTelephone.ColumnEdit = Me.MemoEditLongPhoneNumber
        Me.ColTelephone.FieldName = "Telephone"
        Me.ColTelephone.Name = "ColTelephone"
        Me.ColTelephone.OptionsColumn.AllowEdit = False
        Me.ColTelephone.OptionsColumn.ReadOnly = True
        Me.ColTelephone.Visible = True
        Me.ColTelephone.VisibleIndex = 0
        Me.ColTelephone.Width = 190
        '
        'ColTelephoneInfo
        '
        Me.ColTelephoneInfo.Caption = "Information"
        Me.ColTelephoneInfo.ColumnEdit = Me.MemoPhoneInfo
        Me.ColTelephoneInfo.FieldName = "TelephoneInfo"
        Me.ColTelephoneInfo.Name = "ColTelephoneInfo"
        Me.ColTelephoneInfo.OptionsColumn.AllowEdit = False
        Me.ColTelephoneInfo.OptionsColumn.ReadOnly = True
        Me.ColTelephoneInfo.Visible = True
        Me.ColTelephoneInfo.VisibleIndex = 1
        Me.ColTelephoneInfo.Width = 153
        '
        'BtnPhoneNew
        '
        Me.BtnPhoneNew.Image = Global.TelmeTia.My.Resources.Resources.AddTelephone_24
        Me.BtnPhoneNew.Location = New System.Drawing.Point(219, 211)
        Me.BtnPhoneNew.Name = "BtnPhoneNew"
        Me.BtnPhoneNew.Size = New System.Drawing.Size(65, 34)
        Me.BtnPhoneNew.TabIndex = 3
        Me.BtnPhoneNew.Text = "New"
        '
        'BtnPhoneDown
        '
        Me.BtnPhoneDown.Image = Global.TelmeTia.My.Resources.Resources.GreenArrowDown_24
        Me.BtnPhoneDown.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.BtnPhoneDown.Location = New System.Drawing.Point(39, 211)
        Me.BtnPhoneDown.Name = "BtnPhoneDown"
        Me.BtnPhoneDown.Size = New System.Drawing.Size(31, 34)
        Me.BtnPhoneDown.TabIndex = 2
        '
        'BtnPhoneRemove
        '
        Me.BtnPhoneRemove.Image = Global.TelmeTia.My.Resources.Resources.RemoveTelephone_24
        Me.BtnPhoneRemove.Location = New System.Drawing.Point(290, 211)
        Me.BtnPhoneRemove.Name = "BtnPhoneRemove"
        Me.BtnPhoneRemove.Size = New System.Drawing.Size(76, 34)
        Me.BtnPhoneRemove.TabIndex = 4
        Me.BtnPhoneRemove.Text = "Remove"
        '
        'BtnPhoneUp
        '
        Me.BtnPhoneUp.Image = Global.TelmeTia.My.Resources.Resources.GreenArrowUp_24
        Me.BtnPhoneUp.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.BtnPhoneUp.Location = New System.Drawing.Point(5, 211)
        Me.BtnPhoneUp.Name = "BtnPhoneUp"
        Me.BtnPhoneUp.Size = New System.Drawing.Size(31, 34)
        Me.BtnPhoneUp.TabIndex = 1
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.GC_Address)
        Me.GroupControl1.Controls.Add(Me.BtnAddressUp)
        Me.GroupControl1.Controls.Add(Me.BtnAddressNew)
        Me.GroupControl1.Controls.Add(Me.BtnAddressDown)
        Me.GroupControl1.Controls.Add(Me.BtnAddressRemove)
        Me.GroupControl1.Location = New System.Drawing.Point(11, 206)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(384, 252)
        Me.GroupControl1.TabIndex = 14
        Me.GroupControl1.Text = "Address Information"
        '
        'GC_Address
        '
        Me.GC_Address.DataMember = "Addresses"
        Me.GC_Address.DataSource = Me.PersonBindingSource
        Me.GC_Address.Dock = System.Windows.Forms.DockStyle.Top
        Me.GC_Address.Font = New System.Drawing.Font("Tahoma", 8.25!)
        GridLevelNode1.RelationName = "Level1"
        Me.GC_Address.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.GC_Address.Location = New System.Drawing.Point(2, 23)
        Me.GC_Address.MainView = Me.GV_Address
        Me.GC_Address.Name = "GC_Address"
        Me.GC_Address.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.ChkEditMailing, Me.ChkEditPhyical, Me.TXTEditAddress1, Me.TxtEditAddress2, Me.TxtEditCiy, Me.TxtEditRegion, Me.TxtEditPostalCode, Me.TxtEditComment, Me.MemoEditLongAddessString, Me.MemoEditGeneralInfo})
        Me.GC_Address.Size = New System.Drawing.Size(380, 185)
        Me.GC_Address.TabIndex = 1
        Me.GC_Address.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_Address})
        '
        'GV_Address
        '
        Me.GV_Address.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.GV_Address.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GV_Address.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.GV_Address.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.GV_Address.Appearance.FocusedRow.Options.UseBackColor = True
        Me.GV_Address.Appearance.FocusedRow.Options.UseForeColor = True
        Me.GV_Address.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.White
        Me.GV_Address.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.GV_Address.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.GV_Address.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.GV_Address.Appearance.TopNewRow.BackColor = System.Drawing.Color.White
        Me.GV_Address.Appearance.TopNewRow.Options.UseBackColor = True
        Me.GV_Address.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPrimaryKey, Me.colAddressId, Me.colPersonId, Me.colAddress1, Me.colAddress2, Me.colCity, Me.colRegion, Me.colPostalCode, Me.colisMailing, Me.colisPrimaryPhysical, Me.colComment, Me.colIsDirty, Me.colIsInEdit, Me.colIsNew, Me.ColSortOrder, Me.AddressCol, Me.ColAddressInfo})
        Me.GV_Address.GridControl = Me.GC_Address
        Me.GV_Address.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.GV_Address.Name = "GV_Address"
        Me.GV_Address.NewItemRowText = "Click to add new addresses"
        Me.GV_Address.OptionsBehavior.Editable = False
        Me.GV_Address.OptionsBehavior.KeepGroupExpandedOnSorting = False
        Me.GV_Address.OptionsCustomization.AllowColumnMoving = False
        Me.GV_Address.OptionsCustomization.AllowColumnResizing = False
        Me.GV_Address.OptionsCustomization.AllowFilter = False
        Me.GV_Address.OptionsCustomization.AllowGroup = False
        Me.GV_Address.OptionsCustomization.AllowSort = False
        Me.GV_Address.OptionsFilter.AllowColumnMRUFilterList = False
        Me.GV_Address.OptionsFilter.AllowFilterEditor = False
        Me.GV_Address.OptionsFilter.AllowMRUFilterList = False
        Me.GV_Address.OptionsHint.ShowColumnHeaderHints = False
        Me.GV_Address.OptionsMenu.EnableColumnMenu = False
        Me.GV_Address.OptionsMenu.EnableFooterMenu = False
        Me.GV_Address.OptionsMenu.EnableGroupPanelMenu = False
        Me.GV_Address.OptionsView.RowAutoHeight = True
        Me.GV_Address.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GV_Address.OptionsView.ShowGroupPanel = False
        Me.GV_Address.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.ColSortOrder, DevExpress.Data.ColumnSortOrder.Ascending)})
        Me.GV_Address.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'colPrimaryKey
        '
        Me.colPrimaryKey.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colPrimaryKey.AppearanceHeader.Options.UseFont = True
        Me.colPrimaryKey.Caption = "PrimaryKey"
        Me.colPrimaryKey.FieldName = "PrimaryKey"
        Me.colPrimaryKey.Name = "colPrimaryKey"
        '
        'colAddressId
        '
        Me.colAddressId.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colAddressId.AppearanceHeader.Options.UseFont = True
        Me.colAddressId.Caption = "AddressId"
        Me.colAddressId.FieldName = "AddressId"
        Me.colAddressId.Name = "colAddressId"
        '
        'colPersonId
        '
        Me.colPersonId.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colPersonId.AppearanceHeader.Options.UseFont = True
        Me.colPersonId.Caption = "PersonId"
        Me.colPersonId.FieldName = "PersonId"
        Me.colPersonId.Name = "colPersonId"
        '
        'colAddress1
        '
        Me.colAddress1.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colAddress1.AppearanceHeader.Options.UseFont = True
        Me.colAddress1.Caption = "Address Line 1"
        Me.colAddress1.ColumnEdit = Me.TXTEditAddress1
        Me.colAddress1.FieldName = "Address1"
        Me.colAddress1.Name = "colAddress1"
        Me.colAddress1.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colAddress1.OptionsColumn.AllowIncrementalSearch = False
        Me.colAddress1.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colAddress1.OptionsColumn.AllowMove = False
        Me.colAddress1.OptionsColumn.AllowSize = False
        Me.colAddress1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colAddress1.OptionsFilter.AllowFilter = False
        Me.colAddress1.Width = 230
        '
        'TXTEditAddress1
        '
        Me.TXTEditAddress1.AutoHeight = False
        Me.TXTEditAddress1.MaxLength = 50
        Me.TXTEditAddress1.Name = "TXTEditAddress1"
        Me.TXTEditAddress1.UseParentBackground = True
        '
        'colAddress2
        '
        Me.colAddress2.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colAddress2.AppearanceHeader.Options.UseFont = True
        Me.colAddress2.Caption = "Address Line 2"
        Me.colAddress2.ColumnEdit = Me.TxtEditAddress2
        Me.colAddress2.FieldName = "Address2"
        Me.colAddress2.Name = "colAddress2"
        Me.colAddress2.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colAddress2.OptionsColumn.AllowIncrementalSearch = False
        Me.colAddress2.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colAddress2.OptionsColumn.AllowMove = False
        Me.colAddress2.OptionsColumn.AllowSize = False
        Me.colAddress2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colAddress2.OptionsFilter.AllowAutoFilter = False
        Me.colAddress2.OptionsFilter.AllowFilter = False
        Me.colAddress2.Width = 230
        '
        'TxtEditAddress2
        '
        Me.TxtEditAddress2.AutoHeight = False
        Me.TxtEditAddress2.MaxLength = 50
        Me.TxtEditAddress2.Name = "TxtEditAddress2"
        Me.TxtEditAddress2.UseParentBackground = True
        '
        'colCity
        '
        Me.colCity.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colCity.AppearanceHeader.Options.UseFont = True
        Me.colCity.Caption = "City"
        Me.colCity.ColumnEdit = Me.TxtEditCiy
        Me.colCity.FieldName = "City"
        Me.colCity.Name = "colCity"
        Me.colCity.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colCity.OptionsColumn.AllowIncrementalSearch = False
        Me.colCity.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colCity.OptionsColumn.AllowMove = False
        Me.colCity.OptionsColumn.AllowSize = False
        Me.colCity.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colCity.OptionsFilter.AllowFilter = False
        Me.colCity.Width = 173
        '
        'TxtEditCiy
        '
        Me.TxtEditCiy.AutoHeight = False
        Me.TxtEditCiy.MaxLength = 25
        Me.TxtEditCiy.Name = "TxtEditCiy"
        Me.TxtEditCiy.UseParentBackground = True
        '
        'colRegion
        '
        Me.colRegion.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colRegion.AppearanceHeader.Options.UseFont = True
        Me.colRegion.Caption = "State"
        Me.colRegion.ColumnEdit = Me.TxtEditRegion
        Me.colRegion.FieldName = "Region"
        Me.colRegion.Name = "colRegion"
        Me.colRegion.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colRegion.OptionsColumn.AllowIncrementalSearch = False
        Me.colRegion.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colRegion.OptionsColumn.AllowMove = False
        Me.colRegion.OptionsColumn.AllowSize = False
        Me.colRegion.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colRegion.OptionsFilter.AllowFilter = False
        Me.colRegion.Width = 93
        '
        'TxtEditRegion
        '
        Me.TxtEditRegion.AutoHeight = False
        Me.TxtEditRegion.MaxLength = 20
        Me.TxtEditRegion.Name = "TxtEditRegion"
        Me.TxtEditRegion.UseParentBackground = True
        '
        'colPostalCode
        '
        Me.colPostalCode.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colPostalCode.AppearanceHeader.Options.UseFont = True
        Me.colPostalCode.Caption = "Zip"
        Me.colPostalCode.ColumnEdit = Me.TxtEditPostalCode
        Me.colPostalCode.FieldName = "PostalCode"
        Me.colPostalCode.Name = "colPostalCode"
        Me.colPostalCode.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPostalCode.OptionsColumn.AllowIncrementalSearch = False
        Me.colPostalCode.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colPostalCode.OptionsColumn.AllowMove = False
        Me.colPostalCode.OptionsColumn.AllowSize = False
        Me.colPostalCode.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colPostalCode.OptionsFilter.AllowFilter = False
        Me.colPostalCode.Width = 119
        '
        'TxtEditPostalCode
        '
        Me.TxtEditPostalCode.AutoHeight = False
        Me.TxtEditPostalCode.MaxLength = 20
        Me.TxtEditPostalCode.Name = "TxtEditPostalCode"
        Me.TxtEditPostalCode.UseParentBackground = True
        '
        'colisMailing
        '
        Me.colisMailing.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colisMailing.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colisMailing.AppearanceHeader.Options.UseFont = True
        Me.colisMailing.AppearanceHeader.Options.UseTextOptions = True
        Me.colisMailing.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colisMailing.Caption = "Mailing"
        Me.colisMailing.ColumnEdit = Me.ChkEditMailing
        Me.colisMailing.FieldName = "isMailing"
        Me.colisMailing.Name = "colisMailing"
        Me.colisMailing.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colisMailing.OptionsColumn.AllowIncrementalSearch = False
        Me.colisMailing.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colisMailing.OptionsColumn.AllowMove = False
        Me.colisMailing.OptionsColumn.AllowSize = False
        Me.colisMailing.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colisMailing.OptionsFilter.AllowFilter = False
        Me.colisMailing.Width = 90
        '
        'ChkEditMailing
        '
        Me.ChkEditMailing.AutoHeight = False
        Me.ChkEditMailing.Name = "ChkEditMailing"
        Me.ChkEditMailing.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'colisPrimaryPhysical
        '
        Me.colisPrimaryPhysical.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colisPrimaryPhysical.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colisPrimaryPhysical.AppearanceHeader.Options.UseFont = True
        Me.colisPrimaryPhysical.AppearanceHeader.Options.UseTextOptions = True
        Me.colisPrimaryPhysical.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colisPrimaryPhysical.Caption = "Physical"
        Me.colisPrimaryPhysical.ColumnEdit = Me.ChkEditPhyical
        Me.colisPrimaryPhysical.FieldName = "isPrimaryPhysical"
        Me.colisPrimaryPhysical.Name = "colisPrimaryPhysical"
        Me.colisPrimaryPhysical.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colisPrimaryPhysical.OptionsColumn.AllowIncrementalSearch = False
        Me.colisPrimaryPhysical.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colisPrimaryPhysical.OptionsColumn.AllowMove = False
        Me.colisPrimaryPhysical.OptionsColumn.AllowSize = False
        Me.colisPrimaryPhysical.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colisPrimaryPhysical.OptionsFilter.AllowFilter = False
        Me.colisPrimaryPhysical.Width = 83
        '
        'ChkEditPhyical
        '
        Me.ChkEditPhyical.AutoHeight = False
        Me.ChkEditPhyical.Name = "ChkEditPhyical"
        Me.ChkEditPhyical.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'colComment
        '
        Me.colComment.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colComment.AppearanceHeader.Options.UseFont = True
        Me.colComment.Caption = "Comment"
        Me.colComment.ColumnEdit = Me.TxtEditComment
        Me.colComment.FieldName = "Comment"
        Me.colComment.Name = "colComment"
        Me.colComment.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.colComment.OptionsColumn.AllowIncrementalSearch = False
        Me.colComment.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[False]
        Me.colComment.OptionsColumn.AllowMove = False
        Me.colComment.OptionsColumn.AllowSize = False
        Me.colComment.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.colComment.OptionsFilter.AllowFilter = False
        Me.colComment.Width = 211
        '
        'TxtEditComment
        '
        Me.TxtEditComment.AutoHeight = False
        Me.TxtEditComment.MaxLength = 30
        Me.TxtEditComment.Name = "TxtEditComment"
        Me.TxtEditComment.UseParentBackground = True
        '
        'colIsDirty
        '
        Me.colIsDirty.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colIsDirty.AppearanceHeader.Options.UseFont = True
        Me.colIsDirty.Caption = "IsDirty"
        Me.colIsDirty.FieldName = "IsDirty"
        Me.colIsDirty.Name = "colIsDirty"
        Me.colIsDirty.OptionsColumn.ReadOnly = True
        '
        'colIsInEdit
        '
        Me.colIsInEdit.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colIsInEdit.AppearanceHeader.Options.UseFont = True
        Me.colIsInEdit.Caption = "IsInEdit"
        Me.colIsInEdit.FieldName = "IsInEdit"
        Me.colIsInEdit.Name = "colIsInEdit"
        Me.colIsInEdit.OptionsColumn.ReadOnly = True
        '
        'colIsNew
        '
        Me.colIsNew.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.colIsNew.AppearanceHeader.Options.UseFont = True
        Me.colIsNew.Caption = "IsNew"
        Me.colIsNew.FieldName = "IsNew"
        Me.colIsNew.Name = "colIsNew"
        Me.colIsNew.OptionsColumn.ReadOnly = True
        '
        'ColSortOrder
        '
        Me.ColSortOrder.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ColSortOrder.AppearanceHeader.Options.UseFont = True
        Me.ColSortOrder.Caption = "SortOrder"
        Me.ColSortOrder.FieldName = "SortOrder"
        Me.ColSortOrder.Name = "ColSortOrder"
        Me.ColSortOrder.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ColSortOrder.Width = 33
        '
        'AddressCol
        '
        Me.AddressCol.AppearanceCell.Options.UseTextOptions = True
        Me.AddressCol.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.AddressCol.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.AddressCol.Caption = "Address"
        Me.AddressCol.ColumnEdit = Me.MemoEditLongAddessString
        Me.AddressCol.FieldName = "AddressCol"
        Me.AddressCol.Name = "AddressCol"
        Me.AddressCol.OptionsColumn.AllowEdit = False
        Me.AddressCol.OptionsColumn.ReadOnly = True
        Me.AddressCol.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        Me.AddressCol.Visible = True
        Me.AddressCol.VisibleIndex = 0
        Me.AddressCol.Width = 190
        '
        'MemoEditLongAddessString
        '
        Me.MemoEditLongAddessString.Appearance.Options.UseTextOptions = True
        Me.MemoEditLongAddessString.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.MemoEditLongAddessString.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.MemoEditLongAddessString.AppearanceDisabled.Options.UseTextOptions = True
        Me.MemoEditLongAddessString.AppearanceDisabled.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.MemoEditLongAddessString.AppearanceFocused.Options.UseTextOptions = True
        Me.MemoEditLongAddessString.AppearanceFocused.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.MemoEditLongAddessString.AppearanceFocused.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.MemoEditLongAddessString.AppearanceReadOnly.Options.UseTextOptions = True
        Me.MemoEditLongAddessString.AppearanceReadOnly.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.MemoEditLongAddessString.Name = "MemoEditLongAddessString"
        Me.MemoEditLongAddessString.ReadOnly = True
        Me.MemoEditLongAddessString.WordWrap = False
        '
        'ColAddressInfo
        '
        Me.ColAddressInfo.AppearanceCell.Options.UseTextOptions = True
        Me.ColAddressInfo.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.ColAddressInfo.Caption = "Information"
        Me.ColAddressInfo.ColumnEdit = Me.MemoEditGeneralInfo
        Me.ColAddressInfo.FieldName = "ColAddressInfo"
        Me.ColAddressInfo.Name = "ColAddressInfo"
        Me.ColAddressInfo.OptionsColumn.AllowEdit = False
        Me.ColAddressInfo.OptionsColumn.ReadOnly = True
        Me.ColAddressInfo.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        Me.ColAddressInfo.Visible = True
        Me.ColAddressInfo.VisibleIndex = 1
        Me.ColAddressInfo.Width = 153
        '
        'MemoEditGeneralInfo
        '
        Me.MemoEditGeneralInfo.Appearance.Options.UseTextOptions = True
        Me.MemoEditGeneralInfo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.MemoEditGeneralInfo.AppearanceDisabled.Options.UseTextOptions = True
        Me.MemoEditGeneralInfo.AppearanceDisabled.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.MemoEditGeneralInfo.AppearanceFocused.Options.UseTextOptions = True
        Me.MemoEditGeneralInfo.AppearanceFocused.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.MemoEditGeneralInfo.AppearanceReadOnly.Options.UseTextOptions = True
        Me.MemoEditGeneralInfo.AppearanceReadOnly.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.MemoEditGeneralInfo.Name = "MemoEditGeneralInfo"
        '
        'BtnAddressUp
        '
        Me.BtnAddressUp.Image = Global.TelmeTia.My.Resources.Resources.GreenArrowUp_24
        Me.BtnAddressUp.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.BtnAddressUp.Location = New System.Drawing.Point(5, 211)
        Me.BtnAddressUp.Name = "BtnAddressUp"
        Me.BtnAddressUp.Size = New System.Drawing.Size(31, 34)
        Me.BtnAddressUp.TabIndex = 1
        '
        'BtnAddressNew
        '
        Me.BtnAddressNew.Image = Global.TelmeTia.My.Resources.Resources.AddEmail_24
        Me.BtnAddressNew.Location = New System.Drawing.Point(225, 211)
        Me.BtnAddressNew.Name = "BtnAddressNew"
        Me.BtnAddressNew.Size = New System.Drawing.Size(65, 34)
        Me.BtnAddressNew.TabIndex = 3
        Me.BtnAddressNew.Text = "New"
        '
        'BtnAddressDown
        '
        Me.BtnAddressDown.Image = Global.TelmeTia.My.Resources.Resources.GreenArrowDown_24
        Me.BtnAddressDown.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.BtnAddressDown.Location = New System.Drawing.Point(39, 211)
        Me.BtnAddressDown.Name = "BtnAddressDown"
        Me.BtnAddressDown.Size = New System.Drawing.Size(31, 34)
        Me.BtnAddressDown.TabIndex = 2
        '
        'BtnAddressRemove
        '
        Me.BtnAddressRemove.Image = Global.TelmeTia.My.Resources.Resources.RemoveEmail_24
        Me.BtnAddressRemove.Location = New System.Drawing.Point(296, 211)
        Me.BtnAddressRemove.Name = "BtnAddressRemove"
        Me.BtnAddressRemove.Size = New System.Drawing.Size(76, 34)
        Me.BtnAddressRemove.TabIndex = 4
        Me.BtnAddressRemove.Text = "Remove"
        '
        'RG_Gender
        '
        Me.RG_Gender.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PersonBindingSource, "Gender", True))
        Me.RG_Gender.EditValue = "U"
        Me.RG_Gender.Location = New System.Drawing.Point(320, 550)
        Me.RG_Gender.Name = "RG_Gender"
        Me.RG_Gender.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RG_Gender.Properties.Appearance.Options.UseBackColor = True
        Me.RG_Gender.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RG_Gender.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("U", "Unknown"), New DevExpress.XtraEditors.Controls.RadioGroupItem("F", "Female"), New DevExpress.XtraEditors.Controls.RadioGroupItem("M", "Male")})
        Me.RG_Gender.Size = New System.Drawing.Size(155, 20)
        Me.RG_Gender.TabIndex = 54
        Me.RG_Gender.TabStop = False
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnExit.Image = Global.TelmeTia.My.Resources.Resources.ExitForm_24
        Me.BtnExit.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnExit.Location = New System.Drawing.Point(724, 464)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 18
        Me.BtnExit.Text = "Exit"
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnSave.Enabled = False
        Me.BtnSave.Image = Global.TelmeTia.My.Resources.Resources.GreenCheckmark_24
        Me.BtnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnSave.Location = New System.Drawing.Point(659, 464)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(58, 62)
        Me.BtnSave.TabIndex = 17
        Me.BtnSave.Text = "Save"
        '
        'TxtSSN
        '
        Me.TxtSSN.EditValue = ""
        Me.TxtSSN.Location = New System.Drawing.Point(199, 68)
        Me.TxtSSN.Name = "TxtSSN"
        Me.TxtSSN.Properties.MaxLength = 11
        Me.TxtSSN.Size = New System.Drawing.Size(124, 20)
        Me.TxtSSN.TabIndex = 6
        Me.TxtSSN.Visible = False
        '
        'LblSSN
        '
        Me.LblSSN.Location = New System.Drawing.Point(202, 53)
        Me.LblSSN.Name = "LblSSN"
        Me.LblSSN.Size = New System.Drawing.Size(109, 13)
        Me.LblSSN.TabIndex = 46
        Me.LblSSN.Text = "Social Security Number"
        Me.LblSSN.Visible = False
        '
        'BtnEscape
        '
        Me.BtnEscape.CausesValidation = False
        Me.BtnEscape.Location = New System.Drawing.Point(201, 800)
        Me.BtnEscape.Name = "BtnEscape"
        Me.BtnEscape.Size = New System.Drawing.Size(75, 23)
        Me.BtnEscape.TabIndex = 4
        Me.BtnEscape.TabStop = False
        Me.BtnEscape.Text = "Escape"
        '
        'FrmPerson
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnEscape
        Me.ClientSize = New System.Drawing.Size(794, 538)
        Me.Controls.Add(Me.BtnEscape)
        Me.Controls.Add(Me.Grp_StartPage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPerson"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Person Information"
        CType(Me.PersonBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_Phone2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TypesTableBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DE_GridDOB.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DE_GridDOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtEditAreaCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtEditPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtEditPhoneComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoEditLongPhoneNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoPhoneInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextIdentificationNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBE_Gender.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PE_Photo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLastName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoComments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtMI.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DE_DOB.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DE_DOB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtFirstName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grp_StartPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grp_StartPage.ResumeLayout(False)
        Me.Grp_StartPage.PerformLayout()
        CType(Me.TxtKESDElete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.GC_Phone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_Phone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.GC_Address, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GV_Address, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTEditAddress1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtEditAddress2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtEditCiy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtEditRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtEditPostalCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkEditMailing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkEditPhyical, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtEditComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoEditLongAddessString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoEditGeneralInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RG_Gender.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSSN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
