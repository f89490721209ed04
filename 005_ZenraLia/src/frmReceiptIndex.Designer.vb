<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReceiptIndex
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
        Me.cboCancelled = New System.Windows.Forms.ComboBox
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.lnkSearchForm = New System.Windows.Forms.LinkLabel
        Me.pnlAmount = New System.Windows.Forms.Panel
        Me.txtNumTo = New System.Windows.Forms.TextBox
        Me.txtNumFrom = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.pnlPeriod = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DateTo = New System.Windows.Forms.DateTimePicker
        Me.DateFrom = New System.Windows.Forms.DateTimePicker
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.pnlIncome = New System.Windows.Forms.Panel
        Me.lblFriend = New System.Windows.Forms.Label
        Me.btnFriend = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblMember = New System.Windows.Forms.Label
        Me.btnMember = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.cboTemplates = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDoPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.lblVouchers = New System.Windows.Forms.Label
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.grdReceipts = New System.Windows.Forms.DataGridView
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuExportToExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCancelReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCancelReportPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCancelReportExport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCancel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPrintIncomes = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExportIncomes = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPrintRecipList = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFL = New System.Windows.Forms.SaveFileDialog
        Me.pnlTop.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.pnlAmount.SuspendLayout()
        Me.pnlPeriod.SuspendLayout()
        Me.pnlIncome.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.grdReceipts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.cboCancelled)
        Me.pnlTop.Controls.Add(Me.pnlSearch)
        Me.pnlTop.Controls.Add(Me.pnlAmount)
        Me.pnlTop.Controls.Add(Me.pnlPeriod)
        Me.pnlTop.Controls.Add(Me.btnClear)
        Me.pnlTop.Controls.Add(Me.btnSearch)
        Me.pnlTop.Controls.Add(Me.pnlIncome)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(974, 230)
        Me.pnlTop.TabIndex = 2
        '
        'cboCancelled
        '
        Me.cboCancelled.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboCancelled.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCancelled.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCancelled.FormattingEnabled = True
        Me.cboCancelled.Location = New System.Drawing.Point(99, 191)
        Me.cboCancelled.Name = "cboCancelled"
        Me.cboCancelled.Size = New System.Drawing.Size(316, 21)
        Me.cboCancelled.TabIndex = 49
        '
        'pnlSearch
        '
        Me.pnlSearch.BackColor = System.Drawing.Color.LightYellow
        Me.pnlSearch.Controls.Add(Me.lnkSearchForm)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(974, 25)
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
        Me.lnkSearchForm.Size = New System.Drawing.Size(174, 13)
        Me.lnkSearchForm.TabIndex = 0
        Me.lnkSearchForm.TabStop = True
        Me.lnkSearchForm.Text = "Κριτήρα αναζήτησης αποδείξεων"
        Me.lnkSearchForm.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'pnlAmount
        '
        Me.pnlAmount.Controls.Add(Me.txtNumTo)
        Me.pnlAmount.Controls.Add(Me.txtNumFrom)
        Me.pnlAmount.Controls.Add(Me.Label6)
        Me.pnlAmount.Controls.Add(Me.Label7)
        Me.pnlAmount.Controls.Add(Me.Label5)
        Me.pnlAmount.Location = New System.Drawing.Point(6, 157)
        Me.pnlAmount.Name = "pnlAmount"
        Me.pnlAmount.Size = New System.Drawing.Size(571, 30)
        Me.pnlAmount.TabIndex = 40
        '
        'txtNumTo
        '
        Me.txtNumTo.Location = New System.Drawing.Point(299, 3)
        Me.txtNumTo.MaxLength = 6
        Me.txtNumTo.Name = "txtNumTo"
        Me.txtNumTo.Size = New System.Drawing.Size(105, 20)
        Me.txtNumTo.TabIndex = 18
        '
        'txtNumFrom
        '
        Me.txtNumFrom.Location = New System.Drawing.Point(146, 3)
        Me.txtNumFrom.MaxLength = 6
        Me.txtNumFrom.Name = "txtNumFrom"
        Me.txtNumFrom.Size = New System.Drawing.Size(105, 20)
        Me.txtNumFrom.TabIndex = 17
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(261, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "έως"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(111, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "από"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label5.Location = New System.Drawing.Point(53, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Απόδειξη"
        '
        'pnlPeriod
        '
        Me.pnlPeriod.Controls.Add(Me.Label2)
        Me.pnlPeriod.Controls.Add(Me.Label4)
        Me.pnlPeriod.Controls.Add(Me.Label1)
        Me.pnlPeriod.Controls.Add(Me.DateTo)
        Me.pnlPeriod.Controls.Add(Me.DateFrom)
        Me.pnlPeriod.Location = New System.Drawing.Point(6, 121)
        Me.pnlPeriod.Name = "pnlPeriod"
        Me.pnlPeriod.Size = New System.Drawing.Size(571, 30)
        Me.pnlPeriod.TabIndex = 39
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(261, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "έως"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label4.Location = New System.Drawing.Point(7, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Περίοδος έκδοσης"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(111, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "από"
        '
        'DateTo
        '
        Me.DateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTo.Location = New System.Drawing.Point(299, 3)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.ShowCheckBox = True
        Me.DateTo.Size = New System.Drawing.Size(105, 20)
        Me.DateTo.TabIndex = 10
        '
        'DateFrom
        '
        Me.DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateFrom.Location = New System.Drawing.Point(146, 3)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.ShowCheckBox = True
        Me.DateFrom.Size = New System.Drawing.Size(105, 20)
        Me.DateFrom.TabIndex = 9
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(502, 190)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 22
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(421, 190)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 21
        Me.btnSearch.Text = "Εύρεση"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'pnlIncome
        '
        Me.pnlIncome.Controls.Add(Me.lblFriend)
        Me.pnlIncome.Controls.Add(Me.btnFriend)
        Me.pnlIncome.Controls.Add(Me.Label8)
        Me.pnlIncome.Controls.Add(Me.lblMember)
        Me.pnlIncome.Controls.Add(Me.btnMember)
        Me.pnlIncome.Controls.Add(Me.Label15)
        Me.pnlIncome.Controls.Add(Me.cboTemplates)
        Me.pnlIncome.Controls.Add(Me.Label13)
        Me.pnlIncome.Location = New System.Drawing.Point(6, 26)
        Me.pnlIncome.Name = "pnlIncome"
        Me.pnlIncome.Size = New System.Drawing.Size(571, 89)
        Me.pnlIncome.TabIndex = 38
        '
        'lblFriend
        '
        Me.lblFriend.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblFriend.Location = New System.Drawing.Point(143, 56)
        Me.lblFriend.Name = "lblFriend"
        Me.lblFriend.Size = New System.Drawing.Size(421, 23)
        Me.lblFriend.TabIndex = 50
        Me.lblFriend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnFriend
        '
        Me.btnFriend.Location = New System.Drawing.Point(93, 56)
        Me.btnFriend.Name = "btnFriend"
        Me.btnFriend.Size = New System.Drawing.Size(44, 23)
        Me.btnFriend.TabIndex = 49
        Me.btnFriend.Text = "...."
        Me.btnFriend.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(48, 61)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "Φίλος:"
        '
        'lblMember
        '
        Me.lblMember.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblMember.Location = New System.Drawing.Point(143, 27)
        Me.lblMember.Name = "lblMember"
        Me.lblMember.Size = New System.Drawing.Size(421, 23)
        Me.lblMember.TabIndex = 47
        Me.lblMember.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMember
        '
        Me.btnMember.Location = New System.Drawing.Point(93, 27)
        Me.btnMember.Name = "btnMember"
        Me.btnMember.Size = New System.Drawing.Size(44, 23)
        Me.btnMember.TabIndex = 46
        Me.btnMember.Text = "...."
        Me.btnMember.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(48, 32)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(41, 13)
        Me.Label15.TabIndex = 42
        Me.Label15.Text = "Μέλος:"
        '
        'cboTemplates
        '
        Me.cboTemplates.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboTemplates.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplates.FormattingEnabled = True
        Me.cboTemplates.Location = New System.Drawing.Point(93, 3)
        Me.cboTemplates.Name = "cboTemplates"
        Me.cboTemplates.Size = New System.Drawing.Size(471, 21)
        Me.cboTemplates.TabIndex = 37
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 13)
        Me.Label13.TabIndex = 39
        Me.Label13.Text = "Υπόδειγμα:"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(293, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(290, 6)
        '
        'mnuExport
        '
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(293, 22)
        Me.mnuExport.Text = "Εξαγωγή σε PDF"
        '
        'mnuDoPrint
        '
        Me.mnuDoPrint.Name = "mnuDoPrint"
        Me.mnuDoPrint.Size = New System.Drawing.Size(293, 22)
        Me.mnuDoPrint.Text = "Εκτύπωση"
        '
        'lblVouchers
        '
        Me.lblVouchers.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblVouchers.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVouchers.Location = New System.Drawing.Point(0, 0)
        Me.lblVouchers.Name = "lblVouchers"
        Me.lblVouchers.Size = New System.Drawing.Size(974, 23)
        Me.lblVouchers.TabIndex = 2
        Me.lblVouchers.Text = "Κατάλογος αποδείξεων είσπραξης"
        Me.lblVouchers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(290, 6)
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(293, 22)
        Me.mnuPrint.Text = "Επισκόπηση"
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(293, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.grdReceipts)
        Me.pnlMain.Controls.Add(Me.lblVouchers)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 230)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(974, 354)
        Me.pnlMain.TabIndex = 3
        '
        'grdReceipts
        '
        Me.grdReceipts.AllowUserToAddRows = False
        Me.grdReceipts.AllowUserToDeleteRows = False
        Me.grdReceipts.BackgroundColor = System.Drawing.Color.White
        Me.grdReceipts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdReceipts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdReceipts.ContextMenuStrip = Me.MNU
        Me.grdReceipts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdReceipts.Location = New System.Drawing.Point(0, 23)
        Me.grdReceipts.MultiSelect = False
        Me.grdReceipts.Name = "grdReceipts"
        Me.grdReceipts.Size = New System.Drawing.Size(974, 331)
        Me.grdReceipts.TabIndex = 3
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdit, Me.mnuPrint, Me.ToolStripSeparator5, Me.mnuCancelReport, Me.mnuCancelReportPrint, Me.mnuCancelReportExport, Me.ToolStripSeparator1, Me.mnuCancel, Me.mnuDelete, Me.ToolStripSeparator2, Me.mnuExportToExcel, Me.mnuExport, Me.mnuDoPrint, Me.ToolStripSeparator3, Me.mnuPrintIncomes, Me.mnuExportIncomes, Me.ToolStripSeparator4, Me.mnuPrintRecipList})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(294, 342)
        '
        'mnuExportToExcel
        '
        Me.mnuExportToExcel.Name = "mnuExportToExcel"
        Me.mnuExportToExcel.Size = New System.Drawing.Size(293, 22)
        Me.mnuExportToExcel.Text = "Εξαγωγή σε Excel"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(290, 6)
        '
        'mnuCancelReport
        '
        Me.mnuCancelReport.Name = "mnuCancelReport"
        Me.mnuCancelReport.Size = New System.Drawing.Size(293, 22)
        Me.mnuCancelReport.Text = "Ακυρωτικό σημείωμα"
        '
        'mnuCancelReportPrint
        '
        Me.mnuCancelReportPrint.Name = "mnuCancelReportPrint"
        Me.mnuCancelReportPrint.Size = New System.Drawing.Size(293, 22)
        Me.mnuCancelReportPrint.Text = "Επισκόπηση ακυρωτικών σημειωμάτων"
        '
        'mnuCancelReportExport
        '
        Me.mnuCancelReportExport.Name = "mnuCancelReportExport"
        Me.mnuCancelReportExport.Size = New System.Drawing.Size(293, 22)
        Me.mnuCancelReportExport.Text = "Εξαγωγή ακυρωτικών σημειωμάτων"
        '
        'mnuCancel
        '
        Me.mnuCancel.Name = "mnuCancel"
        Me.mnuCancel.Size = New System.Drawing.Size(293, 22)
        Me.mnuCancel.Text = "Ακύρωση"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(290, 6)
        '
        'mnuPrintIncomes
        '
        Me.mnuPrintIncomes.Name = "mnuPrintIncomes"
        Me.mnuPrintIncomes.Size = New System.Drawing.Size(293, 22)
        Me.mnuPrintIncomes.Text = "Εκτύπωση ενταλμάτων"
        '
        'mnuExportIncomes
        '
        Me.mnuExportIncomes.Name = "mnuExportIncomes"
        Me.mnuExportIncomes.Size = New System.Drawing.Size(293, 22)
        Me.mnuExportIncomes.Text = "Εξαγωγή ενταλμάτων σε PDF"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(290, 6)
        '
        'mnuPrintRecipList
        '
        Me.mnuPrintRecipList.Name = "mnuPrintRecipList"
        Me.mnuPrintRecipList.Size = New System.Drawing.Size(293, 22)
        Me.mnuPrintRecipList.Text = "Επισκόπηση πίνακα αποδείξεων"
        '
        'frmReceiptIndex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(974, 584)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmReceiptIndex"
        Me.Text = "frmReceiptIndex"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.pnlAmount.ResumeLayout(False)
        Me.pnlAmount.PerformLayout()
        Me.pnlPeriod.ResumeLayout(False)
        Me.pnlPeriod.PerformLayout()
        Me.pnlIncome.ResumeLayout(False)
        Me.pnlIncome.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.grdReceipts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents lnkSearchForm As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlAmount As System.Windows.Forms.Panel
    Friend WithEvents txtNumTo As System.Windows.Forms.TextBox
    Friend WithEvents txtNumFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlPeriod As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents pnlIncome As System.Windows.Forms.Panel
    Friend WithEvents lblMember As System.Windows.Forms.Label
    Friend WithEvents btnMember As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cboTemplates As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDoPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblVouchers As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents grdReceipts As System.Windows.Forms.DataGridView
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPrintIncomes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExportIncomes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrintRecipList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblFriend As System.Windows.Forms.Label
    Friend WithEvents btnFriend As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents mnuCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboCancelled As System.Windows.Forms.ComboBox
    Friend WithEvents mnuCancelReportPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCancelReportExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCancelReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportToExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveFL As System.Windows.Forms.SaveFileDialog
End Class
