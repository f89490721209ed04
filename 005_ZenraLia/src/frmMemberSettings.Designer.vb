<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemberSettings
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
        Me.lstSettings = New System.Windows.Forms.ListView
        Me.lblInfo = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lstSettings
        '
        Me.lstSettings.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSettings.Location = New System.Drawing.Point(0, 59)
        Me.lstSettings.Name = "lstSettings"
        Me.lstSettings.Size = New System.Drawing.Size(344, 335)
        Me.lstSettings.TabIndex = 0
        Me.lstSettings.UseCompatibleStateImageBehavior = False
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(344, 59)
        Me.lblInfo.TabIndex = 1
        Me.lblInfo.Text = "Label1"
        '
        'frmMemberSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 394)
        Me.Controls.Add(Me.lstSettings)
        Me.Controls.Add(Me.lblInfo)
        Me.MaximizeBox = False
        Me.Name = "frmMemberSettings"
        Me.Text = "frmMemberSettings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstSettings As System.Windows.Forms.ListView
    Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class
