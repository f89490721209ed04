<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uProgress
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblHint = New System.Windows.Forms.Label
        Me.lblProgress = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.Gainsboro
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHint.ForeColor = System.Drawing.Color.Black
        Me.lblHint.Location = New System.Drawing.Point(5, 5)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(345, 23)
        Me.lblHint.TabIndex = 0
        Me.lblHint.Text = "...."
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProgress
        '
        Me.lblProgress.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblProgress.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblProgress.ForeColor = System.Drawing.Color.Black
        Me.lblProgress.Location = New System.Drawing.Point(5, 28)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(345, 23)
        Me.lblProgress.TabIndex = 1
        Me.lblProgress.Text = "...."
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.lblHint)
        Me.Name = "uProgress"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(355, 58)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHint As System.Windows.Forms.Label
    Friend WithEvents lblProgress As System.Windows.Forms.Label

End Class
