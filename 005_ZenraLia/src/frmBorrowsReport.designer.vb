<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBorrowsReport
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
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.btnRunReport = New System.Windows.Forms.Button
        Me.btnClearInc = New System.Windows.Forms.Button
        Me.DateTo = New System.Windows.Forms.DateTimePicker
        Me.DateFrom = New System.Windows.Forms.DateTimePicker
        Me.txtLastName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtFirstName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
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
        Me.VW1.Location = New System.Drawing.Point(0, 93)
        Me.VW1.Name = "VW1"
        Me.VW1.PageViewMode = Stimulsoft.Report.Viewer.StiPageViewMode.Single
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
        Me.VW1.Size = New System.Drawing.Size(804, 491)
        Me.VW1.TabIndex = 10
        Me.VW1.ThumbsPanelEnabled = False
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.btnRunReport)
        Me.pnlTop.Controls.Add(Me.btnClearInc)
        Me.pnlTop.Controls.Add(Me.DateTo)
        Me.pnlTop.Controls.Add(Me.DateFrom)
        Me.pnlTop.Controls.Add(Me.txtLastName)
        Me.pnlTop.Controls.Add(Me.Label4)
        Me.pnlTop.Controls.Add(Me.txtFirstName)
        Me.pnlTop.Controls.Add(Me.Label3)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(804, 93)
        Me.pnlTop.TabIndex = 11
        '
        'btnRunReport
        '
        Me.btnRunReport.Location = New System.Drawing.Point(426, 58)
        Me.btnRunReport.Name = "btnRunReport"
        Me.btnRunReport.Size = New System.Drawing.Size(234, 27)
        Me.btnRunReport.TabIndex = 8
        Me.btnRunReport.Text = "Εκτέλεση αναφοράς"
        Me.btnRunReport.UseVisualStyleBackColor = True
        '
        'btnClearInc
        '
        Me.btnClearInc.Location = New System.Drawing.Point(126, 58)
        Me.btnClearInc.Name = "btnClearInc"
        Me.btnClearInc.Size = New System.Drawing.Size(234, 27)
        Me.btnClearInc.TabIndex = 7
        Me.btnClearInc.Text = "Καθάρισμα"
        Me.btnClearInc.UseVisualStyleBackColor = True
        '
        'DateTo
        '
        Me.DateTo.Location = New System.Drawing.Point(429, 32)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.ShowCheckBox = True
        Me.DateTo.Size = New System.Drawing.Size(234, 20)
        Me.DateTo.TabIndex = 6
        '
        'DateFrom
        '
        Me.DateFrom.Location = New System.Drawing.Point(126, 32)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.ShowCheckBox = True
        Me.DateFrom.Size = New System.Drawing.Size(234, 20)
        Me.DateFrom.TabIndex = 6
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(429, 6)
        Me.txtLastName.MaxLength = 50
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(234, 20)
        Me.txtLastName.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(396, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "έως"
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(126, 6)
        Me.txtFirstName.MaxLength = 50
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(234, 20)
        Me.txtFirstName.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Ημερ. δανεισμού από:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(369, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Επώνυμο:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(80, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Όνομα:"
        '
        'frmBorrowsReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(804, 584)
        Me.Controls.Add(Me.VW1)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "frmBorrowsReport"
        Me.Text = "frmBorrowsReport"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents VW1 As Stimulsoft.Report.Viewer.StiViewerControl
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnRunReport As System.Windows.Forms.Button
    Friend WithEvents btnClearInc As System.Windows.Forms.Button
End Class
