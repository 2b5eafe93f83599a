<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmCRMLogin
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.BtnLogin = New DevExpress.XtraEditors.SimpleButton()
        Me.TEUsername = New DevExpress.XtraEditors.TextEdit()
        Me.TEPassword = New DevExpress.XtraEditors.TextEdit()
        Me.BtnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TEUsername.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(15, 47)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl2.TabIndex = 8
        Me.LabelControl2.Text = "Password"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(15, 21)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(48, 13)
        Me.LabelControl1.TabIndex = 6
        Me.LabelControl1.Text = "Username"
        '
        'BtnLogin
        '
        Me.BtnLogin.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnLogin.Enabled = False
        Me.BtnLogin.Location = New System.Drawing.Point(16, 81)
        Me.BtnLogin.Name = "BtnLogin"
        Me.BtnLogin.Size = New System.Drawing.Size(87, 29)
        Me.BtnLogin.TabIndex = 2
        Me.BtnLogin.Text = "Login"
        '
        'TEUsername
        '
        Me.TEUsername.Location = New System.Drawing.Point(69, 18)
        Me.TEUsername.Name = "TEUsername"
        Me.TEUsername.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.TEUsername.Size = New System.Drawing.Size(177, 20)
        Me.TEUsername.TabIndex = 0
        '
        'TEPassword
        '
        Me.TEPassword.Location = New System.Drawing.Point(69, 44)
        Me.TEPassword.Name = "TEPassword"
        Me.TEPassword.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.TEPassword.Properties.MaxLength = 32
        Me.TEPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.TEPassword.Size = New System.Drawing.Size(177, 20)
        Me.TEPassword.TabIndex = 1
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(159, 81)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(87, 29)
        Me.BtnCancel.TabIndex = 9
        Me.BtnCancel.Text = "Cancel"
        '
        'FrmCRMLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(258, 117)
        Me.ControlBox = False
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.BtnLogin)
        Me.Controls.Add(Me.TEUsername)
        Me.Controls.Add(Me.TEPassword)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.ShowIcon = False
        Me.Name = "FrmCRMLogin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TelmeTia Login"
        CType(Me.TEUsername.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnLogin As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TEUsername As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TEPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BtnCancel As DevExpress.XtraEditors.SimpleButton
End Class
