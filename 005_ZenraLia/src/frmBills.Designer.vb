<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBills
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
        Me.lblSupplier = New System.Windows.Forms.Label()
        Me.btnSupplier = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.chkNotPaid = New System.Windows.Forms.CheckBox()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.lnkSearchForm = New System.Windows.Forms.LinkLabel()
        Me.pnlAmount = New System.Windows.Forms.Panel()
        Me.txtAmountTo = New System.Windows.Forms.TextBox()
        Me.txtAmountFrom = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlPeriod = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DateTo = New System.Windows.Forms.DateTimePicker()
        Me.DateFrom = New System.Windows.Forms.DateTimePicker()
        Me.pnlOutcome = New System.Windows.Forms.Panel()
        Me.cboInvoiceType = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtReceiptTo = New System.Windows.Forms.TextBox()
        Me.txtReceiptFrom = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOutcome = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.grdBills = New System.Windows.Forms.DataGridView()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportToExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblVouchers = New System.Windows.Forms.Label()
        Me.SaveFL = New System.Windows.Forms.SaveFileDialog()
        Me.mnuMultiOutcome = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlTop.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.pnlAmount.SuspendLayout()
        Me.pnlPeriod.SuspendLayout()
        Me.pnlOutcome.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.grdBills, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSupplier
        '
        Me.lblSupplier.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblSupplier.Location = New System.Drawing.Point(146, 34)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(404, 33)
        Me.lblSupplier.TabIndex = 45
        Me.lblSupplier.Text = "Όλοι οι προμηθευτές"
        '
        'btnSupplier
        '
        Me.btnSupplier.Location = New System.Drawing.Point(93, 30)
        Me.btnSupplier.Name = "btnSupplier"
        Me.btnSupplier.Size = New System.Drawing.Size(44, 23)
        Me.btnSupplier.TabIndex = 44
        Me.btnSupplier.Text = "...."
        Me.btnSupplier.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.chkNotPaid)
        Me.pnlTop.Controls.Add(Me.pnlSearch)
        Me.pnlTop.Controls.Add(Me.pnlAmount)
        Me.pnlTop.Controls.Add(Me.pnlPeriod)
        Me.pnlTop.Controls.Add(Me.pnlOutcome)
        Me.pnlTop.Controls.Add(Me.btnClear)
        Me.pnlTop.Controls.Add(Me.btnSearch)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(974, 231)
        Me.pnlTop.TabIndex = 2
        '
        'chkNotPaid
        '
        Me.chkNotPaid.AutoSize = True
        Me.chkNotPaid.Checked = True
        Me.chkNotPaid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNotPaid.Location = New System.Drawing.Point(16, 206)
        Me.chkNotPaid.Name = "chkNotPaid"
        Me.chkNotPaid.Size = New System.Drawing.Size(203, 17)
        Me.chkNotPaid.TabIndex = 46
        Me.chkNotPaid.Text = "Μόνο τα ανεξόφλητα παραστατικά"
        Me.chkNotPaid.UseVisualStyleBackColor = True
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
        Me.lnkSearchForm.Size = New System.Drawing.Size(189, 13)
        Me.lnkSearchForm.TabIndex = 0
        Me.lnkSearchForm.TabStop = True
        Me.lnkSearchForm.Text = "Κριτήρα αναζήτησης παραστατικών"
        Me.lnkSearchForm.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'pnlAmount
        '
        Me.pnlAmount.Controls.Add(Me.txtAmountTo)
        Me.pnlAmount.Controls.Add(Me.txtAmountFrom)
        Me.pnlAmount.Controls.Add(Me.Label6)
        Me.pnlAmount.Controls.Add(Me.Label7)
        Me.pnlAmount.Controls.Add(Me.Label5)
        Me.pnlAmount.Location = New System.Drawing.Point(6, 171)
        Me.pnlAmount.Name = "pnlAmount"
        Me.pnlAmount.Size = New System.Drawing.Size(571, 30)
        Me.pnlAmount.TabIndex = 40
        '
        'txtAmountTo
        '
        Me.txtAmountTo.Location = New System.Drawing.Point(299, 3)
        Me.txtAmountTo.MaxLength = 20
        Me.txtAmountTo.Name = "txtAmountTo"
        Me.txtAmountTo.Size = New System.Drawing.Size(105, 20)
        Me.txtAmountTo.TabIndex = 18
        '
        'txtAmountFrom
        '
        Me.txtAmountFrom.Location = New System.Drawing.Point(146, 3)
        Me.txtAmountFrom.MaxLength = 20
        Me.txtAmountFrom.Name = "txtAmountFrom"
        Me.txtAmountFrom.Size = New System.Drawing.Size(105, 20)
        Me.txtAmountFrom.TabIndex = 17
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
        Me.Label5.Location = New System.Drawing.Point(72, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Ποσό"
        '
        'pnlPeriod
        '
        Me.pnlPeriod.Controls.Add(Me.Label2)
        Me.pnlPeriod.Controls.Add(Me.Label4)
        Me.pnlPeriod.Controls.Add(Me.Label1)
        Me.pnlPeriod.Controls.Add(Me.DateTo)
        Me.pnlPeriod.Controls.Add(Me.DateFrom)
        Me.pnlPeriod.Location = New System.Drawing.Point(6, 135)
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
        'pnlOutcome
        '
        Me.pnlOutcome.Controls.Add(Me.lblSupplier)
        Me.pnlOutcome.Controls.Add(Me.btnSupplier)
        Me.pnlOutcome.Controls.Add(Me.cboInvoiceType)
        Me.pnlOutcome.Controls.Add(Me.Label14)
        Me.pnlOutcome.Controls.Add(Me.Label8)
        Me.pnlOutcome.Controls.Add(Me.txtReceiptTo)
        Me.pnlOutcome.Controls.Add(Me.txtReceiptFrom)
        Me.pnlOutcome.Controls.Add(Me.Label10)
        Me.pnlOutcome.Controls.Add(Me.Label11)
        Me.pnlOutcome.Controls.Add(Me.Label9)
        Me.pnlOutcome.Location = New System.Drawing.Point(6, 31)
        Me.pnlOutcome.Name = "pnlOutcome"
        Me.pnlOutcome.Size = New System.Drawing.Size(571, 100)
        Me.pnlOutcome.TabIndex = 37
        '
        'cboInvoiceType
        '
        Me.cboInvoiceType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboInvoiceType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInvoiceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInvoiceType.FormattingEnabled = True
        Me.cboInvoiceType.Location = New System.Drawing.Point(93, 5)
        Me.cboInvoiceType.Name = "cboInvoiceType"
        Me.cboInvoiceType.Size = New System.Drawing.Size(468, 21)
        Me.cboInvoiceType.TabIndex = 43
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 13)
        Me.Label14.TabIndex = 42
        Me.Label14.Text = "Παραστατικό:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 13)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "Προμηθευτής:"
        '
        'txtReceiptTo
        '
        Me.txtReceiptTo.Location = New System.Drawing.Point(299, 74)
        Me.txtReceiptTo.MaxLength = 20
        Me.txtReceiptTo.Name = "txtReceiptTo"
        Me.txtReceiptTo.Size = New System.Drawing.Size(105, 20)
        Me.txtReceiptTo.TabIndex = 39
        '
        'txtReceiptFrom
        '
        Me.txtReceiptFrom.Location = New System.Drawing.Point(146, 74)
        Me.txtReceiptFrom.MaxLength = 20
        Me.txtReceiptFrom.Name = "txtReceiptFrom"
        Me.txtReceiptFrom.Size = New System.Drawing.Size(105, 20)
        Me.txtReceiptFrom.TabIndex = 38
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(261, 78)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "έως"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(111, 78)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 13)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "από"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label9.Location = New System.Drawing.Point(31, 78)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(74, 13)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "Παραστατικό"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(502, 202)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 22
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(421, 202)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 21
        Me.btnSearch.Text = "Εύρεση"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(197, 6)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(200, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'mnuView
        '
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(200, 22)
        Me.mnuView.Text = "Επισκόπηση προχείρου"
        '
        'mnuOutcome
        '
        Me.mnuOutcome.Name = "mnuOutcome"
        Me.mnuOutcome.Size = New System.Drawing.Size(200, 22)
        Me.mnuOutcome.Text = "Έκδοση εντάλματος"
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(200, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.grdBills)
        Me.pnlMain.Controls.Add(Me.lblVouchers)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 231)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(974, 353)
        Me.pnlMain.TabIndex = 3
        '
        'grdBills
        '
        Me.grdBills.AllowUserToAddRows = False
        Me.grdBills.AllowUserToDeleteRows = False
        Me.grdBills.BackgroundColor = System.Drawing.Color.White
        Me.grdBills.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdBills.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdBills.ContextMenuStrip = Me.MNU
        Me.grdBills.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdBills.Location = New System.Drawing.Point(0, 23)
        Me.grdBills.MultiSelect = False
        Me.grdBills.Name = "grdBills"
        Me.grdBills.Size = New System.Drawing.Size(974, 330)
        Me.grdBills.TabIndex = 3
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdit, Me.mnuOutcome, Me.mnuMultiOutcome, Me.ToolStripSeparator1, Me.mnuDelete, Me.ToolStripSeparator2, Me.mnuView, Me.mnuHistory, Me.mnuExportToExcel})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(201, 192)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(197, 6)
        '
        'mnuHistory
        '
        Me.mnuHistory.Name = "mnuHistory"
        Me.mnuHistory.Size = New System.Drawing.Size(200, 22)
        Me.mnuHistory.Text = "Ιστορικό πληρωμών"
        '
        'mnuExportToExcel
        '
        Me.mnuExportToExcel.Name = "mnuExportToExcel"
        Me.mnuExportToExcel.Size = New System.Drawing.Size(200, 22)
        Me.mnuExportToExcel.Text = "Εξαγωγή σε Excel"
        '
        'lblVouchers
        '
        Me.lblVouchers.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblVouchers.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVouchers.Location = New System.Drawing.Point(0, 0)
        Me.lblVouchers.Name = "lblVouchers"
        Me.lblVouchers.Size = New System.Drawing.Size(974, 23)
        Me.lblVouchers.TabIndex = 2
        Me.lblVouchers.Text = "Κατάλογος παραστατικών"
        Me.lblVouchers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuMultiOutcome
        '
        Me.mnuMultiOutcome.Name = "mnuMultiOutcome"
        Me.mnuMultiOutcome.Size = New System.Drawing.Size(200, 22)
        Me.mnuMultiOutcome.Text = "Μαζική εξόφληση"
        '
        'frmBills
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(974, 584)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmBills"
        Me.Text = "frmBills"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.pnlAmount.ResumeLayout(False)
        Me.pnlAmount.PerformLayout()
        Me.pnlPeriod.ResumeLayout(False)
        Me.pnlPeriod.PerformLayout()
        Me.pnlOutcome.ResumeLayout(False)
        Me.pnlOutcome.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.grdBills, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSupplier As System.Windows.Forms.Label
    Friend WithEvents btnSupplier As System.Windows.Forms.Button
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents lnkSearchForm As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlAmount As System.Windows.Forms.Panel
    Friend WithEvents txtAmountTo As System.Windows.Forms.TextBox
    Friend WithEvents txtAmountFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlPeriod As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlOutcome As System.Windows.Forms.Panel
    Friend WithEvents cboInvoiceType As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtReceiptTo As System.Windows.Forms.TextBox
    Friend WithEvents txtReceiptFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutcome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents grdBills As System.Windows.Forms.DataGridView
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents lblVouchers As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents chkNotPaid As System.Windows.Forms.CheckBox
    Friend WithEvents mnuHistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportToExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFL As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuMultiOutcome As System.Windows.Forms.ToolStripMenuItem
End Class
