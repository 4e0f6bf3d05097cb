<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPic
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPic))
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.btnZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.btnZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.lblCamZoom = New System.Windows.Forms.ToolStripLabel()
        Me.cboCameraZoom = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsPad = New System.Windows.Forms.ToolStripLabel()
        Me.cboDevices = New System.Windows.Forms.ToolStripComboBox()
        Me.btnPreview = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAccept = New System.Windows.Forms.ToolStripButton()
        Me.btnCancel = New System.Windows.Forms.ToolStripButton()
        Me.pnlImage = New System.Windows.Forms.Panel()
        Me.picWebCam = New System.Windows.Forms.PictureBox()
        Me.picCam = New System.Windows.Forms.PictureBox()
        Me.cboCamDevBuf = New System.Windows.Forms.ComboBox()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlImage.SuspendLayout()
        CType(Me.picWebCam, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnZoomIn, Me.btnZoomOut, Me.ToolStripSeparator2, Me.lblCamZoom, Me.cboCameraZoom})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 394)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(394, 25)
        Me.ToolStrip2.TabIndex = 7
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'btnZoomIn
        '
        Me.btnZoomIn.Image = CType(resources.GetObject("btnZoomIn.Image"), System.Drawing.Image)
        Me.btnZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnZoomIn.Name = "btnZoomIn"
        Me.btnZoomIn.Size = New System.Drawing.Size(72, 22)
        Me.btnZoomIn.Text = "Zoom in"
        Me.btnZoomIn.ToolTipText = "Zoom in"
        '
        'btnZoomOut
        '
        Me.btnZoomOut.Image = CType(resources.GetObject("btnZoomOut.Image"), System.Drawing.Image)
        Me.btnZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnZoomOut.Name = "btnZoomOut"
        Me.btnZoomOut.Size = New System.Drawing.Size(80, 22)
        Me.btnZoomOut.Text = "Zoom out"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'lblCamZoom
        '
        Me.lblCamZoom.Name = "lblCamZoom"
        Me.lblCamZoom.Size = New System.Drawing.Size(86, 22)
        Me.lblCamZoom.Text = "Camera Zoom:"
        Me.lblCamZoom.Visible = False
        '
        'cboCameraZoom
        '
        Me.cboCameraZoom.Items.AddRange(New Object() {"1X", "2X", "3X", "4X"})
        Me.cboCameraZoom.Name = "cboCameraZoom"
        Me.cboCameraZoom.Size = New System.Drawing.Size(121, 25)
        Me.cboCameraZoom.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsPad, Me.cboDevices, Me.btnPreview, Me.ToolStripSeparator1, Me.btnAccept, Me.btnCancel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 419)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(394, 25)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsPad
        '
        Me.tsPad.Image = CType(resources.GetObject("tsPad.Image"), System.Drawing.Image)
        Me.tsPad.Name = "tsPad"
        Me.tsPad.Size = New System.Drawing.Size(16, 22)
        '
        'cboDevices
        '
        Me.cboDevices.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDevices.Name = "cboDevices"
        Me.cboDevices.Size = New System.Drawing.Size(174, 25)
        '
        'btnPreview
        '
        Me.btnPreview.Image = CType(resources.GetObject("btnPreview.Image"), System.Drawing.Image)
        Me.btnPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(68, 22)
        Me.btnPreview.Text = "Preview"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnAccept
        '
        Me.btnAccept.Image = CType(resources.GetObject("btnAccept.Image"), System.Drawing.Image)
        Me.btnAccept.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(64, 22)
        Me.btnAccept.Text = "Accept"
        '
        'btnCancel
        '
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(63, 22)
        Me.btnCancel.Text = "Cancel"
        '
        'pnlImage
        '
        Me.pnlImage.AutoScroll = True
        Me.pnlImage.BackColor = System.Drawing.SystemColors.ControlText
        Me.pnlImage.Controls.Add(Me.picWebCam)
        Me.pnlImage.Controls.Add(Me.picCam)
        Me.pnlImage.Location = New System.Drawing.Point(70, 30)
        Me.pnlImage.Name = "pnlImage"
        Me.pnlImage.Size = New System.Drawing.Size(240, 320)
        Me.pnlImage.TabIndex = 11
        '
        'picWebCam
        '
        Me.picWebCam.Location = New System.Drawing.Point(71, 71)
        Me.picWebCam.Name = "picWebCam"
        Me.picWebCam.Size = New System.Drawing.Size(100, 100)
        Me.picWebCam.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picWebCam.TabIndex = 3
        Me.picWebCam.TabStop = False
        '
        'picCam
        '
        Me.picCam.Location = New System.Drawing.Point(0, 0)
        Me.picCam.Name = "picCam"
        Me.picCam.Size = New System.Drawing.Size(100, 100)
        Me.picCam.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picCam.TabIndex = 2
        Me.picCam.TabStop = False
        '
        'cboCamDevBuf
        '
        Me.cboCamDevBuf.FormattingEnabled = True
        Me.cboCamDevBuf.Location = New System.Drawing.Point(120, 370)
        Me.cboCamDevBuf.Name = "cboCamDevBuf"
        Me.cboCamDevBuf.Size = New System.Drawing.Size(121, 21)
        Me.cboCamDevBuf.TabIndex = 12
        Me.cboCamDevBuf.Visible = False
        '
        'frmPic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(394, 444)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlImage)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.cboCamDevBuf)
        Me.DoubleBuffered = True
        Me.Name = "frmPic"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlImage.ResumeLayout(False)
        Me.pnlImage.PerformLayout()
        CType(Me.picWebCam, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsPad As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cboDevices As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btnPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAccept As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlImage As System.Windows.Forms.Panel
    Friend WithEvents picCam As System.Windows.Forms.PictureBox
    Friend WithEvents cboCamDevBuf As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblCamZoom As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cboCameraZoom As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents picWebCam As PictureBox
End Class
