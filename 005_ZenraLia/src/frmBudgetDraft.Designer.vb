<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBudgetDraft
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
        Me.grdCodes = New System.Windows.Forms.DataGridView
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuResetAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopyAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtBallanceNew = New System.Windows.Forms.TextBox
        Me.txtIncomeSumNew = New System.Windows.Forms.TextBox
        Me.txtIncomeSumNow = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtBallanceNow = New System.Windows.Forms.TextBox
        Me.txtUsedFundsNew = New System.Windows.Forms.TextBox
        Me.txtUsedFundsNow = New System.Windows.Forms.TextBox
        Me.txtOutcomesNew = New System.Windows.Forms.TextBox
        Me.txtOutcomesNow = New System.Windows.Forms.TextBox
        Me.txtIncomesNew = New System.Windows.Forms.TextBox
        Me.txtIncomesNow = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblNextYear = New System.Windows.Forms.Label
        Me.lblCurrYear = New System.Windows.Forms.Label
        Me.lblHint = New System.Windows.Forms.Label
        CType(Me.grdCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdCodes
        '
        Me.grdCodes.AllowUserToAddRows = False
        Me.grdCodes.AllowUserToDeleteRows = False
        Me.grdCodes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCodes.ContextMenuStrip = Me.MNU
        Me.grdCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCodes.Location = New System.Drawing.Point(0, 197)
        Me.grdCodes.MultiSelect = False
        Me.grdCodes.Name = "grdCodes"
        Me.grdCodes.Size = New System.Drawing.Size(964, 267)
        Me.grdCodes.TabIndex = 3
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuResetAll, Me.mnuCopyAll, Me.mnuPrint})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(174, 70)
        '
        'mnuResetAll
        '
        Me.mnuResetAll.Name = "mnuResetAll"
        Me.mnuResetAll.Size = New System.Drawing.Size(173, 22)
        Me.mnuResetAll.Text = "Μηδενισμός όλων"
        '
        'mnuCopyAll
        '
        Me.mnuCopyAll.Name = "mnuCopyAll"
        Me.mnuCopyAll.Size = New System.Drawing.Size(173, 22)
        Me.mnuCopyAll.Text = "Μεταφορά όλων"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(173, 22)
        Me.mnuPrint.Text = "Επισκόπηση"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.txtBallanceNew)
        Me.pnlTop.Controls.Add(Me.txtIncomeSumNew)
        Me.pnlTop.Controls.Add(Me.txtIncomeSumNow)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.txtBallanceNow)
        Me.pnlTop.Controls.Add(Me.txtUsedFundsNew)
        Me.pnlTop.Controls.Add(Me.txtUsedFundsNow)
        Me.pnlTop.Controls.Add(Me.txtOutcomesNew)
        Me.pnlTop.Controls.Add(Me.txtOutcomesNow)
        Me.pnlTop.Controls.Add(Me.txtIncomesNew)
        Me.pnlTop.Controls.Add(Me.txtIncomesNow)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.lblNextYear)
        Me.pnlTop.Controls.Add(Me.lblCurrYear)
        Me.pnlTop.Controls.Add(Me.lblHint)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(964, 197)
        Me.pnlTop.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label6.Location = New System.Drawing.Point(415, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(213, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "<- πληκτρολογήστε εδώ τη νέα πρόβλεψη"
        '
        'txtBallanceNew
        '
        Me.txtBallanceNew.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBallanceNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.txtBallanceNew.Location = New System.Drawing.Point(270, 135)
        Me.txtBallanceNew.MaxLength = 16
        Me.txtBallanceNew.Name = "txtBallanceNew"
        Me.txtBallanceNew.ReadOnly = True
        Me.txtBallanceNew.Size = New System.Drawing.Size(139, 21)
        Me.txtBallanceNew.TabIndex = 22
        '
        'txtIncomeSumNew
        '
        Me.txtIncomeSumNew.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtIncomeSumNew.Location = New System.Drawing.Point(270, 81)
        Me.txtIncomeSumNew.MaxLength = 16
        Me.txtIncomeSumNew.Name = "txtIncomeSumNew"
        Me.txtIncomeSumNew.ReadOnly = True
        Me.txtIncomeSumNew.Size = New System.Drawing.Size(139, 20)
        Me.txtIncomeSumNew.TabIndex = 21
        '
        'txtIncomeSumNow
        '
        Me.txtIncomeSumNow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtIncomeSumNow.Location = New System.Drawing.Point(123, 81)
        Me.txtIncomeSumNow.MaxLength = 16
        Me.txtIncomeSumNow.Name = "txtIncomeSumNow"
        Me.txtIncomeSumNow.ReadOnly = True
        Me.txtIncomeSumNow.Size = New System.Drawing.Size(139, 20)
        Me.txtIncomeSumNow.TabIndex = 20
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(40, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Τελικό σύνολο:"
        '
        'txtBallanceNow
        '
        Me.txtBallanceNow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtBallanceNow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.txtBallanceNow.Location = New System.Drawing.Point(123, 135)
        Me.txtBallanceNow.MaxLength = 16
        Me.txtBallanceNow.Name = "txtBallanceNow"
        Me.txtBallanceNow.ReadOnly = True
        Me.txtBallanceNow.Size = New System.Drawing.Size(139, 21)
        Me.txtBallanceNow.TabIndex = 18
        '
        'txtUsedFundsNew
        '
        Me.txtUsedFundsNew.Location = New System.Drawing.Point(270, 55)
        Me.txtUsedFundsNew.MaxLength = 16
        Me.txtUsedFundsNew.Name = "txtUsedFundsNew"
        Me.txtUsedFundsNew.Size = New System.Drawing.Size(139, 20)
        Me.txtUsedFundsNew.TabIndex = 17
        '
        'txtUsedFundsNow
        '
        Me.txtUsedFundsNow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtUsedFundsNow.Location = New System.Drawing.Point(123, 55)
        Me.txtUsedFundsNow.MaxLength = 16
        Me.txtUsedFundsNow.Name = "txtUsedFundsNow"
        Me.txtUsedFundsNow.ReadOnly = True
        Me.txtUsedFundsNow.Size = New System.Drawing.Size(139, 20)
        Me.txtUsedFundsNow.TabIndex = 16
        '
        'txtOutcomesNew
        '
        Me.txtOutcomesNew.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtOutcomesNew.Location = New System.Drawing.Point(270, 107)
        Me.txtOutcomesNew.MaxLength = 16
        Me.txtOutcomesNew.Name = "txtOutcomesNew"
        Me.txtOutcomesNew.ReadOnly = True
        Me.txtOutcomesNew.Size = New System.Drawing.Size(139, 20)
        Me.txtOutcomesNew.TabIndex = 15
        '
        'txtOutcomesNow
        '
        Me.txtOutcomesNow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtOutcomesNow.Location = New System.Drawing.Point(123, 107)
        Me.txtOutcomesNow.MaxLength = 16
        Me.txtOutcomesNow.Name = "txtOutcomesNow"
        Me.txtOutcomesNow.ReadOnly = True
        Me.txtOutcomesNow.Size = New System.Drawing.Size(139, 20)
        Me.txtOutcomesNow.TabIndex = 14
        '
        'txtIncomesNew
        '
        Me.txtIncomesNew.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtIncomesNew.Location = New System.Drawing.Point(270, 29)
        Me.txtIncomesNew.MaxLength = 16
        Me.txtIncomesNew.Name = "txtIncomesNew"
        Me.txtIncomesNew.ReadOnly = True
        Me.txtIncomesNew.Size = New System.Drawing.Size(139, 20)
        Me.txtIncomesNew.TabIndex = 13
        '
        'txtIncomesNow
        '
        Me.txtIncomesNow.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtIncomesNow.Location = New System.Drawing.Point(123, 29)
        Me.txtIncomesNow.MaxLength = 16
        Me.txtIncomesNow.Name = "txtIncomesNow"
        Me.txtIncomesNow.ReadOnly = True
        Me.txtIncomesNow.Size = New System.Drawing.Size(139, 20)
        Me.txtIncomesNow.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(72, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Ισοζύγιο:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Χρήση αποθεματικού:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(34, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Σύνολο εξόδων:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Σύνολο εσόδων:"
        '
        'lblNextYear
        '
        Me.lblNextYear.BackColor = System.Drawing.Color.SaddleBrown
        Me.lblNextYear.ForeColor = System.Drawing.Color.White
        Me.lblNextYear.Location = New System.Drawing.Point(270, 7)
        Me.lblNextYear.Name = "lblNextYear"
        Me.lblNextYear.Size = New System.Drawing.Size(139, 18)
        Me.lblNextYear.TabIndex = 7
        Me.lblNextYear.Text = "Forecast"
        Me.lblNextYear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCurrYear
        '
        Me.lblCurrYear.BackColor = System.Drawing.Color.DarkBlue
        Me.lblCurrYear.ForeColor = System.Drawing.Color.White
        Me.lblCurrYear.Location = New System.Drawing.Point(123, 7)
        Me.lblCurrYear.Name = "lblCurrYear"
        Me.lblCurrYear.Size = New System.Drawing.Size(139, 18)
        Me.lblCurrYear.TabIndex = 6
        Me.lblCurrYear.Text = "Forecast"
        Me.lblCurrYear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblHint.Location = New System.Drawing.Point(0, 174)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(964, 23)
        Me.lblHint.TabIndex = 5
        Me.lblHint.Text = "Κωδικοί και προβλέψεις προϋπολογισμού"
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmBudgetDraft
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 464)
        Me.Controls.Add(Me.grdCodes)
        Me.Controls.Add(Me.pnlTop)
        Me.KeyPreview = True
        Me.Name = "frmBudgetDraft"
        Me.Text = "frmBudgetDraft"
        CType(Me.grdCodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdCodes As System.Windows.Forms.DataGridView
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuResetAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblNextYear As System.Windows.Forms.Label
    Friend WithEvents lblCurrYear As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtIncomesNew As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomesNow As System.Windows.Forms.TextBox
    Friend WithEvents txtUsedFundsNew As System.Windows.Forms.TextBox
    Friend WithEvents txtUsedFundsNow As System.Windows.Forms.TextBox
    Friend WithEvents txtOutcomesNew As System.Windows.Forms.TextBox
    Friend WithEvents txtOutcomesNow As System.Windows.Forms.TextBox
    Friend WithEvents txtBallanceNow As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomeSumNew As System.Windows.Forms.TextBox
    Friend WithEvents txtIncomeSumNow As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtBallanceNew As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
