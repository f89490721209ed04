<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPDAs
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
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.lnkSearchForm = New System.Windows.Forms.LinkLabel()
        Me.lblSupplier = New System.Windows.Forms.Label()
        Me.btnSupplier = New System.Windows.Forms.Button()
        Me.chkNotPaid = New System.Windows.Forms.CheckBox()
        Me.chkIsPaid = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtAmountTo = New System.Windows.Forms.TextBox()
        Me.txtAmountFrom = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DateTo = New System.Windows.Forms.DateTimePicker()
        Me.DateFrom = New System.Windows.Forms.DateTimePicker()
        Me.chkSales = New System.Windows.Forms.CheckBox()
        Me.chkServices = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtReceiptTo = New System.Windows.Forms.TextBox()
        Me.txtReceiptFrom = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.grdAPDs = New System.Windows.Forms.DataGridView()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOutcome = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportToExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDoPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblVouchers = New System.Windows.Forms.Label()
        Me.SaveFL = New System.Windows.Forms.SaveFileDialog()
        Me.pnlTop.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.grdAPDs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.pnlSearch)
        Me.pnlTop.Controls.Add(Me.lblSupplier)
        Me.pnlTop.Controls.Add(Me.btnSupplier)
        Me.pnlTop.Controls.Add(Me.chkNotPaid)
        Me.pnlTop.Controls.Add(Me.chkIsPaid)
        Me.pnlTop.Controls.Add(Me.Label12)
        Me.pnlTop.Controls.Add(Me.txtAmountTo)
        Me.pnlTop.Controls.Add(Me.txtAmountFrom)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.DateTo)
        Me.pnlTop.Controls.Add(Me.DateFrom)
        Me.pnlTop.Controls.Add(Me.chkSales)
        Me.pnlTop.Controls.Add(Me.chkServices)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.Label8)
        Me.pnlTop.Controls.Add(Me.txtReceiptTo)
        Me.pnlTop.Controls.Add(Me.txtReceiptFrom)
        Me.pnlTop.Controls.Add(Me.Label10)
        Me.pnlTop.Controls.Add(Me.Label11)
        Me.pnlTop.Controls.Add(Me.Label9)
        Me.pnlTop.Controls.Add(Me.btnClear)
        Me.pnlTop.Controls.Add(Me.btnSearch)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(964, 185)
        Me.pnlTop.TabIndex = 3
        '
        'pnlSearch
        '
        Me.pnlSearch.BackColor = System.Drawing.Color.LightYellow
        Me.pnlSearch.Controls.Add(Me.lnkSearchForm)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(964, 25)
        Me.pnlSearch.TabIndex = 71
        '
        'lnkSearchForm
        '
        Me.lnkSearchForm.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lnkSearchForm.AutoSize = True
        Me.lnkSearchForm.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkSearchForm.LinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lnkSearchForm.Location = New System.Drawing.Point(7, 6)
        Me.lnkSearchForm.Name = "lnkSearchForm"
        Me.lnkSearchForm.Size = New System.Drawing.Size(223, 13)
        Me.lnkSearchForm.TabIndex = 0
        Me.lnkSearchForm.TabStop = True
        Me.lnkSearchForm.Text = "Κριτήρα αναζήτησης αποδείξεων δαπανών"
        Me.lnkSearchForm.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'lblSupplier
        '
        Me.lblSupplier.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblSupplier.Location = New System.Drawing.Point(170, 31)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(771, 20)
        Me.lblSupplier.TabIndex = 70
        Me.lblSupplier.Text = "Όλοι οι συναλλασσόμενοι"
        Me.lblSupplier.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSupplier
        '
        Me.btnSupplier.Location = New System.Drawing.Point(120, 30)
        Me.btnSupplier.Name = "btnSupplier"
        Me.btnSupplier.Size = New System.Drawing.Size(44, 23)
        Me.btnSupplier.TabIndex = 69
        Me.btnSupplier.Text = "...."
        Me.btnSupplier.UseVisualStyleBackColor = True
        '
        'chkNotPaid
        '
        Me.chkNotPaid.AutoSize = True
        Me.chkNotPaid.Location = New System.Drawing.Point(267, 81)
        Me.chkNotPaid.Name = "chkNotPaid"
        Me.chkNotPaid.Size = New System.Drawing.Size(93, 17)
        Me.chkNotPaid.TabIndex = 68
        Me.chkNotPaid.Text = "δεν εκδόθηκε"
        Me.chkNotPaid.UseVisualStyleBackColor = True
        '
        'chkIsPaid
        '
        Me.chkIsPaid.AutoSize = True
        Me.chkIsPaid.Location = New System.Drawing.Point(120, 81)
        Me.chkIsPaid.Name = "chkIsPaid"
        Me.chkIsPaid.Size = New System.Drawing.Size(72, 17)
        Me.chkIsPaid.TabIndex = 67
        Me.chkIsPaid.Text = "εκδόθηκε"
        Me.chkIsPaid.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label12.Location = New System.Drawing.Point(7, 83)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(107, 13)
        Me.Label12.TabIndex = 66
        Me.Label12.Text = "Ένταλμα πληρωμής:"
        '
        'txtAmountTo
        '
        Me.txtAmountTo.Location = New System.Drawing.Point(302, 154)
        Me.txtAmountTo.MaxLength = 20
        Me.txtAmountTo.Name = "txtAmountTo"
        Me.txtAmountTo.Size = New System.Drawing.Size(105, 20)
        Me.txtAmountTo.TabIndex = 64
        '
        'txtAmountFrom
        '
        Me.txtAmountFrom.Location = New System.Drawing.Point(149, 154)
        Me.txtAmountFrom.MaxLength = 20
        Me.txtAmountFrom.Name = "txtAmountFrom"
        Me.txtAmountFrom.Size = New System.Drawing.Size(105, 20)
        Me.txtAmountFrom.TabIndex = 63
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(264, 158)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "έως"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(114, 158)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 13)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "από"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label5.Location = New System.Drawing.Point(78, 158)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "Ποσό:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(264, 132)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "έως"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label4.Location = New System.Drawing.Point(13, 132)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 59
        Me.Label4.Text = "Περίοδος έκδοσης:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(114, 132)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "από"
        '
        'DateTo
        '
        Me.DateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTo.Location = New System.Drawing.Point(302, 128)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.ShowCheckBox = True
        Me.DateTo.Size = New System.Drawing.Size(105, 20)
        Me.DateTo.TabIndex = 56
        '
        'DateFrom
        '
        Me.DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateFrom.Location = New System.Drawing.Point(149, 128)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.ShowCheckBox = True
        Me.DateFrom.Size = New System.Drawing.Size(105, 20)
        Me.DateFrom.TabIndex = 55
        '
        'chkSales
        '
        Me.chkSales.AutoSize = True
        Me.chkSales.Location = New System.Drawing.Point(267, 58)
        Me.chkSales.Name = "chkSales"
        Me.chkSales.Size = New System.Drawing.Size(147, 17)
        Me.chkSales.TabIndex = 54
        Me.chkSales.Text = "για την πώληση αγαθών"
        Me.chkSales.UseVisualStyleBackColor = True
        '
        'chkServices
        '
        Me.chkServices.AutoSize = True
        Me.chkServices.Location = New System.Drawing.Point(120, 58)
        Me.chkServices.Name = "chkServices"
        Me.chkServices.Size = New System.Drawing.Size(139, 17)
        Me.chkServices.TabIndex = 53
        Me.chkServices.Text = "για παροχή υπηρεσιών"
        Me.chkServices.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label3.Location = New System.Drawing.Point(23, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 13)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Είδος απόδειξης:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label8.Location = New System.Drawing.Point(26, 33)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 13)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "Συναλλασσόμενοι:"
        '
        'txtReceiptTo
        '
        Me.txtReceiptTo.Location = New System.Drawing.Point(302, 102)
        Me.txtReceiptTo.MaxLength = 20
        Me.txtReceiptTo.Name = "txtReceiptTo"
        Me.txtReceiptTo.Size = New System.Drawing.Size(105, 20)
        Me.txtReceiptTo.TabIndex = 49
        '
        'txtReceiptFrom
        '
        Me.txtReceiptFrom.Location = New System.Drawing.Point(149, 102)
        Me.txtReceiptFrom.MaxLength = 20
        Me.txtReceiptFrom.Name = "txtReceiptFrom"
        Me.txtReceiptFrom.Size = New System.Drawing.Size(105, 20)
        Me.txtReceiptFrom.TabIndex = 48
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(264, 106)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 47
        Me.Label10.Text = "έως"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(114, 106)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 13)
        Me.Label11.TabIndex = 46
        Me.Label11.Text = "από"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label9.Location = New System.Drawing.Point(34, 106)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 13)
        Me.Label9.TabIndex = 45
        Me.Label9.Text = "Αρ. απόδειξης:"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(418, 122)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 22
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(418, 151)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 21
        Me.btnSearch.Text = "Εύρεση"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.grdAPDs)
        Me.pnlMain.Controls.Add(Me.lblVouchers)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 185)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(964, 379)
        Me.pnlMain.TabIndex = 4
        '
        'grdAPDs
        '
        Me.grdAPDs.AllowUserToAddRows = False
        Me.grdAPDs.AllowUserToDeleteRows = False
        Me.grdAPDs.BackgroundColor = System.Drawing.Color.White
        Me.grdAPDs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdAPDs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAPDs.ContextMenuStrip = Me.MNU
        Me.grdAPDs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAPDs.Location = New System.Drawing.Point(0, 23)
        Me.grdAPDs.MultiSelect = False
        Me.grdAPDs.Name = "grdAPDs"
        Me.grdAPDs.Size = New System.Drawing.Size(964, 356)
        Me.grdAPDs.TabIndex = 4
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdit, Me.mnuPrint, Me.mnuOutcome, Me.ToolStripSeparator1, Me.mnuDelete, Me.ToolStripSeparator2, Me.mnuExport, Me.mnuExportToExcel, Me.mnuDoPrint})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(182, 170)
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(181, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(181, 22)
        Me.mnuPrint.Text = "Επισκόπηση"
        '
        'mnuOutcome
        '
        Me.mnuOutcome.Name = "mnuOutcome"
        Me.mnuOutcome.Size = New System.Drawing.Size(181, 22)
        Me.mnuOutcome.Text = "Έκδοση εντάλματος"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(178, 6)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(181, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(178, 6)
        '
        'mnuExport
        '
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(181, 22)
        Me.mnuExport.Text = "Εξαγωγή σε PDF"
        '
        'mnuExportToExcel
        '
        Me.mnuExportToExcel.Name = "mnuExportToExcel"
        Me.mnuExportToExcel.Size = New System.Drawing.Size(181, 22)
        Me.mnuExportToExcel.Text = "Εξαγωγή σε Excel"
        '
        'mnuDoPrint
        '
        Me.mnuDoPrint.Name = "mnuDoPrint"
        Me.mnuDoPrint.Size = New System.Drawing.Size(181, 22)
        Me.mnuDoPrint.Text = "Εκτύπωση"
        '
        'lblVouchers
        '
        Me.lblVouchers.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblVouchers.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVouchers.Location = New System.Drawing.Point(0, 0)
        Me.lblVouchers.Name = "lblVouchers"
        Me.lblVouchers.Size = New System.Drawing.Size(964, 23)
        Me.lblVouchers.TabIndex = 3
        Me.lblVouchers.Text = "Κατάλογος αποδείξεων δαπανών"
        Me.lblVouchers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmPDAs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(964, 564)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmPDAs"
        Me.Text = "frmPDAs"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.grdAPDs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkSales As System.Windows.Forms.CheckBox
    Friend WithEvents chkServices As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtReceiptTo As System.Windows.Forms.TextBox
    Friend WithEvents txtReceiptFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtAmountTo As System.Windows.Forms.TextBox
    Friend WithEvents txtAmountFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lblVouchers As System.Windows.Forms.Label
    Friend WithEvents grdAPDs As System.Windows.Forms.DataGridView
    Friend WithEvents chkNotPaid As System.Windows.Forms.CheckBox
    Friend WithEvents chkIsPaid As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutcome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSupplier As System.Windows.Forms.Label
    Friend WithEvents btnSupplier As System.Windows.Forms.Button
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents lnkSearchForm As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDoPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportToExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFL As System.Windows.Forms.SaveFileDialog
End Class
