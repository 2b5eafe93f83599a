Namespace Support.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExceptionForm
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
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl()
        Me.MemoDetails = New DevExpress.XtraEditors.MemoEdit()
        Me.BtnDetails = New DevExpress.XtraEditors.SimpleButton()
        Me.pic1 = New DevExpress.XtraEditors.PictureEdit()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.lblHelp = New DevExpress.XtraEditors.LabelControl()
        Me.imgHelp = New DevExpress.XtraEditors.PictureEdit()
        Me.lblErrorSent = New DevExpress.XtraEditors.LabelControl()
        CType(Me.MemoDetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHelp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Appearance.Options.UseBackColor = True
        Me.lblMessage.Appearance.Options.UseFont = True
        Me.lblMessage.Appearance.Options.UseTextOptions = True
        Me.lblMessage.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblMessage.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblMessage.AutoEllipsis = True
        Me.lblMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblMessage.Location = New System.Drawing.Point(62, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(379, 66)
        Me.lblMessage.TabIndex = 14
        Me.lblMessage.UseMnemonic = False
        '
        'MemoDetails
        '
        Me.MemoDetails.Location = New System.Drawing.Point(12, 157)
        Me.MemoDetails.Name = "MemoDetails"
        Me.MemoDetails.Properties.ReadOnly = True
        Me.MemoDetails.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.MemoDetails.Properties.WordWrap = False
        Me.MemoDetails.Size = New System.Drawing.Size(429, 164)
        Me.MemoDetails.TabIndex = 19
        Me.MemoDetails.Visible = False
        '
        'BtnDetails
        '
        Me.BtnDetails.Appearance.Options.UseTextOptions = True
        Me.BtnDetails.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnDetails.Image = Global.TelmeTia.My.Resources.Resources.ViewDetails_24
        Me.BtnDetails.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnDetails.Location = New System.Drawing.Point(319, 89)
        Me.BtnDetails.Name = "BtnDetails"
        Me.BtnDetails.Size = New System.Drawing.Size(58, 62)
        Me.BtnDetails.TabIndex = 15
        Me.BtnDetails.Text = "Show Details"
        '
        'pic1
        '
        Me.pic1.EditValue = Global.TelmeTia.My.Resources.Resources.ErrorRoundRed_32
        Me.pic1.Location = New System.Drawing.Point(12, 15)
        Me.pic1.Name = "pic1"
        Me.pic1.Properties.AllowFocused = False
        Me.pic1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pic1.Properties.Appearance.Options.UseBackColor = True
        Me.pic1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pic1.Properties.ReadOnly = True
        Me.pic1.Properties.ShowMenu = False
        Me.pic1.Size = New System.Drawing.Size(35, 35)
        Me.pic1.TabIndex = 12
        '
        'btnClose
        '
        Me.btnClose.Appearance.Options.UseTextOptions = True
        Me.btnClose.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnClose.Image = Global.TelmeTia.My.Resources.Resources.ReturnToForm_24
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(383, 89)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(58, 62)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "Close"
        '
        'lblHelp
        '
        Me.lblHelp.Appearance.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
        Me.lblHelp.Appearance.Options.UseFont = True
        Me.lblHelp.Appearance.Options.UseTextOptions = True
        Me.lblHelp.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblHelp.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblHelp.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblHelp.Location = New System.Drawing.Point(62, 104)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(305, 47)
        Me.lblHelp.TabIndex = 20
        Me.lblHelp.Text = "[ Help Message ]"
        Me.lblHelp.UseMnemonic = False
        Me.lblHelp.Visible = False
        '
        'imgHelp
        '
        Me.imgHelp.EditValue = Global.TelmeTia.My.Resources.Resources.HelpBlue_32
        Me.imgHelp.Location = New System.Drawing.Point(12, 104)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Properties.AllowFocused = False
        Me.imgHelp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.imgHelp.Properties.Appearance.Options.UseBackColor = True
        Me.imgHelp.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.imgHelp.Properties.ReadOnly = True
        Me.imgHelp.Properties.ShowMenu = False
        Me.imgHelp.Size = New System.Drawing.Size(35, 35)
        Me.imgHelp.TabIndex = 21
        Me.imgHelp.Visible = False
        '
        'lblErrorSent
        '
        Me.lblErrorSent.Appearance.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel)
        Me.lblErrorSent.Appearance.Options.UseFont = True
        Me.lblErrorSent.Appearance.Options.UseTextOptions = True
        Me.lblErrorSent.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblErrorSent.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.lblErrorSent.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblErrorSent.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblErrorSent.Location = New System.Drawing.Point(12, 89)
        Me.lblErrorSent.Name = "lblErrorSent"
        Me.lblErrorSent.Size = New System.Drawing.Size(71, 50)
        Me.lblErrorSent.TabIndex = 22
        Me.lblErrorSent.Text = "Error was submitted to Zalnevel"
        Me.lblErrorSent.Visible = False
        '
        'ExceptionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(453, 163)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.BtnDetails)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.lblHelp)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.MemoDetails)
        Me.Controls.Add(Me.pic1)
        Me.Controls.Add(Me.lblErrorSent)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExceptionForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ExceptionForm"
        CType(Me.MemoDetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHelp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pic1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnDetails As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents MemoDetails As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents lblHelp As DevExpress.XtraEditors.LabelControl
    Friend WithEvents imgHelp As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblErrorSent As DevExpress.XtraEditors.LabelControl
End Class
End Namespace
