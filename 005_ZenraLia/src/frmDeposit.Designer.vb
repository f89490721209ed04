<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeposit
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
        Me.chkPersistDate = New System.Windows.Forms.CheckBox()
        Me.DateDeposit = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboAccount = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboDepositor = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboReason = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'chkPersistDate
        '
        Me.chkPersistDate.AutoSize = True
        Me.chkPersistDate.Location = New System.Drawing.Point(319, 14)
        Me.chkPersistDate.Name = "chkPersistDate"
        Me.chkPersistDate.Size = New System.Drawing.Size(77, 17)
        Me.chkPersistDate.TabIndex = 6
        Me.chkPersistDate.Text = "Δέσμευση"
        Me.chkPersistDate.UseVisualStyleBackColor = True
        '
        'DateDeposit
        '
        Me.DateDeposit.Location = New System.Drawing.Point(90, 12)
        Me.DateDeposit.Name = "DateDeposit"
        Me.DateDeposit.Size = New System.Drawing.Size(223, 20)
        Me.DateDeposit.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 44
        Me.Label7.Text = "Ημερομηνία:"
        '
        'cboAccount
        '
        Me.cboAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboAccount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAccount.FormattingEnabled = True
        Me.cboAccount.Location = New System.Drawing.Point(90, 59)
        Me.cboAccount.MaxLength = 150
        Me.cboAccount.Name = "cboAccount"
        Me.cboAccount.Size = New System.Drawing.Size(488, 21)
        Me.cboAccount.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Λογαριασμός:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Καταθέτης:"
        '
        'cboDepositor
        '
        Me.cboDepositor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDepositor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboDepositor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboDepositor.FormattingEnabled = True
        Me.cboDepositor.Location = New System.Drawing.Point(90, 83)
        Me.cboDepositor.MaxLength = 100
        Me.cboDepositor.Name = "cboDepositor"
        Me.cboDepositor.Size = New System.Drawing.Size(488, 21)
        Me.cboDepositor.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "Αιτιολογία:"
        '
        'cboReason
        '
        Me.cboReason.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboReason.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboReason.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboReason.FormattingEnabled = True
        Me.cboReason.Location = New System.Drawing.Point(90, 107)
        Me.cboReason.MaxLength = 150
        Me.cboReason.Name = "cboReason"
        Me.cboReason.Size = New System.Drawing.Size(488, 21)
        Me.cboReason.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "Παρατηρήσεις:"
        '
        'txtComments
        '
        Me.txtComments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtComments.Location = New System.Drawing.Point(90, 131)
        Me.txtComments.MaxLength = 150
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(488, 20)
        Me.txtComments.TabIndex = 5
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(90, 36)
        Me.txtAmount.MaxLength = 12
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(223, 20)
        Me.txtAmount.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(51, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 53
        Me.Label5.Text = "Ποσό:"
        '
        'frmDeposit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 164)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboReason)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboDepositor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboAccount)
        Me.Controls.Add(Me.chkPersistDate)
        Me.Controls.Add(Me.DateDeposit)
        Me.Controls.Add(Me.Label7)
        Me.KeyPreview = True
        Me.Name = "frmDeposit"
        Me.Text = "frmDeposit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkPersistDate As System.Windows.Forms.CheckBox
    Friend WithEvents DateDeposit As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboAccount As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboDepositor As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboReason As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents txtAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
