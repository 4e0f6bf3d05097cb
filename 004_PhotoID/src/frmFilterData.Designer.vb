<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilterData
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.txtValue3 = New System.Windows.Forms.TextBox
        Me.cboCondition3 = New System.Windows.Forms.ComboBox
        Me.rbOr3 = New System.Windows.Forms.RadioButton
        Me.rbAnd3 = New System.Windows.Forms.RadioButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txtValue2 = New System.Windows.Forms.TextBox
        Me.cboCondition2 = New System.Windows.Forms.ComboBox
        Me.rbOr2 = New System.Windows.Forms.RadioButton
        Me.rbAnd2 = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtValue1 = New System.Windows.Forms.TextBox
        Me.cboCondition1 = New System.Windows.Forms.ComboBox
        Me.rbOr1 = New System.Windows.Forms.RadioButton
        Me.rbAnd1 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstExternal = New System.Windows.Forms.ListBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.txtResult = New System.Windows.Forms.TextBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Column to Filter:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Location = New System.Drawing.Point(158, 30)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(274, 180)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtValue3)
        Me.Panel3.Controls.Add(Me.cboCondition3)
        Me.Panel3.Controls.Add(Me.rbOr3)
        Me.Panel3.Controls.Add(Me.rbAnd3)
        Me.Panel3.Location = New System.Drawing.Point(3, 126)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(265, 48)
        Me.Panel3.TabIndex = 2
        '
        'txtValue3
        '
        Me.txtValue3.Location = New System.Drawing.Point(128, 23)
        Me.txtValue3.Name = "txtValue3"
        Me.txtValue3.Size = New System.Drawing.Size(134, 20)
        Me.txtValue3.TabIndex = 4
        '
        'cboCondition3
        '
        Me.cboCondition3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCondition3.FormattingEnabled = True
        Me.cboCondition3.Items.AddRange(New Object() {"Equals", "Does not equal", "Greater than", "Less than", "Contains", "Does not contain", "Begins with", "Ends with", "Is blank", "Is not blank"})
        Me.cboCondition3.Location = New System.Drawing.Point(1, 23)
        Me.cboCondition3.MaxDropDownItems = 10
        Me.cboCondition3.Name = "cboCondition3"
        Me.cboCondition3.Size = New System.Drawing.Size(121, 21)
        Me.cboCondition3.TabIndex = 2
        '
        'rbOr3
        '
        Me.rbOr3.AutoSize = True
        Me.rbOr3.Location = New System.Drawing.Point(88, 1)
        Me.rbOr3.Name = "rbOr3"
        Me.rbOr3.Size = New System.Drawing.Size(36, 17)
        Me.rbOr3.TabIndex = 1
        Me.rbOr3.TabStop = True
        Me.rbOr3.Text = "Or"
        Me.rbOr3.UseVisualStyleBackColor = True
        '
        'rbAnd3
        '
        Me.rbAnd3.AutoSize = True
        Me.rbAnd3.Checked = True
        Me.rbAnd3.Location = New System.Drawing.Point(1, 1)
        Me.rbAnd3.Name = "rbAnd3"
        Me.rbAnd3.Size = New System.Drawing.Size(44, 17)
        Me.rbAnd3.TabIndex = 0
        Me.rbAnd3.TabStop = True
        Me.rbAnd3.Text = "And"
        Me.rbAnd3.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtValue2)
        Me.Panel2.Controls.Add(Me.cboCondition2)
        Me.Panel2.Controls.Add(Me.rbOr2)
        Me.Panel2.Controls.Add(Me.rbAnd2)
        Me.Panel2.Location = New System.Drawing.Point(3, 70)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(265, 48)
        Me.Panel2.TabIndex = 1
        '
        'txtValue2
        '
        Me.txtValue2.Location = New System.Drawing.Point(128, 23)
        Me.txtValue2.Name = "txtValue2"
        Me.txtValue2.Size = New System.Drawing.Size(134, 20)
        Me.txtValue2.TabIndex = 4
        '
        'cboCondition2
        '
        Me.cboCondition2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCondition2.FormattingEnabled = True
        Me.cboCondition2.Items.AddRange(New Object() {"Equals", "Does not equal", "Greater than", "Less than", "Contains", "Does not contain", "Begins with", "Ends with", "Is blank", "Is not blank"})
        Me.cboCondition2.Location = New System.Drawing.Point(1, 23)
        Me.cboCondition2.MaxDropDownItems = 10
        Me.cboCondition2.Name = "cboCondition2"
        Me.cboCondition2.Size = New System.Drawing.Size(121, 21)
        Me.cboCondition2.TabIndex = 2
        '
        'rbOr2
        '
        Me.rbOr2.AutoSize = True
        Me.rbOr2.Location = New System.Drawing.Point(88, 1)
        Me.rbOr2.Name = "rbOr2"
        Me.rbOr2.Size = New System.Drawing.Size(36, 17)
        Me.rbOr2.TabIndex = 1
        Me.rbOr2.TabStop = True
        Me.rbOr2.Text = "Or"
        Me.rbOr2.UseVisualStyleBackColor = True
        '
        'rbAnd2
        '
        Me.rbAnd2.AutoSize = True
        Me.rbAnd2.Checked = True
        Me.rbAnd2.Location = New System.Drawing.Point(1, 1)
        Me.rbAnd2.Name = "rbAnd2"
        Me.rbAnd2.Size = New System.Drawing.Size(44, 17)
        Me.rbAnd2.TabIndex = 0
        Me.rbAnd2.TabStop = True
        Me.rbAnd2.Text = "And"
        Me.rbAnd2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtValue1)
        Me.Panel1.Controls.Add(Me.cboCondition1)
        Me.Panel1.Controls.Add(Me.rbOr1)
        Me.Panel1.Controls.Add(Me.rbAnd1)
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(265, 48)
        Me.Panel1.TabIndex = 0
        '
        'txtValue1
        '
        Me.txtValue1.Location = New System.Drawing.Point(128, 23)
        Me.txtValue1.Name = "txtValue1"
        Me.txtValue1.Size = New System.Drawing.Size(134, 20)
        Me.txtValue1.TabIndex = 3
        '
        'cboCondition1
        '
        Me.cboCondition1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCondition1.FormattingEnabled = True
        Me.cboCondition1.Items.AddRange(New Object() {"Equals", "Does not equal", "Greater than", "Less than", "Contains", "Does not contain", "Begins with", "Ends with", "Is blank", "Is not blank"})
        Me.cboCondition1.Location = New System.Drawing.Point(1, 23)
        Me.cboCondition1.MaxDropDownItems = 10
        Me.cboCondition1.Name = "cboCondition1"
        Me.cboCondition1.Size = New System.Drawing.Size(121, 21)
        Me.cboCondition1.TabIndex = 2
        '
        'rbOr1
        '
        Me.rbOr1.AutoSize = True
        Me.rbOr1.Location = New System.Drawing.Point(88, 1)
        Me.rbOr1.Name = "rbOr1"
        Me.rbOr1.Size = New System.Drawing.Size(36, 17)
        Me.rbOr1.TabIndex = 1
        Me.rbOr1.TabStop = True
        Me.rbOr1.Text = "Or"
        Me.rbOr1.UseVisualStyleBackColor = True
        '
        'rbAnd1
        '
        Me.rbAnd1.AutoSize = True
        Me.rbAnd1.Checked = True
        Me.rbAnd1.Location = New System.Drawing.Point(1, 1)
        Me.rbAnd1.Name = "rbAnd1"
        Me.rbAnd1.Size = New System.Drawing.Size(44, 17)
        Me.rbAnd1.TabIndex = 0
        Me.rbAnd1.TabStop = True
        Me.rbAnd1.Text = "And"
        Me.rbAnd1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(155, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Include rows:"
        '
        'lstExternal
        '
        Me.lstExternal.FormattingEnabled = True
        Me.lstExternal.Location = New System.Drawing.Point(12, 39)
        Me.lstExternal.Name = "lstExternal"
        Me.lstExternal.Size = New System.Drawing.Size(133, 160)
        Me.lstExternal.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(267, 216)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(348, 216)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 6
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'txtResult
        '
        Me.txtResult.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.txtResult.ForeColor = System.Drawing.SystemColors.Window
        Me.txtResult.Location = New System.Drawing.Point(10, 249)
        Me.txtResult.Multiline = True
        Me.txtResult.Name = "txtResult"
        Me.txtResult.ReadOnly = True
        Me.txtResult.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResult.Size = New System.Drawing.Size(422, 85)
        Me.txtResult.TabIndex = 7
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(15, 216)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 4
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'frmFilterData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(442, 346)
        Me.Controls.Add(Me.lstExternal)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFilterData"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filter Data"
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstExternal As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboCondition1 As System.Windows.Forms.ComboBox
    Friend WithEvents rbOr1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbAnd1 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cboCondition3 As System.Windows.Forms.ComboBox
    Friend WithEvents rbOr3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbAnd3 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cboCondition2 As System.Windows.Forms.ComboBox
    Friend WithEvents rbOr2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbAnd2 As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents txtValue3 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue2 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue1 As System.Windows.Forms.TextBox
End Class
