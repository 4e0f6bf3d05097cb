<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCondition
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCondition))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.imListDB = New System.Windows.Forms.ImageList(Me.components)
        Me.lblElement = New System.Windows.Forms.Label()
        Me.rbGreater = New System.Windows.Forms.RadioButton()
        Me.rbLess = New System.Windows.Forms.RadioButton()
        Me.rbNotEqual = New System.Windows.Forms.RadioButton()
        Me.rbEqual = New System.Windows.Forms.RadioButton()
        Me.lblIf = New System.Windows.Forms.Label()
        Me.txtDataValue = New System.Windows.Forms.TextBox()
        Me.tvFields = New System.Windows.Forms.TreeView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnClose, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSave, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(226, 459)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(210, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnClose.BackColor = System.Drawing.Color.LightBlue
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(5, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(95, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close Editor"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSave.BackColor = System.Drawing.Color.LightGreen
        Me.btnSave.Location = New System.Drawing.Point(110, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(95, 23)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save Condition"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(78, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Data Fields"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(80, 237)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Expression"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(80, 282)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Data Value"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(159, 334)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Defined Conditions"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.Controls.Add(Me.PropertyGrid1)
        Me.Panel1.Controls.Add(Me.ListView1)
        Me.Panel1.Controls.Add(Me.lblElement)
        Me.Panel1.Controls.Add(Me.rbGreater)
        Me.Panel1.Controls.Add(Me.rbLess)
        Me.Panel1.Controls.Add(Me.rbNotEqual)
        Me.Panel1.Controls.Add(Me.rbEqual)
        Me.Panel1.Controls.Add(Me.lblIf)
        Me.Panel1.Controls.Add(Me.txtDataValue)
        Me.Panel1.Controls.Add(Me.tvFields)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(432, 449)
        Me.Panel1.TabIndex = 5
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.AllowDrop = True
        Me.PropertyGrid1.HelpBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.PropertyGrid1.HelpForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.PropertyGrid1.Location = New System.Drawing.Point(214, 41)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(207, 275)
        Me.PropertyGrid1.TabIndex = 24
        Me.PropertyGrid1.ToolbarVisible = False
        '
        'ListView1
        '
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.LabelWrap = False
        Me.ListView1.Location = New System.Drawing.Point(8, 349)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(413, 92)
        Me.ListView1.SmallImageList = Me.imListDB
        Me.ListView1.TabIndex = 23
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.List
        '
        'imListDB
        '
        Me.imListDB.ImageStream = CType(resources.GetObject("imListDB.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imListDB.TransparentColor = System.Drawing.Color.Transparent
        Me.imListDB.Images.SetKeyName(0, "DB.PNG")
        Me.imListDB.Images.SetKeyName(1, "table_field.PNG")
        Me.imListDB.Images.SetKeyName(2, "Conditions.ico")
        '
        'lblElement
        '
        Me.lblElement.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblElement.Location = New System.Drawing.Point(15, 5)
        Me.lblElement.Name = "lblElement"
        Me.lblElement.Size = New System.Drawing.Size(406, 16)
        Me.lblElement.TabIndex = 21
        Me.lblElement.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbGreater
        '
        Me.rbGreater.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbGreater.AutoSize = True
        Me.rbGreater.Location = New System.Drawing.Point(144, 253)
        Me.rbGreater.Name = "rbGreater"
        Me.rbGreater.Size = New System.Drawing.Size(23, 23)
        Me.rbGreater.TabIndex = 20
        Me.rbGreater.Text = ">"
        Me.rbGreater.UseVisualStyleBackColor = True
        '
        'rbLess
        '
        Me.rbLess.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbLess.AutoSize = True
        Me.rbLess.Location = New System.Drawing.Point(115, 253)
        Me.rbLess.Name = "rbLess"
        Me.rbLess.Size = New System.Drawing.Size(23, 23)
        Me.rbLess.TabIndex = 19
        Me.rbLess.Text = "<"
        Me.rbLess.UseVisualStyleBackColor = True
        '
        'rbNotEqual
        '
        Me.rbNotEqual.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbNotEqual.AutoSize = True
        Me.rbNotEqual.Location = New System.Drawing.Point(86, 253)
        Me.rbNotEqual.Name = "rbNotEqual"
        Me.rbNotEqual.Size = New System.Drawing.Size(23, 23)
        Me.rbNotEqual.TabIndex = 18
        Me.rbNotEqual.Text = "≠"
        Me.rbNotEqual.UseVisualStyleBackColor = True
        '
        'rbEqual
        '
        Me.rbEqual.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbEqual.AutoSize = True
        Me.rbEqual.Checked = True
        Me.rbEqual.Location = New System.Drawing.Point(57, 253)
        Me.rbEqual.Name = "rbEqual"
        Me.rbEqual.Size = New System.Drawing.Size(23, 23)
        Me.rbEqual.TabIndex = 17
        Me.rbEqual.TabStop = True
        Me.rbEqual.Text = "="
        Me.rbEqual.UseVisualStyleBackColor = True
        '
        'lblIf
        '
        Me.lblIf.ForeColor = System.Drawing.Color.Navy
        Me.lblIf.Location = New System.Drawing.Point(10, 317)
        Me.lblIf.Name = "lblIf"
        Me.lblIf.Size = New System.Drawing.Size(411, 16)
        Me.lblIf.TabIndex = 16
        '
        'txtDataValue
        '
        Me.txtDataValue.Location = New System.Drawing.Point(10, 296)
        Me.txtDataValue.Name = "txtDataValue"
        Me.txtDataValue.Size = New System.Drawing.Size(198, 20)
        Me.txtDataValue.TabIndex = 13
        '
        'tvFields
        '
        Me.tvFields.HideSelection = False
        Me.tvFields.ImageIndex = 0
        Me.tvFields.ImageList = Me.imListDB
        Me.tvFields.Location = New System.Drawing.Point(10, 41)
        Me.tvFields.Name = "tvFields"
        Me.tvFields.SelectedImageIndex = 0
        Me.tvFields.Size = New System.Drawing.Size(198, 193)
        Me.tvFields.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(291, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Properties"
        '
        'frmCondition
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(440, 491)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCondition"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Condition Builder"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tvFields As System.Windows.Forms.TreeView
    Friend WithEvents txtDataValue As System.Windows.Forms.TextBox
    Friend WithEvents imListDB As System.Windows.Forms.ImageList
    Friend WithEvents lblIf As System.Windows.Forms.Label
    Friend WithEvents rbGreater As System.Windows.Forms.RadioButton
    Friend WithEvents rbLess As System.Windows.Forms.RadioButton
    Friend WithEvents rbNotEqual As System.Windows.Forms.RadioButton
    Friend WithEvents rbEqual As System.Windows.Forms.RadioButton
    Friend WithEvents lblElement As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
End Class
