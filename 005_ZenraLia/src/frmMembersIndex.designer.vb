<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMembersIndex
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
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRecord = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAllRecords = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuChargesSum = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuLabels = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.grdMembers = New System.Windows.Forms.DataGridView
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.lblMembers = New System.Windows.Forms.Label
        Me.lnkSearchForm = New System.Windows.Forms.LinkLabel
        Me.chkOnlyActive = New System.Windows.Forms.CheckBox
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.cboBoolVal = New System.Windows.Forms.ComboBox
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.pnlDates = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.DateTo = New System.Windows.Forms.DateTimePicker
        Me.DateFrom = New System.Windows.Forms.DateTimePicker
        Me.cboField = New System.Windows.Forms.ComboBox
        Me.chkInComments = New System.Windows.Forms.CheckBox
        Me.chkInEmail = New System.Windows.Forms.CheckBox
        Me.chkInAddress = New System.Windows.Forms.CheckBox
        Me.chkInFatherName = New System.Windows.Forms.CheckBox
        Me.chkInLastName = New System.Windows.Forms.CheckBox
        Me.chkInName = New System.Windows.Forms.CheckBox
        Me.txtKeyword = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.DateInsertTo = New System.Windows.Forms.DateTimePicker
        Me.DateInsertFrom = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblState = New System.Windows.Forms.Label
        Me.OPFL = New System.Windows.Forms.OpenFileDialog
        Me.SaveFL = New System.Windows.Forms.SaveFileDialog
        Me.MNU.SuspendLayout()
        CType(Me.grdMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlDates.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(260, 6)
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(343, 195)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(85, 23)
        Me.btnClear.TabIndex = 22
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(250, 195)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(85, 23)
        Me.btnSearch.TabIndex = 21
        Me.btnSearch.Text = "Εύρεση"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(263, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'mnuView
        '
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(263, 22)
        Me.mnuView.Text = "Επισκόπηση"
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuImport, Me.mnuExport, Me.ToolStripSeparator1, Me.mnuEdit, Me.mnuRecord, Me.mnuAllRecords, Me.mnuChargesSum, Me.mnuPaste, Me.ToolStripSeparator4, Me.mnuDelete, Me.ToolStripSeparator2, Me.mnuLabels, Me.mnuView, Me.ToolStripSeparator3, Me.mnuSettings})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(264, 314)
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(263, 22)
        Me.mnuNew.Text = "Νέο..."
        '
        'mnuImport
        '
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.Size = New System.Drawing.Size(263, 22)
        Me.mnuImport.Text = "Εισαγωγή"
        '
        'mnuExport
        '
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(263, 22)
        Me.mnuExport.Text = "Εξαγωγή σε Excel"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(260, 6)
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(263, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'mnuRecord
        '
        Me.mnuRecord.Name = "mnuRecord"
        Me.mnuRecord.Size = New System.Drawing.Size(263, 22)
        Me.mnuRecord.Text = "Καρτέλα χρεώσεων - πιστώσεων"
        '
        'mnuAllRecords
        '
        Me.mnuAllRecords.Name = "mnuAllRecords"
        Me.mnuAllRecords.Size = New System.Drawing.Size(263, 22)
        Me.mnuAllRecords.Text = "Καθολικό χρεώσεων  - πιστώσεων"
        '
        'mnuChargesSum
        '
        Me.mnuChargesSum.Name = "mnuChargesSum"
        Me.mnuChargesSum.Size = New System.Drawing.Size(263, 22)
        Me.mnuChargesSum.Text = "Συγκεντρωτική χρεώσεων"
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.Size = New System.Drawing.Size(263, 22)
        Me.mnuPaste.Text = "Επικόλληση εισφορών"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(260, 6)
        '
        'mnuLabels
        '
        Me.mnuLabels.Name = "mnuLabels"
        Me.mnuLabels.Size = New System.Drawing.Size(263, 22)
        Me.mnuLabels.Text = "Ετικέτες"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(260, 6)
        '
        'mnuSettings
        '
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(263, 22)
        Me.mnuSettings.Text = "Ρυθμίσεις"
        '
        'grdMembers
        '
        Me.grdMembers.AllowUserToAddRows = False
        Me.grdMembers.AllowUserToDeleteRows = False
        Me.grdMembers.BackgroundColor = System.Drawing.Color.White
        Me.grdMembers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdMembers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMembers.ContextMenuStrip = Me.MNU
        Me.grdMembers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMembers.Location = New System.Drawing.Point(0, 23)
        Me.grdMembers.MultiSelect = False
        Me.grdMembers.Name = "grdMembers"
        Me.grdMembers.Size = New System.Drawing.Size(877, 283)
        Me.grdMembers.TabIndex = 3
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.grdMembers)
        Me.pnlMain.Controls.Add(Me.lblMembers)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 229)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(877, 306)
        Me.pnlMain.TabIndex = 5
        '
        'lblMembers
        '
        Me.lblMembers.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblMembers.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMembers.Location = New System.Drawing.Point(0, 0)
        Me.lblMembers.Name = "lblMembers"
        Me.lblMembers.Size = New System.Drawing.Size(877, 23)
        Me.lblMembers.TabIndex = 2
        Me.lblMembers.Text = "Κατάλογος μελών"
        Me.lblMembers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkSearchForm
        '
        Me.lnkSearchForm.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.lnkSearchForm.AutoSize = True
        Me.lnkSearchForm.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkSearchForm.LinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lnkSearchForm.Location = New System.Drawing.Point(7, 6)
        Me.lnkSearchForm.Name = "lnkSearchForm"
        Me.lnkSearchForm.Size = New System.Drawing.Size(146, 13)
        Me.lnkSearchForm.TabIndex = 0
        Me.lnkSearchForm.TabStop = True
        Me.lnkSearchForm.Text = "Κριτήρα αναζήτησης μελών"
        Me.lnkSearchForm.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'chkOnlyActive
        '
        Me.chkOnlyActive.AutoSize = True
        Me.chkOnlyActive.Checked = True
        Me.chkOnlyActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOnlyActive.Location = New System.Drawing.Point(85, 199)
        Me.chkOnlyActive.Name = "chkOnlyActive"
        Me.chkOnlyActive.Size = New System.Drawing.Size(134, 17)
        Me.chkOnlyActive.TabIndex = 46
        Me.chkOnlyActive.Text = "Μόνο τα ενεργά μέλη"
        Me.chkOnlyActive.ThreeState = True
        Me.chkOnlyActive.UseVisualStyleBackColor = True
        '
        'pnlSearch
        '
        Me.pnlSearch.BackColor = System.Drawing.Color.LightYellow
        Me.pnlSearch.Controls.Add(Me.lnkSearchForm)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(877, 25)
        Me.pnlSearch.TabIndex = 45
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.cboBoolVal)
        Me.pnlTop.Controls.Add(Me.txtValue)
        Me.pnlTop.Controls.Add(Me.pnlDates)
        Me.pnlTop.Controls.Add(Me.cboField)
        Me.pnlTop.Controls.Add(Me.chkInComments)
        Me.pnlTop.Controls.Add(Me.chkInEmail)
        Me.pnlTop.Controls.Add(Me.chkInAddress)
        Me.pnlTop.Controls.Add(Me.chkInFatherName)
        Me.pnlTop.Controls.Add(Me.chkInLastName)
        Me.pnlTop.Controls.Add(Me.chkInName)
        Me.pnlTop.Controls.Add(Me.txtKeyword)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.DateInsertTo)
        Me.pnlTop.Controls.Add(Me.DateInsertFrom)
        Me.pnlTop.Controls.Add(Me.chkOnlyActive)
        Me.pnlTop.Controls.Add(Me.pnlSearch)
        Me.pnlTop.Controls.Add(Me.btnClear)
        Me.pnlTop.Controls.Add(Me.btnSearch)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.lblState)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(877, 229)
        Me.pnlTop.TabIndex = 4
        '
        'cboBoolVal
        '
        Me.cboBoolVal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboBoolVal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBoolVal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBoolVal.FormattingEnabled = True
        Me.cboBoolVal.Location = New System.Drawing.Point(85, 163)
        Me.cboBoolVal.Name = "cboBoolVal"
        Me.cboBoolVal.Size = New System.Drawing.Size(177, 21)
        Me.cboBoolVal.TabIndex = 68
        Me.cboBoolVal.Visible = False
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(85, 163)
        Me.txtValue.MaxLength = 30
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(339, 20)
        Me.txtValue.TabIndex = 66
        Me.txtValue.Visible = False
        '
        'pnlDates
        '
        Me.pnlDates.Controls.Add(Me.Label7)
        Me.pnlDates.Controls.Add(Me.Label9)
        Me.pnlDates.Controls.Add(Me.DateTo)
        Me.pnlDates.Controls.Add(Me.DateFrom)
        Me.pnlDates.Location = New System.Drawing.Point(113, 159)
        Me.pnlDates.Name = "pnlDates"
        Me.pnlDates.Size = New System.Drawing.Size(312, 30)
        Me.pnlDates.TabIndex = 65
        Me.pnlDates.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(157, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 13)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "έως"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(26, 13)
        Me.Label9.TabIndex = 54
        Me.Label9.Text = "από"
        '
        'DateTo
        '
        Me.DateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTo.Location = New System.Drawing.Point(195, 5)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.ShowCheckBox = True
        Me.DateTo.Size = New System.Drawing.Size(105, 20)
        Me.DateTo.TabIndex = 53
        '
        'DateFrom
        '
        Me.DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateFrom.Location = New System.Drawing.Point(42, 5)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.ShowCheckBox = True
        Me.DateFrom.Size = New System.Drawing.Size(105, 20)
        Me.DateFrom.TabIndex = 52
        '
        'cboField
        '
        Me.cboField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboField.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField.FormattingEnabled = True
        Me.cboField.Location = New System.Drawing.Point(85, 132)
        Me.cboField.Name = "cboField"
        Me.cboField.Size = New System.Drawing.Size(340, 21)
        Me.cboField.TabIndex = 63
        '
        'chkInComments
        '
        Me.chkInComments.AutoSize = True
        Me.chkInComments.Location = New System.Drawing.Point(308, 80)
        Me.chkInComments.Name = "chkInComments"
        Me.chkInComments.Size = New System.Drawing.Size(123, 17)
        Me.chkInComments.TabIndex = 61
        Me.chkInComments.Text = "Στις παρατηρήσεις"
        Me.chkInComments.UseVisualStyleBackColor = True
        '
        'chkInEmail
        '
        Me.chkInEmail.AutoSize = True
        Me.chkInEmail.Location = New System.Drawing.Point(199, 80)
        Me.chkInEmail.Name = "chkInEmail"
        Me.chkInEmail.Size = New System.Drawing.Size(72, 17)
        Me.chkInEmail.TabIndex = 60
        Me.chkInEmail.Text = "Στο email"
        Me.chkInEmail.UseVisualStyleBackColor = True
        '
        'chkInAddress
        '
        Me.chkInAddress.AutoSize = True
        Me.chkInAddress.Location = New System.Drawing.Point(85, 80)
        Me.chkInAddress.Name = "chkInAddress"
        Me.chkInAddress.Size = New System.Drawing.Size(100, 17)
        Me.chkInAddress.TabIndex = 59
        Me.chkInAddress.Text = "Στη διεύθυνση"
        Me.chkInAddress.UseVisualStyleBackColor = True
        '
        'chkInFatherName
        '
        Me.chkInFatherName.AutoSize = True
        Me.chkInFatherName.Location = New System.Drawing.Point(308, 57)
        Me.chkInFatherName.Name = "chkInFatherName"
        Me.chkInFatherName.Size = New System.Drawing.Size(120, 17)
        Me.chkInFatherName.TabIndex = 58
        Me.chkInFatherName.Text = "Στο όνομα πατέρα"
        Me.chkInFatherName.UseVisualStyleBackColor = True
        '
        'chkInLastName
        '
        Me.chkInLastName.AutoSize = True
        Me.chkInLastName.Checked = True
        Me.chkInLastName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInLastName.Location = New System.Drawing.Point(199, 57)
        Me.chkInLastName.Name = "chkInLastName"
        Me.chkInLastName.Size = New System.Drawing.Size(92, 17)
        Me.chkInLastName.TabIndex = 57
        Me.chkInLastName.Text = "Στο επώνυμο"
        Me.chkInLastName.UseVisualStyleBackColor = True
        '
        'chkInName
        '
        Me.chkInName.AutoSize = True
        Me.chkInName.Checked = True
        Me.chkInName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInName.Location = New System.Drawing.Point(85, 57)
        Me.chkInName.Name = "chkInName"
        Me.chkInName.Size = New System.Drawing.Size(79, 17)
        Me.chkInName.TabIndex = 56
        Me.chkInName.Text = "Στο όνομα"
        Me.chkInName.UseVisualStyleBackColor = True
        '
        'txtKeyword
        '
        Me.txtKeyword.Location = New System.Drawing.Point(85, 31)
        Me.txtKeyword.MaxLength = 30
        Me.txtKeyword.Name = "txtKeyword"
        Me.txtKeyword.Size = New System.Drawing.Size(340, 20)
        Me.txtKeyword.TabIndex = 53
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(268, 106)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "έως"
        '
        'DateInsertTo
        '
        Me.DateInsertTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateInsertTo.Location = New System.Drawing.Point(305, 102)
        Me.DateInsertTo.Name = "DateInsertTo"
        Me.DateInsertTo.ShowCheckBox = True
        Me.DateInsertTo.Size = New System.Drawing.Size(105, 20)
        Me.DateInsertTo.TabIndex = 48
        '
        'DateInsertFrom
        '
        Me.DateInsertFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateInsertFrom.Location = New System.Drawing.Point(84, 102)
        Me.DateInsertFrom.Name = "DateInsertFrom"
        Me.DateInsertFrom.ShowCheckBox = True
        Me.DateInsertFrom.Size = New System.Drawing.Size(105, 20)
        Me.DateInsertFrom.TabIndex = 47
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(22, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 55
        Me.Label6.Text = "Λέξη κλειδί"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(7, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 13)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Εγγραφή από"
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.Location = New System.Drawing.Point(12, 201)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(69, 13)
        Me.lblState.TabIndex = 67
        Me.lblState.Text = "Κατάσταση:"
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmMembersIndex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(877, 535)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmMembersIndex"
        Me.Text = "frmMembersIndex"
        Me.MNU.ResumeLayout(False)
        CType(Me.grdMembers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlDates.ResumeLayout(False)
        Me.pnlDates.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grdMembers As System.Windows.Forms.DataGridView
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lblMembers As System.Windows.Forms.Label
    Friend WithEvents lnkSearchForm As System.Windows.Forms.LinkLabel
    Friend WithEvents chkOnlyActive As System.Windows.Forms.CheckBox
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DateInsertTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateInsertFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkInFatherName As System.Windows.Forms.CheckBox
    Friend WithEvents chkInLastName As System.Windows.Forms.CheckBox
    Friend WithEvents chkInName As System.Windows.Forms.CheckBox
    Friend WithEvents txtKeyword As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkInComments As System.Windows.Forms.CheckBox
    Friend WithEvents chkInEmail As System.Windows.Forms.CheckBox
    Friend WithEvents chkInAddress As System.Windows.Forms.CheckBox
    Friend WithEvents cboField As System.Windows.Forms.ComboBox
    Friend WithEvents pnlDates As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents OPFL As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cboBoolVal As System.Windows.Forms.ComboBox
    Friend WithEvents mnuLabels As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFL As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuRecord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAllRecords As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChargesSum As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
End Class
