<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestAnalysis
    Inherits System.Windows.Forms.Form

    'Form esklwnei apo thn Dispose gia na kanei katharismo twn porwn pou dhmiourghsane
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

    'Απαιτείται από το Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'ΣΗΜΕΙΩΣΗ: Η παρακάτω ενότητα απαιτείται από το Windows Form Designer
    'Μπορεί να τροποποιηθεί στο Windows Form Designer.  
    'Μη το τροποποιείτε στον επεξεργαστή κώδικα.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpImage = New System.Windows.Forms.GroupBox
        Me.lblAmountCurrentRest = New System.Windows.Forms.Label
        Me.lblAmountPrevRest = New System.Windows.Forms.Label
        Me.lblAmountRest = New System.Windows.Forms.Label
        Me.lblAmountOutcomes = New System.Windows.Forms.Label
        Me.lblAmountIncomes = New System.Windows.Forms.Label
        Me.lblCurrentRest = New System.Windows.Forms.Label
        Me.lblPrevRest = New System.Windows.Forms.Label
        Me.lblRest = New System.Windows.Forms.Label
        Me.lblOutcomes = New System.Windows.Forms.Label
        Me.lblIncomes = New System.Windows.Forms.Label
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.grdRestAnalysis = New System.Windows.Forms.DataGridView
        Me.lblSumary = New System.Windows.Forms.Label
        Me.pnlInnerTop = New System.Windows.Forms.Panel
        Me.lnkAccept = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpImage.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.grdRestAnalysis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInnerTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpImage
        '
        Me.grpImage.Controls.Add(Me.lblAmountCurrentRest)
        Me.grpImage.Controls.Add(Me.lblAmountPrevRest)
        Me.grpImage.Controls.Add(Me.lblAmountRest)
        Me.grpImage.Controls.Add(Me.lblAmountOutcomes)
        Me.grpImage.Controls.Add(Me.lblAmountIncomes)
        Me.grpImage.Controls.Add(Me.lblCurrentRest)
        Me.grpImage.Controls.Add(Me.lblPrevRest)
        Me.grpImage.Controls.Add(Me.lblRest)
        Me.grpImage.Controls.Add(Me.lblOutcomes)
        Me.grpImage.Controls.Add(Me.lblIncomes)
        Me.grpImage.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpImage.Location = New System.Drawing.Point(0, 0)
        Me.grpImage.Name = "grpImage"
        Me.grpImage.Size = New System.Drawing.Size(529, 128)
        Me.grpImage.TabIndex = 0
        Me.grpImage.TabStop = False
        Me.grpImage.Text = "Εικόνα εσόδων - εξόδων"
        '
        'lblAmountCurrentRest
        '
        Me.lblAmountCurrentRest.BackColor = System.Drawing.Color.Gainsboro
        Me.lblAmountCurrentRest.Location = New System.Drawing.Point(239, 100)
        Me.lblAmountCurrentRest.Name = "lblAmountCurrentRest"
        Me.lblAmountCurrentRest.Size = New System.Drawing.Size(139, 15)
        Me.lblAmountCurrentRest.TabIndex = 9
        Me.lblAmountCurrentRest.Text = "0,00"
        Me.lblAmountCurrentRest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAmountPrevRest
        '
        Me.lblAmountPrevRest.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAmountPrevRest.Location = New System.Drawing.Point(239, 80)
        Me.lblAmountPrevRest.Name = "lblAmountPrevRest"
        Me.lblAmountPrevRest.Size = New System.Drawing.Size(139, 15)
        Me.lblAmountPrevRest.TabIndex = 8
        Me.lblAmountPrevRest.Text = "0,00"
        Me.lblAmountPrevRest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAmountRest
        '
        Me.lblAmountRest.BackColor = System.Drawing.Color.Gainsboro
        Me.lblAmountRest.Location = New System.Drawing.Point(239, 60)
        Me.lblAmountRest.Name = "lblAmountRest"
        Me.lblAmountRest.Size = New System.Drawing.Size(139, 15)
        Me.lblAmountRest.TabIndex = 7
        Me.lblAmountRest.Text = "0,00"
        Me.lblAmountRest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAmountOutcomes
        '
        Me.lblAmountOutcomes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAmountOutcomes.Location = New System.Drawing.Point(239, 40)
        Me.lblAmountOutcomes.Name = "lblAmountOutcomes"
        Me.lblAmountOutcomes.Size = New System.Drawing.Size(139, 15)
        Me.lblAmountOutcomes.TabIndex = 6
        Me.lblAmountOutcomes.Text = "0,00"
        Me.lblAmountOutcomes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAmountIncomes
        '
        Me.lblAmountIncomes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAmountIncomes.Location = New System.Drawing.Point(239, 20)
        Me.lblAmountIncomes.Name = "lblAmountIncomes"
        Me.lblAmountIncomes.Size = New System.Drawing.Size(139, 15)
        Me.lblAmountIncomes.TabIndex = 5
        Me.lblAmountIncomes.Text = "0,00"
        Me.lblAmountIncomes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCurrentRest
        '
        Me.lblCurrentRest.BackColor = System.Drawing.Color.Gainsboro
        Me.lblCurrentRest.Location = New System.Drawing.Point(13, 100)
        Me.lblCurrentRest.Name = "lblCurrentRest"
        Me.lblCurrentRest.Size = New System.Drawing.Size(220, 15)
        Me.lblCurrentRest.TabIndex = 4
        Me.lblCurrentRest.Text = "ΧΡΗΜΑΤ. ΥΠΟΛΟΙΠΟ ΤΡΕΧΟΝ..."
        Me.lblCurrentRest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPrevRest
        '
        Me.lblPrevRest.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblPrevRest.Location = New System.Drawing.Point(13, 80)
        Me.lblPrevRest.Name = "lblPrevRest"
        Me.lblPrevRest.Size = New System.Drawing.Size(220, 15)
        Me.lblPrevRest.TabIndex = 3
        Me.lblPrevRest.Text = "ΧΡΗΜΑΤ. ΥΠΟΛΟΙΠΟ ΠΡΟΗΓ..."
        Me.lblPrevRest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRest
        '
        Me.lblRest.BackColor = System.Drawing.Color.Gainsboro
        Me.lblRest.Location = New System.Drawing.Point(13, 60)
        Me.lblRest.Name = "lblRest"
        Me.lblRest.Size = New System.Drawing.Size(220, 15)
        Me.lblRest.TabIndex = 2
        Me.lblRest.Text = "ΥΠΟΛΟΙΠΟ:"
        Me.lblRest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOutcomes
        '
        Me.lblOutcomes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblOutcomes.Location = New System.Drawing.Point(13, 40)
        Me.lblOutcomes.Name = "lblOutcomes"
        Me.lblOutcomes.Size = New System.Drawing.Size(220, 15)
        Me.lblOutcomes.TabIndex = 1
        Me.lblOutcomes.Text = "ΕΞΟΔΑ..."
        Me.lblOutcomes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIncomes
        '
        Me.lblIncomes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblIncomes.Location = New System.Drawing.Point(13, 20)
        Me.lblIncomes.Name = "lblIncomes"
        Me.lblIncomes.Size = New System.Drawing.Size(220, 15)
        Me.lblIncomes.TabIndex = 0
        Me.lblIncomes.Text = "ΕΣΟΔΑ..."
        Me.lblIncomes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.grdRestAnalysis)
        Me.pnlBottom.Controls.Add(Me.lblSumary)
        Me.pnlBottom.Controls.Add(Me.pnlInnerTop)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Location = New System.Drawing.Point(0, 128)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(529, 333)
        Me.pnlBottom.TabIndex = 1
        '
        'grdRestAnalysis
        '
        Me.grdRestAnalysis.AllowUserToOrderColumns = True
        Me.grdRestAnalysis.BackgroundColor = System.Drawing.Color.White
        Me.grdRestAnalysis.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdRestAnalysis.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdRestAnalysis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdRestAnalysis.Location = New System.Drawing.Point(0, 23)
        Me.grdRestAnalysis.Name = "grdRestAnalysis"
        Me.grdRestAnalysis.Size = New System.Drawing.Size(529, 287)
        Me.grdRestAnalysis.TabIndex = 2
        '
        'lblSumary
        '
        Me.lblSumary.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblSumary.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSumary.Location = New System.Drawing.Point(0, 310)
        Me.lblSumary.Name = "lblSumary"
        Me.lblSumary.Size = New System.Drawing.Size(529, 23)
        Me.lblSumary.TabIndex = 4
        Me.lblSumary.Text = "..."
        Me.lblSumary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlInnerTop
        '
        Me.pnlInnerTop.BackColor = System.Drawing.Color.Ivory
        Me.pnlInnerTop.Controls.Add(Me.lnkAccept)
        Me.pnlInnerTop.Controls.Add(Me.Label1)
        Me.pnlInnerTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInnerTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlInnerTop.Name = "pnlInnerTop"
        Me.pnlInnerTop.Size = New System.Drawing.Size(529, 23)
        Me.pnlInnerTop.TabIndex = 3
        '
        'lnkAccept
        '
        Me.lnkAccept.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkAccept.AutoSize = True
        Me.lnkAccept.Location = New System.Drawing.Point(311, 5)
        Me.lnkAccept.Name = "lnkAccept"
        Me.lnkAccept.Size = New System.Drawing.Size(206, 13)
        Me.lnkAccept.TabIndex = 3
        Me.lnkAccept.TabStop = True
        Me.lnkAccept.Text = "Αποδοχή και κλείσιμο οικονομικού έτους"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(239, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Ανάλυση χρηματικού υπολοίπου"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmRestAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(529, 461)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.grpImage)
        Me.KeyPreview = True
        Me.Name = "frmRestAnalysis"
        Me.Text = "frmRestAnalysis"
        Me.grpImage.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.grdRestAnalysis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInnerTop.ResumeLayout(False)
        Me.pnlInnerTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpImage As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurrentRest As System.Windows.Forms.Label
    Friend WithEvents lblPrevRest As System.Windows.Forms.Label
    Friend WithEvents lblRest As System.Windows.Forms.Label
    Friend WithEvents lblOutcomes As System.Windows.Forms.Label
    Friend WithEvents lblIncomes As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblAmountCurrentRest As System.Windows.Forms.Label
    Friend WithEvents lblAmountPrevRest As System.Windows.Forms.Label
    Friend WithEvents lblAmountRest As System.Windows.Forms.Label
    Friend WithEvents lblAmountOutcomes As System.Windows.Forms.Label
    Friend WithEvents lblAmountIncomes As System.Windows.Forms.Label
    Friend WithEvents grdRestAnalysis As System.Windows.Forms.DataGridView
    Friend WithEvents pnlInnerTop As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkAccept As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSumary As System.Windows.Forms.Label
End Class
