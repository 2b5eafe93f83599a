<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmWaitListExport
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
        Me.TEPath = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.BtnBrowse = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnExport = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TEPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TEPath
        '
        Me.TEPath.Location = New System.Drawing.Point(12, 33)
        Me.TEPath.Name = "TEPath"
        Me.TEPath.Size = New System.Drawing.Size(431, 20)
        Me.TEPath.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(14, 16)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(129, 14)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Waitlist Export File Path"
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Location = New System.Drawing.Point(464, 30)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.BtnBrowse.TabIndex = 0
        Me.BtnBrowse.Text = "Browse"
        '
        'BtnExport
        '
        Me.BtnExport.Enabled = False
        Me.BtnExport.ImageOptions.Image = My.Resources.Resources.TextDocumentExport_24
        Me.BtnExport.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnExport.Location = New System.Drawing.Point(417, 62)
        Me.BtnExport.Name = "BtnExport"
        Me.BtnExport.Size = New System.Drawing.Size(58, 62)
        Me.BtnExport.TabIndex = 1
        Me.BtnExport.Text = "Export"
        '
        'BtnCancel
        '
        Me.BtnCancel.ImageOptions.Image = My.Resources.Resources.CancelForm_24
        Me.BtnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.BtnCancel.Location = New System.Drawing.Point(481, 62)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(58, 62)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "Cancel"
        '
        'FrmWaitListExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(545, 130)
        Me.ControlBox = False
        Me.Controls.Add(Me.BtnExport)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnBrowse)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.TEPath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.IconOptions.ShowIcon = False
        Me.Name = "FrmWaitListExport"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.TEPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TEPath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BtnBrowse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnExport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCancel As DevExpress.XtraEditors.SimpleButton
End Class
