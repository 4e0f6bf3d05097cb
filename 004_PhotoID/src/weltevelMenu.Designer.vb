<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class weltevelMenu
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.flpMenu = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkMain = New System.Windows.Forms.CheckBox()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnSaveAs = New System.Windows.Forms.Button()
        Me.btnTextElement = New System.Windows.Forms.Button()
        Me.btnShapeElement = New System.Windows.Forms.Button()
        Me.btnBarcodeElement = New System.Windows.Forms.Button()
        Me.btnImageElement = New System.Windows.Forms.Button()
        Me.btnCameraElement = New System.Windows.Forms.Button()
        Me.btnRichText = New System.Windows.Forms.Button()
        Me.btnSigElement = New System.Windows.Forms.Button()
        Me.btnMAG = New System.Windows.Forms.Button()
        Me.btn2Front = New System.Windows.Forms.Button()
        Me.btn2Back = New System.Windows.Forms.Button()
        Me.btnRotateR = New System.Windows.Forms.Button()
        Me.btnDeleteElement = New System.Windows.Forms.Button()
        Me.btnCondition = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnBatch = New System.Windows.Forms.Button()
        Me.btnFilter = New System.Windows.Forms.Button()
        Me.btnScript = New System.Windows.Forms.Button()
        Me.flpMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'flpMenu
        '
        Me.flpMenu.BackColor = System.Drawing.Color.Transparent
        Me.flpMenu.Controls.Add(Me.chkMain)
        Me.flpMenu.Controls.Add(Me.btnNew)
        Me.flpMenu.Controls.Add(Me.btnOpen)
        Me.flpMenu.Controls.Add(Me.btnSave)
        Me.flpMenu.Controls.Add(Me.btnSaveAs)
        Me.flpMenu.Controls.Add(Me.btnTextElement)
        Me.flpMenu.Controls.Add(Me.btnShapeElement)
        Me.flpMenu.Controls.Add(Me.btnBarcodeElement)
        Me.flpMenu.Controls.Add(Me.btnImageElement)
        Me.flpMenu.Controls.Add(Me.btnCameraElement)
        Me.flpMenu.Controls.Add(Me.btnRichText)
        Me.flpMenu.Controls.Add(Me.btnSigElement)
        Me.flpMenu.Controls.Add(Me.btnMAG)
        Me.flpMenu.Controls.Add(Me.btn2Front)
        Me.flpMenu.Controls.Add(Me.btn2Back)
        Me.flpMenu.Controls.Add(Me.btnRotateR)
        Me.flpMenu.Controls.Add(Me.btnDeleteElement)
        Me.flpMenu.Controls.Add(Me.btnCondition)
        Me.flpMenu.Controls.Add(Me.btnPrint)
        Me.flpMenu.Controls.Add(Me.btnBatch)
        Me.flpMenu.Controls.Add(Me.btnFilter)
        Me.flpMenu.Controls.Add(Me.btnScript)
        Me.flpMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpMenu.Location = New System.Drawing.Point(0, 0)
        Me.flpMenu.Name = "flpMenu"
        Me.flpMenu.Size = New System.Drawing.Size(874, 52)
        Me.flpMenu.TabIndex = 0
        '
        'chkMain
        '
        Me.chkMain.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkMain.AutoSize = True
        Me.chkMain.Margin = New System.Windows.Forms.Padding(1)
        Me.chkMain.Name = "chkMain"
        Me.chkMain.Size = New System.Drawing.Size(60, 24)
        Me.chkMain.TabIndex = 0
        Me.chkMain.Text = "Issue"
        '
        'btnNew
        '
        Me.btnNew.AutoSize = True
        Me.btnNew.Margin = New System.Windows.Forms.Padding(1)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(60, 24)
        Me.btnNew.TabIndex = 1
        Me.btnNew.Text = "New"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.AutoSize = True
        Me.btnOpen.Margin = New System.Windows.Forms.Padding(1)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(60, 24)
        Me.btnOpen.TabIndex = 2
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.AutoSize = True
        Me.btnSave.Margin = New System.Windows.Forms.Padding(1)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(60, 24)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnSaveAs
        '
        Me.btnSaveAs.AutoSize = True
        Me.btnSaveAs.Margin = New System.Windows.Forms.Padding(1)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Size = New System.Drawing.Size(60, 24)
        Me.btnSaveAs.TabIndex = 4
        Me.btnSaveAs.Text = "Save As"
        Me.btnSaveAs.UseVisualStyleBackColor = True
        '
        'btnTextElement
        '
        Me.btnTextElement.AutoSize = True
        Me.btnTextElement.Enabled = False
        Me.btnTextElement.Margin = New System.Windows.Forms.Padding(1)
        Me.btnTextElement.Name = "btnTextElement"
        Me.btnTextElement.Size = New System.Drawing.Size(60, 24)
        Me.btnTextElement.TabIndex = 5
        Me.btnTextElement.Text = "Text"
        Me.btnTextElement.UseVisualStyleBackColor = True
        '
        'btnShapeElement
        '
        Me.btnShapeElement.AutoSize = True
        Me.btnShapeElement.Enabled = False
        Me.btnShapeElement.Margin = New System.Windows.Forms.Padding(1)
        Me.btnShapeElement.Name = "btnShapeElement"
        Me.btnShapeElement.Size = New System.Drawing.Size(60, 24)
        Me.btnShapeElement.TabIndex = 6
        Me.btnShapeElement.Text = "Shape"
        Me.btnShapeElement.UseVisualStyleBackColor = True
        '
        'btnBarcodeElement
        '
        Me.btnBarcodeElement.AutoSize = True
        Me.btnBarcodeElement.Enabled = False
        Me.btnBarcodeElement.Margin = New System.Windows.Forms.Padding(1)
        Me.btnBarcodeElement.Name = "btnBarcodeElement"
        Me.btnBarcodeElement.Size = New System.Drawing.Size(60, 24)
        Me.btnBarcodeElement.TabIndex = 7
        Me.btnBarcodeElement.Text = "Barcode"
        Me.btnBarcodeElement.UseVisualStyleBackColor = True
        '
        'btnImageElement
        '
        Me.btnImageElement.AutoSize = True
        Me.btnImageElement.Enabled = False
        Me.btnImageElement.Margin = New System.Windows.Forms.Padding(1)
        Me.btnImageElement.Name = "btnImageElement"
        Me.btnImageElement.Size = New System.Drawing.Size(60, 24)
        Me.btnImageElement.TabIndex = 8
        Me.btnImageElement.Text = "Image"
        Me.btnImageElement.UseVisualStyleBackColor = True
        '
        'btnCameraElement
        '
        Me.btnCameraElement.AutoSize = True
        Me.btnCameraElement.Enabled = False
        Me.btnCameraElement.Margin = New System.Windows.Forms.Padding(1)
        Me.btnCameraElement.Name = "btnCameraElement"
        Me.btnCameraElement.Size = New System.Drawing.Size(60, 24)
        Me.btnCameraElement.TabIndex = 9
        Me.btnCameraElement.Text = "Camera"
        Me.btnCameraElement.UseVisualStyleBackColor = True
        '
        'btnRichText
        '
        Me.btnRichText.AutoSize = True
        Me.btnRichText.Enabled = False
        Me.btnRichText.Margin = New System.Windows.Forms.Padding(1)
        Me.btnRichText.Name = "btnRichText"
        Me.btnRichText.Size = New System.Drawing.Size(60, 24)
        Me.btnRichText.TabIndex = 10
        Me.btnRichText.Text = "RichText"
        Me.btnRichText.UseVisualStyleBackColor = True
        '
        'btnSigElement
        '
        Me.btnSigElement.AutoSize = True
        Me.btnSigElement.Enabled = False
        Me.btnSigElement.Margin = New System.Windows.Forms.Padding(1)
        Me.btnSigElement.Name = "btnSigElement"
        Me.btnSigElement.Size = New System.Drawing.Size(60, 24)
        Me.btnSigElement.TabIndex = 11
        Me.btnSigElement.Text = "Signature"
        Me.btnSigElement.UseVisualStyleBackColor = True
        '
        'btnMAG
        '
        Me.btnMAG.AutoSize = True
        Me.btnMAG.Enabled = False
        Me.btnMAG.Margin = New System.Windows.Forms.Padding(1)
        Me.btnMAG.Name = "btnMAG"
        Me.btnMAG.Size = New System.Drawing.Size(60, 24)
        Me.btnMAG.TabIndex = 12
        Me.btnMAG.Text = "Magnetic"
        Me.btnMAG.UseVisualStyleBackColor = True
        '
        'btn2Front
        '
        Me.btn2Front.AutoSize = True
        Me.btn2Front.Enabled = False
        Me.btn2Front.Margin = New System.Windows.Forms.Padding(1)
        Me.btn2Front.Name = "btn2Front"
        Me.btn2Front.Size = New System.Drawing.Size(60, 24)
        Me.btn2Front.TabIndex = 13
        Me.btn2Front.Text = "To Front"
        Me.btn2Front.UseVisualStyleBackColor = True
        '
        'btn2Back
        '
        Me.btn2Back.AutoSize = True
        Me.btn2Back.Enabled = False
        Me.btn2Back.Margin = New System.Windows.Forms.Padding(1)
        Me.btn2Back.Name = "btn2Back"
        Me.btn2Back.Size = New System.Drawing.Size(60, 24)
        Me.btn2Back.TabIndex = 14
        Me.btn2Back.Text = "To Back"
        Me.btn2Back.UseVisualStyleBackColor = True
        '
        'btnRotateR
        '
        Me.btnRotateR.AutoSize = True
        Me.btnRotateR.Enabled = False
        Me.btnRotateR.Margin = New System.Windows.Forms.Padding(1)
        Me.btnRotateR.Name = "btnRotateR"
        Me.btnRotateR.Size = New System.Drawing.Size(60, 24)
        Me.btnRotateR.TabIndex = 15
        Me.btnRotateR.Text = "Rotate"
        Me.btnRotateR.UseVisualStyleBackColor = True
        '
        'btnDeleteElement
        '
        Me.btnDeleteElement.AutoSize = True
        Me.btnDeleteElement.Enabled = False
        Me.btnDeleteElement.Margin = New System.Windows.Forms.Padding(1)
        Me.btnDeleteElement.Name = "btnDeleteElement"
        Me.btnDeleteElement.Size = New System.Drawing.Size(60, 24)
        Me.btnDeleteElement.TabIndex = 16
        Me.btnDeleteElement.Text = "Delete"
        Me.btnDeleteElement.UseVisualStyleBackColor = True
        '
        'btnCondition
        '
        Me.btnCondition.AutoSize = True
        Me.btnCondition.Enabled = False
        Me.btnCondition.Margin = New System.Windows.Forms.Padding(1)
        Me.btnCondition.Name = "btnCondition"
        Me.btnCondition.Size = New System.Drawing.Size(60, 24)
        Me.btnCondition.TabIndex = 17
        Me.btnCondition.Text = "Condition"
        Me.btnCondition.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.AutoSize = True
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(1)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(60, 24)
        Me.btnPrint.TabIndex = 18
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnBatch
        '
        Me.btnBatch.AutoSize = True
        Me.btnBatch.Enabled = False
        Me.btnBatch.Margin = New System.Windows.Forms.Padding(1)
        Me.btnBatch.Name = "btnBatch"
        Me.btnBatch.Size = New System.Drawing.Size(60, 24)
        Me.btnBatch.TabIndex = 19
        Me.btnBatch.Text = "Batch"
        Me.btnBatch.UseVisualStyleBackColor = True
        '
        'btnFilter
        '
        Me.btnFilter.AutoSize = True
        Me.btnFilter.Margin = New System.Windows.Forms.Padding(1)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(60, 24)
        Me.btnFilter.TabIndex = 20
        Me.btnFilter.Text = "Filter"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'btnScript
        '
        Me.btnScript.AutoSize = True
        Me.btnScript.Margin = New System.Windows.Forms.Padding(1)
        Me.btnScript.Name = "btnScript"
        Me.btnScript.Size = New System.Drawing.Size(60, 24)
        Me.btnScript.TabIndex = 21
        Me.btnScript.Text = "Script"
        Me.btnScript.UseVisualStyleBackColor = True
        '
        'weltevelMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.flpMenu)
        Me.Name = "weltevelMenu"
        Me.Size = New System.Drawing.Size(874, 52)
        Me.flpMenu.ResumeLayout(False)
        Me.flpMenu.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flpMenu As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents chkMain As System.Windows.Forms.CheckBox
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnSaveAs As System.Windows.Forms.Button
    Friend WithEvents btnTextElement As System.Windows.Forms.Button
    Friend WithEvents btnShapeElement As System.Windows.Forms.Button
    Friend WithEvents btnBarcodeElement As System.Windows.Forms.Button
    Friend WithEvents btnImageElement As System.Windows.Forms.Button
    Friend WithEvents btnCameraElement As System.Windows.Forms.Button
    Friend WithEvents btnRichText As System.Windows.Forms.Button
    Friend WithEvents btnSigElement As System.Windows.Forms.Button
    Friend WithEvents btnMAG As System.Windows.Forms.Button
    Friend WithEvents btn2Front As System.Windows.Forms.Button
    Friend WithEvents btn2Back As System.Windows.Forms.Button
    Friend WithEvents btnRotateR As System.Windows.Forms.Button
    Friend WithEvents btnDeleteElement As System.Windows.Forms.Button
    Friend WithEvents btnCondition As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnBatch As System.Windows.Forms.Button
    Friend WithEvents btnFilter As System.Windows.Forms.Button
    Friend WithEvents btnScript As System.Windows.Forms.Button
End Class
