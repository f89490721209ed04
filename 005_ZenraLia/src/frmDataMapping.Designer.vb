<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataMapping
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
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.grdData = New System.Windows.Forms.DataGridView
        Me.lblInfo = New System.Windows.Forms.Label
        Me.chkFirstColIsHeaders = New System.Windows.Forms.CheckBox
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.pnlMappings = New System.Windows.Forms.Panel
        Me.lstMappings = New System.Windows.Forms.ListView
        Me.pnlMapCombo = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboFields = New System.Windows.Forms.ComboBox
        Me.pnlControls = New System.Windows.Forms.Panel
        Me.btnSaveSchema = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnImport = New System.Windows.Forms.Button
        Me.btnMap = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.pnlMappings.SuspendLayout()
        Me.pnlMapCombo.SuspendLayout()
        Me.pnlControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTop.Controls.Add(Me.grdData)
        Me.pnlTop.Controls.Add(Me.lblInfo)
        Me.pnlTop.Controls.Add(Me.chkFirstColIsHeaders)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(814, 290)
        Me.pnlTop.TabIndex = 14
        '
        'grdData
        '
        Me.grdData.BackgroundColor = System.Drawing.Color.White
        Me.grdData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdData.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdData.Location = New System.Drawing.Point(0, 56)
        Me.grdData.Name = "grdData"
        Me.grdData.Size = New System.Drawing.Size(814, 210)
        Me.grdData.TabIndex = 11
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(814, 56)
        Me.lblInfo.TabIndex = 9
        Me.lblInfo.Text = "..."
        '
        'chkFirstColIsHeaders
        '
        Me.chkFirstColIsHeaders.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkFirstColIsHeaders.AutoSize = True
        Me.chkFirstColIsHeaders.Location = New System.Drawing.Point(8, 270)
        Me.chkFirstColIsHeaders.Name = "chkFirstColIsHeaders"
        Me.chkFirstColIsHeaders.Size = New System.Drawing.Size(183, 17)
        Me.chkFirstColIsHeaders.TabIndex = 10
        Me.chkFirstColIsHeaders.Text = "Η πρώτη σειρά είναι κεφαλίδες"
        Me.chkFirstColIsHeaders.UseVisualStyleBackColor = True
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.pnlMappings)
        Me.pnlMain.Controls.Add(Me.pnlControls)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 290)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(814, 354)
        Me.pnlMain.TabIndex = 15
        '
        'pnlMappings
        '
        Me.pnlMappings.Controls.Add(Me.lstMappings)
        Me.pnlMappings.Controls.Add(Me.pnlMapCombo)
        Me.pnlMappings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMappings.Location = New System.Drawing.Point(0, 0)
        Me.pnlMappings.Name = "pnlMappings"
        Me.pnlMappings.Size = New System.Drawing.Size(646, 354)
        Me.pnlMappings.TabIndex = 21
        '
        'lstMappings
        '
        Me.lstMappings.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstMappings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMappings.Location = New System.Drawing.Point(0, 57)
        Me.lstMappings.Name = "lstMappings"
        Me.lstMappings.Size = New System.Drawing.Size(646, 297)
        Me.lstMappings.TabIndex = 15
        Me.lstMappings.UseCompatibleStateImageBehavior = False
        '
        'pnlMapCombo
        '
        Me.pnlMapCombo.Controls.Add(Me.Label2)
        Me.pnlMapCombo.Controls.Add(Me.Label1)
        Me.pnlMapCombo.Controls.Add(Me.cboFields)
        Me.pnlMapCombo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMapCombo.Location = New System.Drawing.Point(0, 0)
        Me.pnlMapCombo.Name = "pnlMapCombo"
        Me.pnlMapCombo.Size = New System.Drawing.Size(646, 57)
        Me.pnlMapCombo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Πεδίο αντιστοίχησης:"
        '
        'cboFields
        '
        Me.cboFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFields.FormattingEnabled = True
        Me.cboFields.Location = New System.Drawing.Point(129, 6)
        Me.cboFields.Name = "cboFields"
        Me.cboFields.Size = New System.Drawing.Size(511, 21)
        Me.cboFields.TabIndex = 17
        '
        'pnlControls
        '
        Me.pnlControls.Controls.Add(Me.btnSaveSchema)
        Me.pnlControls.Controls.Add(Me.btnRemove)
        Me.pnlControls.Controls.Add(Me.btnImport)
        Me.pnlControls.Controls.Add(Me.btnMap)
        Me.pnlControls.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlControls.Location = New System.Drawing.Point(646, 0)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(168, 354)
        Me.pnlControls.TabIndex = 22
        '
        'btnSaveSchema
        '
        Me.btnSaveSchema.Location = New System.Drawing.Point(7, 141)
        Me.btnSaveSchema.Name = "btnSaveSchema"
        Me.btnSaveSchema.Size = New System.Drawing.Size(150, 53)
        Me.btnSaveSchema.TabIndex = 24
        Me.btnSaveSchema.Text = "Αποθήκευση σχήματος"
        Me.btnSaveSchema.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(7, 62)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(150, 53)
        Me.btnRemove.TabIndex = 23
        Me.btnRemove.Text = "Κατάργηση"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(7, 199)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(150, 53)
        Me.btnImport.TabIndex = 22
        Me.btnImport.Text = "Εισαγωγή δεδομένων"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnMap
        '
        Me.btnMap.Location = New System.Drawing.Point(7, 4)
        Me.btnMap.Name = "btnMap"
        Me.btnMap.Size = New System.Drawing.Size(150, 53)
        Me.btnMap.TabIndex = 21
        Me.btnMap.Text = "Αντιστοίχηση"
        Me.btnMap.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label2.Location = New System.Drawing.Point(0, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(646, 23)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Σχήμα αντιστοίχησης πεδίων"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmDataMapping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(814, 644)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmDataMapping"
        Me.Text = "frmDataMapping"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMappings.ResumeLayout(False)
        Me.pnlMapCombo.ResumeLayout(False)
        Me.pnlMapCombo.PerformLayout()
        Me.pnlControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents grdData As System.Windows.Forms.DataGridView
    Friend WithEvents chkFirstColIsHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents pnlMappings As System.Windows.Forms.Panel
    Friend WithEvents pnlControls As System.Windows.Forms.Panel
    Friend WithEvents btnSaveSchema As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnMap As System.Windows.Forms.Button
    Friend WithEvents lstMappings As System.Windows.Forms.ListView
    Friend WithEvents pnlMapCombo As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboFields As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
