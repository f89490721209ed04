<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemberRecord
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
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.pnlFilter = New System.Windows.Forms.Panel()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.cboPriceItems = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnCalculate = New System.Windows.Forms.Button()
        Me.DateTo = New System.Windows.Forms.DateTimePicker()
        Me.DateFrom = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlMember = New System.Windows.Forms.Panel()
        Me.lblDue = New System.Windows.Forms.Label()
        Me.lblMember = New System.Windows.Forms.Label()
        Me.lblHint = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlCredits = New System.Windows.Forms.Panel()
        Me.grdCredits = New System.Windows.Forms.DataGridView()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.SPL = New System.Windows.Forms.Splitter()
        Me.pnlCharges = New System.Windows.Forms.Panel()
        Me.grdCharges = New System.Windows.Forms.DataGridView()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.MNU.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        Me.pnlMember.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlCredits.SuspendLayout()
        CType(Me.grdCredits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCharges.SuspendLayout()
        CType(Me.grdCharges, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuEdit, Me.ToolStripSeparator1, Me.mnuDelete})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(142, 76)
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(141, 22)
        Me.mnuNew.Text = "Νέα χρέωση"
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(141, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(138, 6)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(141, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.pnlFilter)
        Me.pnlTop.Controls.Add(Me.pnlMember)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(934, 191)
        Me.pnlTop.TabIndex = 8
        '
        'pnlFilter
        '
        Me.pnlFilter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlFilter.Controls.Add(Me.btnClear)
        Me.pnlFilter.Controls.Add(Me.cboPriceItems)
        Me.pnlFilter.Controls.Add(Me.Label13)
        Me.pnlFilter.Controls.Add(Me.btnCalculate)
        Me.pnlFilter.Controls.Add(Me.DateTo)
        Me.pnlFilter.Controls.Add(Me.DateFrom)
        Me.pnlFilter.Controls.Add(Me.Label12)
        Me.pnlFilter.Controls.Add(Me.Label11)
        Me.pnlFilter.Controls.Add(Me.Label14)
        Me.pnlFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFilter.Location = New System.Drawing.Point(0, 81)
        Me.pnlFilter.Name = "pnlFilter"
        Me.pnlFilter.Size = New System.Drawing.Size(934, 110)
        Me.pnlFilter.TabIndex = 7
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(134, 80)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(200, 21)
        Me.btnClear.TabIndex = 4
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'cboPriceItems
        '
        Me.cboPriceItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPriceItems.FormattingEnabled = True
        Me.cboPriceItems.Location = New System.Drawing.Point(134, 28)
        Me.cboPriceItems.Name = "cboPriceItems"
        Me.cboPriceItems.Size = New System.Drawing.Size(442, 21)
        Me.cboPriceItems.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(75, 31)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 13)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "Εισφορά:"
        '
        'btnCalculate
        '
        Me.btnCalculate.Location = New System.Drawing.Point(376, 80)
        Me.btnCalculate.Name = "btnCalculate"
        Me.btnCalculate.Size = New System.Drawing.Size(200, 21)
        Me.btnCalculate.TabIndex = 3
        Me.btnCalculate.Text = "Υπολογισμός"
        Me.btnCalculate.UseVisualStyleBackColor = True
        '
        'DateTo
        '
        Me.DateTo.Location = New System.Drawing.Point(376, 54)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.Size = New System.Drawing.Size(200, 20)
        Me.DateTo.TabIndex = 2
        '
        'DateFrom
        '
        Me.DateFrom.Location = New System.Drawing.Point(134, 54)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.Size = New System.Drawing.Size(200, 20)
        Me.DateFrom.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(340, 58)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "έως:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 58)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(119, 13)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Χρονική περίοδος από:"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Gainsboro
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(934, 23)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Φίλτρο αναζήτησης κινήσεων"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMember
        '
        Me.pnlMember.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlMember.Controls.Add(Me.lblDue)
        Me.pnlMember.Controls.Add(Me.lblMember)
        Me.pnlMember.Controls.Add(Me.lblHint)
        Me.pnlMember.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMember.Location = New System.Drawing.Point(0, 0)
        Me.pnlMember.Name = "pnlMember"
        Me.pnlMember.Size = New System.Drawing.Size(934, 81)
        Me.pnlMember.TabIndex = 6
        '
        'lblDue
        '
        Me.lblDue.BackColor = System.Drawing.Color.Beige
        Me.lblDue.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblDue.Location = New System.Drawing.Point(0, 58)
        Me.lblDue.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.lblDue.Name = "lblDue"
        Me.lblDue.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblDue.Size = New System.Drawing.Size(934, 23)
        Me.lblDue.TabIndex = 7
        Me.lblDue.Text = "Οφειλή 390,00"
        Me.lblDue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMember
        '
        Me.lblMember.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMember.Location = New System.Drawing.Point(9, 30)
        Me.lblMember.Name = "lblMember"
        Me.lblMember.Size = New System.Drawing.Size(913, 20)
        Me.lblMember.TabIndex = 1
        Me.lblMember.Text = "Member's details...."
        Me.lblMember.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.Gainsboro
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHint.Location = New System.Drawing.Point(0, 0)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(934, 23)
        Me.lblHint.TabIndex = 0
        Me.lblHint.Text = "Στοιχεία μέλους"
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pnlCredits)
        Me.pnlMain.Controls.Add(Me.SPL)
        Me.pnlMain.Controls.Add(Me.pnlCharges)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 191)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain.Size = New System.Drawing.Size(934, 373)
        Me.pnlMain.TabIndex = 9
        '
        'pnlCredits
        '
        Me.pnlCredits.BackColor = System.Drawing.Color.White
        Me.pnlCredits.Controls.Add(Me.grdCredits)
        Me.pnlCredits.Controls.Add(Me.Label10)
        Me.pnlCredits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCredits.Location = New System.Drawing.Point(475, 2)
        Me.pnlCredits.Name = "pnlCredits"
        Me.pnlCredits.Size = New System.Drawing.Size(457, 369)
        Me.pnlCredits.TabIndex = 9
        '
        'grdCredits
        '
        Me.grdCredits.AllowUserToAddRows = False
        Me.grdCredits.AllowUserToDeleteRows = False
        Me.grdCredits.BackgroundColor = System.Drawing.Color.White
        Me.grdCredits.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdCredits.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCredits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCredits.Location = New System.Drawing.Point(0, 23)
        Me.grdCredits.MultiSelect = False
        Me.grdCredits.Name = "grdCredits"
        Me.grdCredits.Size = New System.Drawing.Size(457, 346)
        Me.grdCredits.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Gainsboro
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.Label10.Size = New System.Drawing.Size(457, 23)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Πιστώσεις"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SPL
        '
        Me.SPL.Location = New System.Drawing.Point(472, 2)
        Me.SPL.Name = "SPL"
        Me.SPL.Size = New System.Drawing.Size(3, 369)
        Me.SPL.TabIndex = 8
        Me.SPL.TabStop = False
        '
        'pnlCharges
        '
        Me.pnlCharges.BackColor = System.Drawing.Color.White
        Me.pnlCharges.Controls.Add(Me.grdCharges)
        Me.pnlCharges.Controls.Add(Me.Label9)
        Me.pnlCharges.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlCharges.Location = New System.Drawing.Point(2, 2)
        Me.pnlCharges.Name = "pnlCharges"
        Me.pnlCharges.Size = New System.Drawing.Size(470, 369)
        Me.pnlCharges.TabIndex = 7
        '
        'grdCharges
        '
        Me.grdCharges.AllowUserToAddRows = False
        Me.grdCharges.AllowUserToDeleteRows = False
        Me.grdCharges.BackgroundColor = System.Drawing.Color.White
        Me.grdCharges.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdCharges.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCharges.ContextMenuStrip = Me.MNU
        Me.grdCharges.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCharges.Location = New System.Drawing.Point(0, 23)
        Me.grdCharges.MultiSelect = False
        Me.grdCharges.Name = "grdCharges"
        Me.grdCharges.Size = New System.Drawing.Size(470, 346)
        Me.grdCharges.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Gainsboro
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.Label9.Size = New System.Drawing.Size(470, 23)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Χρεώσεις"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMemberRecord
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClientSize = New System.Drawing.Size(934, 564)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmMemberRecord"
        Me.Text = "frmMemberRecord"
        Me.MNU.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlFilter.ResumeLayout(False)
        Me.pnlFilter.PerformLayout()
        Me.pnlMember.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlCredits.ResumeLayout(False)
        CType(Me.grdCredits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCharges.ResumeLayout(False)
        CType(Me.grdCharges, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlFilter As System.Windows.Forms.Panel
    Friend WithEvents cboPriceItems As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnCalculate As System.Windows.Forms.Button
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents pnlMember As System.Windows.Forms.Panel
    Friend WithEvents lblDue As System.Windows.Forms.Label
    Friend WithEvents lblMember As System.Windows.Forms.Label
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlCredits As System.Windows.Forms.Panel
    Friend WithEvents grdCredits As System.Windows.Forms.DataGridView
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SPL As System.Windows.Forms.Splitter
    Friend WithEvents pnlCharges As System.Windows.Forms.Panel
    Friend WithEvents grdCharges As System.Windows.Forms.DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
End Class
