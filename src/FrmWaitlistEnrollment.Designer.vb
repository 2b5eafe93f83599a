Partial Class FrmWaitlistEnrollment
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridLevelNode19 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode20 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim EditorButtonImageOptions25 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject73 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject74 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject75 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject76 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions26 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject77 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject78 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject79 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject80 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim GridLevelNode21 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode22 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim EditorButtonImageOptions27 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject81 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject82 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject83 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject84 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions28 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject85 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject86 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject87 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject88 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWaitlistEnrollment))
        Me.GVAddress = New DevExpress.XtraGrid.Views.Grid.GridView()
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
        Me.GC_Sponsor = New DevExpress.XtraGrid.GridControl()
        Me.GVPhone = New DevExpress.XtraGrid.Views.Grid.GridView()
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
        Me.GVSponsor = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colFullNameFirstLast1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGender1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_SponsorGender = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colDOB1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RIDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.colEmail1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColSponsorPossibleDuplicate = New DevExpress.XtraGrid.Columns.GridColumn()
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
        Me.GVSecondAddress = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn12 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn13 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn14 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn15 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GC_SecondSponsor = New DevExpress.XtraGrid.GridControl()
        Me.GVSecondPhone = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn16 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_SecondPhoneType = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridColumn17 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn18 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn19 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn20 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn21 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn22 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn23 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn24 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn25 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn26 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GVSecondSponsor = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn27 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn28 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_2ndSponsorGender = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridColumn29 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RI2ndDateEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.GridColumn30 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Col2ndPossibleDup = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CE_Sponsor2_PossibleDuplicate = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumn31 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn32 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn33 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn34 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn35 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn36 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn37 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn38 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn39 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn40 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn41 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn42 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn43 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn44 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn45 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn46 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn47 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn48 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnBack = New DevExpress.XtraEditors.SimpleButton()
        Me.TabPageAccount = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl()
        Me.LblChildrenToEnroll = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControlAccount = New DevExpress.XtraEditors.GroupControl()
        Me.picYellowDot = New System.Windows.Forms.PictureBox()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.RGAccountKey = New DevExpress.XtraEditors.RadioGroup()
        Me.lblExistingAccount = New DevExpress.XtraEditors.LabelControl()
        Me.ChkHiddenAccounts = New DevExpress.XtraEditors.CheckEdit()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarBtnAddExistingChild = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnAddNewChild = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnReplaceExistingSponsor = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBtnReplaceWithNewSponsor = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnMerge = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnUndMerge = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnCancelMergeSponsors = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnChildSearchMerger = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnCancelMergeChild = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnSearchMergeSponsor = New DevExpress.XtraBars.BarButtonItem()
        Me.DDBtnChangeSponsor = New DevExpress.XtraEditors.DropDownButton()
        Me.PopupMenu2 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.DDBtnAddChild = New DevExpress.XtraEditors.DropDownButton()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.DDBtnChangeSecondSponsor = New DevExpress.XtraEditors.DropDownButton()
        Me.LblAcctRelationship = New DevExpress.XtraEditors.LabelControl()
        Me.Cbe_RelationshipPayer = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LblPayor = New DevExpress.XtraEditors.LabelControl()
        Me.TEAccountKey = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.CBEAccountKey = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.BtnEnroll = New DevExpress.XtraEditors.SimpleButton()
        Me.TabControlSponsors = New DevExpress.XtraTab.XtraTabControl()
        Me.TabPrimarySponsor = New DevExpress.XtraTab.XtraTabPage()
        Me.CBE_PrimaryImport = New DevExpress.XtraEditors.CheckEdit()
        Me.CBE1stMakePayor = New DevExpress.XtraEditors.CheckEdit()
        Me.Cbe_RelationshipSponsor1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LblSponsorPayerRelationship = New DevExpress.XtraEditors.LabelControl()
        Me.Tab2ndSponsor = New DevExpress.XtraTab.XtraTabPage()
        Me.CBE_SecondImport = New DevExpress.XtraEditors.CheckEdit()
        Me.Cbe_RelationshipSponsor2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LblSecondSponsorPayerRelationship = New DevExpress.XtraEditors.LabelControl()
        Me.CBESecondMakePayor = New DevExpress.XtraEditors.CheckEdit()
        Me.TabPageChild = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.LblLogging1 = New DevExpress.XtraEditors.LabelControl()
        Me.LblLogging2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblInfo = New DevExpress.XtraEditors.LabelControl()
        Me.MELogComment = New DevExpress.XtraEditors.MemoEdit()
        Me.Lbl_LSComment = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.CBELogging = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GCChildren = New DevExpress.XtraGrid.GridControl()
        Me.WaitlistChildBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GVChildren = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colFullnameFirstLast = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGender = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_Gender = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colDOB = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.DE_Date = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.colAge = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colEnrollmentStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_EnrollmentStatus = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colEnrollmentDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colClassroomID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_Classroom = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colIsSelected = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CE_PostFlag = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.colWaitListID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPersonId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMiddleInit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colfullNameLastFirst = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColChildrenPossibleDupicate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CE_ChildPossibleDuplicate = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.CE_Fred = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.TabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.LblAlert = New DevExpress.XtraEditors.LabelControl()
        Me.LblMerge = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GVAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GC_Sponsor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GVPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_PhoneType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GVSponsor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_SponsorGender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RIDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RIDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_SponsorPossibleDuplicate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GVSecondAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GC_SecondSponsor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GVSecondPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_SecondPhoneType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GVSecondSponsor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_2ndSponsorGender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RI2ndDateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RI2ndDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_Sponsor2_PossibleDuplicate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageAccount.SuspendLayout()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl4.SuspendLayout()
        CType(Me.GroupControlAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControlAccount.SuspendLayout()
        CType(Me.picYellowDot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RGAccountKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkHiddenAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Cbe_RelationshipPayer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEAccountKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBEAccountKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControlSponsors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlSponsors.SuspendLayout()
        Me.TabPrimarySponsor.SuspendLayout()
        CType(Me.CBE_PrimaryImport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBE1stMakePayor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Cbe_RelationshipSponsor1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab2ndSponsor.SuspendLayout()
        CType(Me.CBE_SecondImport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Cbe_RelationshipSponsor2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBESecondMakePayor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageChild.SuspendLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.MELogComment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBELogging.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCChildren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WaitlistChildBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GVChildren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DE_Date, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DE_Date.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_EnrollmentStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_Classroom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_PostFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_ChildPossibleDuplicate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_Fred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'GVAddress
        '
        Me.GVAddress.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colAddress1, Me.colAddress2, Me.colCity, Me.colRegion, Me.colPostalCode, Me.colisPrimaryPhysical, Me.colisMailing, Me.colAddressId, Me.colComment2, Me.colIsDirty2, Me.colIsInEdit2, Me.colIsNew2, Me.colPersonId2, Me.colPrimaryKey2, Me.colSortOrder})
        Me.GVAddress.GridControl = Me.GC_Sponsor
        Me.GVAddress.Name = "GVAddress"
        Me.GVAddress.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GVAddress.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GVAddress.OptionsBehavior.ReadOnly = True
        Me.GVAddress.OptionsView.ShowGroupPanel = False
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
        'GC_Sponsor
        '
        GridLevelNode19.LevelTemplate = Me.GVAddress
        GridLevelNode19.RelationName = "Addresses"
        GridLevelNode20.LevelTemplate = Me.GVPhone
        GridLevelNode20.RelationName = "PhoneNumbers"
        Me.GC_Sponsor.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode19, GridLevelNode20})
        Me.GC_Sponsor.Location = New System.Drawing.Point(6, 32)
        Me.GC_Sponsor.MainView = Me.GVSponsor
        Me.GC_Sponsor.Name = "GC_Sponsor"
        Me.GC_Sponsor.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.LUE_SponsorGender, Me.LUE_PhoneType, Me.RIDateEdit1, Me.CE_SponsorPossibleDuplicate})
        Me.GC_Sponsor.Size = New System.Drawing.Size(611, 153)
        Me.GC_Sponsor.TabIndex = 4
        Me.GC_Sponsor.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GVPhone, Me.GVSponsor, Me.GVAddress})
        '
        'GVPhone
        '
        Me.GVPhone.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPhoneNumberTId, Me.colAreaCode, Me.colPhone, Me.colComment3, Me.colPhoneId, Me.colIsDirty3, Me.colIsInEdit3, Me.colIsNew3, Me.colPersonId3, Me.colPrimaryKey3, Me.colSortOrder1})
        Me.GVPhone.GridControl = Me.GC_Sponsor
        Me.GVPhone.Name = "GVPhone"
        Me.GVPhone.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GVPhone.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GVPhone.OptionsBehavior.Editable = False
        Me.GVPhone.OptionsBehavior.ReadOnly = True
        Me.GVPhone.OptionsView.ShowGroupPanel = False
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
        Me.LUE_PhoneType.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, False, False, False, EditorButtonImageOptions25, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject73, SerializableAppearanceObject74, SerializableAppearanceObject75, SerializableAppearanceObject76, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default])})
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
        'GVSponsor
        '
        Me.GVSponsor.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colFullNameFirstLast1, Me.colGender1, Me.colDOB1, Me.colEmail1, Me.ColSponsorPossibleDuplicate, Me.colFullNameLastFirst1, Me.colComment1, Me.colPrimaryKey1, Me.colPersonId1, Me.colFirstName1, Me.colMiddleInit1, Me.colLastName1, Me.colPhotoData1, Me.colPhotoImage1, Me.colPhotoDate1, Me.colIdentificationNumber1, Me.colInitials1, Me.colAge1, Me.colConfidence1, Me.colKESCode1, Me.colIsDirty1, Me.colIsInEdit1, Me.colIsNew1})
        Me.GVSponsor.GridControl = Me.GC_Sponsor
        Me.GVSponsor.Name = "GVSponsor"
        Me.GVSponsor.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GVSponsor.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GVSponsor.OptionsBehavior.ReadOnly = True
        Me.GVSponsor.OptionsCustomization.AllowFilter = False
        Me.GVSponsor.OptionsFilter.AllowFilterEditor = False
        Me.GVSponsor.OptionsView.ShowGroupPanel = False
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
        Me.colFullNameFirstLast1.Width = 202
        '
        'colGender1
        '
        Me.colGender1.Caption = "Gender"
        Me.colGender1.ColumnEdit = Me.LUE_SponsorGender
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
        'LUE_SponsorGender
        '
        Me.LUE_SponsorGender.AutoHeight = False
        Me.LUE_SponsorGender.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, False, False, False, EditorButtonImageOptions26, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject77, SerializableAppearanceObject78, SerializableAppearanceObject79, SerializableAppearanceObject80, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default])})
        Me.LUE_SponsorGender.DisplayMember = "Sex"
        Me.LUE_SponsorGender.Name = "LUE_SponsorGender"
        Me.LUE_SponsorGender.ValueMember = "Key"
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
        '
        'RIDateEdit1
        '
        Me.RIDateEdit1.AutoHeight = False
        Me.RIDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RIDateEdit1.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RIDateEdit1.Name = "RIDateEdit1"
        Me.RIDateEdit1.NullDate = New Date(1900, 1, 1, 0, 0, 0, 0)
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
        Me.colEmail1.VisibleIndex = 3
        Me.colEmail1.Width = 200
        '
        'ColSponsorPossibleDuplicate
        '
        Me.ColSponsorPossibleDuplicate.ColumnEdit = Me.CE_SponsorPossibleDuplicate
        Me.ColSponsorPossibleDuplicate.FieldName = "DisplayImageID"
        Me.ColSponsorPossibleDuplicate.Name = "ColSponsorPossibleDuplicate"
        Me.ColSponsorPossibleDuplicate.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ColSponsorPossibleDuplicate.OptionsColumn.FixedWidth = True
        Me.ColSponsorPossibleDuplicate.OptionsColumn.ReadOnly = True
        Me.ColSponsorPossibleDuplicate.OptionsColumn.ShowCaption = False
        Me.ColSponsorPossibleDuplicate.OptionsFilter.AllowFilter = False
        Me.ColSponsorPossibleDuplicate.ToolTip = "Alert Icon indicates this person may already be in the system.  Double Click Alert" &
    " Icon to check list."
        Me.ColSponsorPossibleDuplicate.Visible = True
        Me.ColSponsorPossibleDuplicate.VisibleIndex = 4
        Me.ColSponsorPossibleDuplicate.Width = 36
        '
        'CE_SponsorPossibleDuplicate
        '
        Me.CE_SponsorPossibleDuplicate.AutoHeight = False
        Me.CE_SponsorPossibleDuplicate.Caption = ""
        Me.CE_SponsorPossibleDuplicate.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.CE_SponsorPossibleDuplicate.DisplayValueChecked = "0"
        Me.CE_SponsorPossibleDuplicate.DisplayValueGrayed = "0"
        Me.CE_SponsorPossibleDuplicate.DisplayValueUnchecked = "0"
        Me.CE_SponsorPossibleDuplicate.ImageOptions.ImageChecked = My.Resources.Resources.AlertOrWarning1_16
        Me.CE_SponsorPossibleDuplicate.ImageOptions.ImageGrayed = My.Resources.Resources.Blank_16
        Me.CE_SponsorPossibleDuplicate.ImageOptions.ImageUnchecked = My.Resources.Resources.MforMerge_16
        Me.CE_SponsorPossibleDuplicate.Name = "CE_SponsorPossibleDuplicate"
        Me.CE_SponsorPossibleDuplicate.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_SponsorPossibleDuplicate.ValueChecked = 1
        Me.CE_SponsorPossibleDuplicate.ValueGrayed = 0
        Me.CE_SponsorPossibleDuplicate.ValueUnchecked = 2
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
        Me.colIdentificationNumber1.FieldName = "IdentificationNumber"
        Me.colIdentificationNumber1.Name = "colIdentificationNumber1"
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
        'GVSecondAddress
        '
        Me.GVSecondAddress.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6, Me.GridColumn7, Me.GridColumn8, Me.GridColumn9, Me.GridColumn10, Me.GridColumn11, Me.GridColumn12, Me.GridColumn13, Me.GridColumn14, Me.GridColumn15})
        Me.GVSecondAddress.GridControl = Me.GC_SecondSponsor
        Me.GVSecondAddress.Name = "GVSecondAddress"
        Me.GVSecondAddress.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GVSecondAddress.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GVSecondAddress.OptionsBehavior.ReadOnly = True
        Me.GVSecondAddress.OptionsView.ShowGroupPanel = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = " Line 1"
        Me.GridColumn1.FieldName = "Address1"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        Me.GridColumn1.OptionsColumn.AllowFocus = False
        Me.GridColumn1.OptionsColumn.ReadOnly = True
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "Line 2"
        Me.GridColumn2.FieldName = "Address2"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        Me.GridColumn2.OptionsColumn.AllowFocus = False
        Me.GridColumn2.OptionsColumn.ReadOnly = True
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "City"
        Me.GridColumn3.FieldName = "City"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        Me.GridColumn3.OptionsColumn.AllowFocus = False
        Me.GridColumn3.OptionsColumn.ReadOnly = True
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "State"
        Me.GridColumn4.FieldName = "Region"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        Me.GridColumn4.OptionsColumn.AllowFocus = False
        Me.GridColumn4.OptionsColumn.FixedWidth = True
        Me.GridColumn4.OptionsColumn.ReadOnly = True
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 3
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "Zip Code"
        Me.GridColumn5.FieldName = "PostalCode"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.OptionsColumn.AllowEdit = False
        Me.GridColumn5.OptionsColumn.AllowFocus = False
        Me.GridColumn5.OptionsColumn.FixedWidth = True
        Me.GridColumn5.OptionsColumn.ReadOnly = True
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 4
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "Physical"
        Me.GridColumn6.FieldName = "isPrimaryPhysical"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.OptionsColumn.AllowEdit = False
        Me.GridColumn6.OptionsColumn.AllowFocus = False
        Me.GridColumn6.OptionsColumn.FixedWidth = True
        Me.GridColumn6.OptionsColumn.ReadOnly = True
        '
        'GridColumn7
        '
        Me.GridColumn7.Caption = "Mailing"
        Me.GridColumn7.FieldName = "isMailing"
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.OptionsColumn.AllowEdit = False
        Me.GridColumn7.OptionsColumn.AllowFocus = False
        Me.GridColumn7.OptionsColumn.FixedWidth = True
        Me.GridColumn7.OptionsColumn.ReadOnly = True
        '
        'GridColumn8
        '
        Me.GridColumn8.FieldName = "AddressId"
        Me.GridColumn8.Name = "GridColumn8"
        '
        'GridColumn9
        '
        Me.GridColumn9.FieldName = "Comment"
        Me.GridColumn9.Name = "GridColumn9"
        '
        'GridColumn10
        '
        Me.GridColumn10.FieldName = "IsDirty"
        Me.GridColumn10.Name = "GridColumn10"
        '
        'GridColumn11
        '
        Me.GridColumn11.FieldName = "IsInEdit"
        Me.GridColumn11.Name = "GridColumn11"
        '
        'GridColumn12
        '
        Me.GridColumn12.FieldName = "IsNew"
        Me.GridColumn12.Name = "GridColumn12"
        '
        'GridColumn13
        '
        Me.GridColumn13.FieldName = "PersonId"
        Me.GridColumn13.Name = "GridColumn13"
        '
        'GridColumn14
        '
        Me.GridColumn14.FieldName = "PrimaryKey"
        Me.GridColumn14.Name = "GridColumn14"
        '
        'GridColumn15
        '
        Me.GridColumn15.FieldName = "SortOrder"
        Me.GridColumn15.Name = "GridColumn15"
        '
        'GC_SecondSponsor
        '
        GridLevelNode21.LevelTemplate = Me.GVSecondAddress
        GridLevelNode21.RelationName = "Addresses"
        GridLevelNode22.LevelTemplate = Me.GVSecondPhone
        GridLevelNode22.RelationName = "PhoneNumbers"
        Me.GC_SecondSponsor.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode21, GridLevelNode22})
        Me.GC_SecondSponsor.Location = New System.Drawing.Point(6, 32)
        Me.GC_SecondSponsor.MainView = Me.GVSecondSponsor
        Me.GC_SecondSponsor.Name = "GC_SecondSponsor"
        Me.GC_SecondSponsor.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.LUE_2ndSponsorGender, Me.LUE_SecondPhoneType, Me.RI2ndDateEdit1, Me.CE_Sponsor2_PossibleDuplicate})
        Me.GC_SecondSponsor.Size = New System.Drawing.Size(611, 153)
        Me.GC_SecondSponsor.TabIndex = 4
        Me.GC_SecondSponsor.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GVSecondPhone, Me.GVSecondSponsor, Me.GVSecondAddress})
        '
        'GVSecondPhone
        '
        Me.GVSecondPhone.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn16, Me.GridColumn17, Me.GridColumn18, Me.GridColumn19, Me.GridColumn20, Me.GridColumn21, Me.GridColumn22, Me.GridColumn23, Me.GridColumn24, Me.GridColumn25, Me.GridColumn26})
        Me.GVSecondPhone.GridControl = Me.GC_SecondSponsor
        Me.GVSecondPhone.Name = "GVSecondPhone"
        Me.GVSecondPhone.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GVSecondPhone.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GVSecondPhone.OptionsBehavior.Editable = False
        Me.GVSecondPhone.OptionsBehavior.ReadOnly = True
        Me.GVSecondPhone.OptionsView.ShowGroupPanel = False
        '
        'GridColumn16
        '
        Me.GridColumn16.Caption = "Type"
        Me.GridColumn16.ColumnEdit = Me.LUE_SecondPhoneType
        Me.GridColumn16.FieldName = "PhoneNumberTId"
        Me.GridColumn16.Name = "GridColumn16"
        Me.GridColumn16.Visible = True
        Me.GridColumn16.VisibleIndex = 0
        '
        'LUE_SecondPhoneType
        '
        Me.LUE_SecondPhoneType.AutoHeight = False
        Me.LUE_SecondPhoneType.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, False, False, False, EditorButtonImageOptions27, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject81, SerializableAppearanceObject82, SerializableAppearanceObject83, SerializableAppearanceObject84, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default])})
        Me.LUE_SecondPhoneType.DisplayMember = "TypeDescription"
        Me.LUE_SecondPhoneType.Name = "LUE_SecondPhoneType"
        Me.LUE_SecondPhoneType.ValueMember = "TypeId"
        '
        'GridColumn17
        '
        Me.GridColumn17.Caption = "Area Code"
        Me.GridColumn17.FieldName = "AreaCode"
        Me.GridColumn17.Name = "GridColumn17"
        Me.GridColumn17.Visible = True
        Me.GridColumn17.VisibleIndex = 1
        '
        'GridColumn18
        '
        Me.GridColumn18.Caption = "Phone"
        Me.GridColumn18.FieldName = "Phone"
        Me.GridColumn18.Name = "GridColumn18"
        Me.GridColumn18.Visible = True
        Me.GridColumn18.VisibleIndex = 2
        '
        'GridColumn19
        '
        Me.GridColumn19.Caption = "Comment"
        Me.GridColumn19.FieldName = "Comment"
        Me.GridColumn19.Name = "GridColumn19"
        Me.GridColumn19.Visible = True
        Me.GridColumn19.VisibleIndex = 3
        '
        'GridColumn20
        '
        Me.GridColumn20.FieldName = "PhoneId"
        Me.GridColumn20.Name = "GridColumn20"
        '
        'GridColumn21
        '
        Me.GridColumn21.FieldName = "IsDirty"
        Me.GridColumn21.Name = "GridColumn21"
        '
        'GridColumn22
        '
        Me.GridColumn22.FieldName = "IsInEdit"
        Me.GridColumn22.Name = "GridColumn22"
        '
        'GridColumn23
        '
        Me.GridColumn23.FieldName = "IsNew"
        Me.GridColumn23.Name = "GridColumn23"
        '
        'GridColumn24
        '
        Me.GridColumn24.FieldName = "PersonId"
        Me.GridColumn24.Name = "GridColumn24"
        '
        'GridColumn25
        '
        Me.GridColumn25.FieldName = "PrimaryKey"
        Me.GridColumn25.Name = "GridColumn25"
        '
        'GridColumn26
        '
        Me.GridColumn26.FieldName = "SortOrder"
        Me.GridColumn26.Name = "GridColumn26"
        '
        'GVSecondSponsor
        '
        Me.GVSecondSponsor.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn27, Me.GridColumn28, Me.GridColumn29, Me.GridColumn30, Me.Col2ndPossibleDup, Me.GridColumn31, Me.GridColumn32, Me.GridColumn33, Me.GridColumn34, Me.GridColumn35, Me.GridColumn36, Me.GridColumn37, Me.GridColumn38, Me.GridColumn39, Me.GridColumn40, Me.GridColumn41, Me.GridColumn42, Me.GridColumn43, Me.GridColumn44, Me.GridColumn45, Me.GridColumn46, Me.GridColumn47, Me.GridColumn48})
        Me.GVSecondSponsor.GridControl = Me.GC_SecondSponsor
        Me.GVSecondSponsor.Name = "GVSecondSponsor"
        Me.GVSecondSponsor.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GVSecondSponsor.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GVSecondSponsor.OptionsBehavior.ReadOnly = True
        Me.GVSecondSponsor.OptionsCustomization.AllowFilter = False
        Me.GVSecondSponsor.OptionsFilter.AllowFilterEditor = False
        Me.GVSecondSponsor.OptionsView.ShowGroupPanel = False
        '
        'GridColumn27
        '
        Me.GridColumn27.Caption = "Name"
        Me.GridColumn27.FieldName = "FullNameFirstLast"
        Me.GridColumn27.Name = "GridColumn27"
        Me.GridColumn27.OptionsColumn.AllowEdit = False
        Me.GridColumn27.OptionsColumn.AllowFocus = False
        Me.GridColumn27.OptionsColumn.AllowSize = False
        Me.GridColumn27.OptionsColumn.ReadOnly = True
        Me.GridColumn27.Visible = True
        Me.GridColumn27.VisibleIndex = 0
        Me.GridColumn27.Width = 202
        '
        'GridColumn28
        '
        Me.GridColumn28.Caption = "Gender"
        Me.GridColumn28.ColumnEdit = Me.LUE_2ndSponsorGender
        Me.GridColumn28.FieldName = "Gender"
        Me.GridColumn28.Name = "GridColumn28"
        Me.GridColumn28.OptionsColumn.AllowEdit = False
        Me.GridColumn28.OptionsColumn.AllowFocus = False
        Me.GridColumn28.OptionsColumn.AllowSize = False
        Me.GridColumn28.OptionsColumn.FixedWidth = True
        Me.GridColumn28.OptionsColumn.ReadOnly = True
        Me.GridColumn28.Visible = True
        Me.GridColumn28.VisibleIndex = 1
        '
        'LUE_2ndSponsorGender
        '
        Me.LUE_2ndSponsorGender.AutoHeight = False
        Me.LUE_2ndSponsorGender.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, False, False, False, EditorButtonImageOptions28, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject85, SerializableAppearanceObject86, SerializableAppearanceObject87, SerializableAppearanceObject88, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default])})
        Me.LUE_2ndSponsorGender.DisplayMember = "Sex"
        Me.LUE_2ndSponsorGender.Name = "LUE_2ndSponsorGender"
        Me.LUE_2ndSponsorGender.ValueMember = "Key"
        '
        'GridColumn29
        '
        Me.GridColumn29.Caption = "DOB"
        Me.GridColumn29.ColumnEdit = Me.RI2ndDateEdit1
        Me.GridColumn29.FieldName = "DOB"
        Me.GridColumn29.Name = "GridColumn29"
        Me.GridColumn29.OptionsColumn.AllowEdit = False
        Me.GridColumn29.OptionsColumn.AllowFocus = False
        Me.GridColumn29.OptionsColumn.AllowSize = False
        Me.GridColumn29.OptionsColumn.FixedWidth = True
        Me.GridColumn29.OptionsColumn.ReadOnly = True
        Me.GridColumn29.Visible = True
        Me.GridColumn29.VisibleIndex = 2
        '
        'RI2ndDateEdit1
        '
        Me.RI2ndDateEdit1.AutoHeight = False
        Me.RI2ndDateEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RI2ndDateEdit1.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RI2ndDateEdit1.Name = "RI2ndDateEdit1"
        Me.RI2ndDateEdit1.NullDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'GridColumn30
        '
        Me.GridColumn30.Caption = "Email"
        Me.GridColumn30.FieldName = "Email"
        Me.GridColumn30.Name = "GridColumn30"
        Me.GridColumn30.OptionsColumn.AllowEdit = False
        Me.GridColumn30.OptionsColumn.AllowFocus = False
        Me.GridColumn30.OptionsColumn.AllowSize = False
        Me.GridColumn30.OptionsColumn.FixedWidth = True
        Me.GridColumn30.OptionsColumn.ReadOnly = True
        Me.GridColumn30.Visible = True
        Me.GridColumn30.VisibleIndex = 3
        Me.GridColumn30.Width = 200
        '
        'Col2ndPossibleDup
        '
        Me.Col2ndPossibleDup.ColumnEdit = Me.CE_Sponsor2_PossibleDuplicate
        Me.Col2ndPossibleDup.FieldName = "PossibleDuplicate"
        Me.Col2ndPossibleDup.Name = "Col2ndPossibleDup"
        Me.Col2ndPossibleDup.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.Col2ndPossibleDup.OptionsColumn.FixedWidth = True
        Me.Col2ndPossibleDup.OptionsColumn.ReadOnly = True
        Me.Col2ndPossibleDup.OptionsColumn.ShowCaption = False
        Me.Col2ndPossibleDup.ToolTip = "Alert Icon indicates this person may already be in the system.  Double Click Alert" &
    " Icon to check list."
        Me.Col2ndPossibleDup.Visible = True
        Me.Col2ndPossibleDup.VisibleIndex = 4
        Me.Col2ndPossibleDup.Width = 36
        '
        'CE_Sponsor2_PossibleDuplicate
        '
        Me.CE_Sponsor2_PossibleDuplicate.AutoHeight = False
        Me.CE_Sponsor2_PossibleDuplicate.Caption = ""
        Me.CE_Sponsor2_PossibleDuplicate.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.CE_Sponsor2_PossibleDuplicate.ImageOptions.ImageChecked = My.Resources.Resources.AlertOrWarning1_16
        Me.CE_Sponsor2_PossibleDuplicate.ImageOptions.ImageUnchecked = My.Resources.Resources.Blank_16
        Me.CE_Sponsor2_PossibleDuplicate.Name = "CE_Sponsor2_PossibleDuplicate"
        Me.CE_Sponsor2_PossibleDuplicate.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_Sponsor2_PossibleDuplicate.NullText = " "
        '
        'GridColumn31
        '
        Me.GridColumn31.FieldName = "FullNameLastFirst"
        Me.GridColumn31.Name = "GridColumn31"
        Me.GridColumn31.OptionsColumn.ReadOnly = True
        '
        'GridColumn32
        '
        Me.GridColumn32.FieldName = "Comment"
        Me.GridColumn32.Name = "GridColumn32"
        '
        'GridColumn33
        '
        Me.GridColumn33.FieldName = "PrimaryKey"
        Me.GridColumn33.Name = "GridColumn33"
        '
        'GridColumn34
        '
        Me.GridColumn34.FieldName = "PersonId"
        Me.GridColumn34.Name = "GridColumn34"
        '
        'GridColumn35
        '
        Me.GridColumn35.FieldName = "FirstName"
        Me.GridColumn35.Name = "GridColumn35"
        '
        'GridColumn36
        '
        Me.GridColumn36.FieldName = "MiddleInit"
        Me.GridColumn36.Name = "GridColumn36"
        '
        'GridColumn37
        '
        Me.GridColumn37.FieldName = "LastName"
        Me.GridColumn37.Name = "GridColumn37"
        '
        'GridColumn38
        '
        Me.GridColumn38.FieldName = "PhotoData"
        Me.GridColumn38.Name = "GridColumn38"
        '
        'GridColumn39
        '
        Me.GridColumn39.FieldName = "PhotoImage"
        Me.GridColumn39.Name = "GridColumn39"
        Me.GridColumn39.OptionsColumn.ReadOnly = True
        '
        'GridColumn40
        '
        Me.GridColumn40.FieldName = "PhotoDate"
        Me.GridColumn40.Name = "GridColumn40"
        '
        'GridColumn41
        '
        Me.GridColumn41.FieldName = "IdentificationNumber"
        Me.GridColumn41.Name = "GridColumn41"
        '
        'GridColumn42
        '
        Me.GridColumn42.FieldName = "Initials"
        Me.GridColumn42.Name = "GridColumn42"
        Me.GridColumn42.OptionsColumn.ReadOnly = True
        '
        'GridColumn43
        '
        Me.GridColumn43.FieldName = "Age"
        Me.GridColumn43.Name = "GridColumn43"
        Me.GridColumn43.OptionsColumn.ReadOnly = True
        '
        'GridColumn44
        '
        Me.GridColumn44.FieldName = "Confidence"
        Me.GridColumn44.Name = "GridColumn44"
        '
        'GridColumn45
        '
        Me.GridColumn45.FieldName = "KESCode"
        Me.GridColumn45.Name = "GridColumn45"
        '
        'GridColumn46
        '
        Me.GridColumn46.FieldName = "IsDirty"
        Me.GridColumn46.Name = "GridColumn46"
        Me.GridColumn46.OptionsColumn.ReadOnly = True
        '
        'GridColumn47
        '
        Me.GridColumn47.FieldName = "IsInEdit"
        Me.GridColumn47.Name = "GridColumn47"
        Me.GridColumn47.OptionsColumn.ReadOnly = True
        '
        'GridColumn48
        '
        Me.GridColumn48.FieldName = "IsNew"
        Me.GridColumn48.Name = "GridColumn48"
        Me.GridColumn48.OptionsColumn.ReadOnly = True
        '
        'BtnExit
        '
        Me.BtnExit.CausesValidation = False
        Me.BtnExit.ImageOptions.Image = My.Resources.Resources.ExitForm_24
        Me.BtnExit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnExit.Location = New System.Drawing.Point(688, 476)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 3
        Me.BtnExit.Text = "Exit"
        '
        'BtnNext
        '
        Me.BtnNext.CausesValidation = False
        Me.BtnNext.ImageOptions.Image = My.Resources.Resources.ForwardArrow_24
        Me.BtnNext.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnNext.Location = New System.Drawing.Point(624, 476)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(58, 62)
        Me.BtnNext.TabIndex = 2
        Me.BtnNext.Text = "Next"
        '
        'BtnBack
        '
        Me.BtnBack.CausesValidation = False
        Me.BtnBack.ImageOptions.Image = My.Resources.Resources.BackArrow_24
        Me.BtnBack.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnBack.Location = New System.Drawing.Point(12, 476)
        Me.BtnBack.Name = "BtnBack"
        Me.BtnBack.Size = New System.Drawing.Size(58, 62)
        Me.BtnBack.TabIndex = 1
        Me.BtnBack.Text = "Back"
        '
        'TabPageAccount
        '
        Me.TabPageAccount.Controls.Add(Me.GroupControl4)
        Me.TabPageAccount.Controls.Add(Me.GroupControlAccount)
        Me.TabPageAccount.Controls.Add(Me.BtnEnroll)
        Me.TabPageAccount.Controls.Add(Me.TabControlSponsors)
        Me.TabPageAccount.Name = "TabPageAccount"
        Me.TabPageAccount.Size = New System.Drawing.Size(729, 450)
        Me.TabPageAccount.Text = "Setup &Account"
        '
        'GroupControl4
        '
        Me.GroupControl4.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl4.AppearanceCaption.Options.UseFont = True
        Me.GroupControl4.Controls.Add(Me.LblChildrenToEnroll)
        Me.GroupControl4.Location = New System.Drawing.Point(10, 361)
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.Size = New System.Drawing.Size(619, 79)
        Me.GroupControl4.TabIndex = 2
        Me.GroupControl4.Text = "Children Selected"
        '
        'LblChildrenToEnroll
        '
        Me.LblChildrenToEnroll.AllowHtmlString = True
        Me.LblChildrenToEnroll.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblChildrenToEnroll.Appearance.Options.UseFont = True
        Me.LblChildrenToEnroll.Appearance.Options.UseTextOptions = True
        Me.LblChildrenToEnroll.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LblChildrenToEnroll.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LblChildrenToEnroll.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LblChildrenToEnroll.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblChildrenToEnroll.Location = New System.Drawing.Point(8, 25)
        Me.LblChildrenToEnroll.Name = "LblChildrenToEnroll"
        Me.LblChildrenToEnroll.Size = New System.Drawing.Size(603, 49)
        Me.LblChildrenToEnroll.TabIndex = 3
        '
        'GroupControlAccount
        '
        Me.GroupControlAccount.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControlAccount.AppearanceCaption.Options.UseFont = True
        Me.GroupControlAccount.Controls.Add(Me.picYellowDot)
        Me.GroupControlAccount.Controls.Add(Me.LabelControl1)
        Me.GroupControlAccount.Controls.Add(Me.RGAccountKey)
        Me.GroupControlAccount.Controls.Add(Me.lblExistingAccount)
        Me.GroupControlAccount.Controls.Add(Me.ChkHiddenAccounts)
        Me.GroupControlAccount.Controls.Add(Me.LblAcctRelationship)
        Me.GroupControlAccount.Controls.Add(Me.Cbe_RelationshipPayer)
        Me.GroupControlAccount.Controls.Add(Me.LblPayor)
        Me.GroupControlAccount.Controls.Add(Me.TEAccountKey)
        Me.GroupControlAccount.Controls.Add(Me.LabelControl2)
        Me.GroupControlAccount.Controls.Add(Me.LabelControl5)
        Me.GroupControlAccount.Controls.Add(Me.CBEAccountKey)
        Me.GroupControlAccount.Location = New System.Drawing.Point(10, 6)
        Me.GroupControlAccount.Name = "GroupControlAccount"
        Me.GroupControlAccount.Size = New System.Drawing.Size(708, 120)
        Me.GroupControlAccount.TabIndex = 0
        Me.GroupControlAccount.Text = "Account"
        '
        'picYellowDot
        '
        Me.picYellowDot.Image = My.Resources.Resources.LightYellowRound16
        Me.picYellowDot.Location = New System.Drawing.Point(11, 95)
        Me.picYellowDot.Name = "picYellowDot"
        Me.picYellowDot.Size = New System.Drawing.Size(16, 16)
        Me.picYellowDot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picYellowDot.TabIndex = 12
        Me.picYellowDot.TabStop = False
        Me.picYellowDot.Visible = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(237, 26)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(107, 13)
        Me.LabelControl1.TabIndex = 11
        Me.LabelControl1.Text = "Existing Primary Payer"
        Me.LabelControl1.Visible = False
        '
        'RGAccountKey
        '
        Me.RGAccountKey.EditValue = 0
        Me.RGAccountKey.Location = New System.Drawing.Point(8, 42)
        Me.RGAccountKey.Name = "RGAccountKey"
        Me.RGAccountKey.Properties.Columns = 1
        Me.RGAccountKey.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "New Account"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Existing Account")})
        Me.RGAccountKey.Properties.Padding = New System.Windows.Forms.Padding(3, 3, 1, 1)
        Me.RGAccountKey.Size = New System.Drawing.Size(115, 49)
        Me.RGAccountKey.TabIndex = 0
        '
        'lblExistingAccount
        '
        Me.lblExistingAccount.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExistingAccount.Appearance.Options.UseFont = True
        Me.lblExistingAccount.Appearance.Options.UseTextOptions = True
        Me.lblExistingAccount.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblExistingAccount.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblExistingAccount.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblExistingAccount.Location = New System.Drawing.Point(32, 93)
        Me.lblExistingAccount.Name = "lblExistingAccount"
        Me.lblExistingAccount.Size = New System.Drawing.Size(670, 20)
        Me.lblExistingAccount.TabIndex = 10
        Me.lblExistingAccount.Text = "lblExistingAccount"
        Me.lblExistingAccount.UseMnemonic = False
        '
        'ChkHiddenAccounts
        '
        Me.ChkHiddenAccounts.Location = New System.Drawing.Point(129, 64)
        Me.ChkHiddenAccounts.MenuManager = Me.BarManager1
        Me.ChkHiddenAccounts.Name = "ChkHiddenAccounts"
        Me.ChkHiddenAccounts.Properties.Caption = "Include Hidden Accounts"
        Me.ChkHiddenAccounts.Size = New System.Drawing.Size(154, 19)
        Me.ChkHiddenAccounts.TabIndex = 3
        Me.ChkHiddenAccounts.Visible = False
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarBtnAddExistingChild, Me.BarBtnAddNewChild, Me.BarBtnReplaceExistingSponsor, Me.BarBtnReplaceWithNewSponsor, Me.BtnMerge, Me.BtnUndMerge, Me.BarButtonItem1, Me.BtnCancelMergeSponsors, Me.BarButtonItem2, Me.BtnChildSearchMerger, Me.BtnCancelMergeChild, Me.BtnSearchMergeSponsor})
        Me.BarManager1.MaxItemId = 14
        Me.BarManager1.MdiMenuMergeStyle = DevExpress.XtraBars.BarMdiMenuMergeStyle.Always
        Me.BarManager1.ShowCloseButton = True
        Me.BarManager1.ShowFullMenus = True
        Me.BarManager1.ShowFullMenusAfterDelay = False
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(760, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 550)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(760, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 550)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(760, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 550)
        '
        'BarBtnAddExistingChild
        '
        Me.BarBtnAddExistingChild.Caption = "Add Existing Child"
        Me.BarBtnAddExistingChild.Id = 0
        Me.BarBtnAddExistingChild.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.BarBtnAddExistingChild.ItemAppearance.Normal.Options.UseFont = True
        Me.BarBtnAddExistingChild.Name = "BarBtnAddExistingChild"
        '
        'BarBtnAddNewChild
        '
        Me.BarBtnAddNewChild.Caption = "Add New Child"
        Me.BarBtnAddNewChild.Id = 1
        Me.BarBtnAddNewChild.Name = "BarBtnAddNewChild"
        '
        'BarBtnReplaceExistingSponsor
        '
        Me.BarBtnReplaceExistingSponsor.Caption = "Replace With Existing Person"
        Me.BarBtnReplaceExistingSponsor.Id = 3
        Me.BarBtnReplaceExistingSponsor.Name = "BarBtnReplaceExistingSponsor"
        '
        'BarBtnReplaceWithNewSponsor
        '
        Me.BarBtnReplaceWithNewSponsor.Caption = "Replace With New Person"
        Me.BarBtnReplaceWithNewSponsor.Id = 4
        Me.BarBtnReplaceWithNewSponsor.Name = "BarBtnReplaceWithNewSponsor"
        '
        'BtnMerge
        '
        Me.BtnMerge.Caption = "Merge"
        Me.BtnMerge.Id = 6
        Me.BtnMerge.Name = "BtnMerge"
        '
        'BtnUndMerge
        '
        Me.BtnUndMerge.Caption = "Undo Merge"
        Me.BtnUndMerge.Id = 7
        Me.BtnUndMerge.Name = "BtnUndMerge"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 8
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BtnCancelMergeSponsors
        '
        Me.BtnCancelMergeSponsors.Caption = "Cancel Merge or Replace"
        Me.BtnCancelMergeSponsors.Id = 9
        Me.BtnCancelMergeSponsors.Name = "BtnCancelMergeSponsors"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "BarButtonItem2"
        Me.BarButtonItem2.Id = 10
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BtnChildSearchMerger
        '
        Me.BtnChildSearchMerger.Caption = "Search && Merge"
        Me.BtnChildSearchMerger.Id = 11
        Me.BtnChildSearchMerger.Name = "BtnChildSearchMerger"
        '
        'BtnCancelMergeChild
        '
        Me.BtnCancelMergeChild.Caption = "Cancel Merge or Add"
        Me.BtnCancelMergeChild.Id = 12
        Me.BtnCancelMergeChild.Name = "BtnCancelMergeChild"
        '
        'BtnSearchMergeSponsor
        '
        Me.BtnSearchMergeSponsor.Caption = "Search && Merge"
        Me.BtnSearchMergeSponsor.Description = "Test"
        Me.BtnSearchMergeSponsor.Id = 13
        Me.BtnSearchMergeSponsor.Name = "BtnSearchMergeSponsor"
        '
        'DDBtnChangeSponsor
        '
        Me.DDBtnChangeSponsor.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DDBtnChangeSponsor.Appearance.Options.UseTextOptions = True
        Me.DDBtnChangeSponsor.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.DDBtnChangeSponsor.DropDownControl = Me.PopupMenu2
        Me.DDBtnChangeSponsor.ImageOptions.Image = My.Resources.Resources.AddUser3_24
        Me.DDBtnChangeSponsor.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.DDBtnChangeSponsor.Location = New System.Drawing.Point(628, 122)
        Me.DDBtnChangeSponsor.Name = "DDBtnChangeSponsor"
        Me.BarManager1.SetPopupContextMenu(Me.DDBtnChangeSponsor, Me.PopupMenu2)
        Me.DDBtnChangeSponsor.Size = New System.Drawing.Size(66, 62)
        Me.DDBtnChangeSponsor.TabIndex = 5
        Me.DDBtnChangeSponsor.Text = "Change"
        Me.DDBtnChangeSponsor.Visible = False
        '
        'PopupMenu2
        '
        Me.PopupMenu2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnReplaceExistingSponsor), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnReplaceWithNewSponsor), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnSearchMergeSponsor), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnCancelMergeSponsors)})
        Me.PopupMenu2.Manager = Me.BarManager1
        Me.PopupMenu2.Name = "PopupMenu2"
        '
        'DDBtnAddChild
        '
        Me.DDBtnAddChild.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DDBtnAddChild.Appearance.Options.UseTextOptions = True
        Me.DDBtnAddChild.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.DDBtnAddChild.DropDownControl = Me.PopupMenu1
        Me.DDBtnAddChild.ImageOptions.Image = My.Resources.Resources.AddUser3_24
        Me.DDBtnAddChild.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.DDBtnAddChild.Location = New System.Drawing.Point(18, 379)
        Me.DDBtnAddChild.Name = "DDBtnAddChild"
        Me.BarManager1.SetPopupContextMenu(Me.DDBtnAddChild, Me.PopupMenu1)
        Me.DDBtnAddChild.Size = New System.Drawing.Size(66, 62)
        Me.DDBtnAddChild.TabIndex = 3
        Me.DDBtnAddChild.Text = "Child"
        '
        'PopupMenu1
        '
        Me.PopupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnAddExistingChild), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBtnAddNewChild), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnChildSearchMerger), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnCancelMergeChild)})
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.MenuAppearance.AppearanceMenu.Normal.BorderColor = System.Drawing.Color.Black
        Me.PopupMenu1.MenuAppearance.AppearanceMenu.Normal.Options.UseBorderColor = True
        Me.PopupMenu1.MenuAppearance.MenuBar.BorderColor = System.Drawing.Color.Black
        Me.PopupMenu1.MenuAppearance.MenuBar.Options.UseBorderColor = True
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'DDBtnChangeSecondSponsor
        '
        Me.DDBtnChangeSecondSponsor.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DDBtnChangeSecondSponsor.Appearance.Options.UseTextOptions = True
        Me.DDBtnChangeSecondSponsor.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.DDBtnChangeSecondSponsor.DropDownControl = Me.PopupMenu2
        Me.DDBtnChangeSecondSponsor.ImageOptions.Image = My.Resources.Resources.AddUser3_24
        Me.DDBtnChangeSecondSponsor.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.DDBtnChangeSecondSponsor.Location = New System.Drawing.Point(628, 122)
        Me.DDBtnChangeSecondSponsor.Name = "DDBtnChangeSecondSponsor"
        Me.BarManager1.SetPopupContextMenu(Me.DDBtnChangeSecondSponsor, Me.PopupMenu2)
        Me.DDBtnChangeSecondSponsor.Size = New System.Drawing.Size(66, 62)
        Me.DDBtnChangeSecondSponsor.TabIndex = 5
        Me.DDBtnChangeSecondSponsor.Text = "Change"
        Me.DDBtnChangeSecondSponsor.Visible = False
        '
        'LblAcctRelationship
        '
        Me.LblAcctRelationship.Location = New System.Drawing.Point(509, 26)
        Me.LblAcctRelationship.Name = "LblAcctRelationship"
        Me.LblAcctRelationship.Size = New System.Drawing.Size(191, 13)
        Me.LblAcctRelationship.TabIndex = 9
        Me.LblAcctRelationship.Text = "Existing Payer's Relationship to Children"
        Me.LblAcctRelationship.Visible = False
        '
        'Cbe_RelationshipPayer
        '
        Me.Cbe_RelationshipPayer.Location = New System.Drawing.Point(507, 42)
        Me.Cbe_RelationshipPayer.MenuManager = Me.BarManager1
        Me.Cbe_RelationshipPayer.Name = "Cbe_RelationshipPayer"
        Me.Cbe_RelationshipPayer.Properties.AutoComplete = False
        Me.Cbe_RelationshipPayer.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Cbe_RelationshipPayer.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.Cbe_RelationshipPayer.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.Cbe_RelationshipPayer.Size = New System.Drawing.Size(193, 20)
        Me.Cbe_RelationshipPayer.TabIndex = 4
        Me.Cbe_RelationshipPayer.Visible = False
        '
        'LblPayor
        '
        Me.LblPayor.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPayor.Appearance.Options.UseFont = True
        Me.LblPayor.Appearance.Options.UseTextOptions = True
        Me.LblPayor.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LblPayor.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblPayor.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.LblPayor.Location = New System.Drawing.Point(235, 42)
        Me.LblPayor.Name = "LblPayor"
        Me.LblPayor.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LblPayor.Size = New System.Drawing.Size(266, 20)
        Me.LblPayor.TabIndex = 6
        Me.LblPayor.Text = "LblPayor"
        Me.LblPayor.UseMnemonic = False
        Me.LblPayor.Visible = False
        '
        'TEAccountKey
        '
        Me.TEAccountKey.Location = New System.Drawing.Point(129, 42)
        Me.TEAccountKey.Name = "TEAccountKey"
        Me.TEAccountKey.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TEAccountKey.Properties.MaxLength = 8
        Me.TEAccountKey.Size = New System.Drawing.Size(100, 20)
        Me.TEAccountKey.TabIndex = 1
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(10, 26)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(66, 13)
        Me.LabelControl2.TabIndex = 5
        Me.LabelControl2.Text = "Account Type"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(131, 26)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl5.TabIndex = 5
        Me.LabelControl5.Text = "Account Key"
        '
        'CBEAccountKey
        '
        Me.CBEAccountKey.Location = New System.Drawing.Point(129, 42)
        Me.CBEAccountKey.Name = "CBEAccountKey"
        Me.CBEAccountKey.Properties.AutoComplete = False
        Me.CBEAccountKey.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBEAccountKey.Properties.DropDownRows = 10
        Me.CBEAccountKey.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.CBEAccountKey.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CBEAccountKey.Size = New System.Drawing.Size(100, 20)
        Me.CBEAccountKey.TabIndex = 2
        Me.CBEAccountKey.Visible = False
        '
        'BtnEnroll
        '
        Me.BtnEnroll.CausesValidation = False
        Me.BtnEnroll.ImageOptions.Image = My.Resources.Resources.AddFolder_24
        Me.BtnEnroll.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnEnroll.Location = New System.Drawing.Point(661, 378)
        Me.BtnEnroll.Name = "BtnEnroll"
        Me.BtnEnroll.Size = New System.Drawing.Size(58, 62)
        Me.BtnEnroll.TabIndex = 2
        Me.BtnEnroll.Text = "Enroll"
        '
        'TabControlSponsors
        '
        Me.TabControlSponsors.Location = New System.Drawing.Point(10, 132)
        Me.TabControlSponsors.Name = "TabControlSponsors"
        Me.TabControlSponsors.SelectedTabPage = Me.TabPrimarySponsor
        Me.TabControlSponsors.Size = New System.Drawing.Size(711, 221)
        Me.TabControlSponsors.TabIndex = 1
        Me.TabControlSponsors.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPrimarySponsor, Me.Tab2ndSponsor})
        '
        'TabPrimarySponsor
        '
        Me.TabPrimarySponsor.Controls.Add(Me.CBE_PrimaryImport)
        Me.TabPrimarySponsor.Controls.Add(Me.DDBtnChangeSponsor)
        Me.TabPrimarySponsor.Controls.Add(Me.GC_Sponsor)
        Me.TabPrimarySponsor.Controls.Add(Me.CBE1stMakePayor)
        Me.TabPrimarySponsor.Controls.Add(Me.Cbe_RelationshipSponsor1)
        Me.TabPrimarySponsor.Controls.Add(Me.LblSponsorPayerRelationship)
        Me.TabPrimarySponsor.Name = "TabPrimarySponsor"
        Me.TabPrimarySponsor.Size = New System.Drawing.Size(704, 193)
        Me.TabPrimarySponsor.Text = "&Parent/Guardian"
        '
        'CBE_PrimaryImport
        '
        Me.CBE_PrimaryImport.Location = New System.Drawing.Point(631, 6)
        Me.CBE_PrimaryImport.MenuManager = Me.BarManager1
        Me.CBE_PrimaryImport.Name = "CBE_PrimaryImport"
        Me.CBE_PrimaryImport.Properties.Caption = "Import"
        Me.CBE_PrimaryImport.Size = New System.Drawing.Size(58, 19)
        Me.CBE_PrimaryImport.TabIndex = 3
        '
        'CBE1stMakePayor
        '
        Me.CBE1stMakePayor.EditValue = True
        Me.CBE1stMakePayor.Location = New System.Drawing.Point(6, 6)
        Me.CBE1stMakePayor.MenuManager = Me.BarManager1
        Me.CBE1stMakePayor.Name = "CBE1stMakePayor"
        Me.CBE1stMakePayor.Properties.Caption = "New Account Payer"
        Me.CBE1stMakePayor.Size = New System.Drawing.Size(243, 19)
        Me.CBE1stMakePayor.TabIndex = 0
        '
        'Cbe_RelationshipSponsor1
        '
        Me.Cbe_RelationshipSponsor1.Location = New System.Drawing.Point(439, 6)
        Me.Cbe_RelationshipSponsor1.MenuManager = Me.BarManager1
        Me.Cbe_RelationshipSponsor1.Name = "Cbe_RelationshipSponsor1"
        Me.Cbe_RelationshipSponsor1.Properties.AutoComplete = False
        Me.Cbe_RelationshipSponsor1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Cbe_RelationshipSponsor1.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.Cbe_RelationshipSponsor1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.Cbe_RelationshipSponsor1.Size = New System.Drawing.Size(178, 20)
        Me.Cbe_RelationshipSponsor1.TabIndex = 1
        '
        'LblSponsorPayerRelationship
        '
        Me.LblSponsorPayerRelationship.Appearance.Options.UseTextOptions = True
        Me.LblSponsorPayerRelationship.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LblSponsorPayerRelationship.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblSponsorPayerRelationship.Location = New System.Drawing.Point(303, 9)
        Me.LblSponsorPayerRelationship.Name = "LblSponsorPayerRelationship"
        Me.LblSponsorPayerRelationship.Size = New System.Drawing.Size(130, 13)
        Me.LblSponsorPayerRelationship.TabIndex = 5
        Me.LblSponsorPayerRelationship.Text = "Relationship to Child"
        '
        'Tab2ndSponsor
        '
        Me.Tab2ndSponsor.Controls.Add(Me.CBE_SecondImport)
        Me.Tab2ndSponsor.Controls.Add(Me.Cbe_RelationshipSponsor2)
        Me.Tab2ndSponsor.Controls.Add(Me.LblSecondSponsorPayerRelationship)
        Me.Tab2ndSponsor.Controls.Add(Me.CBESecondMakePayor)
        Me.Tab2ndSponsor.Controls.Add(Me.GC_SecondSponsor)
        Me.Tab2ndSponsor.Controls.Add(Me.DDBtnChangeSecondSponsor)
        Me.Tab2ndSponsor.Name = "Tab2ndSponsor"
        Me.Tab2ndSponsor.Size = New System.Drawing.Size(704, 193)
        Me.Tab2ndSponsor.Text = "&Additional Parent/Guardian"
        '
        'CBE_SecondImport
        '
        Me.CBE_SecondImport.Location = New System.Drawing.Point(631, 6)
        Me.CBE_SecondImport.MenuManager = Me.BarManager1
        Me.CBE_SecondImport.Name = "CBE_SecondImport"
        Me.CBE_SecondImport.Properties.Caption = "Import"
        Me.CBE_SecondImport.Size = New System.Drawing.Size(67, 19)
        Me.CBE_SecondImport.TabIndex = 3
        '
        'Cbe_RelationshipSponsor2
        '
        Me.Cbe_RelationshipSponsor2.Location = New System.Drawing.Point(439, 6)
        Me.Cbe_RelationshipSponsor2.MenuManager = Me.BarManager1
        Me.Cbe_RelationshipSponsor2.Name = "Cbe_RelationshipSponsor2"
        Me.Cbe_RelationshipSponsor2.Properties.AutoComplete = False
        Me.Cbe_RelationshipSponsor2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.Cbe_RelationshipSponsor2.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.Cbe_RelationshipSponsor2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.Cbe_RelationshipSponsor2.Size = New System.Drawing.Size(178, 20)
        Me.Cbe_RelationshipSponsor2.TabIndex = 1
        '
        'LblSecondSponsorPayerRelationship
        '
        Me.LblSecondSponsorPayerRelationship.Appearance.Options.UseTextOptions = True
        Me.LblSecondSponsorPayerRelationship.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LblSecondSponsorPayerRelationship.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblSecondSponsorPayerRelationship.Location = New System.Drawing.Point(303, 9)
        Me.LblSecondSponsorPayerRelationship.Name = "LblSecondSponsorPayerRelationship"
        Me.LblSecondSponsorPayerRelationship.Size = New System.Drawing.Size(130, 13)
        Me.LblSecondSponsorPayerRelationship.TabIndex = 1
        Me.LblSecondSponsorPayerRelationship.Text = "Relationship to Child"
        '
        'CBESecondMakePayor
        '
        Me.CBESecondMakePayor.Location = New System.Drawing.Point(6, 6)
        Me.CBESecondMakePayor.MenuManager = Me.BarManager1
        Me.CBESecondMakePayor.Name = "CBESecondMakePayor"
        Me.CBESecondMakePayor.Properties.Caption = "New Account Payer"
        Me.CBESecondMakePayor.Size = New System.Drawing.Size(243, 19)
        Me.CBESecondMakePayor.TabIndex = 0
        '
        'TabPageChild
        '
        Me.TabPageChild.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TabPageChild.Controls.Add(Me.GroupControl3)
        Me.TabPageChild.Name = "TabPageChild"
        Me.TabPageChild.Size = New System.Drawing.Size(729, 450)
        Me.TabPageChild.Text = "Select &Children"
        '
        'GroupControl3
        '
        Me.GroupControl3.Appearance.BorderColor = System.Drawing.Color.Transparent
        Me.GroupControl3.Appearance.Options.UseBorderColor = True
        Me.GroupControl3.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl3.AppearanceCaption.Options.UseFont = True
        Me.GroupControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GroupControl3.Controls.Add(Me.LblLogging1)
        Me.GroupControl3.Controls.Add(Me.LblLogging2)
        Me.GroupControl3.Controls.Add(Me.lblInfo)
        Me.GroupControl3.Controls.Add(Me.MELogComment)
        Me.GroupControl3.Controls.Add(Me.Lbl_LSComment)
        Me.GroupControl3.Controls.Add(Me.LabelControl3)
        Me.GroupControl3.Controls.Add(Me.CBELogging)
        Me.GroupControl3.Controls.Add(Me.GCChildren)
        Me.GroupControl3.Controls.Add(Me.DDBtnAddChild)
        Me.GroupControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl3.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl3.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(729, 450)
        Me.GroupControl3.TabIndex = 0
        Me.GroupControl3.Text = "Children Pending Enrollment"
        '
        'LblLogging1
        '
        Me.LblLogging1.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LblLogging1.Appearance.ForeColor = System.Drawing.Color.Red
        Me.LblLogging1.Appearance.Options.UseFont = True
        Me.LblLogging1.Appearance.Options.UseForeColor = True
        Me.LblLogging1.Appearance.Options.UseTextOptions = True
        Me.LblLogging1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LblLogging1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LblLogging1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblLogging1.Location = New System.Drawing.Point(201, 366)
        Me.LblLogging1.Name = "LblLogging1"
        Me.LblLogging1.Size = New System.Drawing.Size(238, 19)
        Me.LblLogging1.TabIndex = 18
        Me.LblLogging1.Text = "Logging is off!"
        '
        'LblLogging2
        '
        Me.LblLogging2.AllowHtmlString = True
        Me.LblLogging2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLogging2.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LblLogging2.Appearance.Options.UseFont = True
        Me.LblLogging2.Appearance.Options.UseForeColor = True
        Me.LblLogging2.Appearance.Options.UseTextOptions = True
        Me.LblLogging2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LblLogging2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LblLogging2.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LblLogging2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblLogging2.Location = New System.Drawing.Point(200, 385)
        Me.LblLogging2.Name = "LblLogging2"
        Me.LblLogging2.Size = New System.Drawing.Size(473, 32)
        Me.LblLogging2.TabIndex = 17
        Me.LblLogging2.Text = "Choose a Child Log Sheet Type to transfer information to the Child’s Log Sheet."
        '
        'lblInfo
        '
        Me.lblInfo.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.lblInfo.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Appearance.Image = My.Resources.Resources.AddFolder_16
        Me.lblInfo.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblInfo.Appearance.Options.UseBackColor = True
        Me.lblInfo.Appearance.Options.UseFont = True
        Me.lblInfo.Appearance.Options.UseImage = True
        Me.lblInfo.Appearance.Options.UseImageAlign = True
        Me.lblInfo.Appearance.Options.UseTextOptions = True
        Me.lblInfo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblInfo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.lblInfo.Location = New System.Drawing.Point(6, 25)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.lblInfo.Size = New System.Drawing.Size(717, 26)
        Me.lblInfo.TabIndex = 16
        Me.lblInfo.Text = "School"
        Me.lblInfo.UseMnemonic = False
        '
        'MELogComment
        '
        Me.MELogComment.Enabled = False
        Me.MELogComment.Location = New System.Drawing.Point(186, 377)
        Me.MELogComment.MenuManager = Me.BarManager1
        Me.MELogComment.Name = "MELogComment"
        Me.MELogComment.Properties.MaxLength = 500
        Me.MELogComment.Size = New System.Drawing.Size(536, 66)
        Me.MELogComment.TabIndex = 2
        Me.MELogComment.Visible = False
        '
        'Lbl_LSComment
        '
        Me.Lbl_LSComment.Location = New System.Drawing.Point(186, 361)
        Me.Lbl_LSComment.Name = "Lbl_LSComment"
        Me.Lbl_LSComment.Size = New System.Drawing.Size(255, 13)
        Me.Lbl_LSComment.TabIndex = 8
        Me.Lbl_LSComment.Text = "Additional Log Comments (Maximum 500 Characters )"
        Me.Lbl_LSComment.Visible = False
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(9, 360)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(101, 13)
        Me.LabelControl3.TabIndex = 7
        Me.LabelControl3.Text = "Child Log Sheet Type"
        '
        'CBELogging
        '
        Me.CBELogging.Location = New System.Drawing.Point(7, 376)
        Me.CBELogging.MenuManager = Me.BarManager1
        Me.CBELogging.Name = "CBELogging"
        Me.CBELogging.Properties.AutoComplete = False
        Me.CBELogging.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBELogging.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CBELogging.Size = New System.Drawing.Size(173, 20)
        Me.CBELogging.TabIndex = 1
        '
        'GCChildren
        '
        Me.GCChildren.DataSource = Me.WaitlistChildBindingSource
        Me.GCChildren.Location = New System.Drawing.Point(5, 57)
        Me.GCChildren.MainView = Me.GVChildren
        Me.GCChildren.MenuManager = Me.BarManager1
        Me.GCChildren.Name = "GCChildren"
        Me.GCChildren.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.LUE_Gender, Me.DE_Date, Me.LUE_Classroom, Me.LUE_EnrollmentStatus, Me.CE_PostFlag, Me.CE_ChildPossibleDuplicate, Me.CE_Fred})
        Me.GCChildren.Size = New System.Drawing.Size(717, 292)
        Me.GCChildren.TabIndex = 0
        Me.GCChildren.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GVChildren})
        '
        'WaitlistChildBindingSource
        '
        Me.WaitlistChildBindingSource.DataSource = GetType(TelmeTia.Support.WaitlistChild)
        '
        'GVChildren
        '
        Me.GVChildren.Appearance.Row.Options.UseBackColor = True
        Me.GVChildren.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colFullnameFirstLast, Me.colGender, Me.colDOB, Me.colAge, Me.colEnrollmentStatus, Me.colEnrollmentDate, Me.colClassroomID, Me.colIsSelected, Me.colWaitListID, Me.colPersonId, Me.colFirstName, Me.colMiddleInit, Me.colLastName, Me.colfullNameLastFirst, Me.ColChildrenPossibleDupicate})
        Me.GVChildren.CustomizationFormBounds = New System.Drawing.Rectangle(771, 385, 216, 204)
        Me.GVChildren.GridControl = Me.GCChildren
        Me.GVChildren.Name = "GVChildren"
        Me.GVChildren.OptionsBehavior.ImmediateUpdateRowPosition = False
        Me.GVChildren.OptionsView.ShowFooter = True
        Me.GVChildren.OptionsView.ShowGroupPanel = False
        Me.GVChildren.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        '
        'colFullnameFirstLast
        '
        Me.colFullnameFirstLast.Caption = "Name"
        Me.colFullnameFirstLast.FieldName = "FullnameFirstLast"
        Me.colFullnameFirstLast.Name = "colFullnameFirstLast"
        Me.colFullnameFirstLast.OptionsColumn.AllowEdit = False
        Me.colFullnameFirstLast.OptionsColumn.AllowFocus = False
        Me.colFullnameFirstLast.OptionsColumn.ReadOnly = True
        Me.colFullnameFirstLast.ToolTip = "Double Click Mouse on child name to update an existing child with this new online" &
    " information"
        Me.colFullnameFirstLast.Visible = True
        Me.colFullnameFirstLast.VisibleIndex = 0
        Me.colFullnameFirstLast.Width = 131
        '
        'colGender
        '
        Me.colGender.Caption = "Gender"
        Me.colGender.ColumnEdit = Me.LUE_Gender
        Me.colGender.FieldName = "Gender"
        Me.colGender.Name = "colGender"
        Me.colGender.OptionsColumn.AllowEdit = False
        Me.colGender.OptionsColumn.AllowFocus = False
        Me.colGender.OptionsColumn.FixedWidth = True
        Me.colGender.OptionsColumn.ReadOnly = True
        Me.colGender.ToolTip = "Mouse Double Click to update an existing child with this online information"
        Me.colGender.Visible = True
        Me.colGender.VisibleIndex = 1
        Me.colGender.Width = 58
        '
        'LUE_Gender
        '
        Me.LUE_Gender.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LUE_Gender.Appearance.Options.UseBackColor = True
        Me.LUE_Gender.AutoHeight = False
        Me.LUE_Gender.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LUE_Gender.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("sex", "sex"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("key", "key", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default])})
        Me.LUE_Gender.DisplayMember = "Sex"
        Me.LUE_Gender.Name = "LUE_Gender"
        Me.LUE_Gender.ValueMember = "Key"
        '
        'colDOB
        '
        Me.colDOB.Caption = "DOB"
        Me.colDOB.ColumnEdit = Me.DE_Date
        Me.colDOB.FieldName = "DOB"
        Me.colDOB.Name = "colDOB"
        Me.colDOB.OptionsColumn.AllowEdit = False
        Me.colDOB.OptionsColumn.AllowFocus = False
        Me.colDOB.OptionsColumn.FixedWidth = True
        Me.colDOB.OptionsColumn.ReadOnly = True
        Me.colDOB.ToolTip = "Mouse Double Click to update an existing child with this online information"
        Me.colDOB.Visible = True
        Me.colDOB.VisibleIndex = 2
        Me.colDOB.Width = 66
        '
        'DE_Date
        '
        Me.DE_Date.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.DE_Date.Appearance.Options.UseBackColor = True
        Me.DE_Date.AppearanceFocused.BackColor = System.Drawing.Color.Transparent
        Me.DE_Date.AppearanceFocused.Options.UseBackColor = True
        Me.DE_Date.AutoHeight = False
        Me.DE_Date.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DE_Date.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DE_Date.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DE_Date.Name = "DE_Date"
        Me.DE_Date.NullDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'colAge
        '
        Me.colAge.Caption = "Age"
        Me.colAge.FieldName = "Age"
        Me.colAge.Name = "colAge"
        Me.colAge.OptionsColumn.AllowEdit = False
        Me.colAge.OptionsColumn.AllowFocus = False
        Me.colAge.OptionsColumn.FixedWidth = True
        Me.colAge.OptionsColumn.ReadOnly = True
        Me.colAge.ToolTip = "Mouse Double Click to update an existing child with this online information"
        Me.colAge.Visible = True
        Me.colAge.VisibleIndex = 3
        '
        'colEnrollmentStatus
        '
        Me.colEnrollmentStatus.Caption = "Enroll Status"
        Me.colEnrollmentStatus.ColumnEdit = Me.LUE_EnrollmentStatus
        Me.colEnrollmentStatus.FieldName = "EnrollmentStatus"
        Me.colEnrollmentStatus.Name = "colEnrollmentStatus"
        Me.colEnrollmentStatus.OptionsColumn.FixedWidth = True
        Me.colEnrollmentStatus.ToolTip = "Mouse Double Click to update an existing child with this online information"
        Me.colEnrollmentStatus.Visible = True
        Me.colEnrollmentStatus.VisibleIndex = 4
        Me.colEnrollmentStatus.Width = 105
        '
        'LUE_EnrollmentStatus
        '
        Me.LUE_EnrollmentStatus.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LUE_EnrollmentStatus.Appearance.Options.UseBackColor = True
        Me.LUE_EnrollmentStatus.AppearanceFocused.BackColor = System.Drawing.Color.Transparent
        Me.LUE_EnrollmentStatus.AppearanceFocused.Options.UseBackColor = True
        Me.LUE_EnrollmentStatus.AutoHeight = False
        Me.LUE_EnrollmentStatus.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LUE_EnrollmentStatus.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Description", "Description"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Key", "", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default])})
        Me.LUE_EnrollmentStatus.DisplayMember = "Description"
        Me.LUE_EnrollmentStatus.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.LUE_EnrollmentStatus.Name = "LUE_EnrollmentStatus"
        Me.LUE_EnrollmentStatus.ShowFooter = False
        Me.LUE_EnrollmentStatus.ShowHeader = False
        Me.LUE_EnrollmentStatus.ValueMember = "Key"
        '
        'colEnrollmentDate
        '
        Me.colEnrollmentDate.Caption = "Enroll Date"
        Me.colEnrollmentDate.ColumnEdit = Me.DE_Date
        Me.colEnrollmentDate.FieldName = "EnrollmentDate"
        Me.colEnrollmentDate.Name = "colEnrollmentDate"
        Me.colEnrollmentDate.OptionsColumn.FixedWidth = True
        Me.colEnrollmentDate.ToolTip = "Mouse Double Click to update an existing child with this online information"
        Me.colEnrollmentDate.Visible = True
        Me.colEnrollmentDate.VisibleIndex = 5
        '
        'colClassroomID
        '
        Me.colClassroomID.Caption = "Classroom"
        Me.colClassroomID.ColumnEdit = Me.LUE_Classroom
        Me.colClassroomID.FieldName = "ClassroomID"
        Me.colClassroomID.Name = "colClassroomID"
        Me.colClassroomID.OptionsColumn.FixedWidth = True
        Me.colClassroomID.ToolTip = "Mouse Double Click to update an existing child with this online information"
        Me.colClassroomID.Visible = True
        Me.colClassroomID.VisibleIndex = 6
        Me.colClassroomID.Width = 95
        '
        'LUE_Classroom
        '
        Me.LUE_Classroom.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LUE_Classroom.Appearance.Options.UseBackColor = True
        Me.LUE_Classroom.AutoHeight = False
        Me.LUE_Classroom.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LUE_Classroom.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Description", "Description"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Key", "", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default])})
        Me.LUE_Classroom.DisplayMember = "Description"
        Me.LUE_Classroom.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Standard
        Me.LUE_Classroom.Name = "LUE_Classroom"
        Me.LUE_Classroom.ShowFooter = False
        Me.LUE_Classroom.ShowHeader = False
        Me.LUE_Classroom.ValueMember = "Key"
        '
        'colIsSelected
        '
        Me.colIsSelected.AppearanceCell.BackColor = System.Drawing.Color.Transparent
        Me.colIsSelected.AppearanceCell.Options.UseBackColor = True
        Me.colIsSelected.ColumnEdit = Me.CE_PostFlag
        Me.colIsSelected.FieldName = "IsSelected"
        Me.colIsSelected.Name = "colIsSelected"
        Me.colIsSelected.OptionsColumn.FixedWidth = True
        Me.colIsSelected.OptionsColumn.ShowCaption = False
        Me.colIsSelected.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Sum)})
        Me.colIsSelected.Visible = True
        Me.colIsSelected.VisibleIndex = 7
        Me.colIsSelected.Width = 40
        '
        'CE_PostFlag
        '
        Me.CE_PostFlag.Caption = ""
        Me.CE_PostFlag.Name = "CE_PostFlag"
        Me.CE_PostFlag.ValueGrayed = False
        '
        'colWaitListID
        '
        Me.colWaitListID.FieldName = "WaitListID"
        Me.colWaitListID.Name = "colWaitListID"
        '
        'colPersonId
        '
        Me.colPersonId.FieldName = "PersonId"
        Me.colPersonId.Name = "colPersonId"
        '
        'colFirstName
        '
        Me.colFirstName.FieldName = "FirstName"
        Me.colFirstName.Name = "colFirstName"
        '
        'colMiddleInit
        '
        Me.colMiddleInit.FieldName = "MiddleInit"
        Me.colMiddleInit.Name = "colMiddleInit"
        '
        'colLastName
        '
        Me.colLastName.FieldName = "LastName"
        Me.colLastName.Name = "colLastName"
        '
        'colfullNameLastFirst
        '
        Me.colfullNameLastFirst.FieldName = "fullNameLastFirst"
        Me.colfullNameLastFirst.Name = "colfullNameLastFirst"
        Me.colfullNameLastFirst.OptionsColumn.ReadOnly = True
        '
        'ColChildrenPossibleDupicate
        '
        Me.ColChildrenPossibleDupicate.ColumnEdit = Me.CE_ChildPossibleDuplicate
        Me.ColChildrenPossibleDupicate.FieldName = "DisplayImageID"
        Me.ColChildrenPossibleDupicate.Name = "ColChildrenPossibleDupicate"
        Me.ColChildrenPossibleDupicate.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ColChildrenPossibleDupicate.OptionsColumn.FixedWidth = True
        Me.ColChildrenPossibleDupicate.OptionsColumn.ReadOnly = True
        Me.ColChildrenPossibleDupicate.OptionsColumn.ShowCaption = False
        Me.ColChildrenPossibleDupicate.OptionsFilter.AllowAutoFilter = False
        Me.ColChildrenPossibleDupicate.OptionsFilter.AllowFilter = False
        Me.ColChildrenPossibleDupicate.Visible = True
        Me.ColChildrenPossibleDupicate.VisibleIndex = 8
        Me.ColChildrenPossibleDupicate.Width = 34
        '
        'CE_ChildPossibleDuplicate
        '
        Me.CE_ChildPossibleDuplicate.AllowGrayed = True
        Me.CE_ChildPossibleDuplicate.AutoHeight = False
        Me.CE_ChildPossibleDuplicate.Caption = " "
        Me.CE_ChildPossibleDuplicate.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle2
        Me.CE_ChildPossibleDuplicate.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.CE_ChildPossibleDuplicate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.CE_ChildPossibleDuplicate.DisplayValueChecked = "0"
        Me.CE_ChildPossibleDuplicate.DisplayValueGrayed = "0"
        Me.CE_ChildPossibleDuplicate.DisplayValueUnchecked = "0"
        Me.CE_ChildPossibleDuplicate.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.CE_ChildPossibleDuplicate.ImageOptions.ImageChecked = My.Resources.Resources.AlertOrWarning1_16
        Me.CE_ChildPossibleDuplicate.ImageOptions.ImageGrayed = My.Resources.Resources.Blank_16
        Me.CE_ChildPossibleDuplicate.ImageOptions.ImageUnchecked = My.Resources.Resources.MforMerge_16
        Me.CE_ChildPossibleDuplicate.Name = "CE_ChildPossibleDuplicate"
        Me.CE_ChildPossibleDuplicate.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_ChildPossibleDuplicate.NullText = " "
        Me.CE_ChildPossibleDuplicate.ValueChecked = 1
        Me.CE_ChildPossibleDuplicate.ValueGrayed = 0
        Me.CE_ChildPossibleDuplicate.ValueUnchecked = 2
        '
        'CE_Fred
        '
        Me.CE_Fred.AutoHeight = False
        Me.CE_Fred.Name = "CE_Fred"
        '
        'TabControl
        '
        Me.TabControl.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TabControl.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TabControl.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[True]
        Me.TabControl.HeaderButtons = DevExpress.XtraTab.TabButtons.None
        Me.TabControl.HeaderButtonsShowMode = DevExpress.XtraTab.TabButtonShowMode.Never
        Me.TabControl.Location = New System.Drawing.Point(13, 13)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedTabPage = Me.TabPageAccount
        Me.TabControl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.TabControl.Size = New System.Drawing.Size(736, 457)
        Me.TabControl.TabIndex = 0
        Me.TabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabPageChild, Me.TabPageAccount})
        '
        'LblAlert
        '
        Me.LblAlert.Appearance.Image = My.Resources.Resources.AlertOrWarning1_24
        Me.LblAlert.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.LblAlert.Appearance.Options.UseImage = True
        Me.LblAlert.Appearance.Options.UseImageAlign = True
        Me.LblAlert.Appearance.Options.UseTextOptions = True
        Me.LblAlert.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LblAlert.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LblAlert.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblAlert.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.LblAlert.Location = New System.Drawing.Point(88, 478)
        Me.LblAlert.Name = "LblAlert"
        Me.LblAlert.Size = New System.Drawing.Size(530, 29)
        Me.LblAlert.TabIndex = 8
        Me.LblAlert.Text = "Possible match found. Double-click to select existing person to merge."
        '
        'LblMerge
        '
        Me.LblMerge.Appearance.Image = My.Resources.Resources.MforMerge_24
        Me.LblMerge.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.LblMerge.Appearance.Options.UseImage = True
        Me.LblMerge.Appearance.Options.UseImageAlign = True
        Me.LblMerge.Appearance.Options.UseTextOptions = True
        Me.LblMerge.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LblMerge.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LblMerge.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblMerge.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.LblMerge.Location = New System.Drawing.Point(88, 505)
        Me.LblMerge.Name = "LblMerge"
        Me.LblMerge.Size = New System.Drawing.Size(530, 29)
        Me.LblMerge.TabIndex = 8
        Me.LblMerge.Text = "Person will be merged. This will update the existing person you selected. Double-" &
    "click again to clear."
        '
        'FrmWaitlistEnrollment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 550)
        Me.Controls.Add(Me.LblMerge)
        Me.Controls.Add(Me.LblAlert)
        Me.Controls.Add(Me.BtnBack)
        Me.Controls.Add(Me.BtnNext)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.IconOptions.Icon = CType(resources.GetObject("FrmWaitlistEnrollment.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.ShowIcon = False
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmWaitlistEnrollment"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Family Enrollment"
        CType(Me.GVAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GC_Sponsor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GVPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_PhoneType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GVSponsor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_SponsorGender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RIDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RIDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_SponsorPossibleDuplicate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GVSecondAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GC_SecondSponsor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GVSecondPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_SecondPhoneType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GVSecondSponsor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_2ndSponsorGender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RI2ndDateEdit1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RI2ndDateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Sponsor2_PossibleDuplicate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageAccount.ResumeLayout(False)
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl4.ResumeLayout(False)
        CType(Me.GroupControlAccount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControlAccount.ResumeLayout(False)
        Me.GroupControlAccount.PerformLayout()
        CType(Me.picYellowDot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RGAccountKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkHiddenAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Cbe_RelationshipPayer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEAccountKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBEAccountKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControlSponsors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlSponsors.ResumeLayout(False)
        Me.TabPrimarySponsor.ResumeLayout(False)
        CType(Me.CBE_PrimaryImport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBE1stMakePayor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Cbe_RelationshipSponsor1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab2ndSponsor.ResumeLayout(False)
        CType(Me.CBE_SecondImport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Cbe_RelationshipSponsor2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBESecondMakePayor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageChild.ResumeLayout(False)
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        CType(Me.MELogComment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBELogging.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCChildren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WaitlistChildBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GVChildren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_Gender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DE_Date.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DE_Date, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_EnrollmentStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_Classroom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_PostFlag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ChildPossibleDuplicate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_Fred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
