<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBudgetCodes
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
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAssesment = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlResults = New System.Windows.Forms.Panel
        Me.txtFunds = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblFunds = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.grpDone = New System.Windows.Forms.GroupBox
        Me.lblDoneBallance = New System.Windows.Forms.Label
        Me.lblDoneOutcome = New System.Windows.Forms.Label
        Me.lblDoneIncome = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.grpForeCast = New System.Windows.Forms.GroupBox
        Me.lblForecastBallance = New System.Windows.Forms.Label
        Me.lblForecastOutcome = New System.Windows.Forms.Label
        Me.lblForcastIncome = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblHint = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        CType(Me.grdCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.pnlResults.SuspendLayout()
        Me.grpDone.SuspendLayout()
        Me.grpForeCast.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdCodes
        '
        Me.grdCodes.AllowUserToAddRows = False
        Me.grdCodes.AllowUserToDeleteRows = False
        Me.grdCodes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCodes.ContextMenuStrip = Me.MNU
        Me.grdCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCodes.Location = New System.Drawing.Point(0, 139)
        Me.grdCodes.MultiSelect = False
        Me.grdCodes.Name = "grdCodes"
        Me.grdCodes.Size = New System.Drawing.Size(864, 475)
        Me.grdCodes.TabIndex = 0
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuResetAll, Me.ToolStripSeparator1, Me.mnuPaste, Me.mnuDelete, Me.mnuPrint, Me.mnuAssesment})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(278, 120)
        '
        'mnuResetAll
        '
        Me.mnuResetAll.Name = "mnuResetAll"
        Me.mnuResetAll.Size = New System.Drawing.Size(277, 22)
        Me.mnuResetAll.Text = "Μηδενισμός όλων"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(274, 6)
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.Size = New System.Drawing.Size(277, 22)
        Me.mnuPaste.Text = "Επικόλληση"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(277, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(277, 22)
        Me.mnuPrint.Text = "Επισκόπηση προϋπολογισμού"
        '
        'mnuAssesment
        '
        Me.mnuAssesment.Name = "mnuAssesment"
        Me.mnuAssesment.Size = New System.Drawing.Size(277, 22)
        Me.mnuAssesment.Text = "Πρόχειρος απολογισμός (με κριτήρια)"
        '
        'pnlResults
        '
        Me.pnlResults.Controls.Add(Me.txtFunds)
        Me.pnlResults.Controls.Add(Me.Label4)
        Me.pnlResults.Controls.Add(Me.lblFunds)
        Me.pnlResults.Controls.Add(Me.Label5)
        Me.pnlResults.Controls.Add(Me.grpDone)
        Me.pnlResults.Controls.Add(Me.grpForeCast)
        Me.pnlResults.Controls.Add(Me.lblHint)
        Me.pnlResults.Controls.Add(Me.Label10)
        Me.pnlResults.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlResults.Location = New System.Drawing.Point(0, 0)
        Me.pnlResults.Name = "pnlResults"
        Me.pnlResults.Size = New System.Drawing.Size(864, 139)
        Me.pnlResults.TabIndex = 2
        '
        'txtFunds
        '
        Me.txtFunds.Location = New System.Drawing.Point(279, 76)
        Me.txtFunds.MaxLength = 20
        Me.txtFunds.Name = "txtFunds"
        Me.txtFunds.Size = New System.Drawing.Size(138, 20)
        Me.txtFunds.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(246, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Χρήση αποθεματικού"
        '
        'lblFunds
        '
        Me.lblFunds.BackColor = System.Drawing.Color.White
        Me.lblFunds.Location = New System.Drawing.Point(246, 32)
        Me.lblFunds.Name = "lblFunds"
        Me.lblFunds.Size = New System.Drawing.Size(171, 15)
        Me.lblFunds.TabIndex = 12
        Me.lblFunds.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(246, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(159, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Διαθέσιμο χρηματικό υπόλοιπο"
        '
        'grpDone
        '
        Me.grpDone.Controls.Add(Me.lblDoneBallance)
        Me.grpDone.Controls.Add(Me.lblDoneOutcome)
        Me.grpDone.Controls.Add(Me.lblDoneIncome)
        Me.grpDone.Controls.Add(Me.Label7)
        Me.grpDone.Controls.Add(Me.Label8)
        Me.grpDone.Controls.Add(Me.Label9)
        Me.grpDone.Location = New System.Drawing.Point(431, 12)
        Me.grpDone.Name = "grpDone"
        Me.grpDone.Size = New System.Drawing.Size(228, 96)
        Me.grpDone.TabIndex = 6
        Me.grpDone.TabStop = False
        Me.grpDone.Text = "Πραγματοποιηθέντα"
        '
        'lblDoneBallance
        '
        Me.lblDoneBallance.BackColor = System.Drawing.Color.White
        Me.lblDoneBallance.Location = New System.Drawing.Point(99, 65)
        Me.lblDoneBallance.Name = "lblDoneBallance"
        Me.lblDoneBallance.Size = New System.Drawing.Size(120, 15)
        Me.lblDoneBallance.TabIndex = 10
        Me.lblDoneBallance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDoneOutcome
        '
        Me.lblDoneOutcome.BackColor = System.Drawing.Color.White
        Me.lblDoneOutcome.Location = New System.Drawing.Point(99, 42)
        Me.lblDoneOutcome.Name = "lblDoneOutcome"
        Me.lblDoneOutcome.Size = New System.Drawing.Size(120, 15)
        Me.lblDoneOutcome.TabIndex = 9
        Me.lblDoneOutcome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDoneIncome
        '
        Me.lblDoneIncome.BackColor = System.Drawing.Color.White
        Me.lblDoneIncome.Location = New System.Drawing.Point(99, 19)
        Me.lblDoneIncome.Name = "lblDoneIncome"
        Me.lblDoneIncome.Size = New System.Drawing.Size(120, 15)
        Me.lblDoneIncome.TabIndex = 8
        Me.lblDoneIncome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(50, 65)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Ισοζύγιο:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Σύνολο εσόδων:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Σύνολο δαπανών:"
        '
        'grpForeCast
        '
        Me.grpForeCast.Controls.Add(Me.lblForecastBallance)
        Me.grpForeCast.Controls.Add(Me.lblForecastOutcome)
        Me.grpForeCast.Controls.Add(Me.lblForcastIncome)
        Me.grpForeCast.Controls.Add(Me.Label3)
        Me.grpForeCast.Controls.Add(Me.Label2)
        Me.grpForeCast.Controls.Add(Me.Label1)
        Me.grpForeCast.Location = New System.Drawing.Point(12, 12)
        Me.grpForeCast.Name = "grpForeCast"
        Me.grpForeCast.Size = New System.Drawing.Size(228, 96)
        Me.grpForeCast.TabIndex = 5
        Me.grpForeCast.TabStop = False
        Me.grpForeCast.Text = "Πρόβλεφθέντα"
        '
        'lblForecastBallance
        '
        Me.lblForecastBallance.BackColor = System.Drawing.Color.White
        Me.lblForecastBallance.Location = New System.Drawing.Point(99, 65)
        Me.lblForecastBallance.Name = "lblForecastBallance"
        Me.lblForecastBallance.Size = New System.Drawing.Size(120, 15)
        Me.lblForecastBallance.TabIndex = 10
        Me.lblForecastBallance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblForecastOutcome
        '
        Me.lblForecastOutcome.BackColor = System.Drawing.Color.White
        Me.lblForecastOutcome.Location = New System.Drawing.Point(99, 42)
        Me.lblForecastOutcome.Name = "lblForecastOutcome"
        Me.lblForecastOutcome.Size = New System.Drawing.Size(120, 15)
        Me.lblForecastOutcome.TabIndex = 9
        Me.lblForecastOutcome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblForcastIncome
        '
        Me.lblForcastIncome.BackColor = System.Drawing.Color.White
        Me.lblForcastIncome.Location = New System.Drawing.Point(99, 19)
        Me.lblForcastIncome.Name = "lblForcastIncome"
        Me.lblForcastIncome.Size = New System.Drawing.Size(120, 15)
        Me.lblForcastIncome.TabIndex = 8
        Me.lblForcastIncome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(50, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Ισοζύγιο:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Σύνολο εσόδων:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Σύνολο δαπανών:"
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblHint.Location = New System.Drawing.Point(0, 116)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(864, 23)
        Me.lblHint.TabIndex = 2
        Me.lblHint.Text = "Κωδικοί και προβλέψεις προϋπολογισμού"
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(246, 79)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Ποσό:"
        '
        'frmBudgetCodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 614)
        Me.Controls.Add(Me.grdCodes)
        Me.Controls.Add(Me.pnlResults)
        Me.KeyPreview = True
        Me.Name = "frmBudgetCodes"
        Me.Text = "frmBudgetCodes"
        CType(Me.grdCodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.pnlResults.ResumeLayout(False)
        Me.pnlResults.PerformLayout()
        Me.grpDone.ResumeLayout(False)
        Me.grpDone.PerformLayout()
        Me.grpForeCast.ResumeLayout(False)
        Me.grpForeCast.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdCodes As System.Windows.Forms.DataGridView
    Friend WithEvents pnlResults As System.Windows.Forms.Panel
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents grpForeCast As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblForecastBallance As System.Windows.Forms.Label
    Friend WithEvents lblForecastOutcome As System.Windows.Forms.Label
    Friend WithEvents lblForcastIncome As System.Windows.Forms.Label
    Friend WithEvents grpDone As System.Windows.Forms.GroupBox
    Friend WithEvents lblDoneBallance As System.Windows.Forms.Label
    Friend WithEvents lblDoneOutcome As System.Windows.Forms.Label
    Friend WithEvents lblDoneIncome As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtFunds As System.Windows.Forms.TextBox
    Friend WithEvents lblFunds As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAssesment As System.Windows.Forms.ToolStripMenuItem
End Class
