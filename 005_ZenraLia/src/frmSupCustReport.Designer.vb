<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSupCustReport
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
        Me.tbSuppliers = New System.Windows.Forms.TabPage
        Me.vwOutcomes = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.tbCustomers = New System.Windows.Forms.TabPage
        Me.vwIncomes = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog
        Me.tbReports.SuspendLayout()
        Me.tbSuppliers.SuspendLayout()
        Me.tbCustomers.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbReports
        '
        Me.tbReports.Controls.Add(Me.tbSuppliers)
        Me.tbReports.Controls.Add(Me.tbCustomers)
        Me.tbReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbReports.Location = New System.Drawing.Point(0, 0)
        Me.tbReports.Name = "tbReports"
        Me.tbReports.SelectedIndex = 0
        Me.tbReports.Size = New System.Drawing.Size(934, 614)
        Me.tbReports.TabIndex = 14
        '
        'tbSuppliers
        '
        Me.tbSuppliers.Controls.Add(Me.vwOutcomes)
        Me.tbSuppliers.Location = New System.Drawing.Point(4, 22)
        Me.tbSuppliers.Name = "tbSuppliers"
        Me.tbSuppliers.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSuppliers.Size = New System.Drawing.Size(926, 588)
        Me.tbSuppliers.TabIndex = 2
        Me.tbSuppliers.Text = "Κατάσταση προμηθευτών"
        Me.tbSuppliers.UseVisualStyleBackColor = True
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
        Me.vwOutcomes.Size = New System.Drawing.Size(920, 582)
        Me.vwOutcomes.TabIndex = 5
        Me.vwOutcomes.ThumbsPanelEnabled = False
        '
        'tbCustomers
        '
        Me.tbCustomers.Controls.Add(Me.vwIncomes)
        Me.tbCustomers.Location = New System.Drawing.Point(4, 22)
        Me.tbCustomers.Name = "tbCustomers"
        Me.tbCustomers.Padding = New System.Windows.Forms.Padding(3)
        Me.tbCustomers.Size = New System.Drawing.Size(926, 588)
        Me.tbCustomers.TabIndex = 1
        Me.tbCustomers.Text = "Κατάσταση πελατών"
        Me.tbCustomers.UseVisualStyleBackColor = True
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
        Me.vwIncomes.Size = New System.Drawing.Size(920, 582)
        Me.vwIncomes.TabIndex = 3
        Me.vwIncomes.ThumbsPanelEnabled = False
        '
        'SaveFile
        '
        Me.SaveFile.Filter = "Αρχείο PDF|*.pdf"
        Me.SaveFile.Title = "Αποθήκευση ως αρχείο PDF"
        '
        'frmSupCustReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 614)
        Me.Controls.Add(Me.tbReports)
        Me.KeyPreview = True
        Me.Name = "frmSupCustReport"
        Me.Text = "frmSupCustReport"
        Me.tbReports.ResumeLayout(False)
        Me.tbSuppliers.ResumeLayout(False)
        Me.tbCustomers.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbReports As System.Windows.Forms.TabControl
    Friend WithEvents tbSuppliers As System.Windows.Forms.TabPage
    Friend WithEvents vwOutcomes As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents tbCustomers As System.Windows.Forms.TabPage
    Friend WithEvents vwIncomes As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
End Class
