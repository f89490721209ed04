<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBooksIndex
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
        Me.pnlFilter = New System.Windows.Forms.Panel
        Me.txtISBN = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboIsBorrowed = New System.Windows.Forms.ComboBox
        Me.cboIsActive = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkInComments = New System.Windows.Forms.CheckBox
        Me.chkInTitle = New System.Windows.Forms.CheckBox
        Me.txtKeyword = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DateTo = New System.Windows.Forms.DateTimePicker
        Me.DateFrom = New System.Windows.Forms.DateTimePicker
        Me.cboPublisher = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.SPLV = New System.Windows.Forms.Splitter
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.lstAuthors = New System.Windows.Forms.ListView
        Me.SPLH = New System.Windows.Forms.Splitter
        Me.lstTags = New System.Windows.Forms.ListView
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.lnkSearchForm = New System.Windows.Forms.LinkLabel
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrintBorrows = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExportToExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.lblHint = New System.Windows.Forms.Label
        Me.SaveFL = New System.Windows.Forms.SaveFileDialog
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBorrow = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.grdBooks = New System.Windows.Forms.DataGridView
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.OPFL = New System.Windows.Forms.OpenFileDialog
        Me.SPLH2 = New System.Windows.Forms.Splitter
        Me.pnlTop.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.MNU.SuspendLayout()
        CType(Me.grdBooks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.LightSteelBlue
        Me.pnlTop.Controls.Add(Me.pnlFilter)
        Me.pnlTop.Controls.Add(Me.SPLV)
        Me.pnlTop.Controls.Add(Me.pnlLeft)
        Me.pnlTop.Controls.Add(Me.pnlSearch)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(964, 305)
        Me.pnlTop.TabIndex = 6
        '
        'pnlFilter
        '
        Me.pnlFilter.BackColor = System.Drawing.Color.White
        Me.pnlFilter.Controls.Add(Me.txtISBN)
        Me.pnlFilter.Controls.Add(Me.Label4)
        Me.pnlFilter.Controls.Add(Me.cboIsBorrowed)
        Me.pnlFilter.Controls.Add(Me.cboIsActive)
        Me.pnlFilter.Controls.Add(Me.Label7)
        Me.pnlFilter.Controls.Add(Me.Label3)
        Me.pnlFilter.Controls.Add(Me.chkInComments)
        Me.pnlFilter.Controls.Add(Me.chkInTitle)
        Me.pnlFilter.Controls.Add(Me.txtKeyword)
        Me.pnlFilter.Controls.Add(Me.Label6)
        Me.pnlFilter.Controls.Add(Me.Label2)
        Me.pnlFilter.Controls.Add(Me.Label1)
        Me.pnlFilter.Controls.Add(Me.DateTo)
        Me.pnlFilter.Controls.Add(Me.DateFrom)
        Me.pnlFilter.Controls.Add(Me.cboPublisher)
        Me.pnlFilter.Controls.Add(Me.Label13)
        Me.pnlFilter.Controls.Add(Me.btnClear)
        Me.pnlFilter.Controls.Add(Me.btnSearch)
        Me.pnlFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFilter.Location = New System.Drawing.Point(391, 25)
        Me.pnlFilter.Name = "pnlFilter"
        Me.pnlFilter.Size = New System.Drawing.Size(573, 280)
        Me.pnlFilter.TabIndex = 76
        '
        'txtISBN
        '
        Me.txtISBN.Location = New System.Drawing.Point(82, 49)
        Me.txtISBN.MaxLength = 13
        Me.txtISBN.Name = "txtISBN"
        Me.txtISBN.Size = New System.Drawing.Size(340, 20)
        Me.txtISBN.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(49, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "ISBN"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboIsBorrowed
        '
        Me.cboIsBorrowed.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboIsBorrowed.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboIsBorrowed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIsBorrowed.FormattingEnabled = True
        Me.cboIsBorrowed.Location = New System.Drawing.Point(316, 128)
        Me.cboIsBorrowed.Name = "cboIsBorrowed"
        Me.cboIsBorrowed.Size = New System.Drawing.Size(106, 21)
        Me.cboIsBorrowed.TabIndex = 8
        '
        'cboIsActive
        '
        Me.cboIsActive.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboIsActive.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboIsActive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIsActive.FormattingEnabled = True
        Me.cboIsActive.Location = New System.Drawing.Point(82, 128)
        Me.cboIsActive.Name = "cboIsActive"
        Me.cboIsActive.Size = New System.Drawing.Size(106, 21)
        Me.cboIsActive.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(243, 132)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 13)
        Me.Label7.TabIndex = 87
        Me.Label7.Text = "Δανεισμένο:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(35, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 86
        Me.Label3.Text = "Ενεργό:"
        '
        'chkInComments
        '
        Me.chkInComments.AutoSize = True
        Me.chkInComments.Location = New System.Drawing.Point(191, 30)
        Me.chkInComments.Name = "chkInComments"
        Me.chkInComments.Size = New System.Drawing.Size(83, 17)
        Me.chkInComments.TabIndex = 2
        Me.chkInComments.Text = "Στα σχόλια"
        Me.chkInComments.UseVisualStyleBackColor = True
        '
        'chkInTitle
        '
        Me.chkInTitle.AutoSize = True
        Me.chkInTitle.Location = New System.Drawing.Point(82, 30)
        Me.chkInTitle.Name = "chkInTitle"
        Me.chkInTitle.Size = New System.Drawing.Size(80, 17)
        Me.chkInTitle.TabIndex = 1
        Me.chkInTitle.Text = "Στον τίτλο"
        Me.chkInTitle.UseVisualStyleBackColor = True
        '
        'txtKeyword
        '
        Me.txtKeyword.Location = New System.Drawing.Point(82, 6)
        Me.txtKeyword.MaxLength = 30
        Me.txtKeyword.Name = "txtKeyword"
        Me.txtKeyword.Size = New System.Drawing.Size(340, 20)
        Me.txtKeyword.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 83
        Me.Label6.Text = "Λέξη κλειδί"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(285, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "έως"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 80
        Me.Label1.Text = "Εκδόθηκε από"
        '
        'DateTo
        '
        Me.DateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTo.Location = New System.Drawing.Point(316, 101)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.ShowCheckBox = True
        Me.DateTo.Size = New System.Drawing.Size(105, 20)
        Me.DateTo.TabIndex = 6
        '
        'DateFrom
        '
        Me.DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateFrom.Location = New System.Drawing.Point(82, 101)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.ShowCheckBox = True
        Me.DateFrom.Size = New System.Drawing.Size(105, 20)
        Me.DateFrom.TabIndex = 5
        '
        'cboPublisher
        '
        Me.cboPublisher.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboPublisher.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPublisher.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPublisher.FormattingEnabled = True
        Me.cboPublisher.Location = New System.Drawing.Point(82, 75)
        Me.cboPublisher.Name = "cboPublisher"
        Me.cboPublisher.Size = New System.Drawing.Size(340, 21)
        Me.cboPublisher.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(30, 78)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 13)
        Me.Label13.TabIndex = 77
        Me.Label13.Text = "Εκδότης:"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(316, 178)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(104, 87)
        Me.btnClear.TabIndex = 10
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(84, 178)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(104, 87)
        Me.btnSearch.TabIndex = 9
        Me.btnSearch.Text = "Εύρεση"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'SPLV
        '
        Me.SPLV.Location = New System.Drawing.Point(388, 25)
        Me.SPLV.Name = "SPLV"
        Me.SPLV.Size = New System.Drawing.Size(3, 280)
        Me.SPLV.TabIndex = 75
        Me.SPLV.TabStop = False
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.Color.LightSteelBlue
        Me.pnlLeft.Controls.Add(Me.lstAuthors)
        Me.pnlLeft.Controls.Add(Me.SPLH)
        Me.pnlLeft.Controls.Add(Me.lstTags)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 25)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(388, 280)
        Me.pnlLeft.TabIndex = 74
        '
        'lstAuthors
        '
        Me.lstAuthors.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstAuthors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAuthors.Location = New System.Drawing.Point(0, 140)
        Me.lstAuthors.Name = "lstAuthors"
        Me.lstAuthors.Size = New System.Drawing.Size(388, 140)
        Me.lstAuthors.TabIndex = 67
        Me.lstAuthors.UseCompatibleStateImageBehavior = False
        '
        'SPLH
        '
        Me.SPLH.Dock = System.Windows.Forms.DockStyle.Top
        Me.SPLH.Location = New System.Drawing.Point(0, 137)
        Me.SPLH.Name = "SPLH"
        Me.SPLH.Size = New System.Drawing.Size(388, 3)
        Me.SPLH.TabIndex = 68
        Me.SPLH.TabStop = False
        '
        'lstTags
        '
        Me.lstTags.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstTags.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstTags.Location = New System.Drawing.Point(0, 0)
        Me.lstTags.Name = "lstTags"
        Me.lstTags.Size = New System.Drawing.Size(388, 137)
        Me.lstTags.TabIndex = 66
        Me.lstTags.UseCompatibleStateImageBehavior = False
        '
        'pnlSearch
        '
        Me.pnlSearch.BackColor = System.Drawing.Color.LightYellow
        Me.pnlSearch.Controls.Add(Me.lnkSearchForm)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(964, 25)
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
        Me.lnkSearchForm.Size = New System.Drawing.Size(152, 13)
        Me.lnkSearchForm.TabIndex = 0
        Me.lnkSearchForm.TabStop = True
        Me.lnkSearchForm.Text = "Κριτήρα αναζήτησης βιβλίων"
        Me.lnkSearchForm.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(197, 6)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(200, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'mnuPrintBorrows
        '
        Me.mnuPrintBorrows.Name = "mnuPrintBorrows"
        Me.mnuPrintBorrows.Size = New System.Drawing.Size(200, 22)
        Me.mnuPrintBorrows.Text = "Ιστορικό δανεισμού"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(197, 6)
        '
        'mnuExportToExcel
        '
        Me.mnuExportToExcel.Name = "mnuExportToExcel"
        Me.mnuExportToExcel.Size = New System.Drawing.Size(200, 22)
        Me.mnuExportToExcel.Text = "Εξαγωγή σε Excel"
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHint.Location = New System.Drawing.Point(0, 0)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(964, 23)
        Me.lblHint.TabIndex = 2
        Me.lblHint.Text = "Κατάλογος βιβλίων"
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(200, 22)
        Me.mnuNew.Text = "Νέο..."
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuEdit, Me.mnuBorrow, Me.ToolStripSeparator5, Me.mnuPrintBorrows, Me.mnuPrint, Me.ToolStripSeparator1, Me.mnuDelete, Me.ToolStripSeparator2, Me.mnuExportToExcel})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(201, 198)
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(200, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'mnuBorrow
        '
        Me.mnuBorrow.Name = "mnuBorrow"
        Me.mnuBorrow.Size = New System.Drawing.Size(200, 22)
        Me.mnuBorrow.Text = "Δανεισμός - επιστροφή"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(200, 22)
        Me.mnuPrint.Text = "Επισκόπηση βιβλίων"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(197, 6)
        '
        'grdBooks
        '
        Me.grdBooks.AllowUserToAddRows = False
        Me.grdBooks.AllowUserToDeleteRows = False
        Me.grdBooks.BackgroundColor = System.Drawing.Color.White
        Me.grdBooks.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdBooks.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdBooks.ContextMenuStrip = Me.MNU
        Me.grdBooks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdBooks.Location = New System.Drawing.Point(0, 23)
        Me.grdBooks.MultiSelect = False
        Me.grdBooks.Name = "grdBooks"
        Me.grdBooks.Size = New System.Drawing.Size(964, 253)
        Me.grdBooks.TabIndex = 3
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.grdBooks)
        Me.pnlMain.Controls.Add(Me.lblHint)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 308)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(964, 276)
        Me.pnlMain.TabIndex = 7
        '
        'SPLH2
        '
        Me.SPLH2.Dock = System.Windows.Forms.DockStyle.Top
        Me.SPLH2.Location = New System.Drawing.Point(0, 305)
        Me.SPLH2.Name = "SPLH2"
        Me.SPLH2.Size = New System.Drawing.Size(964, 3)
        Me.SPLH2.TabIndex = 8
        Me.SPLH2.TabStop = False
        '
        'frmBooksIndex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(964, 584)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.SPLH2)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmBooksIndex"
        Me.Text = "frmBooksIndex"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlFilter.ResumeLayout(False)
        Me.pnlFilter.PerformLayout()
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.MNU.ResumeLayout(False)
        CType(Me.grdBooks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents lnkSearchForm As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintBorrows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExportToExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents SaveFL As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grdBooks As System.Windows.Forms.DataGridView
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents OPFL As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lstAuthors As System.Windows.Forms.ListView
    Friend WithEvents lstTags As System.Windows.Forms.ListView
    Friend WithEvents SPLV As System.Windows.Forms.Splitter
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents SPLH As System.Windows.Forms.Splitter
    Friend WithEvents pnlFilter As System.Windows.Forms.Panel
    Friend WithEvents cboIsBorrowed As System.Windows.Forms.ComboBox
    Friend WithEvents cboIsActive As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkInComments As System.Windows.Forms.CheckBox
    Friend WithEvents chkInTitle As System.Windows.Forms.CheckBox
    Friend WithEvents txtKeyword As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboPublisher As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents SPLH2 As System.Windows.Forms.Splitter
    Friend WithEvents txtISBN As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mnuBorrow As System.Windows.Forms.ToolStripMenuItem
End Class
