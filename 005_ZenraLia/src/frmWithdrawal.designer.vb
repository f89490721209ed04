<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWithdrawal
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
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboReason = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboAccount = New System.Windows.Forms.ComboBox
        Me.chkPersistDate = New System.Windows.Forms.CheckBox
        Me.DateWithdraw = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblMember = New System.Windows.Forms.Label
        Me.btnMember = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(91, 37)
        Me.txtAmount.MaxLength = 12
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(223, 20)
        Me.txtAmount.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(52, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 66
        Me.Label5.Text = "Ποσό:"
        '
        'txtComments
        '
        Me.txtComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComments.Location = New System.Drawing.Point(91, 132)
        Me.txtComments.MaxLength = 150
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(488, 20)
        Me.txtComments.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 65
        Me.Label4.Text = "Παρατηρήσεις:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(26, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 64
        Me.Label3.Text = "Αιτιολογία:"
        '
        'cboReason
        '
        Me.cboReason.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboReason.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboReason.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboReason.FormattingEnabled = True
        Me.cboReason.Location = New System.Drawing.Point(91, 108)
        Me.cboReason.MaxLength = 150
        Me.cboReason.Name = "cboReason"
        Me.cboReason.Size = New System.Drawing.Size(488, 21)
        Me.cboReason.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "Λογαριασμός:"
        '
        'cboAccount
        '
        Me.cboAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboAccount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAccount.FormattingEnabled = True
        Me.cboAccount.Location = New System.Drawing.Point(91, 60)
        Me.cboAccount.MaxLength = 150
        Me.cboAccount.Name = "cboAccount"
        Me.cboAccount.Size = New System.Drawing.Size(488, 21)
        Me.cboAccount.TabIndex = 2
        '
        'chkPersistDate
        '
        Me.chkPersistDate.AutoSize = True
        Me.chkPersistDate.Location = New System.Drawing.Point(320, 15)
        Me.chkPersistDate.Name = "chkPersistDate"
        Me.chkPersistDate.Size = New System.Drawing.Size(77, 17)
        Me.chkPersistDate.TabIndex = 6
        Me.chkPersistDate.Text = "Δέσμευση"
        Me.chkPersistDate.UseVisualStyleBackColor = True
        '
        'DateWithdraw
        '
        Me.DateWithdraw.Location = New System.Drawing.Point(91, 13)
        Me.DateWithdraw.Name = "DateWithdraw"
        Me.DateWithdraw.Size = New System.Drawing.Size(223, 20)
        Me.DateWithdraw.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Ημερομηνία:"
        '
        'lblMember
        '
        Me.lblMember.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblMember.Location = New System.Drawing.Point(141, 83)
        Me.lblMember.Name = "lblMember"
        Me.lblMember.Size = New System.Drawing.Size(438, 23)
        Me.lblMember.TabIndex = 69
        Me.lblMember.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMember
        '
        Me.btnMember.Location = New System.Drawing.Point(91, 83)
        Me.btnMember.Name = "btnMember"
        Me.btnMember.Size = New System.Drawing.Size(44, 23)
        Me.btnMember.TabIndex = 3
        Me.btnMember.Text = "...."
        Me.btnMember.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(47, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 67
        Me.Label2.Text = "Μέλος:"
        '
        'frmWithdrawal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 164)
        Me.Controls.Add(Me.lblMember)
        Me.Controls.Add(Me.btnMember)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboReason)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboAccount)
        Me.Controls.Add(Me.chkPersistDate)
        Me.Controls.Add(Me.DateWithdraw)
        Me.Controls.Add(Me.Label7)
        Me.KeyPreview = True
        Me.Name = "frmWithdrawal"
        Me.Text = "frmWithdrawal"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboReason As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboAccount As System.Windows.Forms.ComboBox
    Friend WithEvents chkPersistDate As System.Windows.Forms.CheckBox
    Friend WithEvents DateWithdraw As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblMember As System.Windows.Forms.Label
    Friend WithEvents btnMember As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
