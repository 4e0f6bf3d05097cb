<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMagProp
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSC = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtTrack1 = New System.Windows.Forms.TextBox()
        Me.btnAddFT1 = New System.Windows.Forms.Button()
        Me.cboFields1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtTrack2 = New System.Windows.Forms.TextBox()
        Me.btnAddFT2 = New System.Windows.Forms.Button()
        Me.cboFields2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtTrack3 = New System.Windows.Forms.TextBox()
        Me.btnAddFT3 = New System.Windows.Forms.Button()
        Me.cboFields3 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtT1Start = New System.Windows.Forms.TextBox()
        Me.txtT1End = New System.Windows.Forms.TextBox()
        Me.txtT2End = New System.Windows.Forms.TextBox()
        Me.txtT2Start = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtT3End = New System.Windows.Forms.TextBox()
        Me.txtT3Start = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSC)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 306)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(494, 34)
        Me.Panel1.TabIndex = 0
        '
        'btnSC
        '
        Me.btnSC.Location = New System.Drawing.Point(319, 6)
        Me.btnSC.Name = "btnSC"
        Me.btnSC.Size = New System.Drawing.Size(75, 23)
        Me.btnSC.TabIndex = 2
        Me.btnSC.Text = "Apply"
        Me.btnSC.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(401, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtT1End)
        Me.GroupBox1.Controls.Add(Me.txtT1Start)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtTrack1)
        Me.GroupBox1.Controls.Add(Me.btnAddFT1)
        Me.GroupBox1.Controls.Add(Me.cboFields1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(470, 96)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Track 1:"
        '
        'txtTrack1
        '
        Me.txtTrack1.BackColor = System.Drawing.Color.Black
        Me.txtTrack1.ForeColor = System.Drawing.Color.White
        Me.txtTrack1.Location = New System.Drawing.Point(11, 32)
        Me.txtTrack1.Multiline = True
        Me.txtTrack1.Name = "txtTrack1"
        Me.txtTrack1.Size = New System.Drawing.Size(453, 27)
        Me.txtTrack1.TabIndex = 5
        '
        'btnAddFT1
        '
        Me.btnAddFT1.Location = New System.Drawing.Point(307, 65)
        Me.btnAddFT1.Name = "btnAddFT1"
        Me.btnAddFT1.Size = New System.Drawing.Size(157, 23)
        Me.btnAddFT1.TabIndex = 4
        Me.btnAddFT1.Text = "Add Field From Conbo Box"
        Me.btnAddFT1.UseVisualStyleBackColor = True
        '
        'cboFields1
        '
        Me.cboFields1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields1.FormattingEnabled = True
        Me.cboFields1.Location = New System.Drawing.Point(11, 66)
        Me.cboFields1.Name = "cboFields1"
        Me.cboFields1.Size = New System.Drawing.Size(290, 21)
        Me.cboFields1.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Track Value"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtT2End)
        Me.GroupBox2.Controls.Add(Me.txtT2Start)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtTrack2)
        Me.GroupBox2.Controls.Add(Me.btnAddFT2)
        Me.GroupBox2.Controls.Add(Me.cboFields2)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 107)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(470, 96)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Track 2:"
        '
        'txtTrack2
        '
        Me.txtTrack2.BackColor = System.Drawing.Color.Black
        Me.txtTrack2.ForeColor = System.Drawing.Color.White
        Me.txtTrack2.Location = New System.Drawing.Point(11, 32)
        Me.txtTrack2.Multiline = True
        Me.txtTrack2.Name = "txtTrack2"
        Me.txtTrack2.Size = New System.Drawing.Size(453, 27)
        Me.txtTrack2.TabIndex = 6
        '
        'btnAddFT2
        '
        Me.btnAddFT2.Location = New System.Drawing.Point(307, 65)
        Me.btnAddFT2.Name = "btnAddFT2"
        Me.btnAddFT2.Size = New System.Drawing.Size(157, 23)
        Me.btnAddFT2.TabIndex = 4
        Me.btnAddFT2.Text = "Add Field From Conbo Box"
        Me.btnAddFT2.UseVisualStyleBackColor = True
        '
        'cboFields2
        '
        Me.cboFields2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields2.FormattingEnabled = True
        Me.cboFields2.Location = New System.Drawing.Point(11, 66)
        Me.cboFields2.Name = "cboFields2"
        Me.cboFields2.Size = New System.Drawing.Size(290, 21)
        Me.cboFields2.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(191, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Track Value (Numeric value fields only)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtT3End)
        Me.GroupBox3.Controls.Add(Me.txtT3Start)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txtTrack3)
        Me.GroupBox3.Controls.Add(Me.btnAddFT3)
        Me.GroupBox3.Controls.Add(Me.cboFields3)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 209)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(470, 96)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Track 3:"
        '
        'txtTrack3
        '
        Me.txtTrack3.BackColor = System.Drawing.Color.Black
        Me.txtTrack3.ForeColor = System.Drawing.Color.White
        Me.txtTrack3.Location = New System.Drawing.Point(11, 32)
        Me.txtTrack3.Multiline = True
        Me.txtTrack3.Name = "txtTrack3"
        Me.txtTrack3.Size = New System.Drawing.Size(453, 27)
        Me.txtTrack3.TabIndex = 7
        '
        'btnAddFT3
        '
        Me.btnAddFT3.Location = New System.Drawing.Point(307, 65)
        Me.btnAddFT3.Name = "btnAddFT3"
        Me.btnAddFT3.Size = New System.Drawing.Size(157, 23)
        Me.btnAddFT3.TabIndex = 4
        Me.btnAddFT3.Text = "Add Field From Conbo Box"
        Me.btnAddFT3.UseVisualStyleBackColor = True
        '
        'cboFields3
        '
        Me.cboFields3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields3.FormattingEnabled = True
        Me.cboFields3.Location = New System.Drawing.Point(11, 66)
        Me.cboFields3.Name = "cboFields3"
        Me.cboFields3.Size = New System.Drawing.Size(290, 21)
        Me.cboFields3.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Track Value"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(205, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Sentinels:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(264, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Start"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(375, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "End"
        '
        'txtT1Start
        '
        Me.txtT1Start.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT1Start.Location = New System.Drawing.Point(296, 9)
        Me.txtT1Start.Name = "txtT1Start"
        Me.txtT1Start.Size = New System.Drawing.Size(60, 20)
        Me.txtT1Start.TabIndex = 7
        Me.txtT1Start.Text = "%"
        Me.txtT1Start.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtT1End
        '
        Me.txtT1End.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT1End.Location = New System.Drawing.Point(404, 9)
        Me.txtT1End.Name = "txtT1End"
        Me.txtT1End.Size = New System.Drawing.Size(60, 20)
        Me.txtT1End.TabIndex = 8
        Me.txtT1End.Text = "?"
        Me.txtT1End.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtT2End
        '
        Me.txtT2End.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT2End.Location = New System.Drawing.Point(404, 9)
        Me.txtT2End.Name = "txtT2End"
        Me.txtT2End.Size = New System.Drawing.Size(60, 20)
        Me.txtT2End.TabIndex = 13
        Me.txtT2End.Text = "?"
        Me.txtT2End.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtT2Start
        '
        Me.txtT2Start.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT2Start.Location = New System.Drawing.Point(296, 9)
        Me.txtT2Start.Name = "txtT2Start"
        Me.txtT2Start.Size = New System.Drawing.Size(60, 20)
        Me.txtT2Start.TabIndex = 12
        Me.txtT2Start.Text = ";"
        Me.txtT2Start.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(375, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "End"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(264, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Start"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(205, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Sentinels:"
        '
        'txtT3End
        '
        Me.txtT3End.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT3End.Location = New System.Drawing.Point(404, 9)
        Me.txtT3End.Name = "txtT3End"
        Me.txtT3End.Size = New System.Drawing.Size(60, 20)
        Me.txtT3End.TabIndex = 13
        Me.txtT3End.Text = "?"
        Me.txtT3End.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtT3Start
        '
        Me.txtT3Start.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtT3Start.Location = New System.Drawing.Point(296, 9)
        Me.txtT3Start.Name = "txtT3Start"
        Me.txtT3Start.Size = New System.Drawing.Size(60, 20)
        Me.txtT3Start.TabIndex = 12
        Me.txtT3Start.Text = ";"
        Me.txtT3Start.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(375, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(26, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "End"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(264, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Start"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(205, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Sentinels:"
        '
        'frmMagProp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 340)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmMagProp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Magnetic Coding Properties"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSC As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAddFT1 As System.Windows.Forms.Button
    Friend WithEvents cboFields1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddFT2 As System.Windows.Forms.Button
    Friend WithEvents cboFields2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddFT3 As System.Windows.Forms.Button
    Friend WithEvents cboFields3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTrack1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTrack2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTrack3 As System.Windows.Forms.TextBox
    Friend WithEvents txtT1End As System.Windows.Forms.TextBox
    Friend WithEvents txtT1Start As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtT2End As System.Windows.Forms.TextBox
    Friend WithEvents txtT2Start As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtT3End As System.Windows.Forms.TextBox
    Friend WithEvents txtT3Start As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
