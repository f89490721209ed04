<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemberPhoto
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
        Me.memPhoto = New System.Windows.Forms.PictureBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.lnkRemovePhoto = New System.Windows.Forms.LinkLabel()
        Me.lnkInsertPhoto = New System.Windows.Forms.LinkLabel()
        CType(Me.memPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'memPhoto
        '
        Me.memPhoto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.memPhoto.Dock = System.Windows.Forms.DockStyle.Top
        Me.memPhoto.Location = New System.Drawing.Point(0, 0)
        Me.memPhoto.Name = "memPhoto"
        Me.memPhoto.Size = New System.Drawing.Size(200, 200)
        Me.memPhoto.TabIndex = 0
        Me.memPhoto.TabStop = False
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblInfo.Location = New System.Drawing.Point(0, 276)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(200, 41)
        Me.lblInfo.TabIndex = 1
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkRemovePhoto
        '
        Me.lnkRemovePhoto.AutoSize = True
        Me.lnkRemovePhoto.Location = New System.Drawing.Point(35, 243)
        Me.lnkRemovePhoto.Name = "lnkRemovePhoto"
        Me.lnkRemovePhoto.Size = New System.Drawing.Size(131, 13)
        Me.lnkRemovePhoto.TabIndex = 77
        Me.lnkRemovePhoto.TabStop = True
        Me.lnkRemovePhoto.Text = "Διαγραφή φωτογραφίας"
        '
        'lnkInsertPhoto
        '
        Me.lnkInsertPhoto.AutoSize = True
        Me.lnkInsertPhoto.Location = New System.Drawing.Point(35, 213)
        Me.lnkInsertPhoto.Name = "lnkInsertPhoto"
        Me.lnkInsertPhoto.Size = New System.Drawing.Size(130, 13)
        Me.lnkInsertPhoto.TabIndex = 78
        Me.lnkInsertPhoto.TabStop = True
        Me.lnkInsertPhoto.Text = "Εισαγωγή φωτογραφίας"
        '
        'frmMemberPhoto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(200, 317)
        Me.Controls.Add(Me.lnkInsertPhoto)
        Me.Controls.Add(Me.lnkRemovePhoto)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.memPhoto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMemberPhoto"
        Me.Text = "frmMemberPhoto"
        CType(Me.memPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents memPhoto As System.Windows.Forms.PictureBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lnkRemovePhoto As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkInsertPhoto As System.Windows.Forms.LinkLabel
End Class
