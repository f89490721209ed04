<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBudgetImage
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
        Me.tbReports = New System.Windows.Forms.TabControl
        Me.tbImageOutcome = New System.Windows.Forms.TabPage
        Me.vwImageOutcomes = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.tbOutcomes = New System.Windows.Forms.TabPage
        Me.vwOutcomes = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.tbImageIncomes = New System.Windows.Forms.TabPage
        Me.vwImageIncomes = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.tbIncomes = New System.Windows.Forms.TabPage
        Me.vwIncomes = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.tbAssessment = New System.Windows.Forms.TabPage
        Me.VW1 = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.pnlCriteria = New System.Windows.Forms.Panel
        Me.grpTimeframe = New System.Windows.Forms.GroupBox
        Me.DateTo = New System.Windows.Forms.DateTimePicker
        Me.DateFrom = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtBudgetCodes = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.grpRestRange = New System.Windows.Forms.GroupBox
        Me.txtRemTo = New System.Windows.Forms.TextBox
        Me.txtRemFrom = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnApply = New System.Windows.Forms.Button
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog
        Me.tbReports.SuspendLayout()
        Me.tbImageOutcome.SuspendLayout()
        Me.tbOutcomes.SuspendLayout()
        Me.tbImageIncomes.SuspendLayout()
        Me.tbIncomes.SuspendLayout()
        Me.tbAssessment.SuspendLayout()
        Me.pnlCriteria.SuspendLayout()
        Me.grpTimeframe.SuspendLayout()
        Me.grpRestRange.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbReports
        '
        Me.tbReports.Controls.Add(Me.tbImageOutcome)
        Me.tbReports.Controls.Add(Me.tbOutcomes)
        Me.tbReports.Controls.Add(Me.tbImageIncomes)
        Me.tbReports.Controls.Add(Me.tbIncomes)
        Me.tbReports.Controls.Add(Me.tbAssessment)
        Me.tbReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbReports.Location = New System.Drawing.Point(0, 159)
        Me.tbReports.Name = "tbReports"
        Me.tbReports.SelectedIndex = 0
        Me.tbReports.Size = New System.Drawing.Size(964, 455)
        Me.tbReports.TabIndex = 12
        '
        'tbImageOutcome
        '
        Me.tbImageOutcome.Controls.Add(Me.vwImageOutcomes)
        Me.tbImageOutcome.Location = New System.Drawing.Point(4, 22)
        Me.tbImageOutcome.Name = "tbImageOutcome"
        Me.tbImageOutcome.Padding = New System.Windows.Forms.Padding(3)
        Me.tbImageOutcome.Size = New System.Drawing.Size(956, 429)
        Me.tbImageOutcome.TabIndex = 0
        Me.tbImageOutcome.Text = "Έξοδα"
        Me.tbImageOutcome.UseVisualStyleBackColor = True
        '
        'vwImageOutcomes
        '
        Me.vwImageOutcomes.AllowDrop = True
        Me.vwImageOutcomes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vwImageOutcomes.IgnoreApplyStyle = False
        Me.vwImageOutcomes.Location = New System.Drawing.Point(3, 3)
        Me.vwImageOutcomes.Name = "vwImageOutcomes"
        Me.vwImageOutcomes.PageViewMode = Stimulsoft.Report.Viewer.StiPageViewMode.SinglePage
        Me.vwImageOutcomes.Report = Nothing
        Me.vwImageOutcomes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.vwImageOutcomes.ShowBookmarksPanel = False
        Me.vwImageOutcomes.ShowCloseButton = False
        Me.vwImageOutcomes.ShowContextMenu = False
        Me.vwImageOutcomes.ShowDotMatrixModeButton = False
        Me.vwImageOutcomes.ShowEditor = False
        Me.vwImageOutcomes.ShowSave = False
        Me.vwImageOutcomes.ShowFind = False
        Me.vwImageOutcomes.ShowFullScreen = False
        Me.vwImageOutcomes.ShowOpen = False
        Me.vwImageOutcomes.ShowPageDelete = False
        Me.vwImageOutcomes.ShowPageDesign = False
        Me.vwImageOutcomes.ShowPageNew = False
        Me.vwImageOutcomes.ShowPageSize = False
        Me.vwImageOutcomes.ShowPageViewMode = False
        Me.vwImageOutcomes.ShowPrint = False
        Me.vwImageOutcomes.ShowSave = False
        Me.vwImageOutcomes.ShowSaveDocumentFile = False
        Me.vwImageOutcomes.ShowSendEMail = False
        Me.vwImageOutcomes.ShowSendEMailDocumentFile = False
        Me.vwImageOutcomes.ShowThumbsPanel = False
        Me.vwImageOutcomes.ShowToolbar = False
        Me.vwImageOutcomes.ShowViewModeContinuous = False
        Me.vwImageOutcomes.ShowViewModeMultiplePages = False
        Me.vwImageOutcomes.ShowViewModeSinglePage = False
        Me.vwImageOutcomes.ShowZoom = False
        Me.vwImageOutcomes.ShowZoomMultiplePages = False
        Me.vwImageOutcomes.ShowZoomOnePage = False
        Me.vwImageOutcomes.ShowZoomPageWidth = False
        Me.vwImageOutcomes.ShowZoomTwoPages = False
        Me.vwImageOutcomes.Size = New System.Drawing.Size(950, 423)
        Me.vwImageOutcomes.TabIndex = 5
        Me.vwImageOutcomes.ThumbsPanelEnabled = False
        '
        'tbOutcomes
        '
        Me.tbOutcomes.Controls.Add(Me.vwOutcomes)
        Me.tbOutcomes.Location = New System.Drawing.Point(4, 22)
        Me.tbOutcomes.Name = "tbOutcomes"
        Me.tbOutcomes.Padding = New System.Windows.Forms.Padding(3)
        Me.tbOutcomes.Size = New System.Drawing.Size(956, 429)
        Me.tbOutcomes.TabIndex = 2
        Me.tbOutcomes.Text = "Ανάλυση εξόδων"
        Me.tbOutcomes.UseVisualStyleBackColor = True
        '
        'vwOutcomes
        '
        Me.vwOutcomes.AllowDrop = True
        Me.vwOutcomes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vwOutcomes.IgnoreApplyStyle = False
        Me.vwOutcomes.Location = New System.Drawing.Point(3, 3)
        Me.vwOutcomes.Name = "vwOutcomes"
        Me.vwOutcomes.PageViewMode = Stimulsoft.Report.Viewer.StiPageViewMode.SinglePage
        Me.vwOutcomes.Report = Nothing
        Me.vwOutcomes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.vwOutcomes.ShowBookmarksPanel = False
        Me.vwOutcomes.ShowCloseButton = False
        Me.vwOutcomes.ShowContextMenu = False
        Me.vwOutcomes.ShowDotMatrixModeButton = False
        Me.vwOutcomes.ShowEditor = False
        Me.vwOutcomes.ShowSave = False
        Me.vwOutcomes.ShowFind = False
        Me.vwOutcomes.ShowFullScreen = False
        Me.vwOutcomes.ShowOpen = False
        Me.vwOutcomes.ShowPageDelete = False
        Me.vwOutcomes.ShowPageDesign = False
        Me.vwOutcomes.ShowPageNew = False
        Me.vwOutcomes.ShowPageSize = False
        Me.vwOutcomes.ShowPageViewMode = False
        Me.vwOutcomes.ShowPrint = False
        Me.vwOutcomes.ShowSave = False
        Me.vwOutcomes.ShowSaveDocumentFile = False
        Me.vwOutcomes.ShowSendEMail = False
        Me.vwOutcomes.ShowSendEMailDocumentFile = False
        Me.vwOutcomes.ShowThumbsPanel = False
        Me.vwOutcomes.ShowToolbar = False
        Me.vwOutcomes.ShowViewModeContinuous = False
        Me.vwOutcomes.ShowViewModeMultiplePages = False
        Me.vwOutcomes.ShowViewModeSinglePage = False
        Me.vwOutcomes.ShowZoom = False
        Me.vwOutcomes.ShowZoomMultiplePages = False
        Me.vwOutcomes.ShowZoomOnePage = False
        Me.vwOutcomes.ShowZoomPageWidth = False
        Me.vwOutcomes.ShowZoomTwoPages = False
        Me.vwOutcomes.Size = New System.Drawing.Size(950, 423)
        Me.vwOutcomes.TabIndex = 6
        Me.vwOutcomes.ThumbsPanelEnabled = False
        '
        'tbImageIncomes
        '
        Me.tbImageIncomes.Controls.Add(Me.vwImageIncomes)
        Me.tbImageIncomes.Location = New System.Drawing.Point(4, 22)
        Me.tbImageIncomes.Name = "tbImageIncomes"
        Me.tbImageIncomes.Padding = New System.Windows.Forms.Padding(3)
        Me.tbImageIncomes.Size = New System.Drawing.Size(956, 429)
        Me.tbImageIncomes.TabIndex = 3
        Me.tbImageIncomes.Text = "Έσοδα"
        Me.tbImageIncomes.UseVisualStyleBackColor = True
        '
        'vwImageIncomes
        '
        Me.vwImageIncomes.AllowDrop = True
        Me.vwImageIncomes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vwImageIncomes.IgnoreApplyStyle = False
        Me.vwImageIncomes.Location = New System.Drawing.Point(3, 3)
        Me.vwImageIncomes.Name = "vwImageIncomes"
        Me.vwImageIncomes.PageViewMode = Stimulsoft.Report.Viewer.StiPageViewMode.SinglePage
        Me.vwImageIncomes.Report = Nothing
        Me.vwImageIncomes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.vwImageIncomes.ShowBookmarksPanel = False
        Me.vwImageIncomes.ShowCloseButton = False
        Me.vwImageIncomes.ShowContextMenu = False
        Me.vwImageIncomes.ShowDotMatrixModeButton = False
        Me.vwImageIncomes.ShowEditor = False
        Me.vwImageIncomes.ShowSave = False
        Me.vwImageIncomes.ShowFind = False
        Me.vwImageIncomes.ShowFullScreen = False
        Me.vwImageIncomes.ShowOpen = False
        Me.vwImageIncomes.ShowPageDelete = False
        Me.vwImageIncomes.ShowPageDesign = False
        Me.vwImageIncomes.ShowPageNew = False
        Me.vwImageIncomes.ShowPageSize = False
        Me.vwImageIncomes.ShowPageViewMode = False
        Me.vwImageIncomes.ShowPrint = False
        Me.vwImageIncomes.ShowSave = False
        Me.vwImageIncomes.ShowSaveDocumentFile = False
        Me.vwImageIncomes.ShowSendEMail = False
        Me.vwImageIncomes.ShowSendEMailDocumentFile = False
        Me.vwImageIncomes.ShowThumbsPanel = False
        Me.vwImageIncomes.ShowToolbar = False
        Me.vwImageIncomes.ShowViewModeContinuous = False
        Me.vwImageIncomes.ShowViewModeMultiplePages = False
        Me.vwImageIncomes.ShowViewModeSinglePage = False
        Me.vwImageIncomes.ShowZoom = False
        Me.vwImageIncomes.ShowZoomMultiplePages = False
        Me.vwImageIncomes.ShowZoomOnePage = False
        Me.vwImageIncomes.ShowZoomPageWidth = False
        Me.vwImageIncomes.ShowZoomTwoPages = False
        Me.vwImageIncomes.Size = New System.Drawing.Size(950, 423)
        Me.vwImageIncomes.TabIndex = 7
        Me.vwImageIncomes.ThumbsPanelEnabled = False
        '
        'tbIncomes
        '
        Me.tbIncomes.Controls.Add(Me.vwIncomes)
        Me.tbIncomes.Location = New System.Drawing.Point(4, 22)
        Me.tbIncomes.Name = "tbIncomes"
        Me.tbIncomes.Padding = New System.Windows.Forms.Padding(3)
        Me.tbIncomes.Size = New System.Drawing.Size(956, 429)
        Me.tbIncomes.TabIndex = 1
        Me.tbIncomes.Text = "Ανάλυση εσόδων"
        Me.tbIncomes.UseVisualStyleBackColor = True
        '
        'vwIncomes
        '
        Me.vwIncomes.AllowDrop = True
        Me.vwIncomes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vwIncomes.IgnoreApplyStyle = False
        Me.vwIncomes.Location = New System.Drawing.Point(3, 3)
        Me.vwIncomes.Name = "vwIncomes"
        Me.vwIncomes.PageViewMode = Stimulsoft.Report.Viewer.StiPageViewMode.SinglePage
        Me.vwIncomes.Report = Nothing
        Me.vwIncomes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.vwIncomes.ShowBookmarksPanel = False
        Me.vwIncomes.ShowCloseButton = False
        Me.vwIncomes.ShowContextMenu = False
        Me.vwIncomes.ShowDotMatrixModeButton = False
        Me.vwIncomes.ShowEditor = False
        Me.vwIncomes.ShowSave = False
        Me.vwIncomes.ShowFind = False
        Me.vwIncomes.ShowFullScreen = False
        Me.vwIncomes.ShowOpen = False
        Me.vwIncomes.ShowPageDelete = False
        Me.vwIncomes.ShowPageDesign = False
        Me.vwIncomes.ShowPageNew = False
        Me.vwIncomes.ShowPageSize = False
        Me.vwIncomes.ShowPageViewMode = False
        Me.vwIncomes.ShowPrint = False
        Me.vwIncomes.ShowSave = False
        Me.vwIncomes.ShowSaveDocumentFile = False
        Me.vwIncomes.ShowSendEMail = False
        Me.vwIncomes.ShowSendEMailDocumentFile = False
        Me.vwIncomes.ShowThumbsPanel = False
        Me.vwIncomes.ShowToolbar = False
        Me.vwIncomes.ShowViewModeContinuous = False
        Me.vwIncomes.ShowViewModeMultiplePages = False
        Me.vwIncomes.ShowViewModeSinglePage = False
        Me.vwIncomes.ShowZoom = False
        Me.vwIncomes.ShowZoomMultiplePages = False
        Me.vwIncomes.ShowZoomOnePage = False
        Me.vwIncomes.ShowZoomPageWidth = False
        Me.vwIncomes.ShowZoomTwoPages = False
        Me.vwIncomes.Size = New System.Drawing.Size(950, 423)
        Me.vwIncomes.TabIndex = 8
        Me.vwIncomes.ThumbsPanelEnabled = False
        '
        'tbAssessment
        '
        Me.tbAssessment.Controls.Add(Me.VW1)
        Me.tbAssessment.Location = New System.Drawing.Point(4, 22)
        Me.tbAssessment.Name = "tbAssessment"
        Me.tbAssessment.Size = New System.Drawing.Size(956, 429)
        Me.tbAssessment.TabIndex = 4
        Me.tbAssessment.Text = "Εικόνα απολογισμού"
        Me.tbAssessment.UseVisualStyleBackColor = True
        '
        'VW1
        '
        Me.VW1.AllowDrop = True
        Me.VW1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VW1.IgnoreApplyStyle = False
        Me.VW1.Location = New System.Drawing.Point(0, 0)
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
        Me.VW1.Size = New System.Drawing.Size(956, 429)
        Me.VW1.TabIndex = 9
        Me.VW1.ThumbsPanelEnabled = False
        '
        'pnlCriteria
        '
        Me.pnlCriteria.BackColor = System.Drawing.Color.White
        Me.pnlCriteria.Controls.Add(Me.grpTimeframe)
        Me.pnlCriteria.Controls.Add(Me.txtBudgetCodes)
        Me.pnlCriteria.Controls.Add(Me.Label6)
        Me.pnlCriteria.Controls.Add(Me.grpRestRange)
        Me.pnlCriteria.Controls.Add(Me.btnClear)
        Me.pnlCriteria.Controls.Add(Me.btnApply)
        Me.pnlCriteria.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCriteria.Location = New System.Drawing.Point(0, 0)
        Me.pnlCriteria.Name = "pnlCriteria"
        Me.pnlCriteria.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlCriteria.Size = New System.Drawing.Size(964, 159)
        Me.pnlCriteria.TabIndex = 15
        '
        'grpTimeframe
        '
        Me.grpTimeframe.Controls.Add(Me.DateTo)
        Me.grpTimeframe.Controls.Add(Me.DateFrom)
        Me.grpTimeframe.Controls.Add(Me.Label2)
        Me.grpTimeframe.Controls.Add(Me.Label1)
        Me.grpTimeframe.Location = New System.Drawing.Point(13, 80)
        Me.grpTimeframe.Name = "grpTimeframe"
        Me.grpTimeframe.Size = New System.Drawing.Size(622, 45)
        Me.grpTimeframe.TabIndex = 22
        Me.grpTimeframe.TabStop = False
        Me.grpTimeframe.Text = "Χρονική περίοδος"
        '
        'DateTo
        '
        Me.DateTo.Location = New System.Drawing.Point(298, 18)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.Size = New System.Drawing.Size(200, 20)
        Me.DateTo.TabIndex = 1
        '
        'DateFrom
        '
        Me.DateFrom.Location = New System.Drawing.Point(53, 18)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.Size = New System.Drawing.Size(200, 20)
        Me.DateFrom.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(263, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "έως:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "από:"
        '
        'txtBudgetCodes
        '
        Me.txtBudgetCodes.Location = New System.Drawing.Point(155, 7)
        Me.txtBudgetCodes.MaxLength = 100
        Me.txtBudgetCodes.Name = "txtBudgetCodes"
        Me.txtBudgetCodes.Size = New System.Drawing.Size(480, 20)
        Me.txtBudgetCodes.TabIndex = 21
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(143, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Κεφάλαια προϋπολογσιμού:"
        '
        'grpRestRange
        '
        Me.grpRestRange.Controls.Add(Me.txtRemTo)
        Me.grpRestRange.Controls.Add(Me.txtRemFrom)
        Me.grpRestRange.Controls.Add(Me.Label4)
        Me.grpRestRange.Controls.Add(Me.Label3)
        Me.grpRestRange.Location = New System.Drawing.Point(13, 31)
        Me.grpRestRange.Name = "grpRestRange"
        Me.grpRestRange.Size = New System.Drawing.Size(622, 45)
        Me.grpRestRange.TabIndex = 19
        Me.grpRestRange.TabStop = False
        Me.grpRestRange.Text = "Υπόλοιπο"
        '
        'txtRemTo
        '
        Me.txtRemTo.Location = New System.Drawing.Point(198, 16)
        Me.txtRemTo.MaxLength = 10
        Me.txtRemTo.Name = "txtRemTo"
        Me.txtRemTo.Size = New System.Drawing.Size(100, 20)
        Me.txtRemTo.TabIndex = 7
        '
        'txtRemFrom
        '
        Me.txtRemFrom.Location = New System.Drawing.Point(53, 16)
        Me.txtRemFrom.MaxLength = 10
        Me.txtRemFrom.Name = "txtRemFrom"
        Me.txtRemFrom.Size = New System.Drawing.Size(100, 20)
        Me.txtRemFrom.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "από:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(162, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "έως:"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(419, 129)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(100, 23)
        Me.btnClear.TabIndex = 18
        Me.btnClear.Text = "Καθαρισμός"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(535, 129)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(100, 23)
        Me.btnApply.TabIndex = 17
        Me.btnApply.Text = "Εφαρμογή"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'SaveFile
        '
        Me.SaveFile.Filter = "Αρχείο PDF|*.pdf"
        Me.SaveFile.Title = "Αποθήκευση ως αρχείο PDF"
        '
        'frmBudgetImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(964, 614)
        Me.Controls.Add(Me.tbReports)
        Me.Controls.Add(Me.pnlCriteria)
        Me.Name = "frmBudgetImage"
        Me.Text = "frmBudgetImage"
        Me.tbReports.ResumeLayout(False)
        Me.tbImageOutcome.ResumeLayout(False)
        Me.tbOutcomes.ResumeLayout(False)
        Me.tbImageIncomes.ResumeLayout(False)
        Me.tbIncomes.ResumeLayout(False)
        Me.tbAssessment.ResumeLayout(False)
        Me.pnlCriteria.ResumeLayout(False)
        Me.pnlCriteria.PerformLayout()
        Me.grpTimeframe.ResumeLayout(False)
        Me.grpTimeframe.PerformLayout()
        Me.grpRestRange.ResumeLayout(False)
        Me.grpRestRange.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbReports As System.Windows.Forms.TabControl
    Friend WithEvents tbImageOutcome As System.Windows.Forms.TabPage
    Friend WithEvents tbIncomes As System.Windows.Forms.TabPage
    Friend WithEvents tbOutcomes As System.Windows.Forms.TabPage
    Friend WithEvents pnlCriteria As System.Windows.Forms.Panel
    Friend WithEvents grpTimeframe As System.Windows.Forms.GroupBox
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBudgetCodes As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents grpRestRange As System.Windows.Forms.GroupBox
    Friend WithEvents txtRemTo As System.Windows.Forms.TextBox
    Friend WithEvents txtRemFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents tbImageIncomes As System.Windows.Forms.TabPage
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tbAssessment As System.Windows.Forms.TabPage
    Friend WithEvents vwImageOutcomes As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents vwOutcomes As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents vwImageIncomes As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents vwIncomes As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents VW1 As Stimulsoft.Report.Viewer.StiViewerControl
End Class
