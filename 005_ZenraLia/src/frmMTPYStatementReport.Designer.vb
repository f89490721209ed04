<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMTPYStatementReport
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
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog
        Me.VW1 = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.SuspendLayout()
        '
        'SaveFile
        '
        Me.SaveFile.Filter = "Αρχείο PDF|*.pdf"
        Me.SaveFile.Title = "Αποθήκευση ως αρχείο PDF"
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
        Me.VW1.Size = New System.Drawing.Size(874, 514)
        Me.VW1.TabIndex = 7
        Me.VW1.ThumbsPanelEnabled = False
        '
        'frmMTPYStatementReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(874, 514)
        Me.Controls.Add(Me.VW1)
        Me.Name = "frmMTPYStatementReport"
        Me.Text = "frmMTPYStatementReport"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents VW1 As Stimulsoft.Report.Viewer.StiViewerControl
End Class
