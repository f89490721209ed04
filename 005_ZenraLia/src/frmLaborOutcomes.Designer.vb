<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLaborOutcomes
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
        Me.VW1 = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.btnReset = New System.Windows.Forms.Button
        Me.btnApply = New System.Windows.Forms.Button
        Me.DateTo = New System.Windows.Forms.DateTimePicker
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.rdoDetailed = New System.Windows.Forms.RadioButton
        Me.rdoSimple = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboLabor = New System.Windows.Forms.ComboBox
        Me.DateFrom = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'VW1
        '
        Me.VW1.AllowDrop = True
        Me.VW1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VW1.IgnoreApplyStyle = False
        Me.VW1.Location = New System.Drawing.Point(0, 102)
        Me.VW1.Name = "VW1"
        Me.VW1.PageViewMode = Stimulsoft.Report.Viewer.StiPageViewMode.SinglePage
        Me.VW1.Report = Nothing
        Me.VW1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VW1.ShowBookmarksPanel = False
        Me.VW1.ShowCloseButton = False
        Me.VW1.ShowContextMenu = False
        Me.VW1.ShowDotMatrixModeButton = False
        Me.VW1.ShowEditor = False
        Me.VW1.ShowSave = False
        Me.VW1.ShowFind = False
        Me.VW1.ShowFullScreen = False
        Me.VW1.ShowOpen = False
        Me.VW1.ShowPageDelete = False
        Me.VW1.ShowPageDesign = False
        Me.VW1.ShowPageNew = False
        Me.VW1.ShowPageSize = False
        Me.VW1.ShowPageViewMode = False
        Me.VW1.ShowPrint = False
        Me.VW1.ShowSave = False
        Me.VW1.ShowSaveDocumentFile = False
        Me.VW1.ShowSendEMail = False
        Me.VW1.ShowSendEMailDocumentFile = False
        Me.VW1.ShowThumbsPanel = False
        Me.VW1.ShowToolbar = False
        Me.VW1.ShowViewModeContinuous = False
        Me.VW1.ShowViewModeMultiplePages = False
        Me.VW1.ShowViewModeSinglePage = False
        Me.VW1.ShowZoom = False
        Me.VW1.ShowZoomMultiplePages = False
        Me.VW1.ShowZoomOnePage = False
        Me.VW1.ShowZoomPageWidth = False
        Me.VW1.ShowZoomTwoPages = False
        Me.VW1.Size = New System.Drawing.Size(874, 482)
        Me.VW1.TabIndex = 8
        Me.VW1.ThumbsPanelEnabled = False
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(387, 67)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(146, 28)
        Me.btnReset.TabIndex = 5
        Me.btnReset.Text = "Επαναφορά"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(235, 67)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(146, 28)
        Me.btnApply.TabIndex = 4
        Me.btnApply.Text = "Εκτέλεση αναφοράς"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'DateTo
        '
        Me.DateTo.Location = New System.Drawing.Point(333, 40)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.Size = New System.Drawing.Size(200, 20)
        Me.DateTo.TabIndex = 3
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTop.Controls.Add(Me.rdoDetailed)
        Me.pnlTop.Controls.Add(Me.rdoSimple)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.cboLabor)
        Me.pnlTop.Controls.Add(Me.btnReset)
        Me.pnlTop.Controls.Add(Me.btnApply)
        Me.pnlTop.Controls.Add(Me.DateTo)
        Me.pnlTop.Controls.Add(Me.DateFrom)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(874, 102)
        Me.pnlTop.TabIndex = 9
        '
        'rdoDetailed
        '
        Me.rdoDetailed.AutoSize = True
        Me.rdoDetailed.Location = New System.Drawing.Point(149, 73)
        Me.rdoDetailed.Name = "rdoDetailed"
        Me.rdoDetailed.Size = New System.Drawing.Size(76, 17)
        Me.rdoDetailed.TabIndex = 9
        Me.rdoDetailed.TabStop = True
        Me.rdoDetailed.Text = "Αναλυτικό"
        Me.rdoDetailed.UseVisualStyleBackColor = True
        '
        'rdoSimple
        '
        Me.rdoSimple.AutoSize = True
        Me.rdoSimple.Location = New System.Drawing.Point(66, 73)
        Me.rdoSimple.Name = "rdoSimple"
        Me.rdoSimple.Size = New System.Drawing.Size(76, 17)
        Me.rdoSimple.TabIndex = 8
        Me.rdoSimple.TabStop = True
        Me.rdoSimple.Text = "Συνοπτικό"
        Me.rdoSimple.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Μονάδα:"
        '
        'cboLabor
        '
        Me.cboLabor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLabor.FormattingEnabled = True
        Me.cboLabor.Location = New System.Drawing.Point(66, 12)
        Me.cboLabor.Name = "cboLabor"
        Me.cboLabor.Size = New System.Drawing.Size(467, 21)
        Me.cboLabor.TabIndex = 6
        '
        'DateFrom
        '
        Me.DateFrom.Location = New System.Drawing.Point(66, 40)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.Size = New System.Drawing.Size(200, 20)
        Me.DateFrom.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(300, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "έως"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(34, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Από"
        '
        'SaveFile
        '
        Me.SaveFile.Filter = "Αρχείο PDF|*.pdf"
        Me.SaveFile.Title = "Αποθήκευση ως αρχείο PDF"
        '
        'frmLaborOutcomes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(874, 584)
        Me.Controls.Add(Me.VW1)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmLaborOutcomes"
        Me.Text = "frmLaborOutcomes"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents VW1 As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cboLabor As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rdoDetailed As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSimple As System.Windows.Forms.RadioButton

End Class
