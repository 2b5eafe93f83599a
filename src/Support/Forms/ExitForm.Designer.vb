Namespace Support.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class ExitForm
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
        Me.pic1 = New DevExpress.XtraEditors.PictureEdit()
        Me.BtnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnNo = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnYes = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.pic1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Appearance.Options.UseFont = True
        Me.lblMessage.Appearance.Options.UseTextOptions = True
        Me.lblMessage.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblMessage.Location = New System.Drawing.Point(61, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(209, 40)
        Me.lblMessage.TabIndex = 10
        Me.lblMessage.Text = "Do you want to save your changes?"
        '
        'pic1
        '
        Me.pic1.EditValue = Global.TelmeTia.My.Resources.Resources.HelpBlue_32
        Me.pic1.Location = New System.Drawing.Point(12, 15)
        Me.pic1.Name = "pic1"
        Me.pic1.Properties.AllowFocused = False
        Me.pic1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pic1.Properties.Appearance.Options.UseBackColor = True
        Me.pic1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pic1.Properties.ReadOnly = True
        Me.pic1.Properties.ShowMenu = False
        Me.pic1.Size = New System.Drawing.Size(32, 32)
        Me.pic1.TabIndex = 11
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Appearance.Options.UseTextOptions = True
        Me.BtnCancel.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnCancel.Image = Global.TelmeTia.My.Resources.Resources.ReturnToForm_24
        Me.BtnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnCancel.Location = New System.Drawing.Point(199, 61)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(58, 62)
        Me.BtnCancel.TabIndex = 9
        Me.BtnCancel.Text = "Go Back"
        '
        'BtnNo
        '
        Me.BtnNo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.BtnNo.Appearance.Options.UseTextOptions = True
        Me.BtnNo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnNo.Image = Global.TelmeTia.My.Resources.Resources.CancelForm_24
        Me.BtnNo.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnNo.Location = New System.Drawing.Point(112, 61)
        Me.BtnNo.Name = "BtnNo"
        Me.BtnNo.Size = New System.Drawing.Size(58, 62)
        Me.BtnNo.TabIndex = 8
        Me.BtnNo.Text = "Cancel"
        '
        'BtnYes
        '
        Me.BtnYes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnYes.Appearance.Options.UseTextOptions = True
        Me.BtnYes.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnYes.Image = Global.TelmeTia.My.Resources.Resources.GreenCheckmark_24
        Me.BtnYes.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnYes.Location = New System.Drawing.Point(23, 61)
        Me.BtnYes.Name = "BtnYes"
        Me.BtnYes.Size = New System.Drawing.Size(58, 62)
        Me.BtnYes.TabIndex = 7
        Me.BtnYes.Text = "Save"
        '
        'ExitForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(282, 135)
        Me.ControlBox = False
        Me.Controls.Add(Me.pic1)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnNo)
        Me.Controls.Add(Me.BtnYes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExitForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Unsaved Changes"
        CType(Me.pic1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnYes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnNo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pic1 As DevExpress.XtraEditors.PictureEdit
End Class
End Namespace
