<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rptMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rptMain))
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.flbFields = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnGetData = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cboField3 = New System.Windows.Forms.ComboBox()
        Me.txtValue3 = New System.Windows.Forms.TextBox()
        Me.rbAnd3 = New System.Windows.Forms.RadioButton()
        Me.cboCondition3 = New System.Windows.Forms.ComboBox()
        Me.rbOr3 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cboField2 = New System.Windows.Forms.ComboBox()
        Me.txtValue2 = New System.Windows.Forms.TextBox()
        Me.rbAnd2 = New System.Windows.Forms.RadioButton()
        Me.cboCondition2 = New System.Windows.Forms.ComboBox()
        Me.rbOr2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboField1 = New System.Windows.Forms.ComboBox()
        Me.txtValue1 = New System.Windows.Forms.TextBox()
        Me.cboCondition1 = New System.Windows.Forms.ComboBox()
        Me.btnDoFilter = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 198)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.ShowBackButton = False
        Me.ReportViewer1.ShowContextMenu = False
        Me.ReportViewer1.ShowCredentialPrompts = False
        Me.ReportViewer1.ShowDocumentMapButton = False
        Me.ReportViewer1.ShowFindControls = False
        Me.ReportViewer1.Size = New System.Drawing.Size(874, 461)
        Me.ReportViewer1.TabIndex = 0
        '
        'flbFields
        '
        Me.flbFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flbFields.FormattingEnabled = True
        Me.flbFields.Location = New System.Drawing.Point(129, 29)
        Me.flbFields.Name = "flbFields"
        Me.flbFields.Size = New System.Drawing.Size(271, 167)
        Me.flbFields.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(126, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Select Field(s) for the report"
        '
        'btnGetData
        '
        Me.btnGetData.Image = CType(resources.GetObject("btnGetData.Image"), System.Drawing.Image)
        Me.btnGetData.Location = New System.Drawing.Point(397, 28)
        Me.btnGetData.Name = "btnGetData"
        Me.btnGetData.Size = New System.Drawing.Size(26, 169)
        Me.btnGetData.TabIndex = 3
        Me.btnGetData.Tag = "Load Data"
        Me.btnGetData.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(437, 29)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(400, 167)
        Me.Panel1.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label4.Location = New System.Drawing.Point(10, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(276, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Field                                   Operation                       Value"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cboField3)
        Me.GroupBox3.Controls.Add(Me.txtValue3)
        Me.GroupBox3.Controls.Add(Me.rbAnd3)
        Me.GroupBox3.Controls.Add(Me.cboCondition3)
        Me.GroupBox3.Controls.Add(Me.rbOr3)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 106)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(392, 56)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        '
        'cboField3
        '
        Me.cboField3.FormattingEnabled = True
        Me.cboField3.Location = New System.Drawing.Point(8, 31)
        Me.cboField3.Name = "cboField3"
        Me.cboField3.Size = New System.Drawing.Size(121, 21)
        Me.cboField3.TabIndex = 5
        '
        'txtValue3
        '
        Me.txtValue3.Location = New System.Drawing.Point(250, 31)
        Me.txtValue3.Name = "txtValue3"
        Me.txtValue3.Size = New System.Drawing.Size(134, 20)
        Me.txtValue3.TabIndex = 4
        '
        'rbAnd3
        '
        Me.rbAnd3.AutoSize = True
        Me.rbAnd3.Checked = True
        Me.rbAnd3.Location = New System.Drawing.Point(17, 10)
        Me.rbAnd3.Name = "rbAnd3"
        Me.rbAnd3.Size = New System.Drawing.Size(44, 17)
        Me.rbAnd3.TabIndex = 0
        Me.rbAnd3.TabStop = True
        Me.rbAnd3.Text = "And"
        Me.rbAnd3.UseVisualStyleBackColor = True
        '
        'cboCondition3
        '
        Me.cboCondition3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCondition3.FormattingEnabled = True
        Me.cboCondition3.Items.AddRange(New Object() {"Equals", "Does not equal", "Greater than", "Less than", "Contains", "Does not contain", "Begins with", "Ends with", "Is blank", "Is not blank"})
        Me.cboCondition3.Location = New System.Drawing.Point(134, 31)
        Me.cboCondition3.MaxDropDownItems = 10
        Me.cboCondition3.Name = "cboCondition3"
        Me.cboCondition3.Size = New System.Drawing.Size(110, 21)
        Me.cboCondition3.TabIndex = 2
        '
        'rbOr3
        '
        Me.rbOr3.AutoSize = True
        Me.rbOr3.Location = New System.Drawing.Point(93, 10)
        Me.rbOr3.Name = "rbOr3"
        Me.rbOr3.Size = New System.Drawing.Size(36, 17)
        Me.rbOr3.TabIndex = 1
        Me.rbOr3.TabStop = True
        Me.rbOr3.Text = "Or"
        Me.rbOr3.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboField2)
        Me.GroupBox2.Controls.Add(Me.txtValue2)
        Me.GroupBox2.Controls.Add(Me.rbAnd2)
        Me.GroupBox2.Controls.Add(Me.cboCondition2)
        Me.GroupBox2.Controls.Add(Me.rbOr2)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 50)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(392, 56)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        '
        'cboField2
        '
        Me.cboField2.FormattingEnabled = True
        Me.cboField2.Location = New System.Drawing.Point(8, 30)
        Me.cboField2.Name = "cboField2"
        Me.cboField2.Size = New System.Drawing.Size(121, 21)
        Me.cboField2.TabIndex = 5
        '
        'txtValue2
        '
        Me.txtValue2.Location = New System.Drawing.Point(250, 30)
        Me.txtValue2.Name = "txtValue2"
        Me.txtValue2.Size = New System.Drawing.Size(134, 20)
        Me.txtValue2.TabIndex = 4
        '
        'rbAnd2
        '
        Me.rbAnd2.AutoSize = True
        Me.rbAnd2.Checked = True
        Me.rbAnd2.Location = New System.Drawing.Point(17, 9)
        Me.rbAnd2.Name = "rbAnd2"
        Me.rbAnd2.Size = New System.Drawing.Size(44, 17)
        Me.rbAnd2.TabIndex = 0
        Me.rbAnd2.TabStop = True
        Me.rbAnd2.Text = "And"
        Me.rbAnd2.UseVisualStyleBackColor = True
        '
        'cboCondition2
        '
        Me.cboCondition2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCondition2.FormattingEnabled = True
        Me.cboCondition2.Items.AddRange(New Object() {"Equals", "Does not equal", "Greater than", "Less than", "Contains", "Does not contain", "Begins with", "Ends with", "Is blank", "Is not blank"})
        Me.cboCondition2.Location = New System.Drawing.Point(134, 30)
        Me.cboCondition2.MaxDropDownItems = 10
        Me.cboCondition2.Name = "cboCondition2"
        Me.cboCondition2.Size = New System.Drawing.Size(110, 21)
        Me.cboCondition2.TabIndex = 2
        '
        'rbOr2
        '
        Me.rbOr2.AutoSize = True
        Me.rbOr2.Location = New System.Drawing.Point(93, 9)
        Me.rbOr2.Name = "rbOr2"
        Me.rbOr2.Size = New System.Drawing.Size(36, 17)
        Me.rbOr2.TabIndex = 1
        Me.rbOr2.TabStop = True
        Me.rbOr2.Text = "Or"
        Me.rbOr2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboField1)
        Me.GroupBox1.Controls.Add(Me.txtValue1)
        Me.GroupBox1.Controls.Add(Me.cboCondition1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(392, 38)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'cboField1
        '
        Me.cboField1.FormattingEnabled = True
        Me.cboField1.Location = New System.Drawing.Point(8, 12)
        Me.cboField1.Name = "cboField1"
        Me.cboField1.Size = New System.Drawing.Size(121, 21)
        Me.cboField1.TabIndex = 4
        '
        'txtValue1
        '
        Me.txtValue1.Location = New System.Drawing.Point(250, 12)
        Me.txtValue1.Name = "txtValue1"
        Me.txtValue1.Size = New System.Drawing.Size(134, 20)
        Me.txtValue1.TabIndex = 3
        '
        'cboCondition1
        '
        Me.cboCondition1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCondition1.FormattingEnabled = True
        Me.cboCondition1.Items.AddRange(New Object() {"Equals", "Does not equal", "Greater than", "Less than", "Contains", "Does not contain", "Begins with", "Ends with", "Is blank", "Is not blank"})
        Me.cboCondition1.Location = New System.Drawing.Point(134, 12)
        Me.cboCondition1.MaxDropDownItems = 10
        Me.cboCondition1.Name = "cboCondition1"
        Me.cboCondition1.Size = New System.Drawing.Size(110, 21)
        Me.cboCondition1.TabIndex = 2
        '
        'btnDoFilter
        '
        Me.btnDoFilter.Enabled = False
        Me.btnDoFilter.Image = CType(resources.GetObject("btnDoFilter.Image"), System.Drawing.Image)
        Me.btnDoFilter.Location = New System.Drawing.Point(833, 28)
        Me.btnDoFilter.Name = "btnDoFilter"
        Me.btnDoFilter.Size = New System.Drawing.Size(26, 169)
        Me.btnDoFilter.TabIndex = 5
        Me.btnDoFilter.Tag = "Do Filter"
        Me.btnDoFilter.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(444, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Set data filter"
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(10, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 167)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "* Use Up/Down arrow keys to order the fields."
        '
        'rptMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(872, 656)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.flbFields)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Controls.Add(Me.btnGetData)
        Me.Controls.Add(Me.btnDoFilter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "rptMain"
        Me.Text = "PhotoID Report"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents flbFields As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnGetData As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDoFilter As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtValue3 As System.Windows.Forms.TextBox
    Friend WithEvents cboCondition3 As System.Windows.Forms.ComboBox
    Friend WithEvents rbOr3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbAnd3 As System.Windows.Forms.RadioButton
    Friend WithEvents txtValue2 As System.Windows.Forms.TextBox
    Friend WithEvents cboCondition2 As System.Windows.Forms.ComboBox
    Friend WithEvents rbOr2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbAnd2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtValue1 As System.Windows.Forms.TextBox
    Friend WithEvents cboCondition1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboField1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboField3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboField2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
