<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdates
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
        Me.btnCheckNow = New System.Windows.Forms.Button()
        Me.BWG = New System.ComponentModel.BackgroundWorker()
        Me.BWGUPD = New System.ComponentModel.BackgroundWorker()
        Me.WB1 = New System.Windows.Forms.WebBrowser()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlProgress = New System.Windows.Forms.Panel()
        Me.lstProgress = New System.Windows.Forms.ListView()
        Me.lblExpiration = New System.Windows.Forms.Label()
        Me.pnlMain.SuspendLayout()
        Me.pnlProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCheckNow
        '
        Me.btnCheckNow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCheckNow.Location = New System.Drawing.Point(0, 168)
        Me.btnCheckNow.Name = "btnCheckNow"
        Me.btnCheckNow.Size = New System.Drawing.Size(634, 55)
        Me.btnCheckNow.TabIndex = 5
        Me.btnCheckNow.Text = "Λήψη ενημερώσεων τώρα"
        Me.btnCheckNow.UseVisualStyleBackColor = True
        '
        'BWG
        '
        Me.BWG.WorkerReportsProgress = True
        Me.BWG.WorkerSupportsCancellation = True
        '
        'BWGUPD
        '
        Me.BWGUPD.WorkerReportsProgress = True
        Me.BWGUPD.WorkerSupportsCancellation = True
        '
        'WB1
        '
        Me.WB1.AllowWebBrowserDrop = False
        Me.WB1.Dock = System.Windows.Forms.DockStyle.Top
        Me.WB1.IsWebBrowserContextMenuEnabled = False
        Me.WB1.Location = New System.Drawing.Point(0, 0)
        Me.WB1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WB1.Name = "WB1"
        Me.WB1.ScriptErrorsSuppressed = True
        Me.WB1.Size = New System.Drawing.Size(634, 311)
        Me.WB1.TabIndex = 13
        Me.WB1.WebBrowserShortcutsEnabled = False
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.btnCheckNow)
        Me.pnlMain.Controls.Add(Me.pnlProgress)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 311)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(634, 223)
        Me.pnlMain.TabIndex = 14
        '
        'pnlProgress
        '
        Me.pnlProgress.Controls.Add(Me.lstProgress)
        Me.pnlProgress.Controls.Add(Me.lblExpiration)
        Me.pnlProgress.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlProgress.Location = New System.Drawing.Point(0, 0)
        Me.pnlProgress.Name = "pnlProgress"
        Me.pnlProgress.Size = New System.Drawing.Size(634, 168)
        Me.pnlProgress.TabIndex = 0
        '
        'lstProgress
        '
        Me.lstProgress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProgress.Location = New System.Drawing.Point(0, 24)
        Me.lstProgress.Name = "lstProgress"
        Me.lstProgress.Size = New System.Drawing.Size(634, 144)
        Me.lstProgress.TabIndex = 13
        Me.lstProgress.UseCompatibleStateImageBehavior = False
        '
        'lblExpiration
        '
        Me.lblExpiration.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblExpiration.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblExpiration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblExpiration.Location = New System.Drawing.Point(0, 0)
        Me.lblExpiration.Name = "lblExpiration"
        Me.lblExpiration.Size = New System.Drawing.Size(634, 24)
        Me.lblExpiration.TabIndex = 12
        Me.lblExpiration.Text = "...."
        Me.lblExpiration.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmUpdates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(634, 534)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.WB1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmUpdates"
        Me.Text = "frmUpdates"
        Me.pnlMain.ResumeLayout(False)
        Me.pnlProgress.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCheckNow As System.Windows.Forms.Button
    Friend WithEvents BWG As System.ComponentModel.BackgroundWorker
    Friend WithEvents BWGUPD As System.ComponentModel.BackgroundWorker
    Friend WithEvents WB1 As System.Windows.Forms.WebBrowser
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlProgress As System.Windows.Forms.Panel
    Friend WithEvents lstProgress As System.Windows.Forms.ListView
    Friend WithEvents lblExpiration As System.Windows.Forms.Label
End Class
