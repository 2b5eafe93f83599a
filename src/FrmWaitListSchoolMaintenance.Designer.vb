Partial Class FrmWaitListSchoolMaintenance
   Inherits DevExpress.XtraEditors.XtraForm

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
      Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim EditorButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
      Dim SerializableAppearanceObject5 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim SerializableAppearanceObject7 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim SerializableAppearanceObject8 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim EditorButtonImageOptions3 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
      Dim SerializableAppearanceObject9 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim SerializableAppearanceObject10 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim SerializableAppearanceObject11 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim SerializableAppearanceObject12 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim EditorButtonImageOptions4 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
      Dim SerializableAppearanceObject13 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim SerializableAppearanceObject14 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim SerializableAppearanceObject15 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim SerializableAppearanceObject16 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWaitListSchoolMaintenance))
      Me.GC_Child = New DevExpress.XtraGrid.GridControl()
      Me.GV_Child = New DevExpress.XtraGrid.Views.Grid.GridView()
      Me.colChildID = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.colSponsorID = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.colLastName = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.colFirstName = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.colMI = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.colFullName = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.colGender = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.LUE_Gender = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
      Me.colDOB = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.Age = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.colRelationship = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.LUE_Relationships = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
      Me.colComment = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.colDate = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.colIsAlreadyImported = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.CE_Imported = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
      Me.colIsMissingNameData = New DevExpress.XtraGrid.Columns.GridColumn()
      Me.CE_Missing = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
      Me.Lbl_Child = New DevExpress.XtraEditors.LabelControl()
      Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
      Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
      Me.MemoComment = New DevExpress.XtraEditors.MemoEdit()
      Me.BtnEnroll = New DevExpress.XtraEditors.SimpleButton()
      Me.LblSponsor = New DevExpress.XtraEditors.LabelControl()
      Me.LblSchoolName = New DevExpress.XtraEditors.LabelControl()
      Me.BtnCopyEmail = New DevExpress.XtraEditors.SimpleButton()
      Me.BtnCopyPhone = New DevExpress.XtraEditors.SimpleButton()
      Me.BtnCopyAll = New DevExpress.XtraEditors.SimpleButton()
      Me.TabControl1 = New DevExpress.XtraTab.XtraTabControl()
      Me.TabSponsor = New DevExpress.XtraTab.XtraTabPage()
      Me.Tab2ndSponsor = New DevExpress.XtraTab.XtraTabPage()
      Me.Lbl2ndSponsor = New DevExpress.XtraEditors.LabelControl()
      Me.PNLCRMWL = New DevExpress.XtraEditors.PanelControl()
      Me.BtnCRMCopy = New DevExpress.XtraEditors.SimpleButton()
      Me.RECParent = New DevExpress.XtraRichEdit.RichEditControl()
      Me.RECChild = New DevExpress.XtraRichEdit.RichEditControl()
      Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
      Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
      Me.BtnExport = New DevExpress.XtraEditors.SimpleButton()
      Me.BtnCrmMapping = New DevExpress.XtraEditors.SimpleButton()
      Me.BtnReenterPassword = New DevExpress.XtraEditors.SimpleButton()
      Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
      Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(SwirlWaitForm), True, True)
      Me.lblProgramVersion = New System.Windows.Forms.Label()
      Me.lblDbVersion = New System.Windows.Forms.Label()
      Me.label2 = New System.Windows.Forms.Label()
      Me.label1 = New System.Windows.Forms.Label()
      Me.LblAlreadyEnrolled = New DevExpress.XtraEditors.LabelControl()
      Me.BtnCrmStatusMapping = New DevExpress.XtraEditors.SimpleButton()
      Me.lblMissingData = New DevExpress.XtraEditors.LabelControl()
      CType(Me.GC_Child, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.GV_Child, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.LUE_Gender, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.LUE_Relationships, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.CE_Imported, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.CE_Missing, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.MemoComment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.TabControl1.SuspendLayout()
      Me.TabSponsor.SuspendLayout()
      Me.Tab2ndSponsor.SuspendLayout()
      CType(Me.PNLCRMWL, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.PNLCRMWL.SuspendLayout()
      Me.SuspendLayout()
      '
      'GC_Child
      '
      Me.GC_Child.Location = New System.Drawing.Point(297, 60)
      Me.GC_Child.MainView = Me.GV_Child
      Me.GC_Child.Margin = New System.Windows.Forms.Padding(0)
      Me.GC_Child.Name = "GC_Child"
      Me.GC_Child.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.LUE_Gender, Me.LUE_Relationships, Me.CE_Imported, Me.CE_Missing})
      Me.GC_Child.Size = New System.Drawing.Size(475, 203)
      Me.GC_Child.TabIndex = 0
      Me.GC_Child.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GV_Child})
      '
      'GV_Child
      '
      Me.GV_Child.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colChildID, Me.colSponsorID, Me.colLastName, Me.colFirstName, Me.colMI, Me.colFullName, Me.colGender, Me.colDOB, Me.Age, Me.colRelationship, Me.colComment, Me.colDate, Me.colIsAlreadyImported, Me.colIsMissingNameData})
      Me.GV_Child.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
      Me.GV_Child.GridControl = Me.GC_Child
      Me.GV_Child.Name = "GV_Child"
      Me.GV_Child.OptionsBehavior.ReadOnly = True
      Me.GV_Child.OptionsView.ShowGroupPanel = False
      Me.GV_Child.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
      '
      'colChildID
      '
      Me.colChildID.Caption = "ChildID"
      Me.colChildID.FieldName = "ChildID"
      Me.colChildID.Name = "colChildID"
      Me.colChildID.OptionsColumn.ReadOnly = True
      '
      'colSponsorID
      '
      Me.colSponsorID.Caption = "SponsorID"
      Me.colSponsorID.FieldName = "SponsorID"
      Me.colSponsorID.Name = "colSponsorID"
      Me.colSponsorID.OptionsColumn.ReadOnly = True
      '
      'colLastName
      '
      Me.colLastName.Caption = "Last Name"
      Me.colLastName.FieldName = "LastName"
      Me.colLastName.Name = "colLastName"
      Me.colLastName.OptionsColumn.ReadOnly = True
      '
      'colFirstName
      '
      Me.colFirstName.Caption = "First Name"
      Me.colFirstName.FieldName = "FirstName"
      Me.colFirstName.Name = "colFirstName"
      Me.colFirstName.OptionsColumn.ReadOnly = True
      Me.colFirstName.Width = 78
      '
      'colMI
      '
      Me.colMI.Caption = "MI"
      Me.colMI.FieldName = "MI"
      Me.colMI.Name = "colMI"
      Me.colMI.OptionsColumn.ReadOnly = True
      '
      'colFullName
      '
      Me.colFullName.Caption = "Name"
      Me.colFullName.FieldName = "FullName"
      Me.colFullName.Name = "colFullName"
      Me.colFullName.OptionsColumn.AllowEdit = False
      Me.colFullName.OptionsColumn.AllowFocus = False
      Me.colFullName.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
      Me.colFullName.OptionsColumn.ReadOnly = True
      Me.colFullName.Visible = True
      Me.colFullName.VisibleIndex = 0
      Me.colFullName.Width = 118
      '
      'colGender
      '
      Me.colGender.Caption = "Gender"
      Me.colGender.ColumnEdit = Me.LUE_Gender
      Me.colGender.FieldName = "Gender"
      Me.colGender.Name = "colGender"
      Me.colGender.OptionsColumn.AllowEdit = False
      Me.colGender.OptionsColumn.AllowFocus = False
      Me.colGender.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
      Me.colGender.OptionsColumn.FixedWidth = True
      Me.colGender.OptionsColumn.ReadOnly = True
      Me.colGender.Visible = True
      Me.colGender.VisibleIndex = 1
      Me.colGender.Width = 60
      '
      'LUE_Gender
      '
      Me.LUE_Gender.AutoHeight = False
      Me.LUE_Gender.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, False, False, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default]), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, False, False, EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default])})
      Me.LUE_Gender.DisplayMember = "Sex"
      Me.LUE_Gender.Name = "LUE_Gender"
      Me.LUE_Gender.ReadOnly = True
      Me.LUE_Gender.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.Never
      Me.LUE_Gender.ValueMember = "Key"
      '
      'colDOB
      '
      Me.colDOB.Caption = "DOB"
      Me.colDOB.FieldName = "DOB"
      Me.colDOB.Name = "colDOB"
      Me.colDOB.OptionsColumn.AllowEdit = False
      Me.colDOB.OptionsColumn.AllowFocus = False
      Me.colDOB.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
      Me.colDOB.OptionsColumn.FixedWidth = True
      Me.colDOB.OptionsColumn.ReadOnly = True
      Me.colDOB.Width = 70
      '
      'Age
      '
      Me.Age.Caption = "Age"
      Me.Age.FieldName = "Age"
      Me.Age.Name = "Age"
      Me.Age.OptionsColumn.AllowEdit = False
      Me.Age.OptionsColumn.AllowFocus = False
      Me.Age.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
      Me.Age.OptionsColumn.AllowIncrementalSearch = False
      Me.Age.OptionsColumn.AllowMove = False
      Me.Age.OptionsColumn.AllowShowHide = False
      Me.Age.OptionsColumn.AllowSize = False
      Me.Age.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
      Me.Age.OptionsColumn.FixedWidth = True
      Me.Age.OptionsColumn.ReadOnly = True
      Me.Age.OptionsFilter.AllowAutoFilter = False
      Me.Age.OptionsFilter.AllowFilter = False
      Me.Age.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
      Me.Age.UnboundType = DevExpress.Data.UnboundColumnType.[String]
      Me.Age.Visible = True
      Me.Age.VisibleIndex = 2
      '
      'colRelationship
      '
      Me.colRelationship.Caption = "Relationship"
      Me.colRelationship.ColumnEdit = Me.LUE_Relationships
      Me.colRelationship.FieldName = "ChildRelTID"
      Me.colRelationship.Name = "colRelationship"
      Me.colRelationship.OptionsColumn.AllowEdit = False
      Me.colRelationship.OptionsColumn.AllowFocus = False
      Me.colRelationship.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
      Me.colRelationship.OptionsColumn.FixedWidth = True
      Me.colRelationship.OptionsColumn.ReadOnly = True
      Me.colRelationship.Width = 85
      '
      'LUE_Relationships
      '
      Me.LUE_Relationships.AutoHeight = False
      Me.LUE_Relationships.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, False, False, EditorButtonImageOptions3, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject9, SerializableAppearanceObject10, SerializableAppearanceObject11, SerializableAppearanceObject12, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default]), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, False, False, False, EditorButtonImageOptions4, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject13, SerializableAppearanceObject14, SerializableAppearanceObject15, SerializableAppearanceObject16, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default])})
      Me.LUE_Relationships.DisplayMember = "TypeDescription"
      Me.LUE_Relationships.Name = "LUE_Relationships"
      Me.LUE_Relationships.ReadOnly = True
      Me.LUE_Relationships.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.Never
      Me.LUE_Relationships.ValueMember = "TypeID"
      '
      'colComment
      '
      Me.colComment.Caption = "Comment"
      Me.colComment.FieldName = "Comment"
      Me.colComment.Name = "colComment"
      '
      'colDate
      '
      Me.colDate.Caption = "Registration Date"
      Me.colDate.DisplayFormat.FormatString = "dd MMM yyyy  hh:mm tt"
      Me.colDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
      Me.colDate.FieldName = "DateAndTime"
      Me.colDate.Name = "colDate"
      Me.colDate.OptionsColumn.AllowEdit = False
      Me.colDate.OptionsColumn.AllowFocus = False
      Me.colDate.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
      Me.colDate.OptionsColumn.FixedWidth = True
      Me.colDate.OptionsColumn.ReadOnly = True
      Me.colDate.Visible = True
      Me.colDate.VisibleIndex = 3
      Me.colDate.Width = 125
      '
      'colIsAlreadyImported
      '
      Me.colIsAlreadyImported.ColumnEdit = Me.CE_Imported
      Me.colIsAlreadyImported.FieldName = "IsAlreadyImported"
      Me.colIsAlreadyImported.Name = "colIsAlreadyImported"
      Me.colIsAlreadyImported.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
      Me.colIsAlreadyImported.OptionsColumn.FixedWidth = True
      Me.colIsAlreadyImported.OptionsColumn.ReadOnly = True
      Me.colIsAlreadyImported.OptionsColumn.ShowCaption = False
      Me.colIsAlreadyImported.OptionsFilter.AllowAutoFilter = False
      Me.colIsAlreadyImported.OptionsFilter.AllowFilter = False
      Me.colIsAlreadyImported.Visible = True
      Me.colIsAlreadyImported.VisibleIndex = 4
      Me.colIsAlreadyImported.Width = 32
      '
      'CE_Imported
      '
      Me.CE_Imported.AutoHeight = False
      Me.CE_Imported.Caption = " "
      Me.CE_Imported.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
      Me.CE_Imported.DisplayValueChecked = "0"
      Me.CE_Imported.DisplayValueGrayed = "0"
      Me.CE_Imported.DisplayValueUnchecked = "0"
      Me.CE_Imported.ImageOptions.ImageChecked = My.Resources.Resources.EforEnrolled_16
      Me.CE_Imported.ImageOptions.ImageGrayed = My.Resources.Resources.Blank_16
      Me.CE_Imported.ImageOptions.ImageUnchecked = My.Resources.Resources.Blank_16
      Me.CE_Imported.Name = "CE_Imported"
      Me.CE_Imported.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
      Me.CE_Imported.NullText = " "
      Me.CE_Imported.ValueChecked = CType(1, Object)
      Me.CE_Imported.ValueGrayed = CType(0, Object)
      Me.CE_Imported.ValueUnchecked = CType(2, Object)
      '
      'colIsMissingNameData
      '
      Me.colIsMissingNameData.ColumnEdit = Me.CE_Missing
      Me.colIsMissingNameData.FieldName = "IsMissingNameData"
      Me.colIsMissingNameData.Name = "colIsMissingNameData"
      Me.colIsMissingNameData.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
      Me.colIsMissingNameData.OptionsColumn.FixedWidth = True
      Me.colIsMissingNameData.OptionsColumn.ReadOnly = True
      Me.colIsMissingNameData.OptionsColumn.ShowCaption = False
      Me.colIsMissingNameData.OptionsFilter.AllowAutoFilter = False
      Me.colIsMissingNameData.OptionsFilter.AllowFilter = False
      Me.colIsMissingNameData.Visible = True
      Me.colIsMissingNameData.VisibleIndex = 5
      Me.colIsMissingNameData.Width = 32
      '
      'CE_Missing
      '
      Me.CE_Missing.AutoHeight = False
      Me.CE_Missing.Caption = " "
      Me.CE_Missing.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
      Me.CE_Missing.DisplayValueChecked = "0"
      Me.CE_Missing.DisplayValueGrayed = "0"
      Me.CE_Missing.DisplayValueUnchecked = "0"
      Me.CE_Missing.ImageOptions.ImageChecked = My.Resources.Resources.AlertOrWarning1_16
      Me.CE_Missing.ImageOptions.ImageGrayed = My.Resources.Resources.Blank_16
      Me.CE_Missing.ImageOptions.ImageUnchecked = My.Resources.Resources.Blank_16
      Me.CE_Missing.Name = "CE_Missing"
      Me.CE_Missing.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
      Me.CE_Missing.NullText = " "
      Me.CE_Missing.ValueChecked = CType(1, Object)
      Me.CE_Missing.ValueGrayed = CType(0, Object)
      Me.CE_Missing.ValueUnchecked = CType(2, Object)
      '
      'Lbl_Child
      '
      Me.Lbl_Child.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
      Me.Lbl_Child.Location = New System.Drawing.Point(298, 45)
      Me.Lbl_Child.Name = "Lbl_Child"
      Me.Lbl_Child.Size = New System.Drawing.Size(75, 13)
      Me.Lbl_Child.TabIndex = 3
      Me.Lbl_Child.Text = "Children"
      '
      'LabelControl4
      '
      Me.LabelControl4.Location = New System.Drawing.Point(299, 295)
      Me.LabelControl4.Name = "LabelControl4"
      Me.LabelControl4.Size = New System.Drawing.Size(83, 13)
      Me.LabelControl4.TabIndex = 3
      Me.LabelControl4.Text = "Children Remarks"
      '
      'BtnExit
      '
      Me.BtnExit.ImageOptions.Image = My.Resources.Resources.ExitForm_24
      Me.BtnExit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
      Me.BtnExit.Location = New System.Drawing.Point(714, 516)
      Me.BtnExit.Name = "BtnExit"
      Me.BtnExit.Size = New System.Drawing.Size(58, 62)
      Me.BtnExit.TabIndex = 9
      Me.BtnExit.Text = "Exit"
      '
      'MemoComment
      '
      Me.MemoComment.Location = New System.Drawing.Point(297, 311)
      Me.MemoComment.Name = "MemoComment"
      Me.MemoComment.Properties.AllowFocused = False
      Me.MemoComment.Properties.ReadOnly = True
      Me.MemoComment.Size = New System.Drawing.Size(475, 68)
      Me.MemoComment.TabIndex = 1
      Me.MemoComment.TabStop = False
      '
      'BtnEnroll
      '
      Me.BtnEnroll.Enabled = False
      Me.BtnEnroll.ImageOptions.Image = My.Resources.Resources.AddFolder_24
      Me.BtnEnroll.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
      Me.BtnEnroll.Location = New System.Drawing.Point(552, 516)
      Me.BtnEnroll.Name = "BtnEnroll"
      Me.BtnEnroll.Size = New System.Drawing.Size(58, 62)
      Me.BtnEnroll.TabIndex = 8
      Me.BtnEnroll.Text = "Enroll"
      '
      'LblSponsor
      '
      Me.LblSponsor.Appearance.Options.UseTextOptions = True
      Me.LblSponsor.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
      Me.LblSponsor.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
      Me.LblSponsor.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.LblSponsor.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
      Me.LblSponsor.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
      Me.LblSponsor.Dock = System.Windows.Forms.DockStyle.Fill
      Me.LblSponsor.Location = New System.Drawing.Point(0, 0)
      Me.LblSponsor.Name = "LblSponsor"
      Me.LblSponsor.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
      Me.LblSponsor.Size = New System.Drawing.Size(371, 92)
      Me.LblSponsor.TabIndex = 2
      '
      'LblSchoolName
      '
      Me.LblSchoolName.Appearance.BackColor = System.Drawing.SystemColors.Info
      Me.LblSchoolName.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LblSchoolName.Appearance.Options.UseBackColor = True
      Me.LblSchoolName.Appearance.Options.UseFont = True
      Me.LblSchoolName.Appearance.Options.UseTextOptions = True
      Me.LblSchoolName.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
      Me.LblSchoolName.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
      Me.LblSchoolName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
      Me.LblSchoolName.Location = New System.Drawing.Point(12, 12)
      Me.LblSchoolName.Name = "LblSchoolName"
      Me.LblSchoolName.Size = New System.Drawing.Size(760, 26)
      Me.LblSchoolName.TabIndex = 9
      Me.LblSchoolName.Text = "school name"
      '
      'BtnCopyEmail
      '
      Me.BtnCopyEmail.Enabled = False
      Me.BtnCopyEmail.ImageOptions.Image = My.Resources.Resources.Emails_16
      Me.BtnCopyEmail.Location = New System.Drawing.Point(676, 407)
      Me.BtnCopyEmail.Name = "BtnCopyEmail"
      Me.BtnCopyEmail.Size = New System.Drawing.Size(96, 27)
      Me.BtnCopyEmail.TabIndex = 3
      Me.BtnCopyEmail.Text = "Copy Email"
      '
      'BtnCopyPhone
      '
      Me.BtnCopyPhone.Enabled = False
      Me.BtnCopyPhone.ImageOptions.Image = My.Resources.Resources.Telephone_16
      Me.BtnCopyPhone.Location = New System.Drawing.Point(676, 441)
      Me.BtnCopyPhone.Name = "BtnCopyPhone"
      Me.BtnCopyPhone.Size = New System.Drawing.Size(96, 27)
      Me.BtnCopyPhone.TabIndex = 4
      Me.BtnCopyPhone.Text = "Copy Phone"
      '
      'BtnCopyAll
      '
      Me.BtnCopyAll.Enabled = False
      Me.BtnCopyAll.ImageOptions.Image = My.Resources.Resources.Copy_16
      Me.BtnCopyAll.Location = New System.Drawing.Point(676, 474)
      Me.BtnCopyAll.Name = "BtnCopyAll"
      Me.BtnCopyAll.Size = New System.Drawing.Size(96, 27)
      Me.BtnCopyAll.TabIndex = 5
      Me.BtnCopyAll.Text = "Copy All"
      '
      'TabControl1
      '
      Me.TabControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.TabControl1.Location = New System.Drawing.Point(296, 385)
      Me.TabControl1.Name = "TabControl1"
      Me.TabControl1.SelectedTabPage = Me.TabSponsor
      Me.TabControl1.Size = New System.Drawing.Size(378, 120)
      Me.TabControl1.TabIndex = 2
      Me.TabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabSponsor, Me.Tab2ndSponsor})
      '
      'TabSponsor
      '
      Me.TabSponsor.Controls.Add(Me.LblSponsor)
      Me.TabSponsor.Name = "TabSponsor"
      Me.TabSponsor.Size = New System.Drawing.Size(371, 92)
      Me.TabSponsor.Text = "&Parent/Guardian"
      '
      'Tab2ndSponsor
      '
      Me.Tab2ndSponsor.Controls.Add(Me.Lbl2ndSponsor)
      Me.Tab2ndSponsor.Name = "Tab2ndSponsor"
      Me.Tab2ndSponsor.Size = New System.Drawing.Size(371, 92)
      Me.Tab2ndSponsor.Text = "&Additional Parent/Guardian"
      '
      'Lbl2ndSponsor
      '
      Me.Lbl2ndSponsor.Appearance.Options.UseTextOptions = True
      Me.Lbl2ndSponsor.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
      Me.Lbl2ndSponsor.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
      Me.Lbl2ndSponsor.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.Lbl2ndSponsor.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
      Me.Lbl2ndSponsor.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
      Me.Lbl2ndSponsor.Dock = System.Windows.Forms.DockStyle.Fill
      Me.Lbl2ndSponsor.Location = New System.Drawing.Point(0, 0)
      Me.Lbl2ndSponsor.Name = "Lbl2ndSponsor"
      Me.Lbl2ndSponsor.Size = New System.Drawing.Size(371, 92)
      Me.Lbl2ndSponsor.TabIndex = 3
      '
      'PNLCRMWL
      '
      Me.PNLCRMWL.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.PNLCRMWL.Controls.Add(Me.BtnCRMCopy)
      Me.PNLCRMWL.Controls.Add(Me.RECParent)
      Me.PNLCRMWL.Controls.Add(Me.RECChild)
      Me.PNLCRMWL.Controls.Add(Me.LabelControl2)
      Me.PNLCRMWL.Controls.Add(Me.LabelControl1)
      Me.PNLCRMWL.Location = New System.Drawing.Point(12, 45)
      Me.PNLCRMWL.Name = "PNLCRMWL"
      Me.PNLCRMWL.Size = New System.Drawing.Size(275, 497)
      Me.PNLCRMWL.TabIndex = 10
      '
      'BtnCRMCopy
      '
      Me.BtnCRMCopy.Appearance.Options.UseTextOptions = True
      Me.BtnCRMCopy.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
      Me.BtnCRMCopy.Enabled = False
      Me.BtnCRMCopy.ImageOptions.Image = My.Resources.Resources.Copy_16
      Me.BtnCRMCopy.Location = New System.Drawing.Point(0, 464)
      Me.BtnCRMCopy.Name = "BtnCRMCopy"
      Me.BtnCRMCopy.Size = New System.Drawing.Size(198, 27)
      Me.BtnCRMCopy.TabIndex = 3
      Me.BtnCRMCopy.Text = "Copy CRM Marketing Information"
      '
      'RECParent
      '
      Me.RECParent.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple
      Me.RECParent.Appearance.Text.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.RECParent.Appearance.Text.Options.UseFont = True
      Me.RECParent.Appearance.Text.Options.UseTextOptions = True
      Me.RECParent.Appearance.Text.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.RECParent.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
      Me.RECParent.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
      Me.RECParent.Location = New System.Drawing.Point(0, 252)
      Me.RECParent.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
      Me.RECParent.Name = "RECParent"
      Me.RECParent.Options.Behavior.Copy = DevExpress.XtraRichEdit.DocumentCapability.Enabled
      Me.RECParent.Options.Behavior.CreateNew = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECParent.Options.Behavior.Cut = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECParent.Options.Behavior.Drag = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECParent.Options.Behavior.Drop = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECParent.Options.Behavior.FontSource = DevExpress.XtraRichEdit.RichEditBaseValueSource.Control
      Me.RECParent.Options.Behavior.ForeColorSource = DevExpress.XtraRichEdit.RichEditBaseValueSource.Control
      Me.RECParent.Options.Behavior.Open = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECParent.Options.Behavior.Paste = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECParent.Options.Behavior.Printing = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECParent.Options.Behavior.Save = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECParent.Options.Behavior.SaveAs = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECParent.Options.Behavior.ShowPopupMenu = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECParent.Options.Behavior.Zooming = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECParent.Options.DocumentCapabilities.HeadersFooters = DevExpress.XtraRichEdit.DocumentCapability.Hidden
      Me.RECParent.Options.HorizontalRuler.Visibility = DevExpress.XtraRichEdit.RichEditRulerVisibility.Hidden
      Me.RECParent.Options.HorizontalScrollbar.Visibility = DevExpress.XtraRichEdit.RichEditScrollbarVisibility.Hidden
      Me.RECParent.Options.VerticalRuler.Visibility = DevExpress.XtraRichEdit.RichEditRulerVisibility.Hidden
      Me.RECParent.ReadOnly = True
      Me.RECParent.Size = New System.Drawing.Size(268, 204)
      Me.RECParent.TabIndex = 2
      Me.RECParent.Views.DraftView.Padding = New DevExpress.Portable.PortablePadding(0)
      Me.RECParent.Views.PrintLayoutView.PageHorizontalAlignment = DevExpress.XtraRichEdit.RichEditPageHorizontalAlignment.Left
      Me.RECParent.Views.SimpleView.Padding = New DevExpress.Portable.PortablePadding(3, 0, 0, 0)
      '
      'RECChild
      '
      Me.RECChild.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple
      Me.RECChild.Appearance.Text.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.RECChild.Appearance.Text.Options.UseFont = True
      Me.RECChild.Appearance.Text.Options.UseTextOptions = True
      Me.RECChild.Appearance.Text.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.RECChild.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
      Me.RECChild.Cursor = System.Windows.Forms.Cursors.Default
      Me.RECChild.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
      Me.RECChild.Location = New System.Drawing.Point(0, 15)
      Me.RECChild.Margin = New System.Windows.Forms.Padding(500)
      Me.RECChild.Name = "RECChild"
      Me.RECChild.Options.Behavior.Copy = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECChild.Options.Behavior.CreateNew = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECChild.Options.Behavior.Cut = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECChild.Options.Behavior.Drag = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECChild.Options.Behavior.Drop = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECChild.Options.Behavior.FontSource = DevExpress.XtraRichEdit.RichEditBaseValueSource.Control
      Me.RECChild.Options.Behavior.ForeColorSource = DevExpress.XtraRichEdit.RichEditBaseValueSource.Control
      Me.RECChild.Options.Behavior.Open = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECChild.Options.Behavior.Paste = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECChild.Options.Behavior.Printing = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECChild.Options.Behavior.Save = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECChild.Options.Behavior.SaveAs = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECChild.Options.Behavior.ShowPopupMenu = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECChild.Options.Behavior.Zooming = DevExpress.XtraRichEdit.DocumentCapability.Disabled
      Me.RECChild.Options.DocumentCapabilities.HeadersFooters = DevExpress.XtraRichEdit.DocumentCapability.Hidden
      Me.RECChild.Options.HorizontalRuler.Visibility = DevExpress.XtraRichEdit.RichEditRulerVisibility.Hidden
      Me.RECChild.Options.HorizontalScrollbar.Visibility = DevExpress.XtraRichEdit.RichEditScrollbarVisibility.Hidden
      Me.RECChild.Options.Import.Mht.AutoDetectEncoding = False
      Me.RECChild.Options.Import.PlainText.AutoDetectEncoding = False
      Me.RECChild.Options.VerticalRuler.Visibility = DevExpress.XtraRichEdit.RichEditRulerVisibility.Hidden
      Me.RECChild.Padding = New System.Windows.Forms.Padding(10)
      Me.RECChild.ReadOnly = True
      Me.RECChild.Size = New System.Drawing.Size(268, 203)
      Me.RECChild.TabIndex = 1
      Me.RECChild.Views.DraftView.Padding = New DevExpress.Portable.PortablePadding(0)
      Me.RECChild.Views.PrintLayoutView.PageHorizontalAlignment = DevExpress.XtraRichEdit.RichEditPageHorizontalAlignment.Left
      Me.RECChild.Views.SimpleView.Padding = New DevExpress.Portable.PortablePadding(3, 0, 0, 0)
      '
      'LabelControl2
      '
      Me.LabelControl2.Location = New System.Drawing.Point(1, 235)
      Me.LabelControl2.Name = "LabelControl2"
      Me.LabelControl2.Size = New System.Drawing.Size(166, 13)
      Me.LabelControl2.TabIndex = 9
      Me.LabelControl2.Text = "CRM Parent Marketing Information"
      '
      'LabelControl1
      '
      Me.LabelControl1.Location = New System.Drawing.Point(1, 0)
      Me.LabelControl1.Name = "LabelControl1"
      Me.LabelControl1.Size = New System.Drawing.Size(157, 13)
      Me.LabelControl1.TabIndex = 0
      Me.LabelControl1.Text = "CRM Child Marketing Information"
      '
      'BtnExport
      '
      Me.BtnExport.Enabled = False
      Me.BtnExport.ImageOptions.Image = My.Resources.Resources.TextDocumentExport_24
      Me.BtnExport.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
      Me.BtnExport.Location = New System.Drawing.Point(488, 516)
      Me.BtnExport.Name = "BtnExport"
      Me.BtnExport.Size = New System.Drawing.Size(58, 62)
      Me.BtnExport.TabIndex = 7
      Me.BtnExport.Text = "Export"
      '
      'BtnCrmMapping
      '
      Me.BtnCrmMapping.Appearance.Options.UseTextOptions = True
      Me.BtnCrmMapping.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.BtnCrmMapping.ImageOptions.Image = My.Resources.Resources.Shield_24
      Me.BtnCrmMapping.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
      Me.BtnCrmMapping.Location = New System.Drawing.Point(360, 516)
      Me.BtnCrmMapping.Name = "BtnCrmMapping"
      Me.BtnCrmMapping.Size = New System.Drawing.Size(58, 62)
      Me.BtnCrmMapping.TabIndex = 6
      Me.BtnCrmMapping.Text = "Location Mapping"
      '
      'BtnReenterPassword
      '
      Me.BtnReenterPassword.Appearance.Options.UseTextOptions = True
      Me.BtnReenterPassword.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.BtnReenterPassword.ImageOptions.Image = My.Resources.Resources.Replace_24
      Me.BtnReenterPassword.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
      Me.BtnReenterPassword.Location = New System.Drawing.Point(296, 516)
      Me.BtnReenterPassword.Name = "BtnReenterPassword"
      Me.BtnReenterPassword.Size = New System.Drawing.Size(58, 62)
      Me.BtnReenterPassword.TabIndex = 11
      Me.BtnReenterPassword.Text = "Reenter Password"
      '
      'DefaultLookAndFeel1
      '
      Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "Caramel"
      '
      'SplashScreenManager1
      '
      Me.SplashScreenManager1.ClosingDelay = 500
      '
      'lblProgramVersion
      '
      Me.lblProgramVersion.AutoSize = True
      Me.lblProgramVersion.Location = New System.Drawing.Point(100, 549)
      Me.lblProgramVersion.Name = "lblProgramVersion"
      Me.lblProgramVersion.Size = New System.Drawing.Size(43, 13)
      Me.lblProgramVersion.TabIndex = 16
      Me.lblProgramVersion.Text = "0.0.0.0"
      '
      'lblDbVersion
      '
      Me.lblDbVersion.AutoSize = True
      Me.lblDbVersion.Location = New System.Drawing.Point(79, 565)
      Me.lblDbVersion.Name = "lblDbVersion"
      Me.lblDbVersion.Size = New System.Drawing.Size(43, 13)
      Me.lblDbVersion.TabIndex = 18
      Me.lblDbVersion.Text = "0.0.0.0"
      '
      'label2
      '
      Me.label2.AutoSize = True
      Me.label2.Location = New System.Drawing.Point(12, 549)
      Me.label2.Name = "label2"
      Me.label2.Size = New System.Drawing.Size(89, 13)
      Me.label2.TabIndex = 15
      Me.label2.Text = "Program Version:"
      '
      'label1
      '
      Me.label1.AutoSize = True
      Me.label1.Location = New System.Drawing.Point(12, 565)
      Me.label1.Name = "label1"
      Me.label1.Size = New System.Drawing.Size(62, 13)
      Me.label1.TabIndex = 17
      Me.label1.Text = "Db Version:"
      '
      'LblAlreadyEnrolled
      '
      Me.LblAlreadyEnrolled.Appearance.Image = My.Resources.Resources.EforEnrolled_24
      Me.LblAlreadyEnrolled.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopLeft
      Me.LblAlreadyEnrolled.Appearance.Options.UseImage = True
      Me.LblAlreadyEnrolled.Appearance.Options.UseImageAlign = True
      Me.LblAlreadyEnrolled.Appearance.Options.UseTextOptions = True
      Me.LblAlreadyEnrolled.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
      Me.LblAlreadyEnrolled.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.LblAlreadyEnrolled.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
      Me.LblAlreadyEnrolled.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
      Me.LblAlreadyEnrolled.Location = New System.Drawing.Point(290, 262)
      Me.LblAlreadyEnrolled.Name = "LblAlreadyEnrolled"
      Me.LblAlreadyEnrolled.Size = New System.Drawing.Size(240, 26)
      Me.LblAlreadyEnrolled.TabIndex = 19
      Me.LblAlreadyEnrolled.Text = " Child has already been enrolled in Zalnevel."
      '
      'BtnCrmStatusMapping
      '
      Me.BtnCrmStatusMapping.Appearance.Options.UseTextOptions = True
      Me.BtnCrmStatusMapping.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.BtnCrmStatusMapping.ImageOptions.Image = My.Resources.Resources.Shield_24
      Me.BtnCrmStatusMapping.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
      Me.BtnCrmStatusMapping.Location = New System.Drawing.Point(424, 516)
      Me.BtnCrmStatusMapping.Name = "BtnCrmStatusMapping"
      Me.BtnCrmStatusMapping.Size = New System.Drawing.Size(58, 62)
      Me.BtnCrmStatusMapping.TabIndex = 20
      Me.BtnCrmStatusMapping.Text = "Status Mapping"
      '
      'lblMissingData
      '
      Me.lblMissingData.Appearance.Image = My.Resources.Resources.AlertOrWarning1_24
      Me.lblMissingData.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopLeft
      Me.lblMissingData.Appearance.Options.UseImage = True
      Me.lblMissingData.Appearance.Options.UseImageAlign = True
      Me.lblMissingData.Appearance.Options.UseTextOptions = True
      Me.lblMissingData.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
      Me.lblMissingData.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.lblMissingData.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
      Me.lblMissingData.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
      Me.lblMissingData.Location = New System.Drawing.Point(578, 266)
      Me.lblMissingData.Name = "lblMissingData"
      Me.lblMissingData.Size = New System.Drawing.Size(194, 26)
      Me.lblMissingData.TabIndex = 20
      Me.lblMissingData.Text = " Child is missing first or last name."
      '
      'FrmWaitListSchoolMaintenance
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(784, 590)
      Me.Controls.Add(Me.lblMissingData)
      Me.Controls.Add(Me.BtnCrmStatusMapping)
      Me.Controls.Add(Me.lblProgramVersion)
      Me.Controls.Add(Me.lblDbVersion)
      Me.Controls.Add(Me.label2)
      Me.Controls.Add(Me.label1)
      Me.Controls.Add(Me.BtnReenterPassword)
      Me.Controls.Add(Me.BtnCrmMapping)
      Me.Controls.Add(Me.BtnExport)
      Me.Controls.Add(Me.TabControl1)
      Me.Controls.Add(Me.BtnCopyAll)
      Me.Controls.Add(Me.BtnCopyPhone)
      Me.Controls.Add(Me.BtnCopyEmail)
      Me.Controls.Add(Me.LblSchoolName)
      Me.Controls.Add(Me.MemoComment)
      Me.Controls.Add(Me.BtnEnroll)
      Me.Controls.Add(Me.BtnExit)
      Me.Controls.Add(Me.LabelControl4)
      Me.Controls.Add(Me.Lbl_Child)
      Me.Controls.Add(Me.GC_Child)
      Me.Controls.Add(Me.PNLCRMWL)
      Me.Controls.Add(Me.LblAlreadyEnrolled)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
      Me.HelpButton = True
      Me.IconOptions.Icon = CType(resources.GetObject("FrmWaitListSchoolMaintenance.IconOptions.Icon"), System.Drawing.Icon)
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "FrmWaitListSchoolMaintenance"
      Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "TelmeTia "
      CType(Me.GC_Child, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.GV_Child, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.LUE_Gender, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.LUE_Relationships, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.CE_Imported, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.CE_Missing, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.MemoComment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
      Me.TabControl1.ResumeLayout(False)
      Me.TabSponsor.ResumeLayout(False)
      Me.Tab2ndSponsor.ResumeLayout(False)
      CType(Me.PNLCRMWL, System.ComponentModel.ISupportInitialize).EndInit()
      Me.PNLCRMWL.ResumeLayout(False)
      Me.PNLCRMWL.PerformLayout()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub

End Class
