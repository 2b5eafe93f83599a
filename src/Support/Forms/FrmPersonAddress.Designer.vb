Namespace Support.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPersonAddress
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
        Me.LblHeaderInfo = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LblRegion = New DevExpress.XtraEditors.LabelControl()
        Me.LblPostalCode = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.TE_Address1 = New DevExpress.XtraEditors.TextEdit()
        Me.TE_Address2 = New DevExpress.XtraEditors.TextEdit()
        Me.TE_City = New DevExpress.XtraEditors.TextEdit()
        Me.TE_State = New DevExpress.XtraEditors.TextEdit()
        Me.TE_Zip = New DevExpress.XtraEditors.TextEdit()
        Me.TE_Comment = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.CBX_State = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.CE_IsMailing = New DevExpress.XtraEditors.CheckEdit()
        Me.CE_IsPhysical = New DevExpress.XtraEditors.CheckEdit()
        Me.BtnMapIt = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TE_Address1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TE_Address2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TE_City.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TE_State.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TE_Zip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TE_Comment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBX_State.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_IsMailing.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_IsPhysical.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblHeaderInfo
        '
        Me.LblHeaderInfo.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.LblHeaderInfo.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LblHeaderInfo.Appearance.Image = My.Resources.Resources.Mail_16
        Me.LblHeaderInfo.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblHeaderInfo.Appearance.Options.UseBackColor = True
        Me.LblHeaderInfo.Appearance.Options.UseFont = True
        Me.LblHeaderInfo.Appearance.Options.UseImage = True
        Me.LblHeaderInfo.Appearance.Options.UseTextOptions = True
        Me.LblHeaderInfo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LblHeaderInfo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LblHeaderInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.LblHeaderInfo.Location = New System.Drawing.Point(12, 12)
        Me.LblHeaderInfo.Name = "LblHeaderInfo"
        Me.LblHeaderInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.LblHeaderInfo.Size = New System.Drawing.Size(437, 26)
        Me.LblHeaderInfo.TabIndex = 12
        Me.LblHeaderInfo.UseMnemonic = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.Location = New System.Drawing.Point(12, 48)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(70, 13)
        Me.LabelControl1.TabIndex = 13
        Me.LabelControl1.Text = "Address Line 1"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Options.UseTextOptions = True
        Me.LabelControl3.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl3.Location = New System.Drawing.Point(12, 99)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(70, 13)
        Me.LabelControl3.TabIndex = 15
        Me.LabelControl3.Text = "City"
        '
        'LblRegion
        '
        Me.LblRegion.Appearance.Options.UseTextOptions = True
        Me.LblRegion.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LblRegion.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LblRegion.Location = New System.Drawing.Point(12, 125)
        Me.LblRegion.Name = "LblRegion"
        Me.LblRegion.Size = New System.Drawing.Size(70, 13)
        Me.LblRegion.TabIndex = 16
        Me.LblRegion.Text = "State"
        '
        'LblPostalCode
        '
        Me.LblPostalCode.Appearance.Options.UseTextOptions = True
        Me.LblPostalCode.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LblPostalCode.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LblPostalCode.Location = New System.Drawing.Point(12, 151)
        Me.LblPostalCode.Name = "LblPostalCode"
        Me.LblPostalCode.Size = New System.Drawing.Size(70, 13)
        Me.LblPostalCode.TabIndex = 17
        Me.LblPostalCode.Text = "Zip Code"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Options.UseTextOptions = True
        Me.LabelControl6.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl6.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl6.Location = New System.Drawing.Point(12, 177)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(70, 13)
        Me.LabelControl6.TabIndex = 18
        Me.LabelControl6.Text = "Comment"
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnExit.Image = My.Resources.Resources.ExitForm_24
        Me.BtnExit.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnExit.Location = New System.Drawing.Point(391, 225)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 11
        Me.BtnExit.Text = "Exit"
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnSave.Enabled = False
        Me.BtnSave.Image = My.Resources.Resources.update24
        Me.BtnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnSave.Location = New System.Drawing.Point(327, 225)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(58, 62)
        Me.BtnSave.TabIndex = 10
        Me.BtnSave.Text = "Update"
        Me.BtnSave.Visible = False
        '
        'TE_Address1
        '
        Me.TE_Address1.EditValue = ""
        Me.TE_Address1.Location = New System.Drawing.Point(89, 44)
        Me.TE_Address1.Name = "TE_Address1"
        Me.TE_Address1.Properties.MaxLength = 50
        Me.TE_Address1.Size = New System.Drawing.Size(360, 20)
        Me.TE_Address1.TabIndex = 0
        '
        'TE_Address2
        '
        Me.TE_Address2.EditValue = ""
        Me.TE_Address2.Location = New System.Drawing.Point(89, 70)
        Me.TE_Address2.Name = "TE_Address2"
        Me.TE_Address2.Properties.MaxLength = 50
        Me.TE_Address2.Size = New System.Drawing.Size(360, 20)
        Me.TE_Address2.TabIndex = 1
        '
        'TE_City
        '
        Me.TE_City.EditValue = ""
        Me.TE_City.Location = New System.Drawing.Point(89, 96)
        Me.TE_City.Name = "TE_City"
        Me.TE_City.Properties.MaxLength = 25
        Me.TE_City.Size = New System.Drawing.Size(222, 20)
        Me.TE_City.TabIndex = 2
        '
        'TE_State
        '
        Me.TE_State.EditValue = ""
        Me.TE_State.Location = New System.Drawing.Point(89, 122)
        Me.TE_State.Name = "TE_State"
        Me.TE_State.Properties.MaxLength = 20
        Me.TE_State.Size = New System.Drawing.Size(188, 20)
        Me.TE_State.TabIndex = 4
        '
        'TE_Zip
        '
        Me.TE_Zip.EditValue = ""
        Me.TE_Zip.Location = New System.Drawing.Point(89, 148)
        Me.TE_Zip.Name = "TE_Zip"
        Me.TE_Zip.Properties.MaxLength = 15
        Me.TE_Zip.Size = New System.Drawing.Size(143, 20)
        Me.TE_Zip.TabIndex = 5
        '
        'TE_Comment
        '
        Me.TE_Comment.EditValue = ""
        Me.TE_Comment.Location = New System.Drawing.Point(89, 174)
        Me.TE_Comment.Name = "TE_Comment"
        Me.TE_Comment.Properties.MaxLength = 30
        Me.TE_Comment.Size = New System.Drawing.Size(252, 20)
        Me.TE_Comment.TabIndex = 6
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl2.Location = New System.Drawing.Point(12, 74)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(70, 13)
        Me.LabelControl2.TabIndex = 14
        Me.LabelControl2.Text = "Address Line 2"
        '
        'CBX_State
        '
        Me.CBX_State.Location = New System.Drawing.Point(89, 122)
        Me.CBX_State.Name = "CBX_State"
        Me.CBX_State.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBX_State.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.CBX_State.Properties.MaxLength = 2
        Me.CBX_State.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CBX_State.Size = New System.Drawing.Size(56, 20)
        Me.CBX_State.TabIndex = 3
        '
        'CE_IsMailing
        '
        Me.CE_IsMailing.Location = New System.Drawing.Point(87, 200)
        Me.CE_IsMailing.Name = "CE_IsMailing"
        Me.CE_IsMailing.Properties.Caption = "Mailing Address"
        Me.CE_IsMailing.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        Me.CE_IsMailing.Properties.ValueGrayed = False
        Me.CE_IsMailing.Size = New System.Drawing.Size(123, 19)
        Me.CE_IsMailing.TabIndex = 7
        '
        'CE_IsPhysical
        '
        Me.CE_IsPhysical.Location = New System.Drawing.Point(218, 200)
        Me.CE_IsPhysical.Name = "CE_IsPhysical"
        Me.CE_IsPhysical.Properties.Caption = "Physical Address"
        Me.CE_IsPhysical.Properties.ValueGrayed = False
        Me.CE_IsPhysical.Size = New System.Drawing.Size(123, 19)
        Me.CE_IsPhysical.TabIndex = 8
        '
        'BtnMapIt
        '
        Me.BtnMapIt.Image = My.Resources.Resources.MapIt_24
        Me.BtnMapIt.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnMapIt.Location = New System.Drawing.Point(12, 225)
        Me.BtnMapIt.Name = "BtnMapIt"
        Me.BtnMapIt.Size = New System.Drawing.Size(58, 62)
        Me.BtnMapIt.TabIndex = 9
        Me.BtnMapIt.Text = "Map It"
        '
        'FrmPersonAddress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 298)
        Me.Controls.Add(Me.BtnMapIt)
        Me.Controls.Add(Me.CE_IsPhysical)
        Me.Controls.Add(Me.CE_IsMailing)
        Me.Controls.Add(Me.CBX_State)
        Me.Controls.Add(Me.TE_Comment)
        Me.Controls.Add(Me.TE_Zip)
        Me.Controls.Add(Me.TE_State)
        Me.Controls.Add(Me.TE_City)
        Me.Controls.Add(Me.TE_Address2)
        Me.Controls.Add(Me.TE_Address1)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnExit)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.LblPostalCode)
        Me.Controls.Add(Me.LblRegion)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.LblHeaderInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPersonAddress"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Person Address"
        CType(Me.TE_Address1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_Address2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_City.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_State.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_Zip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_Comment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBX_State.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_IsMailing.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_IsPhysical.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LblHeaderInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblRegion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblPostalCode As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TE_Address1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TE_Address2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TE_City As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TE_State As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TE_Zip As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TE_Comment As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CBX_State As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CE_IsMailing As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CE_IsPhysical As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents BtnMapIt As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
