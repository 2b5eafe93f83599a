Namespace Support.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPersonTelephone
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
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.LblHeaderInfo = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.TE_Comment = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.TE_PhoneNumber = New DevExpress.XtraEditors.TextEdit()
        Me.TE_AreaCode = New DevExpress.XtraEditors.TextEdit()
        Me.CBE_PhoneTypes = New DevExpress.XtraEditors.ComboBoxEdit()
        CType(Me.TE_Comment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TE_PhoneNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TE_AreaCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBE_PhoneTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnSave.Enabled = False
        Me.BtnSave.Image = Global.TelmeTia.My.Resources.Resources.update24
        Me.BtnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnSave.Location = New System.Drawing.Point(251, 154)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(58, 62)
        Me.BtnSave.TabIndex = 4
        Me.BtnSave.Text = "Update"
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnExit.Image = Global.TelmeTia.My.Resources.Resources.ExitForm_24
        Me.BtnExit.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnExit.Location = New System.Drawing.Point(315, 154)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 5
        Me.BtnExit.Text = "Exit"
        '
        'LblHeaderInfo
        '
        Me.LblHeaderInfo.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.LblHeaderInfo.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LblHeaderInfo.Appearance.Image = Global.TelmeTia.My.Resources.Resources.Telephone_16
        Me.LblHeaderInfo.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblHeaderInfo.Appearance.Options.UseBackColor = True
        Me.LblHeaderInfo.Appearance.Options.UseFont = True
        Me.LblHeaderInfo.Appearance.Options.UseImage = True
        Me.LblHeaderInfo.Appearance.Options.UseTextOptions = True
        Me.LblHeaderInfo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LblHeaderInfo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LblHeaderInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.LblHeaderInfo.Location = New System.Drawing.Point(12, 12)
        Me.LblHeaderInfo.Name = "LblHeaderInfo"
        Me.LblHeaderInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.LblHeaderInfo.Size = New System.Drawing.Size(361, 26)
        Me.LblHeaderInfo.TabIndex = 19
        Me.LblHeaderInfo.UseMnemonic = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl1.Location = New System.Drawing.Point(14, 44)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(101, 20)
        Me.LabelControl1.TabIndex = 20
        Me.LabelControl1.Text = "Telephone Type"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl2.Location = New System.Drawing.Point(14, 74)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(101, 13)
        Me.LabelControl2.TabIndex = 20
        Me.LabelControl2.Text = "Area Code"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Options.UseTextOptions = True
        Me.LabelControl3.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl3.Location = New System.Drawing.Point(14, 96)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(101, 20)
        Me.LabelControl3.TabIndex = 20
        Me.LabelControl3.Text = "Telephone Number"
        '
        'TE_Comment
        '
        Me.TE_Comment.EditValue = ""
        Me.TE_Comment.Location = New System.Drawing.Point(121, 122)
        Me.TE_Comment.Name = "TE_Comment"
        Me.TE_Comment.Properties.MaxLength = 30
        Me.TE_Comment.Size = New System.Drawing.Size(252, 20)
        Me.TE_Comment.TabIndex = 3
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Options.UseTextOptions = True
        Me.LabelControl6.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl6.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl6.Location = New System.Drawing.Point(14, 122)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(101, 20)
        Me.LabelControl6.TabIndex = 22
        Me.LabelControl6.Text = "Comment"
        '
        'TE_PhoneNumber
        '
        Me.TE_PhoneNumber.EditValue = ""
        Me.TE_PhoneNumber.Location = New System.Drawing.Point(121, 96)
        Me.TE_PhoneNumber.Name = "TE_PhoneNumber"
        Me.TE_PhoneNumber.Properties.MaxLength = 50
        Me.TE_PhoneNumber.Size = New System.Drawing.Size(252, 20)
        Me.TE_PhoneNumber.TabIndex = 2
        '
        'TE_AreaCode
        '
        Me.TE_AreaCode.EditValue = ""
        Me.TE_AreaCode.Location = New System.Drawing.Point(121, 70)
        Me.TE_AreaCode.Name = "TE_AreaCode"
        Me.TE_AreaCode.Properties.MaxLength = 10
        Me.TE_AreaCode.Size = New System.Drawing.Size(100, 20)
        Me.TE_AreaCode.TabIndex = 1
        '
        'CBE_PhoneTypes
        '
        Me.CBE_PhoneTypes.Location = New System.Drawing.Point(121, 44)
        Me.CBE_PhoneTypes.Name = "CBE_PhoneTypes"
        Me.CBE_PhoneTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBE_PhoneTypes.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
        Me.CBE_PhoneTypes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CBE_PhoneTypes.Size = New System.Drawing.Size(100, 20)
        Me.CBE_PhoneTypes.TabIndex = 0
        '
        'FrmPersonTelephone
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 228)
        Me.Controls.Add(Me.CBE_PhoneTypes)
        Me.Controls.Add(Me.TE_AreaCode)
        Me.Controls.Add(Me.TE_PhoneNumber)
        Me.Controls.Add(Me.TE_Comment)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.LblHeaderInfo)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPersonTelephone"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Person Telephone"
        CType(Me.TE_Comment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_PhoneNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TE_AreaCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBE_PhoneTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LblHeaderInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TE_Comment As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TE_PhoneNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TE_AreaCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CBE_PhoneTypes As DevExpress.XtraEditors.ComboBoxEdit
End Class
End Namespace
