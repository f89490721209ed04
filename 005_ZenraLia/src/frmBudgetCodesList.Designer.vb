<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBudgetCodesList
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
        Me.Label6 = New System.Windows.Forms.Label
        Me.lstBudgetCodes = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(790, 23)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Κάντε διπλό κλικ ή πατήστε Enter στον κωδικό που σας ενδιαφέρει"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstBudgetCodes
        '
        Me.lstBudgetCodes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstBudgetCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstBudgetCodes.Location = New System.Drawing.Point(0, 23)
        Me.lstBudgetCodes.Name = "lstBudgetCodes"
        Me.lstBudgetCodes.Size = New System.Drawing.Size(790, 497)
        Me.lstBudgetCodes.TabIndex = 14
        Me.lstBudgetCodes.UseCompatibleStateImageBehavior = False
        '
        'frmBudgetCodesList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 520)
        Me.Controls.Add(Me.lstBudgetCodes)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBudgetCodesList"
        Me.Text = "frmBudgetCodesList"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lstBudgetCodes As System.Windows.Forms.ListView
End Class
