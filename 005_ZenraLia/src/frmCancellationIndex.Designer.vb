<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCancellationIndex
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
        Me.btnSearch = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.grdCancellations = New System.Windows.Forms.DataGridView
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.lblVouchers = New System.Windows.Forms.Label
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.cboCancelType = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DateTo = New System.Windows.Forms.DateTimePicker
        Me.DateFrom = New System.Windows.Forms.DateTimePicker
        Me.lblItemLabel = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtIDFrom = New System.Windows.Forms.TextBox
        Me.txtIDTo = New System.Windows.Forms.TextBox
        Me.MNU.SuspendLayout()
        CType(Me.grdCancellations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(333, 95)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 21
        Me.btnSearch.Text = "Εύρεση"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(428, 95)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 22
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdit, Me.mnuView})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(141, 48)
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(140, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'mnuView
        '
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(140, 22)
        Me.mnuView.Text = "Επισκόπηση"
        '
        'grdCancellations
        '
        Me.grdCancellations.AllowUserToAddRows = False
        Me.grdCancellations.AllowUserToDeleteRows = False
        Me.grdCancellations.BackgroundColor = System.Drawing.Color.White
        Me.grdCancellations.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdCancellations.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCancellations.ContextMenuStrip = Me.MNU
        Me.grdCancellations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCancellations.Location = New System.Drawing.Point(0, 23)
        Me.grdCancellations.MultiSelect = False
        Me.grdCancellations.Name = "grdCancellations"
        Me.grdCancellations.Size = New System.Drawing.Size(974, 432)
        Me.grdCancellations.TabIndex = 3
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.White
        Me.pnlMain.Controls.Add(Me.grdCancellations)
        Me.pnlMain.Controls.Add(Me.lblVouchers)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 129)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(974, 455)
        Me.pnlMain.TabIndex = 5
        '
        'lblVouchers
        '
        Me.lblVouchers.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblVouchers.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVouchers.Location = New System.Drawing.Point(0, 0)
        Me.lblVouchers.Name = "lblVouchers"
        Me.lblVouchers.Size = New System.Drawing.Size(974, 23)
        Me.lblVouchers.TabIndex = 2
        Me.lblVouchers.Text = "Κατάλογος ακυρώσεων"
        Me.lblVouchers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.txtIDTo)
        Me.pnlTop.Controls.Add(Me.txtIDFrom)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.Label7)
        Me.pnlTop.Controls.Add(Me.lblItemLabel)
        Me.pnlTop.Controls.Add(Me.cboCancelType)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.DateTo)
        Me.pnlTop.Controls.Add(Me.DateFrom)
        Me.pnlTop.Controls.Add(Me.btnClear)
        Me.pnlTop.Controls.Add(Me.btnSearch)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(974, 129)
        Me.pnlTop.TabIndex = 4
        '
        'cboCancelType
        '
        Me.cboCancelType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCancelType.FormattingEnabled = True
        Me.cboCancelType.Location = New System.Drawing.Point(126, 61)
        Me.cboCancelType.Name = "cboCancelType"
        Me.cboCancelType.Size = New System.Drawing.Size(377, 21)
        Me.cboCancelType.TabIndex = 49
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label3.Location = New System.Drawing.Point(59, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "Ακυρώσεις"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(317, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "έως"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label4.Location = New System.Drawing.Point(13, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 13)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Περίοδος ακύρωσης"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(126, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "από"
        '
        'DateTo
        '
        Me.DateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTo.Location = New System.Drawing.Point(355, 5)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.ShowCheckBox = True
        Me.DateTo.Size = New System.Drawing.Size(148, 20)
        Me.DateTo.TabIndex = 44
        '
        'DateFrom
        '
        Me.DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateFrom.Location = New System.Drawing.Point(155, 5)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.ShowCheckBox = True
        Me.DateFrom.Size = New System.Drawing.Size(148, 20)
        Me.DateFrom.TabIndex = 43
        '
        'lblItemLabel
        '
        Me.lblItemLabel.AutoSize = True
        Me.lblItemLabel.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblItemLabel.Location = New System.Drawing.Point(30, 36)
        Me.lblItemLabel.Name = "lblItemLabel"
        Me.lblItemLabel.Size = New System.Drawing.Size(90, 13)
        Me.lblItemLabel.TabIndex = 50
        Me.lblItemLabel.Text = "Α/Α εντάλματος"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(317, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 52
        Me.Label6.Text = "έως"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(126, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 13)
        Me.Label7.TabIndex = 51
        Me.Label7.Text = "από"
        '
        'txtIDFrom
        '
        Me.txtIDFrom.Location = New System.Drawing.Point(155, 32)
        Me.txtIDFrom.MaxLength = 4
        Me.txtIDFrom.Name = "txtIDFrom"
        Me.txtIDFrom.Size = New System.Drawing.Size(148, 20)
        Me.txtIDFrom.TabIndex = 53
        '
        'txtIDTo
        '
        Me.txtIDTo.Location = New System.Drawing.Point(355, 32)
        Me.txtIDTo.MaxLength = 4
        Me.txtIDTo.Name = "txtIDTo"
        Me.txtIDTo.Size = New System.Drawing.Size(148, 20)
        Me.txtIDTo.TabIndex = 54
        '
        'frmCancellationIndex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(974, 584)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmCancellationIndex"
        Me.Text = "frmCancellationIndex"
        Me.MNU.ResumeLayout(False)
        CType(Me.grdCancellations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grdCancellations As System.Windows.Forms.DataGridView
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblVouchers As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboCancelType As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblItemLabel As System.Windows.Forms.Label
    Friend WithEvents txtIDTo As System.Windows.Forms.TextBox
    Friend WithEvents txtIDFrom As System.Windows.Forms.TextBox
End Class
