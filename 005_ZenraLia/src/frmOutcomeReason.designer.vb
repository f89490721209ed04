<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutcomeReason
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
    Me.cboBudgetCodes = New System.Windows.Forms.ComboBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.btnSave = New System.Windows.Forms.Button
    Me.Label1 = New System.Windows.Forms.Label
    Me.txtTitle = New System.Windows.Forms.TextBox
    Me.cboChild = New System.Windows.Forms.ComboBox
    Me.SuspendLayout()
    '
    'cboBudgetCodes
    '
    Me.cboBudgetCodes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cboBudgetCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
    Me.cboBudgetCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    Me.cboBudgetCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboBudgetCodes.FormattingEnabled = True
    Me.cboBudgetCodes.Location = New System.Drawing.Point(5, 25)
    Me.cboBudgetCodes.Name = "cboBudgetCodes"
    Me.cboBudgetCodes.Size = New System.Drawing.Size(577, 21)
    Me.cboBudgetCodes.TabIndex = 22
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(5, 9)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(139, 13)
    Me.Label2.TabIndex = 23
    Me.Label2.Text = "Κεφάλαιο προϋπολογισμού"
    '
    'btnSave
    '
    Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnSave.Location = New System.Drawing.Point(445, 122)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(139, 28)
    Me.btnSave.TabIndex = 19
    Me.btnSave.Text = "Καταχώρηση"
    Me.btnSave.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(5, 76)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(62, 13)
    Me.Label1.TabIndex = 16
    Me.Label1.Text = "Αιτιολογία:"
    '
    'txtTitle
    '
    Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtTitle.Location = New System.Drawing.Point(5, 92)
    Me.txtTitle.MaxLength = 100
    Me.txtTitle.Name = "txtTitle"
    Me.txtTitle.Size = New System.Drawing.Size(579, 20)
    Me.txtTitle.TabIndex = 15
    '
    'cboChild
    '
    Me.cboChild.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cboChild.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
    Me.cboChild.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    Me.cboChild.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboChild.FormattingEnabled = True
    Me.cboChild.Location = New System.Drawing.Point(5, 51)
    Me.cboChild.Name = "cboChild"
    Me.cboChild.Size = New System.Drawing.Size(577, 21)
    Me.cboChild.TabIndex = 121
    '
    'frmOutcomeReason
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(594, 157)
    Me.Controls.Add(Me.cboChild)
    Me.Controls.Add(Me.cboBudgetCodes)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.btnSave)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.txtTitle)
    Me.Name = "frmOutcomeReason"
    Me.Text = "frmOutcomeReason"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents cboBudgetCodes As System.Windows.Forms.ComboBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents btnSave As System.Windows.Forms.Button
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtTitle As System.Windows.Forms.TextBox
  Friend WithEvents cboChild As System.Windows.Forms.ComboBox
End Class
