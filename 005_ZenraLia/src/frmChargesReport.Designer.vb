<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChargesReport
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
        Me.vwStatement = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.btnRunRep = New System.Windows.Forms.Button
        Me.DateTo = New System.Windows.Forms.DateTimePicker
        Me.DateFrom = New System.Windows.Forms.DateTimePicker
        Me.btnClear = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'SaveFile
        '
        Me.SaveFile.Filter = "Αρχείο PDF|*.pdf"
        Me.SaveFile.Title = "Αποθήκευση ως αρχείο PDF"
        '
        'vwStatement
        '
        Me.vwStatement.AllowDrop = True
        Me.vwStatement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vwStatement.IgnoreApplyStyle = False
        Me.vwStatement.Location = New System.Drawing.Point(0, 65)
        Me.vwStatement.Name = "vwStatement"
        Me.vwStatement.PageViewMode = Stimulsoft.Report.Viewer.StiPageViewMode.Continuous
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
        Me.vwStatement.Size = New System.Drawing.Size(934, 519)
        Me.vwStatement.TabIndex = 9
        Me.vwStatement.ThumbsPanelEnabled = False
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTop.Controls.Add(Me.btnRunRep)
        Me.pnlTop.Controls.Add(Me.DateTo)
        Me.pnlTop.Controls.Add(Me.DateFrom)
        Me.pnlTop.Controls.Add(Me.btnClear)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(934, 65)
        Me.pnlTop.TabIndex = 10
        '
        'btnRunRep
        '
        Me.btnRunRep.Location = New System.Drawing.Point(399, 30)
        Me.btnRunRep.Name = "btnRunRep"
        Me.btnRunRep.Size = New System.Drawing.Size(222, 27)
        Me.btnRunRep.TabIndex = 11
        Me.btnRunRep.Text = "Εκτέλεση αναφοράς"
        Me.btnRunRep.UseVisualStyleBackColor = True
        '
        'DateTo
        '
        Me.DateTo.Location = New System.Drawing.Point(399, 5)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.Size = New System.Drawing.Size(222, 20)
        Me.DateTo.TabIndex = 10
        '
        'DateFrom
        '
        Me.DateFrom.Location = New System.Drawing.Point(135, 5)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.Size = New System.Drawing.Size(222, 20)
        Me.DateFrom.TabIndex = 9
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(135, 30)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(222, 27)
        Me.btnClear.TabIndex = 8
        Me.btnClear.Text = "Καθάρισμα"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(363, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "έως:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Χρονική περίοδος από:"
        '
        'frmChargesReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 584)
        Me.Controls.Add(Me.vwStatement)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmChargesReport"
        Me.Text = "frmChargesReport"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents vwStatement As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents btnRunRep As System.Windows.Forms.Button
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
