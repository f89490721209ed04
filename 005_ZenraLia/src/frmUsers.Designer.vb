<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUsers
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
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.pnlLog = New System.Windows.Forms.Panel
        Me.btnLogging = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.grpRights = New System.Windows.Forms.GroupBox
        Me.chkDesign = New System.Windows.Forms.CheckBox
        Me.chkCashDesk = New System.Windows.Forms.CheckBox
        Me.chkEditData = New System.Windows.Forms.CheckBox
        Me.chkIsActive = New System.Windows.Forms.CheckBox
        Me.chkIsAdmin = New System.Windows.Forms.CheckBox
        Me.txtPSW = New System.Windows.Forms.TextBox
        Me.txtFullName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstUsers = New System.Windows.Forms.ListView
        Me.pnlTop.SuspendLayout()
        Me.pnlLog.SuspendLayout()
        Me.grpRights.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Ivory
        Me.pnlTop.Controls.Add(Me.pnlLog)
        Me.pnlTop.Controls.Add(Me.Label13)
        Me.pnlTop.Controls.Add(Me.grpRights)
        Me.pnlTop.Controls.Add(Me.chkIsActive)
        Me.pnlTop.Controls.Add(Me.chkIsAdmin)
        Me.pnlTop.Controls.Add(Me.txtPSW)
        Me.pnlTop.Controls.Add(Me.txtFullName)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(634, 197)
        Me.pnlTop.TabIndex = 0
        '
        'pnlLog
        '
        Me.pnlLog.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlLog.Controls.Add(Me.btnLogging)
        Me.pnlLog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlLog.Location = New System.Drawing.Point(0, 152)
        Me.pnlLog.Name = "pnlLog"
        Me.pnlLog.Size = New System.Drawing.Size(634, 45)
        Me.pnlLog.TabIndex = 52
        '
        'btnLogging
        '
        Me.btnLogging.Location = New System.Drawing.Point(15, 10)
        Me.btnLogging.Name = "btnLogging"
        Me.btnLogging.Size = New System.Drawing.Size(575, 23)
        Me.btnLogging.TabIndex = 0
        Me.btnLogging.Text = "..."
        Me.btnLogging.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLogging.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DimGray
        Me.Label13.Location = New System.Drawing.Point(110, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(144, 13)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "Τουλάχιστον 6 χαρακτήρες"
        '
        'grpRights
        '
        Me.grpRights.Controls.Add(Me.chkDesign)
        Me.grpRights.Controls.Add(Me.chkCashDesk)
        Me.grpRights.Controls.Add(Me.chkEditData)
        Me.grpRights.Location = New System.Drawing.Point(110, 78)
        Me.grpRights.Name = "grpRights"
        Me.grpRights.Size = New System.Drawing.Size(480, 71)
        Me.grpRights.TabIndex = 6
        Me.grpRights.TabStop = False
        Me.grpRights.Text = "Δικαιώματα"
        '
        'chkDesign
        '
        Me.chkDesign.AutoSize = True
        Me.chkDesign.Location = New System.Drawing.Point(21, 42)
        Me.chkDesign.Name = "chkDesign"
        Me.chkDesign.Size = New System.Drawing.Size(411, 17)
        Me.chkDesign.TabIndex = 8
        Me.chkDesign.Text = "Σχεδίαση καταλόγου μελών, φίλων και υποδειγμάτων αποδείξεων είσπραξης"
        Me.chkDesign.UseVisualStyleBackColor = True
        '
        'chkCashDesk
        '
        Me.chkCashDesk.AutoSize = True
        Me.chkCashDesk.Location = New System.Drawing.Point(21, 19)
        Me.chkCashDesk.Name = "chkCashDesk"
        Me.chkCashDesk.Size = New System.Drawing.Size(137, 17)
        Me.chkCashDesk.TabIndex = 7
        Me.chkCashDesk.Text = "Πρόσβαση στο ταμείο"
        Me.chkCashDesk.UseVisualStyleBackColor = True
        '
        'chkEditData
        '
        Me.chkEditData.AutoSize = True
        Me.chkEditData.Location = New System.Drawing.Point(177, 19)
        Me.chkEditData.Name = "chkEditData"
        Me.chkEditData.Size = New System.Drawing.Size(249, 17)
        Me.chkEditData.TabIndex = 6
        Me.chkEditData.Text = "Επιτρέπονται ενημερώσεις ή/και διαγραφές"
        Me.chkEditData.UseVisualStyleBackColor = True
        '
        'chkIsActive
        '
        Me.chkIsActive.AutoSize = True
        Me.chkIsActive.Location = New System.Drawing.Point(430, 33)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(62, 17)
        Me.chkIsActive.TabIndex = 5
        Me.chkIsActive.Text = "Ενεργό"
        Me.chkIsActive.UseVisualStyleBackColor = True
        '
        'chkIsAdmin
        '
        Me.chkIsAdmin.AutoSize = True
        Me.chkIsAdmin.Location = New System.Drawing.Point(498, 33)
        Me.chkIsAdmin.Name = "chkIsAdmin"
        Me.chkIsAdmin.Size = New System.Drawing.Size(92, 17)
        Me.chkIsAdmin.TabIndex = 4
        Me.chkIsAdmin.Text = "Διαχειριστής"
        Me.chkIsAdmin.UseVisualStyleBackColor = True
        '
        'txtPSW
        '
        Me.txtPSW.Location = New System.Drawing.Point(110, 31)
        Me.txtPSW.MaxLength = 50
        Me.txtPSW.Name = "txtPSW"
        Me.txtPSW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPSW.Size = New System.Drawing.Size(314, 20)
        Me.txtPSW.TabIndex = 3
        '
        'txtFullName
        '
        Me.txtFullName.Location = New System.Drawing.Point(110, 6)
        Me.txtFullName.MaxLength = 100
        Me.txtFullName.Name = "txtFullName"
        Me.txtFullName.Size = New System.Drawing.Size(480, 20)
        Me.txtFullName.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Συνθηματικό:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Ονοματεπώνυμο:"
        '
        'lstUsers
        '
        Me.lstUsers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUsers.Location = New System.Drawing.Point(0, 197)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.Size = New System.Drawing.Size(634, 267)
        Me.lstUsers.TabIndex = 1
        Me.lstUsers.UseCompatibleStateImageBehavior = False
        '
        'frmUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 464)
        Me.Controls.Add(Me.lstUsers)
        Me.Controls.Add(Me.pnlTop)
        Me.KeyPreview = True
        Me.Name = "frmUsers"
        Me.Text = "frmUsers"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlLog.ResumeLayout(False)
        Me.grpRights.ResumeLayout(False)
        Me.grpRights.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lstUsers As System.Windows.Forms.ListView
    Friend WithEvents txtFullName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPSW As System.Windows.Forms.TextBox
    Friend WithEvents chkIsActive As System.Windows.Forms.CheckBox
    Friend WithEvents chkIsAdmin As System.Windows.Forms.CheckBox
    Friend WithEvents grpRights As System.Windows.Forms.GroupBox
    Friend WithEvents chkCashDesk As System.Windows.Forms.CheckBox
    Friend WithEvents chkEditData As System.Windows.Forms.CheckBox
    Friend WithEvents chkDesign As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents pnlLog As System.Windows.Forms.Panel
    Friend WithEvents btnLogging As System.Windows.Forms.Button
End Class
