<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAsset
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
        Me.components = New System.ComponentModel.Container
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.chkPersistDate = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.DateAcquisition = New System.Windows.Forms.DateTimePicker
        Me.txtDescr = New System.Windows.Forms.TextBox
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.cboCategory = New System.Windows.Forms.ComboBox
        Me.cboSource = New System.Windows.Forms.ComboBox
        Me.cboState = New System.Windows.Forms.ComboBox
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.grdAssets = New System.Windows.Forms.DataGridView
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExportToExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEmpty = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCreateAssets = New System.Windows.Forms.ToolStripMenuItem
        Me.lblTempSumary = New System.Windows.Forms.Label
        Me.pnlControl = New System.Windows.Forms.Panel
        Me.btnAddToTemp = New System.Windows.Forms.Button
        Me.SaveFL = New System.Windows.Forms.SaveFileDialog
        Me.BGW = New System.ComponentModel.BackgroundWorker
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.grdAssets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.pnlControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.chkPersistDate)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.DateAcquisition)
        Me.pnlTop.Controls.Add(Me.txtDescr)
        Me.pnlTop.Controls.Add(Me.txtComments)
        Me.pnlTop.Controls.Add(Me.cboCategory)
        Me.pnlTop.Controls.Add(Me.cboSource)
        Me.pnlTop.Controls.Add(Me.cboState)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(834, 143)
        Me.pnlTop.TabIndex = 14
        '
        'chkPersistDate
        '
        Me.chkPersistDate.AutoSize = True
        Me.chkPersistDate.Location = New System.Drawing.Point(320, 10)
        Me.chkPersistDate.Name = "chkPersistDate"
        Me.chkPersistDate.Size = New System.Drawing.Size(77, 17)
        Me.chkPersistDate.TabIndex = 1
        Me.chkPersistDate.Text = "Δέσμευση"
        Me.chkPersistDate.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Ημερ. κτήσης:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Παρατηρήσεις:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Περιγραφή:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(420, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Σκοπός:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(401, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Προέλευση:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Κατάσταση:"
        '
        'DateAcquisition
        '
        Me.DateAcquisition.Location = New System.Drawing.Point(94, 8)
        Me.DateAcquisition.Name = "DateAcquisition"
        Me.DateAcquisition.Size = New System.Drawing.Size(222, 20)
        Me.DateAcquisition.TabIndex = 0
        '
        'txtDescr
        '
        Me.txtDescr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescr.Location = New System.Drawing.Point(94, 53)
        Me.txtDescr.MaxLength = 400
        Me.txtDescr.Multiline = True
        Me.txtDescr.Name = "txtDescr"
        Me.txtDescr.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDescr.Size = New System.Drawing.Size(730, 60)
        Me.txtDescr.TabIndex = 5
        '
        'txtComments
        '
        Me.txtComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComments.Location = New System.Drawing.Point(94, 116)
        Me.txtComments.MaxLength = 100
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(730, 20)
        Me.txtComments.TabIndex = 6
        '
        'cboCategory
        '
        Me.cboCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCategory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboCategory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCategory.FormattingEnabled = True
        Me.cboCategory.Location = New System.Drawing.Point(470, 30)
        Me.cboCategory.MaxLength = 50
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(354, 21)
        Me.cboCategory.TabIndex = 4
        '
        'cboSource
        '
        Me.cboSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSource.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboSource.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSource.FormattingEnabled = True
        Me.cboSource.Location = New System.Drawing.Point(470, 8)
        Me.cboSource.MaxLength = 50
        Me.cboSource.Name = "cboSource"
        Me.cboSource.Size = New System.Drawing.Size(354, 21)
        Me.cboSource.TabIndex = 2
        '
        'cboState
        '
        Me.cboState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboState.FormattingEnabled = True
        Me.cboState.Location = New System.Drawing.Point(94, 30)
        Me.cboState.MaxLength = 50
        Me.cboState.Name = "cboState"
        Me.cboState.Size = New System.Drawing.Size(303, 21)
        Me.cboState.TabIndex = 3
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.grdAssets)
        Me.pnlBottom.Controls.Add(Me.lblTempSumary)
        Me.pnlBottom.Controls.Add(Me.pnlControl)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Location = New System.Drawing.Point(0, 143)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(834, 441)
        Me.pnlBottom.TabIndex = 35
        '
        'grdAssets
        '
        Me.grdAssets.AllowUserToAddRows = False
        Me.grdAssets.AllowUserToDeleteRows = False
        Me.grdAssets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAssets.ContextMenuStrip = Me.MNU
        Me.grdAssets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAssets.Location = New System.Drawing.Point(0, 51)
        Me.grdAssets.MultiSelect = False
        Me.grdAssets.Name = "grdAssets"
        Me.grdAssets.Size = New System.Drawing.Size(834, 390)
        Me.grdAssets.TabIndex = 6
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDelete, Me.ToolStripSeparator3, Me.mnuExportToExcel, Me.ToolStripSeparator1, Me.mnuSave, Me.mnuEmpty, Me.ToolStripSeparator2, Me.mnuCreateAssets})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(204, 132)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(203, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(200, 6)
        '
        'mnuExportToExcel
        '
        Me.mnuExportToExcel.Name = "mnuExportToExcel"
        Me.mnuExportToExcel.Size = New System.Drawing.Size(203, 22)
        Me.mnuExportToExcel.Text = "Εξαγωγή σε Excel"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(200, 6)
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(203, 22)
        Me.mnuSave.Text = "Αποθήκευση προχείρου"
        '
        'mnuEmpty
        '
        Me.mnuEmpty.Name = "mnuEmpty"
        Me.mnuEmpty.Size = New System.Drawing.Size(203, 22)
        Me.mnuEmpty.Text = "Άδειασμα προχείρου"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(200, 6)
        '
        'mnuCreateAssets
        '
        Me.mnuCreateAssets.Name = "mnuCreateAssets"
        Me.mnuCreateAssets.Size = New System.Drawing.Size(203, 22)
        Me.mnuCreateAssets.Text = "Επισημοποίηση όλων"
        '
        'lblTempSumary
        '
        Me.lblTempSumary.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTempSumary.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTempSumary.Location = New System.Drawing.Point(0, 28)
        Me.lblTempSumary.Name = "lblTempSumary"
        Me.lblTempSumary.Size = New System.Drawing.Size(834, 23)
        Me.lblTempSumary.TabIndex = 9
        Me.lblTempSumary.Text = "...."
        Me.lblTempSumary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlControl
        '
        Me.pnlControl.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlControl.Controls.Add(Me.btnAddToTemp)
        Me.pnlControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlControl.Location = New System.Drawing.Point(0, 0)
        Me.pnlControl.Name = "pnlControl"
        Me.pnlControl.Size = New System.Drawing.Size(834, 28)
        Me.pnlControl.TabIndex = 8
        '
        'btnAddToTemp
        '
        Me.btnAddToTemp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAddToTemp.Location = New System.Drawing.Point(0, 0)
        Me.btnAddToTemp.Name = "btnAddToTemp"
        Me.btnAddToTemp.Size = New System.Drawing.Size(834, 28)
        Me.btnAddToTemp.TabIndex = 0
        Me.btnAddToTemp.Text = "Προσθήκη στο πρόχειρο"
        Me.btnAddToTemp.UseVisualStyleBackColor = True
        '
        'BGW
        '
        '
        'frmAsset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 584)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.KeyPreview = True
        Me.Name = "frmAsset"
        Me.Text = "frmAsset"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.grdAssets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.pnlControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateAcquisition As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDescr As System.Windows.Forms.TextBox
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents cboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents cboSource As System.Windows.Forms.ComboBox
    Friend WithEvents cboState As System.Windows.Forms.ComboBox
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents grdAssets As System.Windows.Forms.DataGridView
    Friend WithEvents lblTempSumary As System.Windows.Forms.Label
    Friend WithEvents pnlControl As System.Windows.Forms.Panel
    Friend WithEvents btnAddToTemp As System.Windows.Forms.Button
    Friend WithEvents chkPersistDate As System.Windows.Forms.CheckBox
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExportToExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEmpty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCreateAssets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFL As System.Windows.Forms.SaveFileDialog
    Friend WithEvents BGW As System.ComponentModel.BackgroundWorker
End Class
