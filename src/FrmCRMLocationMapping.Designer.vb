<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCRMLocationMapping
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
        Me.colSchoolId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUE_Schools = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colCRMLocationId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUECRMLocationsMaster = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colIsDirty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsInEdit = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsNew = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LUECrmLocationsPickList = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnDownLoadCRMLocations = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUE_Schools, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUECRMLocationsMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LUECrmLocationsPickList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Location = New System.Drawing.Point(12, 12)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.LUE_Schools, Me.LUECRMLocationsMaster, Me.LUECrmLocationsPickList})
        Me.GridControl1.Size = New System.Drawing.Size(495, 422)
        Me.GridControl1.TabIndex = 2
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colPrimaryKey, Me.colSchoolId, Me.colCRMLocationId, Me.colIsDirty, Me.colIsInEdit, Me.colIsNew})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'colPrimaryKey
        '
        Me.colPrimaryKey.FieldName = "PrimaryKey"
        Me.colPrimaryKey.Name = "colPrimaryKey"
        '
        'colSchoolId
        '
        Me.colSchoolId.Caption = "Zalnevel School"
        Me.colSchoolId.ColumnEdit = Me.LUE_Schools
        Me.colSchoolId.FieldName = "SchoolId"
        Me.colSchoolId.Name = "colSchoolId"
        Me.colSchoolId.OptionsColumn.AllowEdit = False
        Me.colSchoolId.OptionsColumn.AllowFocus = False
        Me.colSchoolId.OptionsColumn.AllowSize = False
        Me.colSchoolId.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colSchoolId.OptionsColumn.FixedWidth = True
        Me.colSchoolId.OptionsColumn.ReadOnly = True
        Me.colSchoolId.OptionsColumn.TabStop = False
        Me.colSchoolId.Visible = True
        Me.colSchoolId.VisibleIndex = 0
        Me.colSchoolId.Width = 237
        '
        'LUE_Schools
        '
        Me.LUE_Schools.AutoHeight = False
        Me.LUE_Schools.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LUE_Schools.Name = "LUE_Schools"
        '
        'colCRMLocationId
        '
        Me.colCRMLocationId.Caption = "TelmeTia Location"
        Me.colCRMLocationId.ColumnEdit = Me.LUECRMLocationsMaster
        Me.colCRMLocationId.FieldName = "CRMLocationId"
        Me.colCRMLocationId.Name = "colCRMLocationId"
        Me.colCRMLocationId.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.colCRMLocationId.Visible = True
        Me.colCRMLocationId.VisibleIndex = 1
        Me.colCRMLocationId.Width = 237
        '
        'LUECRMLocationsMaster
        '
        Me.LUECRMLocationsMaster.AutoHeight = False
        Me.LUECRMLocationsMaster.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LUECRMLocationsMaster.Name = "LUECRMLocationsMaster"
        Me.LUECRMLocationsMaster.ShowFooter = False
        Me.LUECRMLocationsMaster.ShowHeader = False
        Me.LUECRMLocationsMaster.SortColumnIndex = 1
        '
        'colIsDirty
        '
        Me.colIsDirty.FieldName = "IsDirty"
        Me.colIsDirty.Name = "colIsDirty"
        Me.colIsDirty.OptionsColumn.ReadOnly = True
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
        'LUECrmLocationsPickList
        '
        Me.LUECrmLocationsPickList.AutoHeight = False
        Me.LUECrmLocationsPickList.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LUECrmLocationsPickList.Name = "LUECrmLocationsPickList"
        Me.LUECrmLocationsPickList.ShowFooter = False
        Me.LUECrmLocationsPickList.ShowHeader = False
        Me.LUECrmLocationsPickList.SortColumnIndex = 1
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnSave.Enabled = False
        Me.BtnSave.ImageOptions.Image = My.Resources.Resources.GreenCheckmark_24
        Me.BtnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnSave.Location = New System.Drawing.Point(381, 445)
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
        Me.BtnExit.Location = New System.Drawing.Point(445, 445)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 10
        Me.BtnExit.Text = "Exit"
        '
        'BtnDownLoadCRMLocations
        '
        Me.BtnDownLoadCRMLocations.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnDownLoadCRMLocations.Appearance.Options.UseTextOptions = True
        Me.BtnDownLoadCRMLocations.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnDownLoadCRMLocations.ImageOptions.Image = My.Resources.Resources.WorldUpdate_24
        Me.BtnDownLoadCRMLocations.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnDownLoadCRMLocations.Location = New System.Drawing.Point(317, 445)
        Me.BtnDownLoadCRMLocations.Name = "BtnDownLoadCRMLocations"
        Me.BtnDownLoadCRMLocations.Size = New System.Drawing.Size(58, 62)
        Me.BtnDownLoadCRMLocations.TabIndex = 9
        Me.BtnDownLoadCRMLocations.Text = "Refresh Locations"
        Me.BtnDownLoadCRMLocations.ToolTip = "Check online for new CRM Locations"
        '
        'FrmCRMLocationMapping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(513, 518)
        Me.Controls.Add(Me.BtnDownLoadCRMLocations)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.GridControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCRMLocationMapping"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Map TelmeTia Locations"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUE_Schools, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUECRMLocationsMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LUECrmLocationsPickList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnDownLoadCRMLocations As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colPrimaryKey As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSchoolId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCRMLocationId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsDirty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsInEdit As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIsNew As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LUE_Schools As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents LUECRMLocationsMaster As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents LUECrmLocationsPickList As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
End Class
