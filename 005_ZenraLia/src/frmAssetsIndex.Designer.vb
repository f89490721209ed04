<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssetsIndex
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
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.chkInComments = New System.Windows.Forms.CheckBox()
        Me.chkInDescr = New System.Windows.Forms.CheckBox()
        Me.txtKeyword = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DateTo = New System.Windows.Forms.DateTimePicker()
        Me.DateFrom = New System.Windows.Forms.DateTimePicker()
        Me.cboAssetCategories = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboAssetSources = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboAssetStates = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.lnkSearchForm = New System.Windows.Forms.LinkLabel()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.grdAssets = New System.Windows.Forms.DataGridView()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrintHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportToExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblHint = New System.Windows.Forms.Label()
        Me.SaveFL = New System.Windows.Forms.SaveFileDialog()
        Me.OPFL = New System.Windows.Forms.OpenFileDialog()
        Me.pnlTop.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.grdAssets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.chkInComments)
        Me.pnlTop.Controls.Add(Me.chkInDescr)
        Me.pnlTop.Controls.Add(Me.txtKeyword)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.DateTo)
        Me.pnlTop.Controls.Add(Me.DateFrom)
        Me.pnlTop.Controls.Add(Me.cboAssetCategories)
        Me.pnlTop.Controls.Add(Me.Label8)
        Me.pnlTop.Controls.Add(Me.cboAssetSources)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.cboAssetStates)
        Me.pnlTop.Controls.Add(Me.Label13)
        Me.pnlTop.Controls.Add(Me.pnlSearch)
        Me.pnlTop.Controls.Add(Me.btnClear)
        Me.pnlTop.Controls.Add(Me.btnSearch)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(874, 224)
        Me.pnlTop.TabIndex = 4
        '
        'chkInComments
        '
        Me.chkInComments.AutoSize = True
        Me.chkInComments.Location = New System.Drawing.Point(196, 55)
        Me.chkInComments.Name = "chkInComments"
        Me.chkInComments.Size = New System.Drawing.Size(123, 17)
        Me.chkInComments.TabIndex = 65
        Me.chkInComments.Text = "Στις παρατηρήσεις"
        Me.chkInComments.UseVisualStyleBackColor = True
        '
        'chkInDescr
        '
        Me.chkInDescr.AutoSize = True
        Me.chkInDescr.Location = New System.Drawing.Point(87, 55)
        Me.chkInDescr.Name = "chkInDescr"
        Me.chkInDescr.Size = New System.Drawing.Size(108, 17)
        Me.chkInDescr.TabIndex = 64
        Me.chkInDescr.Text = "Στην περιγραφή"
        Me.chkInDescr.UseVisualStyleBackColor = True
        '
        'txtKeyword
        '
        Me.txtKeyword.Location = New System.Drawing.Point(87, 31)
        Me.txtKeyword.MaxLength = 30
        Me.txtKeyword.Name = "txtKeyword"
        Me.txtKeyword.Size = New System.Drawing.Size(340, 20)
        Me.txtKeyword.TabIndex = 61
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Λέξη κλειδί"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(291, 164)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "έως"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(61, 164)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "Περίοδος κτήσης από"
        '
        'DateTo
        '
        Me.DateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTo.Location = New System.Drawing.Point(322, 160)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.ShowCheckBox = True
        Me.DateTo.Size = New System.Drawing.Size(105, 20)
        Me.DateTo.TabIndex = 57
        '
        'DateFrom
        '
        Me.DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateFrom.Location = New System.Drawing.Point(181, 160)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.ShowCheckBox = True
        Me.DateFrom.Size = New System.Drawing.Size(105, 20)
        Me.DateFrom.TabIndex = 56
        '
        'cboAssetCategories
        '
        Me.cboAssetCategories.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboAssetCategories.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAssetCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAssetCategories.FormattingEnabled = True
        Me.cboAssetCategories.Location = New System.Drawing.Point(87, 131)
        Me.cboAssetCategories.Name = "cboAssetCategories"
        Me.cboAssetCategories.Size = New System.Drawing.Size(340, 21)
        Me.cboAssetCategories.TabIndex = 54
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(40, 132)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "Σκοπός:"
        '
        'cboAssetSources
        '
        Me.cboAssetSources.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboAssetSources.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAssetSources.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAssetSources.FormattingEnabled = True
        Me.cboAssetSources.Location = New System.Drawing.Point(87, 104)
        Me.cboAssetSources.Name = "cboAssetSources"
        Me.cboAssetSources.Size = New System.Drawing.Size(340, 21)
        Me.cboAssetSources.TabIndex = 52
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "Προέλευση:"
        '
        'cboAssetStates
        '
        Me.cboAssetStates.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboAssetStates.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAssetStates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAssetStates.FormattingEnabled = True
        Me.cboAssetStates.Location = New System.Drawing.Point(87, 77)
        Me.cboAssetStates.Name = "cboAssetStates"
        Me.cboAssetStates.Size = New System.Drawing.Size(340, 21)
        Me.cboAssetStates.TabIndex = 50
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(17, 81)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 13)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "Κατάσταση:"
        '
        'pnlSearch
        '
        Me.pnlSearch.BackColor = System.Drawing.Color.LightYellow
        Me.pnlSearch.Controls.Add(Me.lnkSearchForm)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(874, 25)
        Me.pnlSearch.TabIndex = 45
        '
        'lnkSearchForm
        '
        Me.lnkSearchForm.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lnkSearchForm.AutoSize = True
        Me.lnkSearchForm.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkSearchForm.LinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lnkSearchForm.Location = New System.Drawing.Point(7, 6)
        Me.lnkSearchForm.Name = "lnkSearchForm"
        Me.lnkSearchForm.Size = New System.Drawing.Size(151, 13)
        Me.lnkSearchForm.TabIndex = 0
        Me.lnkSearchForm.TabStop = True
        Me.lnkSearchForm.Text = "Κριτήρα αναζήτησης παγίων"
        Me.lnkSearchForm.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(341, 190)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(86, 23)
        Me.btnClear.TabIndex = 22
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(239, 190)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(86, 23)
        Me.btnSearch.TabIndex = 21
        Me.btnSearch.Text = "Εύρεση"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(242, 6)
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(245, 22)
        Me.mnuPrint.Text = "Επισκόπηση"
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(245, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.grdAssets)
        Me.pnlMain.Controls.Add(Me.lblHint)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 224)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(874, 320)
        Me.pnlMain.TabIndex = 5
        '
        'grdAssets
        '
        Me.grdAssets.AllowUserToAddRows = False
        Me.grdAssets.AllowUserToDeleteRows = False
        Me.grdAssets.BackgroundColor = System.Drawing.Color.White
        Me.grdAssets.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdAssets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAssets.ContextMenuStrip = Me.MNU
        Me.grdAssets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAssets.Location = New System.Drawing.Point(0, 23)
        Me.grdAssets.MultiSelect = False
        Me.grdAssets.Name = "grdAssets"
        Me.grdAssets.Size = New System.Drawing.Size(874, 297)
        Me.grdAssets.TabIndex = 3
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuEdit, Me.ToolStripSeparator5, Me.mnuPrintHistory, Me.mnuPrint, Me.ToolStripSeparator1, Me.mnuDelete, Me.ToolStripSeparator2, Me.mnuImport, Me.mnuExportToExcel})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(246, 176)
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(245, 22)
        Me.mnuNew.Text = "Νέο..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(242, 6)
        '
        'mnuPrintHistory
        '
        Me.mnuPrintHistory.Name = "mnuPrintHistory"
        Me.mnuPrintHistory.Size = New System.Drawing.Size(245, 22)
        Me.mnuPrintHistory.Text = "Προβολή ιστορικού μεταβολών"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(245, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(242, 6)
        '
        'mnuImport
        '
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.Size = New System.Drawing.Size(245, 22)
        Me.mnuImport.Text = "Εισαγωγή"
        '
        'mnuExportToExcel
        '
        Me.mnuExportToExcel.Name = "mnuExportToExcel"
        Me.mnuExportToExcel.Size = New System.Drawing.Size(245, 22)
        Me.mnuExportToExcel.Text = "Εξαγωγή σε Excel"
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHint.Location = New System.Drawing.Point(0, 0)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(874, 23)
        Me.lblHint.TabIndex = 2
        Me.lblHint.Text = "Κατάλογος παγίων"
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAssetsIndex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(874, 544)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmAssetsIndex"
        Me.Text = "frmAssetsIndex"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.grdAssets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents lnkSearchForm As System.Windows.Forms.LinkLabel
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents grdAssets As System.Windows.Forms.DataGridView
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExportToExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents SaveFL As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cboAssetCategories As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboAssetSources As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboAssetStates As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkInComments As System.Windows.Forms.CheckBox
    Friend WithEvents chkInDescr As System.Windows.Forms.CheckBox
    Friend WithEvents txtKeyword As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrintHistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OPFL As System.Windows.Forms.OpenFileDialog
End Class
