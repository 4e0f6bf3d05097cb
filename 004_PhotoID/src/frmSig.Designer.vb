<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSig
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSig))
        Me.tsPad = New System.Windows.Forms.ToolStripLabel()
        Me.btnCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAccept = New System.Windows.Forms.ToolStripButton()
        Me.btnClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnOpen = New System.Windows.Forms.ToolStripButton()
        Me.SigPlusNET1 = New Topaz.SigPlusNET()
        Me.ofdImage = New System.Windows.Forms.OpenFileDialog()
        Me.picSig = New System.Windows.Forms.PictureBox()
        Me.btnScan = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.picSig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsPad
        '
        Me.tsPad.Name = "tsPad"
        Me.tsPad.Size = New System.Drawing.Size(0, 22)
        '
        'btnCancel
        '
        Me.btnCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(59, 22)
        Me.btnCancel.Text = "Cancel"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnAccept
        '
        Me.btnAccept.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnAccept.Image = CType(resources.GetObject("btnAccept.Image"), System.Drawing.Image)
        Me.btnAccept.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(60, 22)
        Me.btnAccept.Text = "Accept"
        '
        'btnClear
        '
        Me.btnClear.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnClear.Image = CType(resources.GetObject("btnClear.Image"), System.Drawing.Image)
        Me.btnClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(52, 22)
        Me.btnClear.Text = "Clear"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsPad, Me.btnCancel, Me.ToolStripSeparator1, Me.btnAccept, Me.btnClear, Me.btnOpen, Me.btnScan})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 152)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(337, 25)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnOpen
        '
        Me.btnOpen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), System.Drawing.Image)
        Me.btnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(72, 22)
        Me.btnOpen.Text = "Open File"
        Me.btnOpen.ToolTipText = "Open File"
        '
        'SigPlusNET1
        '
        Me.SigPlusNET1.BackColor = System.Drawing.SystemColors.Control
        Me.SigPlusNET1.Location = New System.Drawing.Point(8, 8)
        Me.SigPlusNET1.Name = "SigPlusNET1"
        Me.SigPlusNET1.Size = New System.Drawing.Size(320, 136)
        Me.SigPlusNET1.TabIndex = 7
        Me.SigPlusNET1.Text = "SigPlusNET1"
        '
        'ofdImage
        '
        Me.ofdImage.Filter = "Gif Images (*.gif)|*.gif|JPEG Images (*.jpg,*.jpeg)|*.jpg;*.jpeg|Bitmaps (*.bmp)|*" & _
    ".bmp"
        '
        'picSig
        '
        Me.picSig.BackColor = System.Drawing.Color.White
        Me.picSig.Location = New System.Drawing.Point(8, 8)
        Me.picSig.Name = "picSig"
        Me.picSig.Size = New System.Drawing.Size(320, 136)
        Me.picSig.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSig.TabIndex = 8
        Me.picSig.TabStop = False
        Me.picSig.Visible = False
        '
        'btnScan
        '
        Me.btnScan.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnScan.Image = CType(resources.GetObject("btnScan.Image"), System.Drawing.Image)
        Me.btnScan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnScan.Name = "btnScan"
        Me.btnScan.Size = New System.Drawing.Size(50, 22)
        Me.btnScan.Text = "Scan"
        '
        'frmSig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(337, 177)
        Me.ControlBox = False
        Me.Controls.Add(Me.picSig)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.SigPlusNET1)
        Me.DoubleBuffered = True
        Me.Name = "frmSig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.picSig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsPad As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAccept As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SigPlusNET1 As Topaz.SigPlusNET
    Friend WithEvents btnOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ofdImage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents picSig As System.Windows.Forms.PictureBox
    Friend WithEvents btnScan As System.Windows.Forms.ToolStripButton
End Class
