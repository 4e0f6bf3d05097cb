<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLayout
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
        Me.components = New System.ComponentModel.Container()
        Me.pnlFace = New System.Windows.Forms.Panel()
        Me.cmsTextEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiTextEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsImageLoad = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tmsiImageLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsTextEdit.SuspendLayout()
        Me.cmsImageLoad.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFace
        '
        Me.pnlFace.BackColor = System.Drawing.Color.Transparent
        Me.pnlFace.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlFace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFace.Location = New System.Drawing.Point(0, 0)
        Me.pnlFace.Name = "pnlFace"
        Me.pnlFace.Size = New System.Drawing.Size(213, 337)
        Me.pnlFace.TabIndex = 1
        '
        'cmsTextEdit
        '
        Me.cmsTextEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiTextEdit})
        Me.cmsTextEdit.Name = "cmsTextEdit"
        Me.cmsTextEdit.Size = New System.Drawing.Size(113, 26)
        '
        'tsmiTextEdit
        '
        Me.tsmiTextEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiTextEdit.Name = "tsmiTextEdit"
        Me.tsmiTextEdit.ShowShortcutKeys = False
        Me.tsmiTextEdit.Size = New System.Drawing.Size(112, 22)
        Me.tsmiTextEdit.Text = "Edit Text"
        '
        'cmsImageLoad
        '
        Me.cmsImageLoad.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmsiImageLoad})
        Me.cmsImageLoad.Name = "cmsTextEdit"
        Me.cmsImageLoad.Size = New System.Drawing.Size(130, 26)
        '
        'tmsiImageLoad
        '
        Me.tmsiImageLoad.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tmsiImageLoad.Name = "tmsiImageLoad"
        Me.tmsiImageLoad.ShowShortcutKeys = False
        Me.tmsiImageLoad.Size = New System.Drawing.Size(129, 22)
        Me.tmsiImageLoad.Text = "Load Image"
        '
        'frmLayout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(213, 337)
        Me.Controls.Add(Me.pnlFace)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmLayout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.cmsTextEdit.ResumeLayout(False)
        Me.cmsImageLoad.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlFace As System.Windows.Forms.Panel
    Friend WithEvents cmsTextEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiTextEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsImageLoad As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tmsiImageLoad As System.Windows.Forms.ToolStripMenuItem
End Class
