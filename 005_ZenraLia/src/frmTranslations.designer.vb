<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTranslations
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
        Me.txtLabelOutcome = New System.Windows.Forms.TextBox
        Me.btnReset = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.txtLabelIncome = New System.Windows.Forms.TextBox
        Me.txtLabelLabors = New System.Windows.Forms.TextBox
        Me.txtLabelOutStats = New System.Windows.Forms.TextBox
        Me.txtLabelInStats = New System.Windows.Forms.TextBox
        Me.txtLabelLabor = New System.Windows.Forms.TextBox
        Me.txtSignTeasurer = New System.Windows.Forms.TextBox
        Me.txtSignSecretary = New System.Windows.Forms.TextBox
        Me.txtSignPresident = New System.Windows.Forms.TextBox
        Me.txtLabelDS = New System.Windows.Forms.TextBox
        Me.txtSignMembers = New System.Windows.Forms.TextBox
        Me.txtSignAccountant = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtLabelOutcome
        '
        Me.txtLabelOutcome.Enabled = False
        Me.txtLabelOutcome.Location = New System.Drawing.Point(6, 32)
        Me.txtLabelOutcome.MaxLength = 30
        Me.txtLabelOutcome.Name = "txtLabelOutcome"
        Me.txtLabelOutcome.Size = New System.Drawing.Size(377, 20)
        Me.txtLabelOutcome.TabIndex = 0
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(6, 325)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(182, 30)
        Me.btnReset.TabIndex = 12
        Me.btnReset.Text = "Επαναφορά"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(201, 325)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(182, 30)
        Me.btnSave.TabIndex = 13
        Me.btnSave.Text = "Αποθήκευση"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'txtLabelIncome
        '
        Me.txtLabelIncome.Enabled = False
        Me.txtLabelIncome.Location = New System.Drawing.Point(6, 54)
        Me.txtLabelIncome.MaxLength = 30
        Me.txtLabelIncome.Name = "txtLabelIncome"
        Me.txtLabelIncome.Size = New System.Drawing.Size(377, 20)
        Me.txtLabelIncome.TabIndex = 1
        '
        'txtLabelLabors
        '
        Me.txtLabelLabors.Location = New System.Drawing.Point(6, 76)
        Me.txtLabelLabors.MaxLength = 30
        Me.txtLabelLabors.Name = "txtLabelLabors"
        Me.txtLabelLabors.Size = New System.Drawing.Size(377, 20)
        Me.txtLabelLabors.TabIndex = 2
        '
        'txtLabelOutStats
        '
        Me.txtLabelOutStats.Location = New System.Drawing.Point(6, 142)
        Me.txtLabelOutStats.MaxLength = 30
        Me.txtLabelOutStats.Name = "txtLabelOutStats"
        Me.txtLabelOutStats.Size = New System.Drawing.Size(377, 20)
        Me.txtLabelOutStats.TabIndex = 5
        '
        'txtLabelInStats
        '
        Me.txtLabelInStats.Location = New System.Drawing.Point(6, 120)
        Me.txtLabelInStats.MaxLength = 30
        Me.txtLabelInStats.Name = "txtLabelInStats"
        Me.txtLabelInStats.Size = New System.Drawing.Size(377, 20)
        Me.txtLabelInStats.TabIndex = 4
        '
        'txtLabelLabor
        '
        Me.txtLabelLabor.Location = New System.Drawing.Point(6, 98)
        Me.txtLabelLabor.MaxLength = 30
        Me.txtLabelLabor.Name = "txtLabelLabor"
        Me.txtLabelLabor.Size = New System.Drawing.Size(377, 20)
        Me.txtLabelLabor.TabIndex = 3
        '
        'txtSignTeasurer
        '
        Me.txtSignTeasurer.Location = New System.Drawing.Point(6, 230)
        Me.txtSignTeasurer.MaxLength = 30
        Me.txtSignTeasurer.Name = "txtSignTeasurer"
        Me.txtSignTeasurer.Size = New System.Drawing.Size(377, 20)
        Me.txtSignTeasurer.TabIndex = 9
        '
        'txtSignSecretary
        '
        Me.txtSignSecretary.Location = New System.Drawing.Point(6, 208)
        Me.txtSignSecretary.MaxLength = 30
        Me.txtSignSecretary.Name = "txtSignSecretary"
        Me.txtSignSecretary.Size = New System.Drawing.Size(377, 20)
        Me.txtSignSecretary.TabIndex = 8
        '
        'txtSignPresident
        '
        Me.txtSignPresident.Location = New System.Drawing.Point(6, 186)
        Me.txtSignPresident.MaxLength = 30
        Me.txtSignPresident.Name = "txtSignPresident"
        Me.txtSignPresident.Size = New System.Drawing.Size(377, 20)
        Me.txtSignPresident.TabIndex = 7
        '
        'txtLabelDS
        '
        Me.txtLabelDS.Location = New System.Drawing.Point(6, 164)
        Me.txtLabelDS.MaxLength = 30
        Me.txtLabelDS.Name = "txtLabelDS"
        Me.txtLabelDS.Size = New System.Drawing.Size(377, 20)
        Me.txtLabelDS.TabIndex = 6
        '
        'txtSignMembers
        '
        Me.txtSignMembers.Location = New System.Drawing.Point(8, 252)
        Me.txtSignMembers.MaxLength = 30
        Me.txtSignMembers.Name = "txtSignMembers"
        Me.txtSignMembers.Size = New System.Drawing.Size(377, 20)
        Me.txtSignMembers.TabIndex = 10
        '
        'txtSignAccountant
        '
        Me.txtSignAccountant.Location = New System.Drawing.Point(6, 300)
        Me.txtSignAccountant.MaxLength = 30
        Me.txtSignAccountant.Name = "txtSignAccountant"
        Me.txtSignAccountant.Size = New System.Drawing.Size(377, 20)
        Me.txtSignAccountant.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Gainsboro
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(377, 23)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Εντάλματα / Προϋπολογισμός / Απολογισμός"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Gainsboro
        Me.Label2.Location = New System.Drawing.Point(8, 274)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(377, 23)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Αποδείξεις είσπραξης"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmTranslations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 361)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSignAccountant)
        Me.Controls.Add(Me.txtSignMembers)
        Me.Controls.Add(Me.txtLabelDS)
        Me.Controls.Add(Me.txtSignTeasurer)
        Me.Controls.Add(Me.txtSignSecretary)
        Me.Controls.Add(Me.txtSignPresident)
        Me.Controls.Add(Me.txtLabelOutStats)
        Me.Controls.Add(Me.txtLabelInStats)
        Me.Controls.Add(Me.txtLabelLabor)
        Me.Controls.Add(Me.txtLabelLabors)
        Me.Controls.Add(Me.txtLabelIncome)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.txtLabelOutcome)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmTranslations"
        Me.Text = "frmTranslations"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLabelOutcome As System.Windows.Forms.TextBox
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtLabelIncome As System.Windows.Forms.TextBox
    Friend WithEvents txtLabelLabors As System.Windows.Forms.TextBox
    Friend WithEvents txtLabelOutStats As System.Windows.Forms.TextBox
    Friend WithEvents txtLabelInStats As System.Windows.Forms.TextBox
    Friend WithEvents txtLabelLabor As System.Windows.Forms.TextBox
    Friend WithEvents txtSignTeasurer As System.Windows.Forms.TextBox
    Friend WithEvents txtSignSecretary As System.Windows.Forms.TextBox
    Friend WithEvents txtSignPresident As System.Windows.Forms.TextBox
    Friend WithEvents txtLabelDS As System.Windows.Forms.TextBox
    Friend WithEvents txtSignMembers As System.Windows.Forms.TextBox
    Friend WithEvents txtSignAccountant As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
