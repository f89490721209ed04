<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatementTempReport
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
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog
        Me.SuspendLayout()
        '
        'vwStatement
        '
        Me.vwStatement.AllowDrop = True
        Me.vwStatement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vwStatement.IgnoreApplyStyle = False
        Me.vwStatement.Location = New System.Drawing.Point(0, 0)
        Me.vwStatement.Name = "vwStatement"
        Me.vwStatement.PageViewMode = Stimulsoft.Report.Viewer.StiPageViewMode.SinglePage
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
        Me.vwStatement.Size = New System.Drawing.Size(964, 614)
        Me.vwStatement.TabIndex = 6
        Me.vwStatement.ThumbsPanelEnabled = False
        '
        'SaveFile
        '
        Me.SaveFile.Filter = "Αρχείο PDF|*.pdf"
        Me.SaveFile.Title = "Αποθήκευση ως αρχείο PDF"
        '
        'frmStatementTempReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 614)
        Me.Controls.Add(Me.vwStatement)
        Me.Name = "frmStatementTempReport"
        Me.Text = "frmStatementTempReport"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents vwStatement As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
End Class
