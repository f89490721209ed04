<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientsPath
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
        Me.lblInfo = New System.Windows.Forms.Label
        Me.FLD = New System.Windows.Forms.FolderBrowserDialog
        Me.lnkChooseFolder = New System.Windows.Forms.LinkLabel
        Me.lblFolder = New System.Windows.Forms.Label
        Me.lnkSave = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(469, 162)
        Me.lblInfo.TabIndex = 0
        '
        'lnkChooseFolder
        '
        Me.lnkChooseFolder.AutoSize = True
        Me.lnkChooseFolder.Enabled = False
        Me.lnkChooseFolder.Location = New System.Drawing.Point(35, 184)
        Me.lnkChooseFolder.Name = "lnkChooseFolder"
        Me.lnkChooseFolder.Size = New System.Drawing.Size(248, 13)
        Me.lnkChooseFolder.TabIndex = 7
        Me.lnkChooseFolder.TabStop = True
        Me.lnkChooseFolder.Text = "1. Κάνετε κλικ εδώ για να επιλέξετε τον φάκελο"
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.Location = New System.Drawing.Point(46, 208)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(16, 13)
        Me.lblFolder.TabIndex = 8
        Me.lblFolder.Text = "..."
        '
        'lnkSave
        '
        Me.lnkSave.AutoSize = True
        Me.lnkSave.Enabled = False
        Me.lnkSave.Location = New System.Drawing.Point(35, 237)
        Me.lnkSave.Name = "lnkSave"
        Me.lnkSave.Size = New System.Drawing.Size(292, 13)
        Me.lnkSave.TabIndex = 9
        Me.lnkSave.TabStop = True
        Me.lnkSave.Text = "2. Κάνετε κλικ εδώ για να αποθηκευτούν οι επιλογές σας"
        '
        'frmClientsPath
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(469, 276)
        Me.Controls.Add(Me.lnkSave)
        Me.Controls.Add(Me.lblFolder)
        Me.Controls.Add(Me.lnkChooseFolder)
        Me.Controls.Add(Me.lblInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClientsPath"
        Me.Text = "frmClientsPath"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents FLD As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lnkChooseFolder As System.Windows.Forms.LinkLabel
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents lnkSave As System.Windows.Forms.LinkLabel
End Class
