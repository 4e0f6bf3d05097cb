<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssLabelLocation = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssWorkspace = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssRecordCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.scProperty = New System.Windows.Forms.SplitContainer()
        Me.tvProperty = New System.Windows.Forms.TreeView()
        Me.iml4Tree = New System.Windows.Forms.ImageList(Me.components)
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.pnlDB = New System.Windows.Forms.Panel()
        Me.gridDB1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSearchRefresh = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboFilterField = New System.Windows.Forms.ComboBox()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.dsICustom = New System.Data.DataSet()
        Me.WeltevelMenu1 = New PhotoID.weltevelMenu()
        Me.bsICustom = New System.Windows.Forms.BindingSource(Me.components)
        Me.StatusStrip1.SuspendLayout()
        CType(Me.scProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scProperty.Panel1.SuspendLayout()
        Me.scProperty.Panel2.SuspendLayout()
        Me.scProperty.SuspendLayout()
        Me.pnlDB.SuspendLayout()
        CType(Me.gridDB1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dsICustom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsICustom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssLabel1, Me.tssLabelLocation, Me.tssLabel2, Me.tssWorkspace, Me.tssRecordCount})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 636)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(874, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssLabel1
        '
        Me.tssLabel1.BackColor = System.Drawing.Color.Transparent
        Me.tssLabel1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.tssLabel1.Name = "tssLabel1"
        Me.tssLabel1.Size = New System.Drawing.Size(99, 17)
        Me.tssLabel1.Text = "Current Location:"
        '
        'tssLabelLocation
        '
        Me.tssLabelLocation.AutoSize = False
        Me.tssLabelLocation.BackColor = System.Drawing.Color.Transparent
        Me.tssLabelLocation.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.tssLabelLocation.Name = "tssLabelLocation"
        Me.tssLabelLocation.Size = New System.Drawing.Size(200, 17)
        Me.tssLabelLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tssLabel2
        '
        Me.tssLabel2.BackColor = System.Drawing.Color.Transparent
        Me.tssLabel2.DoubleClickEnabled = True
        Me.tssLabel2.Image = CType(resources.GetObject("tssLabel2.Image"), System.Drawing.Image)
        Me.tssLabel2.Name = "tssLabel2"
        Me.tssLabel2.Size = New System.Drawing.Size(84, 17)
        Me.tssLabel2.Text = "Workspace:"
        '
        'tssWorkspace
        '
        Me.tssWorkspace.BackColor = System.Drawing.Color.Transparent
        Me.tssWorkspace.Name = "tssWorkspace"
        Me.tssWorkspace.Size = New System.Drawing.Size(0, 17)
        '
        'tssRecordCount
        '
        Me.tssRecordCount.Name = "tssRecordCount"
        Me.tssRecordCount.Size = New System.Drawing.Size(0, 17)
        '
        'scProperty
        '
        Me.scProperty.Dock = System.Windows.Forms.DockStyle.Left
        Me.scProperty.Location = New System.Drawing.Point(0, 52)
        Me.scProperty.Name = "scProperty"
        Me.scProperty.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scProperty.Panel1
        '
        Me.scProperty.Panel1.Controls.Add(Me.tvProperty)
        '
        'scProperty.Panel2
        '
        Me.scProperty.Panel2.Controls.Add(Me.PropertyGrid1)
        Me.scProperty.Size = New System.Drawing.Size(207, 584)
        Me.scProperty.SplitterDistance = 307
        Me.scProperty.TabIndex = 12
        '
        'tvProperty
        '
        Me.tvProperty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvProperty.HideSelection = False
        Me.tvProperty.ImageIndex = 0
        Me.tvProperty.ImageList = Me.iml4Tree
        Me.tvProperty.Location = New System.Drawing.Point(0, 0)
        Me.tvProperty.Name = "tvProperty"
        Me.tvProperty.SelectedImageIndex = 0
        Me.tvProperty.Size = New System.Drawing.Size(207, 307)
        Me.tvProperty.TabIndex = 0
        '
        'iml4Tree
        '
        Me.iml4Tree.ImageStream = CType(resources.GetObject("iml4Tree.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.iml4Tree.TransparentColor = System.Drawing.Color.Transparent
        Me.iml4Tree.Images.SetKeyName(0, "Props.ico")
        Me.iml4Tree.Images.SetKeyName(1, "PidSmall.ico")
        Me.iml4Tree.Images.SetKeyName(2, "card.ico")
        Me.iml4Tree.Images.SetKeyName(3, "text.ico")
        Me.iml4Tree.Images.SetKeyName(4, "shape.ico")
        Me.iml4Tree.Images.SetKeyName(5, "barcode.ico")
        Me.iml4Tree.Images.SetKeyName(6, "sigOo.png")
        Me.iml4Tree.Images.SetKeyName(7, "pic.ico")
        Me.iml4Tree.Images.SetKeyName(8, "cam.ico")
        Me.iml4Tree.Images.SetKeyName(9, "RTB16.png")
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.AllowDrop = True
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid1.HelpBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.PropertyGrid1.HelpForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(207, 273)
        Me.PropertyGrid1.TabIndex = 1
        Me.PropertyGrid1.ToolbarVisible = False
        '
        'pnlDB
        '
        Me.pnlDB.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlDB.Controls.Add(Me.gridDB1)
        Me.pnlDB.Controls.Add(Me.GroupBox1)
        Me.pnlDB.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDB.Location = New System.Drawing.Point(444, 52)
        Me.pnlDB.Name = "pnlDB"
        Me.pnlDB.Size = New System.Drawing.Size(430, 584)
        Me.pnlDB.TabIndex = 13
        Me.pnlDB.Visible = False
        '
        'gridDB1
        '
        Me.gridDB1.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.MintCream
        Me.gridDB1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.gridDB1.BackgroundColor = System.Drawing.Color.MintCream
        Me.gridDB1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDB1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridDB1.Location = New System.Drawing.Point(3, 71)
        Me.gridDB1.MultiSelect = False
        Me.gridDB1.Name = "gridDB1"
        Me.gridDB1.RowHeadersWidth = 25
        Me.gridDB1.Size = New System.Drawing.Size(424, 510)
        Me.gridDB1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSearchRefresh)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboFilterField)
        Me.GroupBox1.Controls.Add(Me.txtFilter)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(424, 62)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filter"
        '
        'btnSearchRefresh
        '
        Me.btnSearchRefresh.BackColor = System.Drawing.Color.Transparent
        Me.btnSearchRefresh.FlatAppearance.BorderSize = 0
        Me.btnSearchRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearchRefresh.Image = CType(resources.GetObject("btnSearchRefresh.Image"), System.Drawing.Image)
        Me.btnSearchRefresh.Location = New System.Drawing.Point(313, 37)
        Me.btnSearchRefresh.Name = "btnSearchRefresh"
        Me.btnSearchRefresh.Size = New System.Drawing.Size(18, 18)
        Me.btnSearchRefresh.TabIndex = 5
        Me.btnSearchRefresh.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(266, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Refresh"
        '
        'cboFilterField
        '
        Me.cboFilterField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterField.FormattingEnabled = True
        Me.cboFilterField.Location = New System.Drawing.Point(71, 12)
        Me.cboFilterField.Name = "cboFilterField"
        Me.cboFilterField.Size = New System.Drawing.Size(342, 21)
        Me.cboFilterField.TabIndex = 0
        '
        'txtFilter
        '
        Me.txtFilter.Location = New System.Drawing.Point(71, 37)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(169, 20)
        Me.txtFilter.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(28, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Value: "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(33, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Field:"
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Interval = 2000
        '
        'dsICustom
        '
        Me.dsICustom.DataSetName = "tblWELTEVEL"
        '
        'WeltevelMenu1
        '
        Me.WeltevelMenu1.BackgroundImage = CType(resources.GetObject("WeltevelMenu1.BackgroundImage"), System.Drawing.Image)
        Me.WeltevelMenu1.Dock = System.Windows.Forms.DockStyle.Top
        Me.WeltevelMenu1.Location = New System.Drawing.Point(0, 0)
        Me.WeltevelMenu1.Name = "WeltevelMenu1"
        Me.WeltevelMenu1.Size = New System.Drawing.Size(874, 52)
        Me.WeltevelMenu1.TabIndex = 11
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(874, 658)
        Me.Controls.Add(Me.pnlDB)
        Me.Controls.Add(Me.scProperty)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.WeltevelMenu1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(872, 684)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WELTEVEL-PhotoID v.6.2"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.scProperty.Panel1.ResumeLayout(False)
        Me.scProperty.Panel2.ResumeLayout(False)
        CType(Me.scProperty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scProperty.ResumeLayout(False)
        Me.pnlDB.ResumeLayout(False)
        CType(Me.gridDB1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dsICustom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsICustom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssLabelLocation As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssWorkspace As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents scProperty As System.Windows.Forms.SplitContainer
    Friend WithEvents tvProperty As System.Windows.Forms.TreeView
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents pnlDB As System.Windows.Forms.Panel
    Friend WithEvents gridDB1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboFilterField As System.Windows.Forms.ComboBox
    Friend WithEvents iml4Tree As System.Windows.Forms.ImageList
    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tssRecordCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Public WithEvents WeltevelMenu1 As PhotoID.weltevelMenu
    Friend WithEvents btnSearchRefresh As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dsICustom As System.Data.DataSet
    Friend WithEvents bsICustom As System.Windows.Forms.BindingSource
End Class
