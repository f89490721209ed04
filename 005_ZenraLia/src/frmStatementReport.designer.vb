Imports Stimulsoft.Report
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatementReport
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
        Me.vwStatement = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.tbReports = New System.Windows.Forms.TabControl
        Me.tbStatement = New System.Windows.Forms.TabPage
        Me.tbSuppliers = New System.Windows.Forms.TabPage
        Me.vwSuppliers = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog
        Me.tbReports.SuspendLayout()
        Me.tbStatement.SuspendLayout()
        Me.tbSuppliers.SuspendLayout()
        Me.SuspendLayout()
        '
        'vwStatement
        '
        Me.vwStatement.AllowDrop = True
        Me.vwStatement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vwStatement.IgnoreApplyStyle = False
        Me.vwStatement.Location = New System.Drawing.Point(3, 3)
        Me.vwStatement.Name = "vwStatement"
        Me.vwStatement.PageViewMode = Stimulsoft.Report.Viewer.StiPageViewMode.[Single]
        Me.vwStatement.Report = Nothing
        Me.vwStatement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.vwStatement.ShowBookmarksPanel = False
        Me.vwStatement.ShowCloseButton = False
        Me.vwStatement.ShowContextMenu = False
        Me.vwStatement.ShowDotMatrixModeButton = False
        Me.vwStatement.ShowEditor = False
        Me.vwStatement.ShowSave = False
        Me.vwStatement.ShowFind = False
        Me.vwStatement.ShowFullScreen = False
        Me.vwStatement.ShowOpen = False
        Me.vwStatement.ShowPageDelete = False
        Me.vwStatement.ShowPageDesign = False
        Me.vwStatement.ShowPageNew = False
        Me.vwStatement.ShowPageSize = False
        Me.vwStatement.ShowPageViewMode = False
        Me.vwStatement.ShowPrint = False
        Me.vwStatement.ShowSave = False
        Me.vwStatement.ShowSaveDocumentFile = False
        Me.vwStatement.ShowSendEMail = False
        Me.vwStatement.ShowSendEMailDocumentFile = False
        Me.vwStatement.ShowThumbsPanel = False
        Me.vwStatement.ShowToolbar = False
        Me.vwStatement.ShowViewModeContinuous = False
        Me.vwStatement.ShowViewModeMultiplePages = False
        Me.vwStatement.ShowViewModeSinglePage = False
        Me.vwStatement.ShowZoom = False
        Me.vwStatement.ShowZoomMultiplePages = False
        Me.vwStatement.ShowZoomOnePage = False
        Me.vwStatement.ShowZoomPageWidth = False
        Me.vwStatement.ShowZoomTwoPages = False
        Me.vwStatement.Size = New System.Drawing.Size(950, 582)
        Me.vwStatement.TabIndex = 5
        Me.vwStatement.ThumbsPanelEnabled = False
        '
        'tbReports
        '
        Me.tbReports.Controls.Add(Me.tbStatement)
        Me.tbReports.Controls.Add(Me.tbSuppliers)
        Me.tbReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbReports.Location = New System.Drawing.Point(0, 0)
        Me.tbReports.Name = "tbReports"
        Me.tbReports.SelectedIndex = 0
        Me.tbReports.Size = New System.Drawing.Size(964, 614)
        Me.tbReports.TabIndex = 14
        '
        'tbStatement
        '
        Me.tbStatement.Controls.Add(Me.vwStatement)
        Me.tbStatement.Location = New System.Drawing.Point(4, 22)
        Me.tbStatement.Name = "tbStatement"
        Me.tbStatement.Padding = New System.Windows.Forms.Padding(3)
        Me.tbStatement.Size = New System.Drawing.Size(956, 588)
        Me.tbStatement.TabIndex = 2
        Me.tbStatement.Text = "Δήλωση απόδοσης φόρου"
        Me.tbStatement.UseVisualStyleBackColor = True
        '
        'tbSuppliers
        '
        Me.tbSuppliers.Controls.Add(Me.vwSuppliers)
        Me.tbSuppliers.Location = New System.Drawing.Point(4, 22)
        Me.tbSuppliers.Name = "tbSuppliers"
        Me.tbSuppliers.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSuppliers.Size = New System.Drawing.Size(956, 588)
        Me.tbSuppliers.TabIndex = 1
        Me.tbSuppliers.Text = "Πίνακας επιχειρήσεων"
        Me.tbSuppliers.UseVisualStyleBackColor = True
        '
        'vwSuppliers
        '
        Me.vwSuppliers.AllowDrop = True
        Me.vwSuppliers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vwSuppliers.IgnoreApplyStyle = False
        Me.vwSuppliers.Location = New System.Drawing.Point(3, 3)
        Me.vwSuppliers.Name = "vwSuppliers"
        Me.vwSuppliers.PageViewMode = Stimulsoft.Report.Viewer.StiPageViewMode.[Single]
        Me.vwSuppliers.Report = Nothing
        Me.vwSuppliers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.vwSuppliers.ShowBookmarksPanel = False
        Me.vwSuppliers.ShowCloseButton = False
        Me.vwSuppliers.ShowContextMenu = False
        Me.vwSuppliers.ShowDotMatrixModeButton = False
        Me.vwSuppliers.ShowEditor = False
        Me.vwSuppliers.ShowSave = False
        Me.vwSuppliers.ShowFind = False
        Me.vwSuppliers.ShowFullScreen = False
        Me.vwSuppliers.ShowOpen = False
        Me.vwSuppliers.ShowPageDelete = False
        Me.vwSuppliers.ShowPageDesign = False
        Me.vwSuppliers.ShowPageNew = False
        Me.vwSuppliers.ShowPageSize = False
        Me.vwSuppliers.ShowPageViewMode = False
        Me.vwSuppliers.ShowPrint = False
        Me.vwSuppliers.ShowSave = False
        Me.vwSuppliers.ShowSaveDocumentFile = False
        Me.vwSuppliers.ShowSendEMail = False
        Me.vwSuppliers.ShowSendEMailDocumentFile = False
        Me.vwSuppliers.ShowThumbsPanel = False
        Me.vwSuppliers.ShowToolbar = False
        Me.vwSuppliers.ShowViewModeContinuous = False
        Me.vwSuppliers.ShowViewModeMultiplePages = False
        Me.vwSuppliers.ShowViewModeSinglePage = False
        Me.vwSuppliers.ShowZoom = False
        Me.vwSuppliers.ShowZoomMultiplePages = False
        Me.vwSuppliers.ShowZoomOnePage = False
        Me.vwSuppliers.ShowZoomPageWidth = False
        Me.vwSuppliers.ShowZoomTwoPages = False
        Me.vwSuppliers.Size = New System.Drawing.Size(950, 582)
        Me.vwSuppliers.TabIndex = 3
        Me.vwSuppliers.ThumbsPanelEnabled = False
        '
        'SaveFile
        '
        Me.SaveFile.Filter = "Αρχείο PDF|*.pdf"
        Me.SaveFile.Title = "Αποθήκευση ως αρχείο PDF"
        '
        'frmStatementReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 614)
        Me.Controls.Add(Me.tbReports)
        Me.Name = "frmStatementReport"
        Me.Text = "frmStatementReport"
        Me.tbReports.ResumeLayout(False)
        Me.tbStatement.ResumeLayout(False)
        Me.tbSuppliers.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents vwStatement As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents tbReports As System.Windows.Forms.TabControl
    Friend WithEvents tbStatement As System.Windows.Forms.TabPage
    Friend WithEvents tbSuppliers As System.Windows.Forms.TabPage
    Friend WithEvents vwSuppliers As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
End Class
