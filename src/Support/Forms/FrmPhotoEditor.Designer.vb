Namespace Support.Forms
  <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
  Partial Friend NotInheritable Class FrmPhotoEditor
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
      If disposing AndAlso _previewImage IsNot Nothing Then
        _previewImage.Dispose()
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
      Me.BtnRotateRight = New DevExpress.XtraEditors.SimpleButton()
      Me.BtnRotateLeft = New DevExpress.XtraEditors.SimpleButton()
      Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
      Me.BtnCancel = New DevExpress.XtraEditors.SimpleButton()
      Me.GrpZoom = New DevExpress.XtraEditors.GroupControl()
      Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
      Me.Zoom1 = New DevExpress.XtraEditors.ZoomTrackBarControl()
      Me.BtnLoadImage = New DevExpress.XtraEditors.SimpleButton()
      Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
      Me.PbMain = New System.Windows.Forms.PictureBox()
      Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
      Me.BtnClear = New DevExpress.XtraEditors.SimpleButton()
      Me.lblCaption = New DevExpress.XtraEditors.LabelControl()
      CType(Me.GrpZoom, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.GrpZoom.SuspendLayout()
      CType(Me.Zoom1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.Zoom1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.XtraScrollableControl1.SuspendLayout()
      CType(Me.PbMain, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.PanelControl1.SuspendLayout()
      Me.SuspendLayout()
      '
      'BtnRotateRight
      '
      Me.BtnRotateRight.Image = My.Resources.Resources.RotateObjectCW_24
      Me.BtnRotateRight.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
      Me.BtnRotateRight.Location = New System.Drawing.Point(168, 448)
      Me.BtnRotateRight.Name = "BtnRotateRight"
      Me.BtnRotateRight.Size = New System.Drawing.Size(58, 62)
      Me.BtnRotateRight.TabIndex = 2
      Me.BtnRotateRight.Text = "Right"
      '
      'BtnRotateLeft
      '
      Me.BtnRotateLeft.Image = My.Resources.Resources.RotateObjectCCW_24
      Me.BtnRotateLeft.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
      Me.BtnRotateLeft.Location = New System.Drawing.Point(232, 448)
      Me.BtnRotateLeft.Name = "BtnRotateLeft"
      Me.BtnRotateLeft.Size = New System.Drawing.Size(58, 62)
      Me.BtnRotateLeft.TabIndex = 3
      Me.BtnRotateLeft.Text = "Left"
      '
      'BtnSave
      '
      Me.BtnSave.Image = My.Resources.Resources.ExitForm_24
      Me.BtnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
      Me.BtnSave.Location = New System.Drawing.Point(488, 448)
      Me.BtnSave.Name = "BtnSave"
      Me.BtnSave.Size = New System.Drawing.Size(58, 62)
      Me.BtnSave.TabIndex = 6
      Me.BtnSave.Text = "Select"
      '
      'BtnCancel
      '
      Me.BtnCancel.Image = My.Resources.Resources.CancelForm_24
      Me.BtnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
      Me.BtnCancel.Location = New System.Drawing.Point(424, 448)
      Me.BtnCancel.Name = "BtnCancel"
      Me.BtnCancel.Size = New System.Drawing.Size(58, 62)
      Me.BtnCancel.TabIndex = 5
      Me.BtnCancel.Text = "Cancel"
      '
      'GrpZoom
      '
      Me.GrpZoom.Controls.Add(Me.LabelControl1)
      Me.GrpZoom.Controls.Add(Me.Zoom1)
      Me.GrpZoom.Location = New System.Drawing.Point(296, 448)
      Me.GrpZoom.Name = "GrpZoom"
      Me.GrpZoom.ShowCaption = False
      Me.GrpZoom.Size = New System.Drawing.Size(122, 62)
      Me.GrpZoom.TabIndex = 4
      Me.GrpZoom.Text = "GroupControl1"
      '
      'LabelControl1
      '
      Me.LabelControl1.Location = New System.Drawing.Point(44, 43)
      Me.LabelControl1.Name = "LabelControl1"
      Me.LabelControl1.Size = New System.Drawing.Size(26, 13)
      Me.LabelControl1.TabIndex = 1
      Me.LabelControl1.Text = "Zoom"
      '
      'Zoom1
      '
      Me.Zoom1.EditValue = Nothing
      Me.Zoom1.Location = New System.Drawing.Point(5, 19)
      Me.Zoom1.Name = "Zoom1"
      Me.Zoom1.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
      Me.Zoom1.Properties.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
      Me.Zoom1.Size = New System.Drawing.Size(112, 18)
      Me.Zoom1.TabIndex = 0
      '
      'BtnLoadImage
      '
      Me.BtnLoadImage.Appearance.Options.UseTextOptions = True
      Me.BtnLoadImage.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
      Me.BtnLoadImage.Image = My.Resources.Resources.Image_24
      Me.BtnLoadImage.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
      Me.BtnLoadImage.Location = New System.Drawing.Point(12, 448)
      Me.BtnLoadImage.Name = "BtnLoadImage"
      Me.BtnLoadImage.Size = New System.Drawing.Size(58, 62)
      Me.BtnLoadImage.TabIndex = 0
      Me.BtnLoadImage.Text = "Import Image"
      '
      'XtraScrollableControl1
      '
      Me.XtraScrollableControl1.AllowDrop = True
      Me.XtraScrollableControl1.Appearance.BorderColor = System.Drawing.Color.Black
      Me.XtraScrollableControl1.Appearance.Options.UseBorderColor = True
      Me.XtraScrollableControl1.Controls.Add(Me.PbMain)
      Me.XtraScrollableControl1.Dock = System.Windows.Forms.DockStyle.Fill
      Me.XtraScrollableControl1.Location = New System.Drawing.Point(2, 2)
      Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
      Me.XtraScrollableControl1.Size = New System.Drawing.Size(530, 396)
      Me.XtraScrollableControl1.TabIndex = 0
      Me.XtraScrollableControl1.TabStop = False
      '
      'PbMain
      '
      Me.PbMain.Location = New System.Drawing.Point(0, 0)
      Me.PbMain.Name = "PbMain"
      Me.PbMain.Size = New System.Drawing.Size(348, 277)
      Me.PbMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
      Me.PbMain.TabIndex = 0
      Me.PbMain.TabStop = False
      '
      'PanelControl1
      '
      Me.PanelControl1.Controls.Add(Me.XtraScrollableControl1)
      Me.PanelControl1.Location = New System.Drawing.Point(12, 42)
      Me.PanelControl1.Name = "PanelControl1"
      Me.PanelControl1.Size = New System.Drawing.Size(534, 400)
      Me.PanelControl1.TabIndex = 18
      '
      'BtnClear
      '
      Me.BtnClear.Image = My.Resources.Resources.EraserPink2_24
      Me.BtnClear.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
      Me.BtnClear.Location = New System.Drawing.Point(76, 448)
      Me.BtnClear.Name = "BtnClear"
      Me.BtnClear.Size = New System.Drawing.Size(58, 62)
      Me.BtnClear.TabIndex = 1
      Me.BtnClear.Text = "Clear"
      '
      'lblCaption
      '
      Me.lblCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblCaption.Appearance.BackColor = System.Drawing.SystemColors.Info
      Me.lblCaption.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.lblCaption.Appearance.Image = My.Resources.Resources.Image_16
      Me.lblCaption.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.lblCaption.Appearance.Options.UseBackColor = True
      Me.lblCaption.Appearance.Options.UseFont = True
      Me.lblCaption.Appearance.Options.UseImage = True
      Me.lblCaption.Appearance.Options.UseTextOptions = True
      Me.lblCaption.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
      Me.lblCaption.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
      Me.lblCaption.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
      Me.lblCaption.Location = New System.Drawing.Point(12, 10)
      Me.lblCaption.Name = "lblCaption"
      Me.lblCaption.Padding = New System.Windows.Forms.Padding(3)
      Me.lblCaption.Size = New System.Drawing.Size(534, 26)
      Me.lblCaption.TabIndex = 19
      Me.lblCaption.UseMnemonic = False
      '
      'FrmPhotoEditor
      '
      Me.AllowDrop = True
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(558, 522)
      Me.Controls.Add(Me.lblCaption)
      Me.Controls.Add(Me.BtnClear)
      Me.Controls.Add(Me.PanelControl1)
      Me.Controls.Add(Me.BtnLoadImage)
      Me.Controls.Add(Me.BtnRotateRight)
      Me.Controls.Add(Me.BtnRotateLeft)
      Me.Controls.Add(Me.BtnSave)
      Me.Controls.Add(Me.BtnCancel)
      Me.Controls.Add(Me.GrpZoom)
      Me.DoubleBuffered = True
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
      Me.HelpButton = True
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "FrmPhotoEditor"
      Me.ShowIcon = False
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
      Me.Text = "Photo Editor"
      CType(Me.GrpZoom, System.ComponentModel.ISupportInitialize).EndInit()
      Me.GrpZoom.ResumeLayout(False)
      Me.GrpZoom.PerformLayout()
      CType(Me.Zoom1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.Zoom1, System.ComponentModel.ISupportInitialize).EndInit()
      Me.XtraScrollableControl1.ResumeLayout(False)
      Me.XtraScrollableControl1.PerformLayout()
      CType(Me.PbMain, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
      Me.PanelControl1.ResumeLayout(False)
      Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnRotateRight As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnRotateLeft As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GrpZoom As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Zoom1 As DevExpress.XtraEditors.ZoomTrackBarControl
    Friend WithEvents BtnLoadImage As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents PbMain As Global.System.Windows.Forms.PictureBox
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BtnClear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblCaption As DevExpress.XtraEditors.LabelControl
  End Class
End Namespace
