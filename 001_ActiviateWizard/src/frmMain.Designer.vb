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
    Friend WithEvents Page1 As System.Windows.Forms.Panel
    Friend WithEvents lblCompName As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    Friend WithEvents LinkPaste As System.Windows.Forms.LinkLabel
    Friend WithEvents btnGO As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Box2 As System.Windows.Forms.TextBox
    Friend WithEvents Box3 As System.Windows.Forms.TextBox
    Friend WithEvents Box4 As System.Windows.Forms.TextBox
    Friend WithEvents Box1 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents btnMakePerma As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblDaysLeft As System.Windows.Forms.Label
    Friend WithEvents Page1_ProgName As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Page3 As System.Windows.Forms.Panel
    Friend WithEvents lblExpire As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblActivateMessage As System.Windows.Forms.Label
    Friend WithEvents lblRemain As System.Windows.Forms.Label
    Friend WithEvents lblUsed As System.Windows.Forms.Label
    Friend WithEvents lblPurchased As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblCustomerName As System.Windows.Forms.Label
    Friend WithEvents Page3_ProgName As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtSystemCode As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Section3 As System.Windows.Forms.TextBox
    Friend WithEvents Section4 As System.Windows.Forms.TextBox
    Friend WithEvents lblPCName As System.Windows.Forms.Label
    Friend WithEvents Section1 As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Page2_ProgName As System.Windows.Forms.Label
    Friend WithEvents txtPurchaseCode As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Page4 As System.Windows.Forms.Panel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Page4_ProgName As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Section2 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents PurchaseCodeByPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Page2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents subPage2 As System.Windows.Forms.Panel
    Friend WithEvents LinkPaste2 As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Page1 = New System.Windows.Forms.Panel
        Me.lblCompName = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.pnl1 = New System.Windows.Forms.Panel
        Me.Label31 = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.pnl2 = New System.Windows.Forms.Panel
        Me.LinkPaste = New System.Windows.Forms.LinkLabel
        Me.btnGO = New System.Windows.Forms.Button
        Me.Label30 = New System.Windows.Forms.Label
        Me.Box2 = New System.Windows.Forms.TextBox
        Me.Box3 = New System.Windows.Forms.TextBox
        Me.Box4 = New System.Windows.Forms.TextBox
        Me.Box1 = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.btnMakePerma = New System.Windows.Forms.Button
        Me.Label27 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lblDaysLeft = New System.Windows.Forms.Label
        Me.Page1_ProgName = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Page3 = New System.Windows.Forms.Panel
        Me.lblExpire = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.lblActivateMessage = New System.Windows.Forms.Label
        Me.lblRemain = New System.Windows.Forms.Label
        Me.lblUsed = New System.Windows.Forms.Label
        Me.lblPurchased = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label99 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.lblCustomerName = New System.Windows.Forms.Label
        Me.Page3_ProgName = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtSystemCode = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Section3 = New System.Windows.Forms.TextBox
        Me.Section4 = New System.Windows.Forms.TextBox
        Me.lblPCName = New System.Windows.Forms.Label
        Me.Section1 = New System.Windows.Forms.TextBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Page2_ProgName = New System.Windows.Forms.Label
        Me.txtPurchaseCode = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Page4 = New System.Windows.Forms.Panel
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Page4_ProgName = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Section2 = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.PurchaseCodeByPhone = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Page2 = New System.Windows.Forms.Panel
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.subPage2 = New System.Windows.Forms.Panel
        Me.LinkPaste2 = New System.Windows.Forms.LinkLabel
        Me.Page1.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnl2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page2.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.subPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Page1
        '
        Me.Page1.BackColor = System.Drawing.Color.Khaki
        Me.Page1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Page1.Controls.Add(Me.lblCompName)
        Me.Page1.Controls.Add(Me.Label40)
        Me.Page1.Controls.Add(Me.pnl1)
        Me.Page1.Controls.Add(Me.pnl2)
        Me.Page1.Controls.Add(Me.Label29)
        Me.Page1.Controls.Add(Me.Label28)
        Me.Page1.Controls.Add(Me.btnMakePerma)
        Me.Page1.Controls.Add(Me.Label27)
        Me.Page1.Controls.Add(Me.LinkLabel1)
        Me.Page1.Controls.Add(Me.lblDaysLeft)
        Me.Page1.Controls.Add(Me.Page1_ProgName)
        Me.Page1.Controls.Add(Me.Label8)
        Me.Page1.Controls.Add(Me.Label6)
        Me.Page1.Controls.Add(Me.Label5)
        Me.Page1.Controls.Add(Me.Label4)
        Me.Page1.Controls.Add(Me.Label3)
        Me.Page1.Controls.Add(Me.Label2)
        Me.Page1.Controls.Add(Me.Label1)
        Me.Page1.Controls.Add(Me.PictureBox1)
        Me.Page1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Page1.Location = New System.Drawing.Point(446, 0)
        Me.Page1.Name = "Page1"
        Me.Page1.Size = New System.Drawing.Size(441, 299)
        Me.Page1.TabIndex = 14
        '
        'lblCompName
        '
        Me.lblCompName.BackColor = System.Drawing.Color.Transparent
        Me.lblCompName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompName.ForeColor = System.Drawing.Color.Navy
        Me.lblCompName.Location = New System.Drawing.Point(313, 28)
        Me.lblCompName.Name = "lblCompName"
        Me.lblCompName.Size = New System.Drawing.Size(119, 14)
        Me.lblCompName.TabIndex = 20
        Me.lblCompName.Text = "0"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(312, 8)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(118, 18)
        Me.Label40.TabIndex = 19
        Me.Label40.Text = "Computer Name"
        '
        'pnl1
        '
        Me.pnl1.BackColor = System.Drawing.Color.Gainsboro
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.Label31)
        Me.pnl1.Controls.Add(Me.Button7)
        Me.pnl1.Location = New System.Drawing.Point(89, 157)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(105, 44)
        Me.pnl1.TabIndex = 18
        Me.pnl1.Visible = False
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(81, 21)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(24, 13)
        Me.Label31.TabIndex = 11
        Me.Label31.Text = "OR"
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.YellowGreen
        Me.Button7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(4, 17)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(77, 22)
        Me.Button7.TabIndex = 10
        Me.Button7.Text = "Use Internet"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'pnl2
        '
        Me.pnl2.BackColor = System.Drawing.Color.Gainsboro
        Me.pnl2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl2.Controls.Add(Me.LinkPaste)
        Me.pnl2.Controls.Add(Me.btnGO)
        Me.pnl2.Controls.Add(Me.Label30)
        Me.pnl2.Controls.Add(Me.Box2)
        Me.pnl2.Controls.Add(Me.Box3)
        Me.pnl2.Controls.Add(Me.Box4)
        Me.pnl2.Controls.Add(Me.Box1)
        Me.pnl2.Location = New System.Drawing.Point(193, 157)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(240, 44)
        Me.pnl2.TabIndex = 17
        Me.pnl2.Visible = False
        '
        'LinkPaste
        '
        Me.LinkPaste.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkPaste.Location = New System.Drawing.Point(162, 2)
        Me.LinkPaste.Name = "LinkPaste"
        Me.LinkPaste.Size = New System.Drawing.Size(33, 16)
        Me.LinkPaste.TabIndex = 13
        Me.LinkPaste.TabStop = True
        Me.LinkPaste.Text = "Paste"
        '
        'btnGO
        '
        Me.btnGO.BackColor = System.Drawing.Color.YellowGreen
        Me.btnGO.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGO.Location = New System.Drawing.Point(200, 17)
        Me.btnGO.Name = "btnGO"
        Me.btnGO.Size = New System.Drawing.Size(33, 22)
        Me.btnGO.TabIndex = 9
        Me.btnGO.Text = "GO"
        Me.btnGO.UseVisualStyleBackColor = False
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(7, 3)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(112, 15)
        Me.Label30.TabIndex = 8
        Me.Label30.Text = "Enter your key here:"
        '
        'Box2
        '
        Me.Box2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Box2.Location = New System.Drawing.Point(56, 18)
        Me.Box2.Name = "Box2"
        Me.Box2.Size = New System.Drawing.Size(42, 21)
        Me.Box2.TabIndex = 5
        '
        'Box3
        '
        Me.Box3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Box3.Location = New System.Drawing.Point(104, 18)
        Me.Box3.Name = "Box3"
        Me.Box3.Size = New System.Drawing.Size(42, 21)
        Me.Box3.TabIndex = 6
        '
        'Box4
        '
        Me.Box4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Box4.Location = New System.Drawing.Point(152, 18)
        Me.Box4.Name = "Box4"
        Me.Box4.Size = New System.Drawing.Size(42, 21)
        Me.Box4.TabIndex = 7
        '
        'Box1
        '
        Me.Box1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Box1.Location = New System.Drawing.Point(8, 18)
        Me.Box1.Name = "Box1"
        Me.Box1.Size = New System.Drawing.Size(42, 21)
        Me.Box1.TabIndex = 4
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(306, 216)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(120, 16)
        Me.Label29.TabIndex = 16
        Me.Label29.Text = "Processing..."
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label29.Visible = False
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(6, 117)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(416, 29)
        Me.Label28.TabIndex = 15
        Me.Label28.Text = "You are using a temporary license. Click the Make Permanent button to change it t" & _
        "o permanent."
        Me.Label28.Visible = False
        '
        'btnMakePerma
        '
        Me.btnMakePerma.BackColor = System.Drawing.SystemColors.Control
        Me.btnMakePerma.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnMakePerma.Location = New System.Drawing.Point(5, 156)
        Me.btnMakePerma.Name = "btnMakePerma"
        Me.btnMakePerma.Size = New System.Drawing.Size(80, 45)
        Me.btnMakePerma.TabIndex = 14
        Me.btnMakePerma.Text = "Make Permanent"
        Me.btnMakePerma.UseVisualStyleBackColor = False
        Me.btnMakePerma.Visible = False
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(4, 270)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(280, 18)
        Me.Label27.TabIndex = 13
        Me.Label27.Text = "Software Update Expiration:"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(288, 280)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(144, 16)
        Me.LinkLabel1.TabIndex = 12
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Set Remote Server Address"
        '
        'lblDaysLeft
        '
        Me.lblDaysLeft.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDaysLeft.ForeColor = System.Drawing.Color.Navy
        Me.lblDaysLeft.Location = New System.Drawing.Point(126, 221)
        Me.lblDaysLeft.Name = "lblDaysLeft"
        Me.lblDaysLeft.Size = New System.Drawing.Size(35, 18)
        Me.lblDaysLeft.TabIndex = 11
        Me.lblDaysLeft.Text = "0"
        '
        'Page1_ProgName
        '
        Me.Page1_ProgName.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Page1_ProgName.Location = New System.Drawing.Point(73, 31)
        Me.Page1_ProgName.Name = "Page1_ProgName"
        Me.Page1_ProgName.Size = New System.Drawing.Size(164, 23)
        Me.Page1_ProgName.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(74, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(224, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Copyright (C) Seltanor Techologies 2005"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 246)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(279, 18)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Purchase Code:"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 221)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 18)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Demo Days Left:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.DarkKhaki
        Me.Label4.Location = New System.Drawing.Point(-2, 212)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(443, 1)
        Me.Label4.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.DarkKhaki
        Me.Label3.Location = New System.Drawing.Point(-3, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(443, 1)
        Me.Label3.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(425, 67)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(73, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(167, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Product Activation"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(9, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(56, 56)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.SystemColors.Control
        Me.Button5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(244, 178)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(134, 28)
        Me.Button5.TabIndex = 7
        Me.Button5.Text = "Activate"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label37.Location = New System.Drawing.Point(8, 80)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(408, 18)
        Me.Label37.TabIndex = 23
        Me.Label37.Text = "(555) 555-0100"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Khaki
        Me.Label14.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label14.Location = New System.Drawing.Point(8, 188)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(416, 17)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Or using the internet, enter your purchase code below:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label14.Visible = False
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(80, 267)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(280, 16)
        Me.Label16.TabIndex = 21
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(8, 32)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(408, 39)
        Me.Label36.TabIndex = 22
        Me.Label36.Text = "Call the number listed here and ask for Contoso licence activation or contact your sa" & _
        "les repersentative to complete the activation process."
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Beige
        Me.Label26.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(14, 120)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(88, 24)
        Me.Label26.TabIndex = 32
        Me.Label26.Text = "Customer:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label7.Location = New System.Drawing.Point(8, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(152, 18)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Activate By Phone."
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(165, 307)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(86, 35)
        Me.Button3.TabIndex = 18
        Me.Button3.Text = "Cancel"
        Me.Button3.UseVisualStyleBackColor = False
        Me.Button3.Visible = False
        '
        'Page3
        '
        Me.Page3.BackColor = System.Drawing.Color.Khaki
        Me.Page3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Page3.Controls.Add(Me.Label26)
        Me.Page3.Controls.Add(Me.lblExpire)
        Me.Page3.Controls.Add(Me.Label25)
        Me.Page3.Controls.Add(Me.lblActivateMessage)
        Me.Page3.Controls.Add(Me.lblRemain)
        Me.Page3.Controls.Add(Me.lblUsed)
        Me.Page3.Controls.Add(Me.lblPurchased)
        Me.Page3.Controls.Add(Me.Label23)
        Me.Page3.Controls.Add(Me.Label22)
        Me.Page3.Controls.Add(Me.Label99)
        Me.Page3.Controls.Add(Me.Label21)
        Me.Page3.Controls.Add(Me.lblCustomerName)
        Me.Page3.Controls.Add(Me.Page3_ProgName)
        Me.Page3.Controls.Add(Me.Label18)
        Me.Page3.Controls.Add(Me.Label19)
        Me.Page3.Controls.Add(Me.Label20)
        Me.Page3.Controls.Add(Me.PictureBox2)
        Me.Page3.Controls.Add(Me.Label24)
        Me.Page3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Page3.Location = New System.Drawing.Point(1, 347)
        Me.Page3.Name = "Page3"
        Me.Page3.Size = New System.Drawing.Size(441, 299)
        Me.Page3.TabIndex = 19
        '
        'lblExpire
        '
        Me.lblExpire.BackColor = System.Drawing.Color.Beige
        Me.lblExpire.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpire.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblExpire.Location = New System.Drawing.Point(201, 176)
        Me.lblExpire.Name = "lblExpire"
        Me.lblExpire.Size = New System.Drawing.Size(88, 16)
        Me.lblExpire.TabIndex = 31
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Beige
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(14, 176)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(184, 16)
        Me.Label25.TabIndex = 30
        Me.Label25.Text = "Software Update Expiration:"
        '
        'lblActivateMessage
        '
        Me.lblActivateMessage.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivateMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblActivateMessage.Location = New System.Drawing.Point(8, 270)
        Me.lblActivateMessage.Name = "lblActivateMessage"
        Me.lblActivateMessage.Size = New System.Drawing.Size(424, 22)
        Me.lblActivateMessage.TabIndex = 29
        Me.lblActivateMessage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRemain
        '
        Me.lblRemain.BackColor = System.Drawing.Color.Beige
        Me.lblRemain.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblRemain.Location = New System.Drawing.Point(391, 152)
        Me.lblRemain.Name = "lblRemain"
        Me.lblRemain.Size = New System.Drawing.Size(32, 16)
        Me.lblRemain.TabIndex = 28
        '
        'lblUsed
        '
        Me.lblUsed.BackColor = System.Drawing.Color.Beige
        Me.lblUsed.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblUsed.Location = New System.Drawing.Point(279, 152)
        Me.lblUsed.Name = "lblUsed"
        Me.lblUsed.Size = New System.Drawing.Size(32, 16)
        Me.lblUsed.TabIndex = 27
        '
        'lblPurchased
        '
        Me.lblPurchased.BackColor = System.Drawing.Color.Beige
        Me.lblPurchased.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPurchased.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPurchased.Location = New System.Drawing.Point(191, 152)
        Me.lblPurchased.Name = "lblPurchased"
        Me.lblPurchased.Size = New System.Drawing.Size(32, 16)
        Me.lblPurchased.TabIndex = 25
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Beige
        Me.Label23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(311, 152)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 16)
        Me.Label23.TabIndex = 24
        Me.Label23.Text = "Remaining:"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Beige
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(231, 152)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 16)
        Me.Label22.TabIndex = 23
        Me.Label22.Text = "Used:"
        '
        'Label99
        '
        Me.Label99.BackColor = System.Drawing.Color.Beige
        Me.Label99.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.Location = New System.Drawing.Point(111, 152)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(80, 16)
        Me.Label99.TabIndex = 22
        Me.Label99.Text = "Purchased:"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Beige
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(15, 152)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(88, 16)
        Me.Label21.TabIndex = 21
        Me.Label21.Text = "License Info:"
        '
        'lblCustomerName
        '
        Me.lblCustomerName.BackColor = System.Drawing.Color.Beige
        Me.lblCustomerName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCustomerName.Location = New System.Drawing.Point(102, 120)
        Me.lblCustomerName.Name = "lblCustomerName"
        Me.lblCustomerName.Size = New System.Drawing.Size(297, 24)
        Me.lblCustomerName.TabIndex = 20
        '
        'Page3_ProgName
        '
        Me.Page3_ProgName.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Page3_ProgName.Location = New System.Drawing.Point(74, 36)
        Me.Page3_ProgName.Name = "Page3_ProgName"
        Me.Page3_ProgName.Size = New System.Drawing.Size(164, 23)
        Me.Page3_ProgName.TabIndex = 19
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(309, 36)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(127, 29)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "Copyright (C) Seltanor Techologies 2005"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.DarkKhaki
        Me.Label19.Location = New System.Drawing.Point(-2, 67)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(443, 1)
        Me.Label19.TabIndex = 17
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(74, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(167, 23)
        Me.Label20.TabIndex = 16
        Me.Label20.Text = "Product Activation"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(10, 7)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(56, 56)
        Me.PictureBox2.TabIndex = 15
        Me.PictureBox2.TabStop = False
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Beige
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label24.Location = New System.Drawing.Point(8, 112)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(424, 96)
        Me.Label24.TabIndex = 26
        '
        'txtSystemCode
        '
        Me.txtSystemCode.BackColor = System.Drawing.Color.DimGray
        Me.txtSystemCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSystemCode.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSystemCode.ForeColor = System.Drawing.Color.White
        Me.txtSystemCode.Location = New System.Drawing.Point(9, 104)
        Me.txtSystemCode.Name = "txtSystemCode"
        Me.txtSystemCode.ReadOnly = True
        Me.txtSystemCode.Size = New System.Drawing.Size(408, 25)
        Me.txtSystemCode.TabIndex = 25
        Me.txtSystemCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Khaki
        Me.Label15.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label15.Location = New System.Drawing.Point(40, 88)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(368, 17)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = " Click the Button below to activate using a phone."
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label15.Visible = False
        '
        'Section3
        '
        Me.Section3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Section3.Location = New System.Drawing.Point(105, 183)
        Me.Section3.MaxLength = 4
        Me.Section3.Name = "Section3"
        Me.Section3.Size = New System.Drawing.Size(42, 21)
        Me.Section3.TabIndex = 2
        '
        'Section4
        '
        Me.Section4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Section4.Location = New System.Drawing.Point(153, 183)
        Me.Section4.MaxLength = 4
        Me.Section4.Name = "Section4"
        Me.Section4.Size = New System.Drawing.Size(42, 21)
        Me.Section4.TabIndex = 3
        '
        'lblPCName
        '
        Me.lblPCName.BackColor = System.Drawing.Color.DimGray
        Me.lblPCName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPCName.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPCName.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblPCName.Location = New System.Drawing.Point(8, 128)
        Me.lblPCName.Name = "lblPCName"
        Me.lblPCName.Size = New System.Drawing.Size(409, 22)
        Me.lblPCName.TabIndex = 26
        Me.lblPCName.Text = "Computer Name:"
        Me.lblPCName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Section1
        '
        Me.Section1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Section1.Location = New System.Drawing.Point(9, 183)
        Me.Section1.MaxLength = 4
        Me.Section1.Name = "Section1"
        Me.Section1.Size = New System.Drawing.Size(42, 21)
        Me.Section1.TabIndex = 0
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.Location = New System.Drawing.Point(112, 128)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(215, 35)
        Me.Button4.TabIndex = 19
        Me.Button4.Text = "Activate by Phone"
        Me.Button4.UseVisualStyleBackColor = False
        Me.Button4.Visible = False
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(128, 224)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(184, 18)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Enter Your Purchase Code:"
        Me.Label10.Visible = False
        '
        'Page2_ProgName
        '
        Me.Page2_ProgName.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Page2_ProgName.Location = New System.Drawing.Point(73, 35)
        Me.Page2_ProgName.Name = "Page2_ProgName"
        Me.Page2_ProgName.Size = New System.Drawing.Size(164, 23)
        Me.Page2_ProgName.TabIndex = 14
        '
        'txtPurchaseCode
        '
        Me.txtPurchaseCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPurchaseCode.Location = New System.Drawing.Point(128, 245)
        Me.txtPurchaseCode.Name = "txtPurchaseCode"
        Me.txtPurchaseCode.Size = New System.Drawing.Size(184, 21)
        Me.txtPurchaseCode.TabIndex = 16
        Me.txtPurchaseCode.Visible = False
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(308, 37)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(127, 29)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Copyright (C) Seltanor Techologies 2005"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.DarkKhaki
        Me.Label12.Location = New System.Drawing.Point(-3, 67)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(443, 1)
        Me.Label12.TabIndex = 12
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(73, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(167, 23)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Product Activation"
        '
        'Page4
        '
        Me.Page4.BackColor = System.Drawing.Color.Khaki
        Me.Page4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Page4.Controls.Add(Me.Label35)
        Me.Page4.Controls.Add(Me.Label17)
        Me.Page4.Controls.Add(Me.Page4_ProgName)
        Me.Page4.Controls.Add(Me.Label32)
        Me.Page4.Controls.Add(Me.Label33)
        Me.Page4.Controls.Add(Me.Label34)
        Me.Page4.Controls.Add(Me.PictureBox4)
        Me.Page4.Location = New System.Drawing.Point(446, 309)
        Me.Page4.Name = "Page4"
        Me.Page4.Size = New System.Drawing.Size(441, 299)
        Me.Page4.TabIndex = 20
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(7, 168)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(424, 23)
        Me.Label35.TabIndex = 26
        Me.Label35.Text = "Thank You For Activating"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label35.Visible = False
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(8, 138)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(424, 23)
        Me.Label17.TabIndex = 25
        Me.Label17.Text = "Product Activation Completed Successfully!"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label17.Visible = False
        '
        'Page4_ProgName
        '
        Me.Page4_ProgName.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Page4_ProgName.Location = New System.Drawing.Point(73, 40)
        Me.Page4_ProgName.Name = "Page4_ProgName"
        Me.Page4_ProgName.Size = New System.Drawing.Size(164, 23)
        Me.Page4_ProgName.TabIndex = 24
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(309, 37)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(127, 29)
        Me.Label32.TabIndex = 23
        Me.Label32.Text = "Copyright (C) Seltanor Techologies 2005"
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.DarkKhaki
        Me.Label33.Location = New System.Drawing.Point(-2, 67)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(443, 1)
        Me.Label33.TabIndex = 22
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(73, 9)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(167, 23)
        Me.Label34.TabIndex = 21
        Me.Label34.Text = "Product Activation"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(9, 8)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(56, 56)
        Me.PictureBox4.TabIndex = 20
        Me.PictureBox4.TabStop = False
        '
        'Section2
        '
        Me.Section2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Section2.Location = New System.Drawing.Point(57, 183)
        Me.Section2.MaxLength = 4
        Me.Section2.Name = "Section2"
        Me.Section2.Size = New System.Drawing.Size(42, 21)
        Me.Section2.TabIndex = 1
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(9, 166)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(161, 13)
        Me.Label38.TabIndex = 32
        Me.Label38.Text = "Enter Activation Code Here:"
        '
        'PurchaseCodeByPhone
        '
        Me.PurchaseCodeByPhone.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PurchaseCodeByPhone.Location = New System.Drawing.Point(311, 8)
        Me.PurchaseCodeByPhone.Name = "PurchaseCodeByPhone"
        Me.PurchaseCodeByPhone.Size = New System.Drawing.Size(104, 21)
        Me.PurchaseCodeByPhone.TabIndex = 33
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(167, 11)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(138, 13)
        Me.Label39.TabIndex = 34
        Me.Label39.Text = "Enter your purchase code:"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(14, 307)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(147, 37)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Click the Next Button to get started..."
        Me.Label9.Visible = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.Location = New System.Drawing.Point(347, 307)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(86, 35)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "Next"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(257, 307)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(86, 35)
        Me.Button2.TabIndex = 15
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Page2
        '
        Me.Page2.BackColor = System.Drawing.Color.Khaki
        Me.Page2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Page2.Controls.Add(Me.Label14)
        Me.Page2.Controls.Add(Me.Label16)
        Me.Page2.Controls.Add(Me.Label15)
        Me.Page2.Controls.Add(Me.Button4)
        Me.Page2.Controls.Add(Me.txtPurchaseCode)
        Me.Page2.Controls.Add(Me.Label10)
        Me.Page2.Controls.Add(Me.Page2_ProgName)
        Me.Page2.Controls.Add(Me.Label11)
        Me.Page2.Controls.Add(Me.Label12)
        Me.Page2.Controls.Add(Me.Label13)
        Me.Page2.Controls.Add(Me.PictureBox3)
        Me.Page2.Controls.Add(Me.subPage2)
        Me.Page2.Location = New System.Drawing.Point(0, 0)
        Me.Page2.Name = "Page2"
        Me.Page2.Size = New System.Drawing.Size(441, 299)
        Me.Page2.TabIndex = 17
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(9, 7)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(56, 56)
        Me.PictureBox3.TabIndex = 10
        Me.PictureBox3.TabStop = False
        '
        'subPage2
        '
        Me.subPage2.BackColor = System.Drawing.Color.Gainsboro
        Me.subPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.subPage2.Controls.Add(Me.LinkPaste2)
        Me.subPage2.Controls.Add(Me.Label39)
        Me.subPage2.Controls.Add(Me.PurchaseCodeByPhone)
        Me.subPage2.Controls.Add(Me.Label38)
        Me.subPage2.Controls.Add(Me.Section2)
        Me.subPage2.Controls.Add(Me.Section3)
        Me.subPage2.Controls.Add(Me.Section4)
        Me.subPage2.Controls.Add(Me.Section1)
        Me.subPage2.Controls.Add(Me.lblPCName)
        Me.subPage2.Controls.Add(Me.Button5)
        Me.subPage2.Controls.Add(Me.Label37)
        Me.subPage2.Controls.Add(Me.Label36)
        Me.subPage2.Controls.Add(Me.Label7)
        Me.subPage2.Controls.Add(Me.txtSystemCode)
        Me.subPage2.Location = New System.Drawing.Point(8, 72)
        Me.subPage2.Name = "subPage2"
        Me.subPage2.Size = New System.Drawing.Size(424, 216)
        Me.subPage2.TabIndex = 22
        Me.subPage2.Visible = False
        '
        'LinkPaste2
        '
        Me.LinkPaste2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkPaste2.Location = New System.Drawing.Point(161, 166)
        Me.LinkPaste2.Name = "LinkPaste2"
        Me.LinkPaste2.Size = New System.Drawing.Size(33, 16)
        Me.LinkPaste2.TabIndex = 35
        Me.LinkPaste2.TabStop = True
        Me.LinkPaste2.Text = "Paste"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(889, 649)
        Me.Controls.Add(Me.Page1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Page3)
        Me.Controls.Add(Me.Page4)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Page2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activation Wizard"
        Me.Page1.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.pnl2.ResumeLayout(False)
        Me.pnl2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page3.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page2.ResumeLayout(False)
        Me.Page2.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.subPage2.ResumeLayout(False)
        Me.subPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
