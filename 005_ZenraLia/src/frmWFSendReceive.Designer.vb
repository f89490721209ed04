<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWFSendReceive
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
        Me.SPL = New System.Windows.Forms.Splitter()
        Me.pnlTools = New System.Windows.Forms.Panel()
        Me.btnSendAll = New System.Windows.Forms.Button()
        Me.btnReceive = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlFilter = New System.Windows.Forms.Panel()
        Me.cboInvoiceTypes = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboOutcomeTypes = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkShowDeleted = New System.Windows.Forms.CheckBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.cboLabors = New System.Windows.Forms.ComboBox()
        Me.DateTo = New System.Windows.Forms.DateTimePicker()
        Me.DateFrom = New System.Windows.Forms.DateTimePicker()
        Me.cboBudgetCodes = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.grdItems = New System.Windows.Forms.DataGridView()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOutcome = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSend = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuReject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.BGW = New System.ComponentModel.BackgroundWorker()
        Me.OFile = New System.Windows.Forms.OpenFileDialog()
        Me.pnlTop.SuspendLayout()
        Me.pnlTools.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        CType(Me.grdItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.LightSteelBlue
        Me.pnlTop.Controls.Add(Me.SPL)
        Me.pnlTop.Controls.Add(Me.pnlTools)
        Me.pnlTop.Controls.Add(Me.pnlFilter)
        Me.pnlTop.Controls.Add(Me.lblInfo)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(964, 241)
        Me.pnlTop.TabIndex = 0
        '
        'SPL
        '
        Me.SPL.Location = New System.Drawing.Point(524, 0)
        Me.SPL.Name = "SPL"
        Me.SPL.Size = New System.Drawing.Size(3, 218)
        Me.SPL.TabIndex = 65
        Me.SPL.TabStop = False
        '
        'pnlTools
        '
        Me.pnlTools.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTools.Controls.Add(Me.btnSendAll)
        Me.pnlTools.Controls.Add(Me.btnReceive)
        Me.pnlTools.Controls.Add(Me.Label6)
        Me.pnlTools.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTools.Location = New System.Drawing.Point(524, 0)
        Me.pnlTools.Name = "pnlTools"
        Me.pnlTools.Size = New System.Drawing.Size(440, 218)
        Me.pnlTools.TabIndex = 64
        '
        'btnSendAll
        '
        Me.btnSendAll.Location = New System.Drawing.Point(148, 49)
        Me.btnSendAll.Name = "btnSendAll"
        Me.btnSendAll.Size = New System.Drawing.Size(90, 90)
        Me.btnSendAll.TabIndex = 7
        Me.btnSendAll.Text = "Αποστολή όλων"
        Me.btnSendAll.UseVisualStyleBackColor = True
        '
        'btnReceive
        '
        Me.btnReceive.Location = New System.Drawing.Point(43, 49)
        Me.btnReceive.Name = "btnReceive"
        Me.btnReceive.Size = New System.Drawing.Size(90, 90)
        Me.btnReceive.TabIndex = 6
        Me.btnReceive.Text = "Έλεγχος και παραλαβή"
        Me.btnReceive.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Gainsboro
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Label6.Size = New System.Drawing.Size(440, 23)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Ενέργειες"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFilter
        '
        Me.pnlFilter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlFilter.Controls.Add(Me.cboInvoiceTypes)
        Me.pnlFilter.Controls.Add(Me.Label8)
        Me.pnlFilter.Controls.Add(Me.cboOutcomeTypes)
        Me.pnlFilter.Controls.Add(Me.Label7)
        Me.pnlFilter.Controls.Add(Me.chkShowDeleted)
        Me.pnlFilter.Controls.Add(Me.btnClear)
        Me.pnlFilter.Controls.Add(Me.btnSearch)
        Me.pnlFilter.Controls.Add(Me.cboLabors)
        Me.pnlFilter.Controls.Add(Me.DateTo)
        Me.pnlFilter.Controls.Add(Me.DateFrom)
        Me.pnlFilter.Controls.Add(Me.cboBudgetCodes)
        Me.pnlFilter.Controls.Add(Me.Label4)
        Me.pnlFilter.Controls.Add(Me.Label3)
        Me.pnlFilter.Controls.Add(Me.Label2)
        Me.pnlFilter.Controls.Add(Me.Label1)
        Me.pnlFilter.Controls.Add(Me.Label5)
        Me.pnlFilter.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlFilter.Location = New System.Drawing.Point(0, 0)
        Me.pnlFilter.Name = "pnlFilter"
        Me.pnlFilter.Size = New System.Drawing.Size(524, 218)
        Me.pnlFilter.TabIndex = 63
        '
        'cboInvoiceTypes
        '
        Me.cboInvoiceTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboInvoiceTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboInvoiceTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboInvoiceTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInvoiceTypes.FormattingEnabled = True
        Me.cboInvoiceTypes.Location = New System.Drawing.Point(100, 98)
        Me.cboInvoiceTypes.Name = "cboInvoiceTypes"
        Me.cboInvoiceTypes.Size = New System.Drawing.Size(416, 21)
        Me.cboInvoiceTypes.TabIndex = 77
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 102)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 76
        Me.Label8.Text = "Είδος παρ/κού:"
        '
        'cboOutcomeTypes
        '
        Me.cboOutcomeTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOutcomeTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboOutcomeTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboOutcomeTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutcomeTypes.FormattingEnabled = True
        Me.cboOutcomeTypes.Location = New System.Drawing.Point(100, 76)
        Me.cboOutcomeTypes.Name = "cboOutcomeTypes"
        Me.cboOutcomeTypes.Size = New System.Drawing.Size(416, 21)
        Me.cboOutcomeTypes.TabIndex = 75
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(37, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 74
        Me.Label7.Text = "Αιτιολογία:"
        '
        'chkShowDeleted
        '
        Me.chkShowDeleted.AutoSize = True
        Me.chkShowDeleted.Location = New System.Drawing.Point(106, 149)
        Me.chkShowDeleted.Name = "chkShowDeleted"
        Me.chkShowDeleted.Size = New System.Drawing.Size(173, 17)
        Me.chkShowDeleted.TabIndex = 73
        Me.chkShowDeleted.Text = "Εμφάνιση των διεγραμμένων"
        Me.chkShowDeleted.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(292, 171)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(146, 30)
        Me.btnClear.TabIndex = 72
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(102, 171)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(146, 30)
        Me.btnSearch.TabIndex = 71
        Me.btnSearch.Text = "Εύρεση"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'cboLabors
        '
        Me.cboLabors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLabors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboLabors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboLabors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLabors.FormattingEnabled = True
        Me.cboLabors.Location = New System.Drawing.Point(100, 32)
        Me.cboLabors.Name = "cboLabors"
        Me.cboLabors.Size = New System.Drawing.Size(416, 21)
        Me.cboLabors.TabIndex = 69
        '
        'DateTo
        '
        Me.DateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTo.Location = New System.Drawing.Point(292, 123)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.ShowCheckBox = True
        Me.DateTo.Size = New System.Drawing.Size(146, 20)
        Me.DateTo.TabIndex = 68
        '
        'DateFrom
        '
        Me.DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateFrom.Location = New System.Drawing.Point(102, 123)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.ShowCheckBox = True
        Me.DateFrom.Size = New System.Drawing.Size(146, 20)
        Me.DateFrom.TabIndex = 67
        '
        'cboBudgetCodes
        '
        Me.cboBudgetCodes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBudgetCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboBudgetCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBudgetCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBudgetCodes.FormattingEnabled = True
        Me.cboBudgetCodes.Location = New System.Drawing.Point(100, 54)
        Me.cboBudgetCodes.Name = "cboBudgetCodes"
        Me.cboBudgetCodes.Size = New System.Drawing.Size(416, 21)
        Me.cboBudgetCodes.TabIndex = 70
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 66
        Me.Label4.Text = "Κεφ. προϋπ/μού:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(254, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 65
        Me.Label3.Text = "έως:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(70, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "Από:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(49, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 63
        Me.Label1.Text = "Μονάδα:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Gainsboro
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Label5.Size = New System.Drawing.Size(524, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Κριτήρια εύρεσης κινήσεων"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Gainsboro
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblInfo.Location = New System.Drawing.Point(0, 218)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(964, 23)
        Me.lblInfo.TabIndex = 3
        Me.lblInfo.Text = "Κατάλογος κινήσεων"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdItems
        '
        Me.grdItems.AllowUserToAddRows = False
        Me.grdItems.AllowUserToDeleteRows = False
        Me.grdItems.BackgroundColor = System.Drawing.Color.White
        Me.grdItems.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdItems.ContextMenuStrip = Me.MNU
        Me.grdItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdItems.Location = New System.Drawing.Point(0, 241)
        Me.grdItems.MultiSelect = False
        Me.grdItems.Name = "grdItems"
        Me.grdItems.Size = New System.Drawing.Size(964, 343)
        Me.grdItems.TabIndex = 4
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOutcome, Me.ToolStripSeparator1, Me.mnuImport, Me.mnuSend, Me.ToolStripSeparator2, Me.mnuReject, Me.mnuDelete})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(191, 126)
        '
        'mnuOutcome
        '
        Me.mnuOutcome.Name = "mnuOutcome"
        Me.mnuOutcome.Size = New System.Drawing.Size(190, 22)
        Me.mnuOutcome.Text = "Ενταλματοποίηση"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(187, 6)
        '
        'mnuImport
        '
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.Size = New System.Drawing.Size(190, 22)
        Me.mnuImport.Text = "Εισαγωγή από αρχείο"
        '
        'mnuSend
        '
        Me.mnuSend.Name = "mnuSend"
        Me.mnuSend.Size = New System.Drawing.Size(190, 22)
        Me.mnuSend.Text = "Αποστολή"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(187, 6)
        '
        'mnuReject
        '
        Me.mnuReject.Name = "mnuReject"
        Me.mnuReject.Size = New System.Drawing.Size(190, 22)
        Me.mnuReject.Text = "Απόρριψη"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(190, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'BGW
        '
        '
        'frmWFSendReceive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 584)
        Me.Controls.Add(Me.grdItems)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmWFSendReceive"
        Me.Text = "frmWFSendReceive"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTools.ResumeLayout(False)
        Me.pnlFilter.ResumeLayout(False)
        Me.pnlFilter.PerformLayout()
        CType(Me.grdItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents grdItems As System.Windows.Forms.DataGridView
    Friend WithEvents BGW As System.ComponentModel.BackgroundWorker
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents pnlFilter As System.Windows.Forms.Panel
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents cboLabors As System.Windows.Forms.ComboBox
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboBudgetCodes As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlTools As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnSendAll As System.Windows.Forms.Button
    Friend WithEvents btnReceive As System.Windows.Forms.Button
    Friend WithEvents mnuOutcome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuReject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SPL As System.Windows.Forms.Splitter
    Friend WithEvents chkShowDeleted As System.Windows.Forms.CheckBox
    Friend WithEvents cboInvoiceTypes As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboOutcomeTypes As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents OFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
End Class
