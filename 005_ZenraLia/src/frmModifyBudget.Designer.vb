<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModifyBudget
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
        Me.lstModifications = New System.Windows.Forms.ListView
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.grpModifItems = New System.Windows.Forms.GroupBox
        Me.lblCodeTitle = New System.Windows.Forms.TextBox
        Me.lblCode = New System.Windows.Forms.TextBox
        Me.btnAddToList = New System.Windows.Forms.Button
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.btnShowCodes = New System.Windows.Forms.Button
        Me.cboModifType = New System.Windows.Forms.ComboBox
        Me.txtReason = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblCodeLabel = New System.Windows.Forms.Label
        Me.grpDecision = New System.Windows.Forms.GroupBox
        Me.DecisionDate = New System.Windows.Forms.DateTimePicker
        Me.txtDecision = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlOverview = New System.Windows.Forms.Panel
        Me.txtFunds = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblFunds = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.grpDone = New System.Windows.Forms.GroupBox
        Me.lblDoneBallance = New System.Windows.Forms.Label
        Me.lblDoneOutcome = New System.Windows.Forms.Label
        Me.lblDoneIncome = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.grpForeCast = New System.Windows.Forms.GroupBox
        Me.lblForecastBallance = New System.Windows.Forms.Label
        Me.lblForecastOutcome = New System.Windows.Forms.Label
        Me.lblForcastIncome = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.grpModifItems.SuspendLayout()
        Me.grpDecision.SuspendLayout()
        Me.pnlOverview.SuspendLayout()
        Me.grpDone.SuspendLayout()
        Me.grpForeCast.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstModifications
        '
        Me.lstModifications.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstModifications.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstModifications.Location = New System.Drawing.Point(0, 364)
        Me.lstModifications.Name = "lstModifications"
        Me.lstModifications.Size = New System.Drawing.Size(784, 250)
        Me.lstModifications.TabIndex = 22
        Me.lstModifications.UseCompatibleStateImageBehavior = False
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.pnlMain)
        Me.pnlTop.Controls.Add(Me.pnlOverview)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(784, 341)
        Me.pnlTop.TabIndex = 32
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.grpModifItems)
        Me.pnlMain.Controls.Add(Me.grpDecision)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 103)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(784, 238)
        Me.pnlMain.TabIndex = 48
        '
        'grpModifItems
        '
        Me.grpModifItems.Controls.Add(Me.lblCodeTitle)
        Me.grpModifItems.Controls.Add(Me.lblCode)
        Me.grpModifItems.Controls.Add(Me.btnAddToList)
        Me.grpModifItems.Controls.Add(Me.txtAmount)
        Me.grpModifItems.Controls.Add(Me.btnShowCodes)
        Me.grpModifItems.Controls.Add(Me.cboModifType)
        Me.grpModifItems.Controls.Add(Me.txtReason)
        Me.grpModifItems.Controls.Add(Me.Label6)
        Me.grpModifItems.Controls.Add(Me.Label5)
        Me.grpModifItems.Controls.Add(Me.Label4)
        Me.grpModifItems.Controls.Add(Me.lblCodeLabel)
        Me.grpModifItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpModifItems.Location = New System.Drawing.Point(0, 71)
        Me.grpModifItems.Name = "grpModifItems"
        Me.grpModifItems.Size = New System.Drawing.Size(784, 167)
        Me.grpModifItems.TabIndex = 1
        Me.grpModifItems.TabStop = False
        Me.grpModifItems.Text = "Στοιχεία τροποποίησης"
        '
        'lblCodeTitle
        '
        Me.lblCodeTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCodeTitle.Location = New System.Drawing.Point(449, 40)
        Me.lblCodeTitle.Multiline = True
        Me.lblCodeTitle.Name = "lblCodeTitle"
        Me.lblCodeTitle.ReadOnly = True
        Me.lblCodeTitle.Size = New System.Drawing.Size(326, 117)
        Me.lblCodeTitle.TabIndex = 57
        '
        'lblCode
        '
        Me.lblCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCode.Location = New System.Drawing.Point(502, 14)
        Me.lblCode.Multiline = True
        Me.lblCode.Name = "lblCode"
        Me.lblCode.ReadOnly = True
        Me.lblCode.Size = New System.Drawing.Size(230, 20)
        Me.lblCode.TabIndex = 56
        '
        'btnAddToList
        '
        Me.btnAddToList.Location = New System.Drawing.Point(77, 134)
        Me.btnAddToList.Name = "btnAddToList"
        Me.btnAddToList.Size = New System.Drawing.Size(366, 23)
        Me.btnAddToList.TabIndex = 3
        Me.btnAddToList.Text = "Προσθήκη στον κατάλογο"
        Me.btnAddToList.UseVisualStyleBackColor = True
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(77, 45)
        Me.txtAmount.MaxLength = 20
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(366, 20)
        Me.txtAmount.TabIndex = 1
        '
        'btnShowCodes
        '
        Me.btnShowCodes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShowCodes.Location = New System.Drawing.Point(738, 12)
        Me.btnShowCodes.Name = "btnShowCodes"
        Me.btnShowCodes.Size = New System.Drawing.Size(37, 23)
        Me.btnShowCodes.TabIndex = 52
        Me.btnShowCodes.Text = "..."
        Me.btnShowCodes.UseVisualStyleBackColor = True
        '
        'cboModifType
        '
        Me.cboModifType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboModifType.FormattingEnabled = True
        Me.cboModifType.Location = New System.Drawing.Point(77, 14)
        Me.cboModifType.Name = "cboModifType"
        Me.cboModifType.Size = New System.Drawing.Size(366, 21)
        Me.cboModifType.TabIndex = 0
        '
        'txtReason
        '
        Me.txtReason.Location = New System.Drawing.Point(77, 71)
        Me.txtReason.MaxLength = 800
        Me.txtReason.Multiline = True
        Me.txtReason.Name = "txtReason"
        Me.txtReason.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtReason.Size = New System.Drawing.Size(366, 54)
        Me.txtReason.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(39, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 48
        Me.Label6.Text = "Είδος:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "Πρόβλεψη:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "Αιτιολογία:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCodeLabel
        '
        Me.lblCodeLabel.AutoSize = True
        Me.lblCodeLabel.Location = New System.Drawing.Point(449, 17)
        Me.lblCodeLabel.Name = "lblCodeLabel"
        Me.lblCodeLabel.Size = New System.Drawing.Size(50, 13)
        Me.lblCodeLabel.TabIndex = 45
        Me.lblCodeLabel.Text = "Κωδικός:"
        Me.lblCodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpDecision
        '
        Me.grpDecision.Controls.Add(Me.DecisionDate)
        Me.grpDecision.Controls.Add(Me.txtDecision)
        Me.grpDecision.Controls.Add(Me.Label3)
        Me.grpDecision.Controls.Add(Me.Label2)
        Me.grpDecision.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpDecision.Location = New System.Drawing.Point(0, 0)
        Me.grpDecision.Name = "grpDecision"
        Me.grpDecision.Size = New System.Drawing.Size(784, 71)
        Me.grpDecision.TabIndex = 0
        Me.grpDecision.TabStop = False
        Me.grpDecision.Text = "Στοιχεία απόφασης"
        '
        'DecisionDate
        '
        Me.DecisionDate.Location = New System.Drawing.Point(77, 19)
        Me.DecisionDate.Name = "DecisionDate"
        Me.DecisionDate.Size = New System.Drawing.Size(265, 20)
        Me.DecisionDate.TabIndex = 0
        '
        'txtDecision
        '
        Me.txtDecision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDecision.Location = New System.Drawing.Point(77, 44)
        Me.txtDecision.MaxLength = 100
        Me.txtDecision.Name = "txtDecision"
        Me.txtDecision.Size = New System.Drawing.Size(695, 20)
        Me.txtDecision.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Απόφαση:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Ημερομηνία:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlOverview
        '
        Me.pnlOverview.Controls.Add(Me.txtFunds)
        Me.pnlOverview.Controls.Add(Me.Label1)
        Me.pnlOverview.Controls.Add(Me.lblFunds)
        Me.pnlOverview.Controls.Add(Me.Label8)
        Me.pnlOverview.Controls.Add(Me.grpDone)
        Me.pnlOverview.Controls.Add(Me.grpForeCast)
        Me.pnlOverview.Controls.Add(Me.Label15)
        Me.pnlOverview.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOverview.Location = New System.Drawing.Point(0, 0)
        Me.pnlOverview.Name = "pnlOverview"
        Me.pnlOverview.Size = New System.Drawing.Size(784, 103)
        Me.pnlOverview.TabIndex = 47
        '
        'txtFunds
        '
        Me.txtFunds.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtFunds.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtFunds.Location = New System.Drawing.Point(273, 64)
        Me.txtFunds.Name = "txtFunds"
        Me.txtFunds.Size = New System.Drawing.Size(138, 20)
        Me.txtFunds.TabIndex = 52
        Me.txtFunds.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(237, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Χρήση χρηματικού υπολοίπου"
        '
        'lblFunds
        '
        Me.lblFunds.BackColor = System.Drawing.Color.White
        Me.lblFunds.Location = New System.Drawing.Point(237, 23)
        Me.lblFunds.Name = "lblFunds"
        Me.lblFunds.Size = New System.Drawing.Size(171, 15)
        Me.lblFunds.TabIndex = 19
        Me.lblFunds.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(237, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(159, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Διαθέσιμο χρηματικό υπόλοιπο"
        '
        'grpDone
        '
        Me.grpDone.Controls.Add(Me.lblDoneBallance)
        Me.grpDone.Controls.Add(Me.lblDoneOutcome)
        Me.grpDone.Controls.Add(Me.lblDoneIncome)
        Me.grpDone.Controls.Add(Me.Label9)
        Me.grpDone.Controls.Add(Me.Label10)
        Me.grpDone.Controls.Add(Me.Label11)
        Me.grpDone.Location = New System.Drawing.Point(422, 3)
        Me.grpDone.Name = "grpDone"
        Me.grpDone.Size = New System.Drawing.Size(228, 96)
        Me.grpDone.TabIndex = 15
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
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(50, 65)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Ισοζύγιο:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(13, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Σύνολο εσόδων:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 13)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "Σύνολο δαπανών:"
        '
        'grpForeCast
        '
        Me.grpForeCast.Controls.Add(Me.lblForecastBallance)
        Me.grpForeCast.Controls.Add(Me.lblForecastOutcome)
        Me.grpForeCast.Controls.Add(Me.lblForcastIncome)
        Me.grpForeCast.Controls.Add(Me.Label12)
        Me.grpForeCast.Controls.Add(Me.Label13)
        Me.grpForeCast.Controls.Add(Me.Label14)
        Me.grpForeCast.Location = New System.Drawing.Point(3, 3)
        Me.grpForeCast.Name = "grpForeCast"
        Me.grpForeCast.Size = New System.Drawing.Size(228, 96)
        Me.grpForeCast.TabIndex = 14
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
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(50, 65)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 13)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Ισοζύγιο:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(13, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Σύνολο εσόδων:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 42)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(95, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Σύνολο δαπανών:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(237, 68)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 13)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "Ποσό:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Location = New System.Drawing.Point(0, 341)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(784, 23)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Κατάλογος στοιχείων τροποποίησης"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmModifyBudget
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 614)
        Me.Controls.Add(Me.lstModifications)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmModifyBudget"
        Me.Text = "frmModifyBudget"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.grpModifItems.ResumeLayout(False)
        Me.grpModifItems.PerformLayout()
        Me.grpDecision.ResumeLayout(False)
        Me.grpDecision.PerformLayout()
        Me.pnlOverview.ResumeLayout(False)
        Me.pnlOverview.PerformLayout()
        Me.grpDone.ResumeLayout(False)
        Me.grpDone.PerformLayout()
        Me.grpForeCast.ResumeLayout(False)
        Me.grpForeCast.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstModifications As System.Windows.Forms.ListView
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlOverview As System.Windows.Forms.Panel
    Friend WithEvents txtFunds As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblFunds As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grpDone As System.Windows.Forms.GroupBox
    Friend WithEvents lblDoneBallance As System.Windows.Forms.Label
    Friend WithEvents lblDoneOutcome As System.Windows.Forms.Label
    Friend WithEvents lblDoneIncome As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents grpForeCast As System.Windows.Forms.GroupBox
    Friend WithEvents lblForecastBallance As System.Windows.Forms.Label
    Friend WithEvents lblForecastOutcome As System.Windows.Forms.Label
    Friend WithEvents lblForcastIncome As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents grpModifItems As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddToList As System.Windows.Forms.Button
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents btnShowCodes As System.Windows.Forms.Button
    Friend WithEvents cboModifType As System.Windows.Forms.ComboBox
    Friend WithEvents txtReason As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblCodeLabel As System.Windows.Forms.Label
    Friend WithEvents grpDecision As System.Windows.Forms.GroupBox
    Friend WithEvents DecisionDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDecision As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.TextBox
    Friend WithEvents lblCodeTitle As System.Windows.Forms.TextBox
End Class
