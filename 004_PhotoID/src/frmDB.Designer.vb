<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDB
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDB))
        Me.pnlDBConfig = New System.Windows.Forms.Panel()
        Me.pnlCustom = New System.Windows.Forms.Panel()
        Me.lvFields = New System.Windows.Forms.ListView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFieldName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFieldLength = New System.Windows.Forms.TextBox()
        Me.btnAddField = New System.Windows.Forms.Button()
        Me.btnDeleteField = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.pnlODBC = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboDSN = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboTable = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboPhotoLink = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboSigLink = New System.Windows.Forms.ComboBox()
        Me.grpSource = New System.Windows.Forms.GroupBox()
        Me.rbtnNone = New System.Windows.Forms.RadioButton()
        Me.rbtnCustom = New System.Windows.Forms.RadioButton()
        Me.rbtnExternal = New System.Windows.Forms.RadioButton()
        Me.tvData = New System.Windows.Forms.TreeView()
        Me.imlData = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.pnlDBConfig.SuspendLayout()
        Me.pnlCustom.SuspendLayout()
        Me.pnlODBC.SuspendLayout()
        Me.grpSource.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlDBConfig
        '
        Me.pnlDBConfig.Controls.Add(Me.pnlCustom)
        Me.pnlDBConfig.Controls.Add(Me.pnlODBC)
        Me.pnlDBConfig.Controls.Add(Me.grpSource)
        Me.pnlDBConfig.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDBConfig.Enabled = False
        Me.pnlDBConfig.Location = New System.Drawing.Point(0, 0)
        Me.pnlDBConfig.Name = "pnlDBConfig"
        Me.pnlDBConfig.Size = New System.Drawing.Size(223, 230)
        Me.pnlDBConfig.TabIndex = 0
        '
        'pnlCustom
        '
        Me.pnlCustom.Controls.Add(Me.lvFields)
        Me.pnlCustom.Controls.Add(Me.Label1)
        Me.pnlCustom.Controls.Add(Me.txtFieldName)
        Me.pnlCustom.Controls.Add(Me.Label2)
        Me.pnlCustom.Controls.Add(Me.txtFieldLength)
        Me.pnlCustom.Controls.Add(Me.btnAddField)
        Me.pnlCustom.Controls.Add(Me.btnDeleteField)
        Me.pnlCustom.Controls.Add(Me.btnImport)
        Me.pnlCustom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCustom.Location = New System.Drawing.Point(0, 45)
        Me.pnlCustom.Name = "pnlCustom"
        Me.pnlCustom.Size = New System.Drawing.Size(223, 185)
        Me.pnlCustom.TabIndex = 1
        Me.pnlCustom.Visible = False
        '
        'lvFields
        '
        Me.lvFields.HideSelection = False
        Me.lvFields.Location = New System.Drawing.Point(3, 3)
        Me.lvFields.MultiSelect = False
        Me.lvFields.Name = "lvFields"
        Me.lvFields.Size = New System.Drawing.Size(217, 100)
        Me.lvFields.TabIndex = 0
        Me.lvFields.UseCompatibleStateImageBehavior = False
        Me.lvFields.View = System.Windows.Forms.View.List
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Field:"
        '
        'txtFieldName
        '
        Me.txtFieldName.Location = New System.Drawing.Point(38, 109)
        Me.txtFieldName.Name = "txtFieldName"
        Me.txtFieldName.Size = New System.Drawing.Size(100, 20)
        Me.txtFieldName.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(140, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Len:"
        '
        'txtFieldLength
        '
        Me.txtFieldLength.Location = New System.Drawing.Point(170, 109)
        Me.txtFieldLength.Name = "txtFieldLength"
        Me.txtFieldLength.Size = New System.Drawing.Size(50, 20)
        Me.txtFieldLength.TabIndex = 4
        Me.txtFieldLength.Text = "50"
        '
        'btnAddField
        '
        Me.btnAddField.Location = New System.Drawing.Point(3, 136)
        Me.btnAddField.Name = "btnAddField"
        Me.btnAddField.Size = New System.Drawing.Size(70, 23)
        Me.btnAddField.TabIndex = 5
        Me.btnAddField.Text = "Add"
        Me.btnAddField.UseVisualStyleBackColor = True
        '
        'btnDeleteField
        '
        Me.btnDeleteField.Location = New System.Drawing.Point(76, 136)
        Me.btnDeleteField.Name = "btnDeleteField"
        Me.btnDeleteField.Size = New System.Drawing.Size(70, 23)
        Me.btnDeleteField.TabIndex = 6
        Me.btnDeleteField.Text = "Delete"
        Me.btnDeleteField.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(149, 136)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(70, 23)
        Me.btnImport.TabIndex = 7
        Me.btnImport.Text = "Import..."
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'pnlODBC
        '
        Me.pnlODBC.Controls.Add(Me.Label3)
        Me.pnlODBC.Controls.Add(Me.cboDSN)
        Me.pnlODBC.Controls.Add(Me.Label4)
        Me.pnlODBC.Controls.Add(Me.cboTable)
        Me.pnlODBC.Controls.Add(Me.Label5)
        Me.pnlODBC.Controls.Add(Me.cboPhotoLink)
        Me.pnlODBC.Controls.Add(Me.Label6)
        Me.pnlODBC.Controls.Add(Me.cboSigLink)
        Me.pnlODBC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlODBC.Location = New System.Drawing.Point(0, 45)
        Me.pnlODBC.Name = "pnlODBC"
        Me.pnlODBC.Size = New System.Drawing.Size(223, 185)
        Me.pnlODBC.TabIndex = 2
        Me.pnlODBC.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "DSN:"
        '
        'cboDSN
        '
        Me.cboDSN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDSN.Location = New System.Drawing.Point(70, 3)
        Me.cboDSN.Name = "cboDSN"
        Me.cboDSN.Size = New System.Drawing.Size(150, 21)
        Me.cboDSN.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Table:"
        '
        'cboTable
        '
        Me.cboTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTable.Location = New System.Drawing.Point(70, 30)
        Me.cboTable.Name = "cboTable"
        Me.cboTable.Size = New System.Drawing.Size(150, 21)
        Me.cboTable.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Photo Link:"
        '
        'cboPhotoLink
        '
        Me.cboPhotoLink.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPhotoLink.Location = New System.Drawing.Point(70, 57)
        Me.cboPhotoLink.Name = "cboPhotoLink"
        Me.cboPhotoLink.Size = New System.Drawing.Size(150, 21)
        Me.cboPhotoLink.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 87)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Sig. Link:"
        '
        'cboSigLink
        '
        Me.cboSigLink.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSigLink.Location = New System.Drawing.Point(70, 84)
        Me.cboSigLink.Name = "cboSigLink"
        Me.cboSigLink.Size = New System.Drawing.Size(150, 21)
        Me.cboSigLink.TabIndex = 7
        '
        'grpSource
        '
        Me.grpSource.Controls.Add(Me.rbtnNone)
        Me.grpSource.Controls.Add(Me.rbtnCustom)
        Me.grpSource.Controls.Add(Me.rbtnExternal)
        Me.grpSource.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpSource.ForeColor = System.Drawing.Color.Navy
        Me.grpSource.Location = New System.Drawing.Point(0, 0)
        Me.grpSource.Name = "grpSource"
        Me.grpSource.Size = New System.Drawing.Size(223, 45)
        Me.grpSource.TabIndex = 0
        Me.grpSource.TabStop = False
        Me.grpSource.Text = "Data Source"
        '
        'rbtnNone
        '
        Me.rbtnNone.AutoSize = True
        Me.rbtnNone.Location = New System.Drawing.Point(6, 19)
        Me.rbtnNone.Name = "rbtnNone"
        Me.rbtnNone.Size = New System.Drawing.Size(51, 17)
        Me.rbtnNone.TabIndex = 0
        Me.rbtnNone.Text = "None"
        Me.rbtnNone.UseVisualStyleBackColor = True
        '
        'rbtnCustom
        '
        Me.rbtnCustom.AutoSize = True
        Me.rbtnCustom.Location = New System.Drawing.Point(70, 19)
        Me.rbtnCustom.Name = "rbtnCustom"
        Me.rbtnCustom.Size = New System.Drawing.Size(60, 17)
        Me.rbtnCustom.TabIndex = 1
        Me.rbtnCustom.Text = "Custom"
        Me.rbtnCustom.UseVisualStyleBackColor = True
        '
        'rbtnExternal
        '
        Me.rbtnExternal.AutoSize = True
        Me.rbtnExternal.Location = New System.Drawing.Point(145, 19)
        Me.rbtnExternal.Name = "rbtnExternal"
        Me.rbtnExternal.Size = New System.Drawing.Size(55, 17)
        Me.rbtnExternal.TabIndex = 2
        Me.rbtnExternal.Text = "ODBC"
        Me.rbtnExternal.UseVisualStyleBackColor = True
        '
        'tvData
        '
        Me.tvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvData.ImageIndex = 0
        Me.tvData.ImageList = Me.imlData
        Me.tvData.Location = New System.Drawing.Point(0, 230)
        Me.tvData.Name = "tvData"
        Me.tvData.SelectedImageIndex = 0
        Me.tvData.Size = New System.Drawing.Size(223, 354)
        Me.tvData.TabIndex = 1
        '
        'imlData
        '
        Me.imlData.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlData.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlData.TransparentColor = System.Drawing.Color.Transparent
        Me.imlData.Images.Add("table.png", CType(resources.GetObject("table.png"), System.Drawing.Image))
        Me.imlData.Images.Add("field.png", CType(resources.GetObject("field.png"), System.Drawing.Image))
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Text files (*.txt;*.csv)|*.txt;*.csv|All files (*.*)|*.*"
        Me.OpenFileDialog1.Title = "Import text file"
        '
        'frmDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(223, 584)
        Me.ControlBox = False
        Me.Controls.Add(Me.tvData)
        Me.Controls.Add(Me.pnlDBConfig)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDB"
        Me.ShowInTaskbar = False
        Me.Text = "Data"
        Me.pnlDBConfig.ResumeLayout(False)
        Me.pnlCustom.ResumeLayout(False)
        Me.pnlCustom.PerformLayout()
        Me.pnlODBC.ResumeLayout(False)
        Me.pnlODBC.PerformLayout()
        Me.grpSource.ResumeLayout(False)
        Me.grpSource.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlDBConfig As System.Windows.Forms.Panel
    Friend WithEvents pnlCustom As System.Windows.Forms.Panel
    Friend WithEvents lvFields As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFieldName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFieldLength As System.Windows.Forms.TextBox
    Friend WithEvents btnAddField As System.Windows.Forms.Button
    Friend WithEvents btnDeleteField As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents pnlODBC As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboDSN As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboTable As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboPhotoLink As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboSigLink As System.Windows.Forms.ComboBox
    Friend WithEvents grpSource As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnNone As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnCustom As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnExternal As System.Windows.Forms.RadioButton
    Friend WithEvents tvData As System.Windows.Forms.TreeView
    Friend WithEvents imlData As System.Windows.Forms.ImageList
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
