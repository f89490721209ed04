<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCashBook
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
        Me.tbIncomes = New System.Windows.Forms.TabPage
        Me.vwIncomes = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.tbOutcomes = New System.Windows.Forms.TabPage
        Me.vwOutcomes = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.tbReports = New System.Windows.Forms.TabControl
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog
        Me.tbIncomes.SuspendLayout()
        Me.tbOutcomes.SuspendLayout()
        Me.tbReports.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbIncomes
        '
        Me.tbIncomes.Controls.Add(Me.vwIncomes)
        Me.tbIncomes.Location = New System.Drawing.Point(4, 22)
        Me.tbIncomes.Name = "tbIncomes"
        Me.tbIncomes.Padding = New System.Windows.Forms.Padding(3)
        Me.tbIncomes.Size = New System.Drawing.Size(956, 588)
        Me.tbIncomes.TabIndex = 1
        Me.tbIncomes.Text = "Έσοδα"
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
        Me.vwIncomes.Size = New System.Drawing.Size(950, 582)
        Me.vwIncomes.TabIndex = 3
        Me.vwIncomes.ThumbsPanelEnabled = False
        '
        'tbOutcomes
        '
        Me.tbOutcomes.Controls.Add(Me.vwOutcomes)
        Me.tbOutcomes.Location = New System.Drawing.Point(4, 22)
        Me.tbOutcomes.Name = "tbOutcomes"
        Me.tbOutcomes.Padding = New System.Windows.Forms.Padding(3)
        Me.tbOutcomes.Size = New System.Drawing.Size(956, 588)
        Me.tbOutcomes.TabIndex = 2
        Me.tbOutcomes.Text = "Έξοδα"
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
        Me.vwOutcomes.Size = New System.Drawing.Size(950, 582)
        Me.vwOutcomes.TabIndex = 5
        Me.vwOutcomes.ThumbsPanelEnabled = False
        '
        'tbReports
        '
        Me.tbReports.Controls.Add(Me.tbOutcomes)
        Me.tbReports.Controls.Add(Me.tbIncomes)
        Me.tbReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbReports.Location = New System.Drawing.Point(0, 0)
        Me.tbReports.Name = "tbReports"
        Me.tbReports.SelectedIndex = 0
        Me.tbReports.Size = New System.Drawing.Size(964, 614)
        Me.tbReports.TabIndex = 13
        '
        'SaveFile
        '
        Me.SaveFile.Filter = "Αρχείο PDF|*.pdf"
        Me.SaveFile.Title = "Αποθήκευση ως αρχείο PDF"
        '
        'frmCashBook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 614)
        Me.Controls.Add(Me.tbReports)
        Me.KeyPreview = True
        Me.Name = "frmCashBook"
        Me.Text = "frmCashBook"
        Me.tbIncomes.ResumeLayout(False)
        Me.tbOutcomes.ResumeLayout(False)
        Me.tbReports.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbIncomes As System.Windows.Forms.TabPage
    Friend WithEvents vwIncomes As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents tbOutcomes As System.Windows.Forms.TabPage
    Friend WithEvents vwOutcomes As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents tbReports As System.Windows.Forms.TabControl
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
End Class
