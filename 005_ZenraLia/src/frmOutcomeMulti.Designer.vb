<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutcomeMulti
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
        Me.btnCreateOutcomes = New System.Windows.Forms.Button
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lstBils = New System.Windows.Forms.ListView
        Me.lblHint = New System.Windows.Forms.Label
        Me.pnlnner = New System.Windows.Forms.Panel
        Me.DateOutcome = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        Me.pnlnner.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCreateOutcomes
        '
        Me.btnCreateOutcomes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnCreateOutcomes.Location = New System.Drawing.Point(0, 469)
        Me.btnCreateOutcomes.Name = "btnCreateOutcomes"
        Me.btnCreateOutcomes.Size = New System.Drawing.Size(754, 35)
        Me.btnCreateOutcomes.TabIndex = 114
        Me.btnCreateOutcomes.Text = "Εξόφληση"
        Me.btnCreateOutcomes.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lstBils)
        Me.pnlTop.Controls.Add(Me.lblHint)
        Me.pnlTop.Controls.Add(Me.pnlnner)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(754, 469)
        Me.pnlTop.TabIndex = 116
        '
        'lstBils
        '
        Me.lstBils.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstBils.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstBils.Location = New System.Drawing.Point(0, 54)
        Me.lstBils.Name = "lstBils"
        Me.lstBils.Size = New System.Drawing.Size(754, 415)
        Me.lstBils.TabIndex = 119
        Me.lstBils.UseCompatibleStateImageBehavior = False
        '
        'lblHint
        '
        Me.lblHint.BackColor = System.Drawing.Color.Gainsboro
        Me.lblHint.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHint.Location = New System.Drawing.Point(0, 31)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(754, 23)
        Me.lblHint.TabIndex = 121
        Me.lblHint.Text = "Παραστατικά προς εξόφληση"
        Me.lblHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlnner
        '
        Me.pnlnner.Controls.Add(Me.DateOutcome)
        Me.pnlnner.Controls.Add(Me.Label7)
        Me.pnlnner.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlnner.Location = New System.Drawing.Point(0, 0)
        Me.pnlnner.Name = "pnlnner"
        Me.pnlnner.Size = New System.Drawing.Size(754, 31)
        Me.pnlnner.TabIndex = 120
        '
        'DateOutcome
        '
        Me.DateOutcome.Location = New System.Drawing.Point(126, 5)
        Me.DateOutcome.Name = "DateOutcome"
        Me.DateOutcome.Size = New System.Drawing.Size(223, 20)
        Me.DateOutcome.TabIndex = 116
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 13)
        Me.Label7.TabIndex = 117
        Me.Label7.Text = "Ημ/νία ενταλμάτων:"
        '
        'frmOutcomeMulti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(754, 504)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.btnCreateOutcomes)
        Me.Name = "frmOutcomeMulti"
        Me.Text = "frmOutcomeMulti"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlnner.ResumeLayout(False)
        Me.pnlnner.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCreateOutcomes As System.Windows.Forms.Button
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lstBils As System.Windows.Forms.ListView
    Friend WithEvents DateOutcome As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlnner As System.Windows.Forms.Panel
    Friend WithEvents lblHint As System.Windows.Forms.Label
End Class
