Namespace Support.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPersonQuickView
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
        Me.BtnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.Lbl_PhotoExpression = New DevExpress.XtraEditors.LabelControl()
        Me.PersonBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.PE_Photo = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LblPersonName = New DevExpress.XtraEditors.LabelControl()
        Me.LblDob = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_PhotoDate = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PersonBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PE_Photo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnExit.Image = My.Resources.Resources.ExitForm_24
        Me.BtnExit.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.BtnExit.Location = New System.Drawing.Point(181, 187)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(58, 62)
        Me.BtnExit.TabIndex = 8
        Me.BtnExit.Text = "Exit"
        '
        'Lbl_PhotoExpression
        '
        Me.Lbl_PhotoExpression.Appearance.Options.UseTextOptions = True
        Me.Lbl_PhotoExpression.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.Lbl_PhotoExpression.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Lbl_PhotoExpression.Location = New System.Drawing.Point(161, 57)
        Me.Lbl_PhotoExpression.Name = "Lbl_PhotoExpression"
        Me.Lbl_PhotoExpression.Size = New System.Drawing.Size(81, 17)
        Me.Lbl_PhotoExpression.TabIndex = 47
        Me.Lbl_PhotoExpression.Text = "Photo Saved On"
        Me.Lbl_PhotoExpression.Visible = False
        '
        'PersonBindingSource
        '
        Me.PersonBindingSource.DataSource = GetType(Support.Person)
        '
        'PE_Photo
        '
        Me.PE_Photo.CausesValidation = False
        Me.PE_Photo.DataBindings.Add(New System.Windows.Forms.Binding("EditValue", Me.PersonBindingSource, "PhotoImage", True))
        Me.PE_Photo.Location = New System.Drawing.Point(11, 57)
        Me.PE_Photo.Name = "PE_Photo"
        Me.PE_Photo.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.Image
        Me.PE_Photo.Properties.ShowMenu = False
        Me.PE_Photo.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        Me.PE_Photo.Size = New System.Drawing.Size(144, 192)
        Me.PE_Photo.TabIndex = 45
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 12)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(27, 13)
        Me.LabelControl1.TabIndex = 48
        Me.LabelControl1.Text = "Name"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(11, 31)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(61, 13)
        Me.LabelControl2.TabIndex = 48
        Me.LabelControl2.Text = "Date of Birth"
        '
        'LblPersonName
        '
        Me.LblPersonName.Location = New System.Drawing.Point(106, 12)
        Me.LblPersonName.Name = "LblPersonName"
        Me.LblPersonName.Size = New System.Drawing.Size(60, 13)
        Me.LblPersonName.TabIndex = 49
        Me.LblPersonName.Text = "PersonName"
        Me.LblPersonName.UseMnemonic = False
        '
        'LblDob
        '
        Me.LblDob.Location = New System.Drawing.Point(106, 31)
        Me.LblDob.Name = "LblDob"
        Me.LblDob.Size = New System.Drawing.Size(61, 13)
        Me.LblDob.TabIndex = 50
        Me.LblDob.Text = "Date of Birth"
        '
        'LBL_PhotoDate
        '
        Me.LBL_PhotoDate.Appearance.Options.UseTextOptions = True
        Me.LBL_PhotoDate.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LBL_PhotoDate.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LBL_PhotoDate.Location = New System.Drawing.Point(161, 80)
        Me.LBL_PhotoDate.Name = "LBL_PhotoDate"
        Me.LBL_PhotoDate.Size = New System.Drawing.Size(81, 17)
        Me.LBL_PhotoDate.TabIndex = 51
        Me.LBL_PhotoDate.Text = "LabelControl3"
        Me.LBL_PhotoDate.Visible = False
        '
        'FrmPersonQuickView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(251, 261)
        Me.Controls.Add(Me.LBL_PhotoDate)
        Me.Controls.Add(Me.LblDob)
        Me.Controls.Add(Me.LblPersonName)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.Lbl_PhotoExpression)
        Me.Controls.Add(Me.PE_Photo)
        Me.Controls.Add(Me.BtnExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPersonQuickView"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Person Quick View"
        CType(Me.PersonBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PE_Photo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Lbl_PhotoExpression As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PE_Photo As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents PersonBindingSource As BindingSource
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblPersonName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LblDob As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LBL_PhotoDate As DevExpress.XtraEditors.LabelControl
End Class
End Namespace
