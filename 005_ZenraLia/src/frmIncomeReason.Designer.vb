<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIncomeReason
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
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkReqMemberID = New System.Windows.Forms.CheckBox
        Me.chkReqFriendID = New System.Windows.Forms.CheckBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.lblInfo = New System.Windows.Forms.Label
        Me.chkReqSupplierID = New System.Windows.Forms.CheckBox
        Me.cboBudgetCodes = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboChild = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'txtTitle
        '
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.Location = New System.Drawing.Point(3, 136)
        Me.txtTitle.MaxLength = 100
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(579, 20)
        Me.txtTitle.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 120)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Αιτιολογία:"
        '
        'chkReqMemberID
        '
        Me.chkReqMemberID.AutoSize = True
        Me.chkReqMemberID.Location = New System.Drawing.Point(3, 173)
        Me.chkReqMemberID.Name = "chkReqMemberID"
        Me.chkReqMemberID.Size = New System.Drawing.Size(143, 17)
        Me.chkReqMemberID.TabIndex = 2
        Me.chkReqMemberID.Text = "Απαιτεί Μητρώο Μελών"
        Me.chkReqMemberID.UseVisualStyleBackColor = True
        '
        'chkReqFriendID
        '
        Me.chkReqFriendID.AutoSize = True
        Me.chkReqFriendID.Location = New System.Drawing.Point(155, 173)
        Me.chkReqFriendID.Name = "chkReqFriendID"
        Me.chkReqFriendID.Size = New System.Drawing.Size(151, 17)
        Me.chkReqFriendID.TabIndex = 3
        Me.chkReqFriendID.Text = "Απαιτεί Κατάλογο Φίλων"
        Me.chkReqFriendID.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(443, 214)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(139, 28)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "Καταχώρηση"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(594, 46)
        Me.lblInfo.TabIndex = 5
        Me.lblInfo.Text = "...."
        '
        'chkReqSupplierID
        '
        Me.chkReqSupplierID.AutoSize = True
        Me.chkReqSupplierID.Location = New System.Drawing.Point(3, 196)
        Me.chkReqSupplierID.Name = "chkReqSupplierID"
        Me.chkReqSupplierID.Size = New System.Drawing.Size(207, 17)
        Me.chkReqSupplierID.TabIndex = 6
        Me.chkReqSupplierID.Text = "Απαιτεί Κατάλογο Συναλλασομένων"
        Me.chkReqSupplierID.UseVisualStyleBackColor = True
        '
        'cboBudgetCodes
        '
        Me.cboBudgetCodes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBudgetCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboBudgetCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBudgetCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBudgetCodes.FormattingEnabled = True
        Me.cboBudgetCodes.Location = New System.Drawing.Point(3, 68)
        Me.cboBudgetCodes.Name = "cboBudgetCodes"
        Me.cboBudgetCodes.Size = New System.Drawing.Size(579, 21)
        Me.cboBudgetCodes.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(139, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Κεφάλαιο προϋπολογισμού"
        '
        'cboChild
        '
        Me.cboChild.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboChild.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboChild.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboChild.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChild.FormattingEnabled = True
        Me.cboChild.Location = New System.Drawing.Point(3, 92)
        Me.cboChild.Name = "cboChild"
        Me.cboChild.Size = New System.Drawing.Size(577, 21)
        Me.cboChild.TabIndex = 122
        '
        'frmIncomeReason
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 254)
        Me.Controls.Add(Me.cboChild)
        Me.Controls.Add(Me.cboBudgetCodes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkReqSupplierID)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.chkReqFriendID)
        Me.Controls.Add(Me.chkReqMemberID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTitle)
        Me.MaximizeBox = False
        Me.Name = "frmIncomeReason"
        Me.Text = "frmIncomeReason"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkReqMemberID As System.Windows.Forms.CheckBox
    Friend WithEvents chkReqFriendID As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents chkReqSupplierID As System.Windows.Forms.CheckBox
    Friend WithEvents cboBudgetCodes As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboChild As System.Windows.Forms.ComboBox
End Class
