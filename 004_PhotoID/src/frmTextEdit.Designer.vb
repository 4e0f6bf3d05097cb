<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTextEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTextEdit))
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.C_Font = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.C_Fonts = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.C_SizeBox = New System.Windows.Forms.ToolStripComboBox()
        Me.C_Bold = New System.Windows.Forms.ToolStripButton()
        Me.C_Italic = New System.Windows.Forms.ToolStripButton()
        Me.C_Underline = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.C_AlignLeft = New System.Windows.Forms.ToolStripButton()
        Me.C_AlignCenter = New System.Windows.Forms.ToolStripButton()
        Me.C_AlignRight = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.C_BackColor = New System.Windows.Forms.ToolStripButton()
        Me.C_Color = New System.Windows.Forms.ToolStripButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Location = New System.Drawing.Point(7, 31)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(325, 325)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.C_Font, Me.ToolStripSeparator8, Me.C_Fonts, Me.ToolStripSeparator4, Me.C_SizeBox, Me.C_Bold, Me.C_Italic, Me.C_Underline, Me.ToolStripSeparator5, Me.C_AlignLeft, Me.C_AlignCenter, Me.C_AlignRight, Me.ToolStripSeparator6, Me.C_BackColor, Me.C_Color})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(422, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'C_Font
        '
        Me.C_Font.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.C_Font.Image = CType(resources.GetObject("C_Font.Image"), System.Drawing.Image)
        Me.C_Font.ImageTransparentColor = System.Drawing.Color.Silver
        Me.C_Font.Name = "C_Font"
        Me.C_Font.Size = New System.Drawing.Size(23, 22)
        Me.C_Font.Text = "Change Font"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'C_Fonts
        '
        Me.C_Fonts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.C_Fonts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.C_Fonts.Items.AddRange(New Object() {"Arial", "Arial Black", "Comic Sans MS", "Courier New", "Fixedsys", "Microsoft Sans Serif", "Symbol", "System", "Times New Roman", "Webdings", "Wingdings"})
        Me.C_Fonts.Name = "C_Fonts"
        Me.C_Fonts.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'C_SizeBox
        '
        Me.C_SizeBox.AutoSize = False
        Me.C_SizeBox.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "18", "21", "38", "64", "72"})
        Me.C_SizeBox.Name = "C_SizeBox"
        Me.C_SizeBox.Size = New System.Drawing.Size(47, 21)
        '
        'C_Bold
        '
        Me.C_Bold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.C_Bold.Image = CType(resources.GetObject("C_Bold.Image"), System.Drawing.Image)
        Me.C_Bold.ImageTransparentColor = System.Drawing.Color.Silver
        Me.C_Bold.Name = "C_Bold"
        Me.C_Bold.Size = New System.Drawing.Size(23, 22)
        Me.C_Bold.Text = "Bold"
        '
        'C_Italic
        '
        Me.C_Italic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.C_Italic.Image = CType(resources.GetObject("C_Italic.Image"), System.Drawing.Image)
        Me.C_Italic.ImageTransparentColor = System.Drawing.Color.Silver
        Me.C_Italic.Name = "C_Italic"
        Me.C_Italic.Size = New System.Drawing.Size(23, 22)
        Me.C_Italic.Text = "Italic"
        '
        'C_Underline
        '
        Me.C_Underline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.C_Underline.Image = CType(resources.GetObject("C_Underline.Image"), System.Drawing.Image)
        Me.C_Underline.ImageTransparentColor = System.Drawing.Color.Silver
        Me.C_Underline.Name = "C_Underline"
        Me.C_Underline.Size = New System.Drawing.Size(23, 22)
        Me.C_Underline.Text = "Undreline"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'C_AlignLeft
        '
        Me.C_AlignLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.C_AlignLeft.Image = CType(resources.GetObject("C_AlignLeft.Image"), System.Drawing.Image)
        Me.C_AlignLeft.ImageTransparentColor = System.Drawing.Color.Silver
        Me.C_AlignLeft.Name = "C_AlignLeft"
        Me.C_AlignLeft.Size = New System.Drawing.Size(23, 22)
        Me.C_AlignLeft.Text = "Align Left"
        '
        'C_AlignCenter
        '
        Me.C_AlignCenter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.C_AlignCenter.Image = CType(resources.GetObject("C_AlignCenter.Image"), System.Drawing.Image)
        Me.C_AlignCenter.ImageTransparentColor = System.Drawing.Color.Silver
        Me.C_AlignCenter.Name = "C_AlignCenter"
        Me.C_AlignCenter.Size = New System.Drawing.Size(23, 22)
        Me.C_AlignCenter.Text = "Align Center"
        '
        'C_AlignRight
        '
        Me.C_AlignRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.C_AlignRight.Image = CType(resources.GetObject("C_AlignRight.Image"), System.Drawing.Image)
        Me.C_AlignRight.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.C_AlignRight.ImageTransparentColor = System.Drawing.Color.Silver
        Me.C_AlignRight.Name = "C_AlignRight"
        Me.C_AlignRight.Size = New System.Drawing.Size(23, 22)
        Me.C_AlignRight.Text = "Align Right"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'C_BackColor
        '
        Me.C_BackColor.CheckOnClick = True
        Me.C_BackColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.C_BackColor.Image = CType(resources.GetObject("C_BackColor.Image"), System.Drawing.Image)
        Me.C_BackColor.ImageTransparentColor = System.Drawing.Color.Silver
        Me.C_BackColor.Name = "C_BackColor"
        Me.C_BackColor.Size = New System.Drawing.Size(23, 22)
        Me.C_BackColor.Text = "BackColor"
        '
        'C_Color
        '
        Me.C_Color.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.C_Color.Image = CType(resources.GetObject("C_Color.Image"), System.Drawing.Image)
        Me.C_Color.ImageTransparentColor = System.Drawing.Color.Silver
        Me.C_Color.Name = "C_Color"
        Me.C_Color.Size = New System.Drawing.Size(23, 22)
        Me.C_Color.Text = "Text Color"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(339, 296)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Update"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(339, 334)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'frmTextEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.ClientSize = New System.Drawing.Size(422, 364)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "frmTextEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents C_Font As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents C_Fonts As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents C_SizeBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents C_Bold As System.Windows.Forms.ToolStripButton
    Friend WithEvents C_Italic As System.Windows.Forms.ToolStripButton
    Friend WithEvents C_Underline As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents C_AlignLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents C_AlignCenter As System.Windows.Forms.ToolStripButton
    Friend WithEvents C_AlignRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents C_BackColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents C_Color As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
End Class
