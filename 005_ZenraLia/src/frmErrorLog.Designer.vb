<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErrorLog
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
        Me.lstItems = New System.Windows.Forms.ListView
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lnkDelete = New System.Windows.Forms.LinkLabel
        Me.lnkSendErrors = New System.Windows.Forms.LinkLabel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstItems
        '
        Me.lstItems.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstItems.Location = New System.Drawing.Point(0, 57)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(784, 407)
        Me.lstItems.TabIndex = 0
        Me.lstItems.UseCompatibleStateImageBehavior = False
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lnkDelete)
        Me.pnlTop.Controls.Add(Me.lnkSendErrors)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(784, 57)
        Me.pnlTop.TabIndex = 1
        '
        'lnkDelete
        '
        Me.lnkDelete.AutoSize = True
        Me.lnkDelete.Enabled = False
        Me.lnkDelete.Location = New System.Drawing.Point(261, 9)
        Me.lnkDelete.Name = "lnkDelete"
        Me.lnkDelete.Size = New System.Drawing.Size(185, 13)
        Me.lnkDelete.TabIndex = 5
        Me.lnkDelete.TabStop = True
        Me.lnkDelete.Text = "Διαγραφή επιλεγμένων συμβάντων"
        '
        'lnkSendErrors
        '
        Me.lnkSendErrors.AutoSize = True
        Me.lnkSendErrors.Location = New System.Drawing.Point(12, 9)
        Me.lnkSendErrors.Name = "lnkSendErrors"
        Me.lnkSendErrors.Size = New System.Drawing.Size(234, 13)
        Me.lnkSendErrors.TabIndex = 4
        Me.lnkSendErrors.TabStop = True
        Me.lnkSendErrors.Text = "Αποστολή των μη απεσταλμένων συμβάντων"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.DarkGreen
        Me.Label4.Location = New System.Drawing.Point(14, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 13)
        Me.Label4.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(261, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(295, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(228, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Δεν στάλθηκαν στην υπηρεσία υποστήριξης"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(48, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(206, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Στάλθηκαν στην υπηρεσία υποστήριξης"
        '
        'frmErrorLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(784, 464)
        Me.Controls.Add(Me.lstItems)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmErrorLog"
        Me.Text = "frmErrorLog"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstItems As System.Windows.Forms.ListView
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkSendErrors As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDelete As System.Windows.Forms.LinkLabel
End Class
