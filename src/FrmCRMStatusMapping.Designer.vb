<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCRMStatusMapping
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
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colPrimaryKey = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colZalnevelEnrollmentStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colZalnevelEnrollmentTID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCRMStatusId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCRMStatusEdit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_CRMStatuses = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colCRMReasonEdit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_CRMReasons = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colCRMReasonId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsDirty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsInEdit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsNew = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnDownLoadCRMStatuses = New DevExpress.XtraEditors.SimpleButton()
        Me.chkUseOldSync = New System.Windows.Forms.CheckBox()
        Me.lblMappingCount = New System.Windows.Forms.Label()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_CRMStatuses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_CRMReasons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Location = New System.Drawing.Point(12, 16)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.LUE_CRMStatuses, Me.LUE_CRMReasons})
        Me.GridControl1.Size = New System.Drawing.Size(515, 422)
        Me.GridControl1.TabIndex = 2
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPrimaryKey, Me.colZalnevelEnrollmentStatus, Me.colZalnevelEnrollmentTID, Me.colCRMStatusId, Me.colCRMStatusEdit, Me.colCRMReasonEdit, Me.colCRMReasonId, Me.colIsDirty, Me.colIsInEdit, Me.colIsNew})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colPrimaryKey
        '
        Me.colPrimaryKey.FieldName = "PrimaryKey"
        Me.colPrimaryKey.Name = "colPrimaryKey"
        '
        'colZalnevelEnrollmentStatus
        '
        Me.colZalnevelEnrollmentStatus.Caption = "Zalnevel Enrollment Status"
        Me.colZalnevelEnrollmentStatus.FieldName = "ZalnevelEnrollmentStatus"
        Me.colZalnevelEnrollmentStatus.MinWidth = 160
        Me.colZalnevelEnrollmentStatus.Name = "colZalnevelEnrollmentStatus"
        Me.colZalnevelEnrollmentStatus.OptionsColumn.AllowSize = False
        Me.colZalnevelEnrollmentStatus.OptionsColumn.FixedWidth = True
        Me.colZalnevelEnrollmentStatus.OptionsColumn.ReadOnly = True
        Me.colZalnevelEnrollmentStatus.Visible = True
        Me.colZalnevelEnrollmentStatus.VisibleIndex = 0
        Me.colZalnevelEnrollmentStatus.Width = 160
        '
        'colZalnevelEnrollmentTID
        '
        Me.colZalnevelEnrollmentTID.Caption = "Zalnevel Enrollment Status TID"
        Me.colZalnevelEnrollmentTID.Name = "colZalnevelEnrollmentTID"
        Me.colZalnevelEnrollmentTID.Width = 175
        '
        'colCRMStatusId
        '
        Me.colCRMStatusId.Caption = "TelmeTia Status ID"
        Me.colCRMStatusId.FieldName = "CRMStatusId"
        Me.colCRMStatusId.Name = "colCRMStatusId"
        Me.colCRMStatusId.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colCRMStatusId.Width = 26
        '
        'colCRMStatusEdit
        '
        Me.colCRMStatusEdit.Caption = "CRM Status"
        Me.colCRMStatusEdit.ColumnEdit = Me.LUE_CRMStatuses
        Me.colCRMStatusEdit.FieldName = "CRMStatusId"
        Me.colCRMStatusEdit.Name = "colCRMStatusEdit"
        Me.colCRMStatusEdit.Visible = True
        Me.colCRMStatusEdit.VisibleIndex = 1
        Me.colCRMStatusEdit.Width = 173
        '
        'LUE_CRMStatuses
        '
        Me.LUE_CRMStatuses.AutoHeight = False
        Me.LUE_CRMStatuses.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LUE_CRMStatuses.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("id", "id"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("value", "value")})
        Me.LUE_CRMStatuses.Name = "LUE_CRMStatuses"
        Me.LUE_CRMStatuses.ShowFooter = False
        Me.LUE_CRMStatuses.ShowHeader = False
        '
        'colCRMReasonEdit
        '
        Me.colCRMReasonEdit.Caption = "CRM Reason"
        Me.colCRMReasonEdit.ColumnEdit = Me.LUE_CRMReasons
        Me.colCRMReasonEdit.FieldName = "CRMReasonId"
        Me.colCRMReasonEdit.Name = "colCRMReasonEdit"
        Me.colCRMReasonEdit.Visible = True
        Me.colCRMReasonEdit.VisibleIndex = 2
        Me.colCRMReasonEdit.Width = 163
        '
        'LUE_CRMReasons
        '
        Me.LUE_CRMReasons.AutoHeight = False
        Me.LUE_CRMReasons.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LUE_CRMReasons.Name = "LUE_CRMReasons"
        Me.LUE_CRMReasons.ShowFooter = False
        Me.LUE_CRMReasons.ShowHeader = False
        '
        'colCRMReasonId
        '
        Me.colCRMReasonId.Caption = "TelmeTia Reason ID"
        Me.colCRMReasonId.FieldName = "CRMReasonId"
        Me.colCRMReasonId.Name = "colCRMReasonId"
        Me.colCRMReasonId.Width = 300
        '
        'colIsDirty
        '
        Me.colIsDirty.FieldName = "IsDirty"
        Me.colIsDirty.Name = "colIsDirty"
        Me.colIsDirty.OptionsColumn.ReadOnly = False
        '
        'colIsInEdit
        '
        Me.colIsInEdit.FieldName = "IsInEdit"
        Me.colIsInEdit.Name = "colIsInEdit"
        Me.colIsInEdit.OptionsColumn.ReadOnly = True
        '
        'colIsNew
        '
        Me.colIsNew.FieldName = "IsNew"
        Me.colIsNew.Name = "colIsNew"
        Me.colIsNew.OptionsColumn.ReadOnly = True
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnSave.Enabled = False
        Me.BtnSave.ImageOptions.Image = My.Resources.Resources.GreenCheckmark_24
        Me.BtnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnSave.Location = New System.Drawing.Point(405, 446)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(58, 62)
        Me.BtnSave.TabIndex = 9
        Me.BtnSave.Text = "Save"
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnExit.ImageOptions.Image = My.Resources.Resources.ExitForm_24
        Me.BtnExit.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnExit.Location = New System.Drawing.Point(469, 446)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 10
        Me.BtnExit.Text = "Exit"
        '
        'BtnDownLoadCRMStatuses
        '
        Me.BtnDownLoadCRMStatuses.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnDownLoadCRMStatuses.Appearance.Options.UseTextOptions = True
        Me.BtnDownLoadCRMStatuses.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.BtnDownLoadCRMStatuses.ImageOptions.Image = My.Resources.Resources.WorldUpdate_24
        Me.BtnDownLoadCRMStatuses.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnDownLoadCRMStatuses.Location = New System.Drawing.Point(341, 446)
        Me.BtnDownLoadCRMStatuses.Name = "BtnDownLoadCRMStatuses"
        Me.BtnDownLoadCRMStatuses.Size = New System.Drawing.Size(58, 62)
        Me.BtnDownLoadCRMStatuses.TabIndex = 9
        Me.BtnDownLoadCRMStatuses.Text = "Refresh Statuses"
        Me.BtnDownLoadCRMStatuses.ToolTip = "Check online for new CRM Locations"
        '
        'chkUseOldSync
        '
        Me.chkUseOldSync.AutoSize = True
        Me.chkUseOldSync.Location = New System.Drawing.Point(13, 446)
        Me.chkUseOldSync.Name = "chkUseOldSync"
        Me.chkUseOldSync.Size = New System.Drawing.Size(222, 17)
        Me.chkUseOldSync.TabIndex = 11
        Me.chkUseOldSync.Text = "Sync without enrollment status mappings"
        Me.chkUseOldSync.UseVisualStyleBackColor = True
        Me.chkUseOldSync.Visible = False
        '
        'lblMappingCount
        '
        Me.lblMappingCount.AutoSize = True
        Me.lblMappingCount.Location = New System.Drawing.Point(12, 495)
        Me.lblMappingCount.Name = "lblMappingCount"
        Me.lblMappingCount.Size = New System.Drawing.Size(0, 13)
        Me.lblMappingCount.TabIndex = 12
        '
        'FrmCRMStatusMapping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 520)
        Me.Controls.Add(Me.lblMappingCount)
        Me.Controls.Add(Me.chkUseOldSync)
        Me.Controls.Add(Me.BtnDownLoadCRMStatuses)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.GridControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCRMStatusMapping"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Map TelmeTia Statuses"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_CRMStatuses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_CRMReasons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnDownLoadCRMStatuses As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colPrimaryKey As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCRMStatusId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsDirty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsInEdit As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsNew As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colZalnevelEnrollmentStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LUE_CRMStatuses As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colZalnevelEnrollmentTID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCRMReasonId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCRMStatusEdit As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCRMReasonEdit As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LUE_CRMReasons As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents chkUseOldSync As CheckBox
    Friend WithEvents lblMappingCount As Label
End Class
