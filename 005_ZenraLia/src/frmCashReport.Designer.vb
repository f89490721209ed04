<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCashReport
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
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.chkMemsWithContr = New System.Windows.Forms.CheckBox
        Me.rdoOrderByName = New System.Windows.Forms.RadioButton
        Me.rdoOrderByID = New System.Windows.Forms.RadioButton
        Me.txtFirstName = New System.Windows.Forms.TextBox
        Me.txtLastName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkMemsNotOK = New System.Windows.Forms.CheckBox
        Me.rptReset = New System.Windows.Forms.Button
        Me.btnRunReport = New System.Windows.Forms.Button
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog
        Me.VW1 = New Stimulsoft.Report.Viewer.StiViewerControl
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.chkMemsWithContr)
        Me.pnlTop.Controls.Add(Me.rdoOrderByName)
        Me.pnlTop.Controls.Add(Me.rdoOrderByID)
        Me.pnlTop.Controls.Add(Me.txtFirstName)
        Me.pnlTop.Controls.Add(Me.txtLastName)
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.chkMemsNotOK)
        Me.pnlTop.Controls.Add(Me.rptReset)
        Me.pnlTop.Controls.Add(Me.btnRunReport)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(934, 139)
        Me.pnlTop.TabIndex = 0
        '
        'chkMemsWithContr
        '
        Me.chkMemsWithContr.AutoSize = True
        Me.chkMemsWithContr.Location = New System.Drawing.Point(65, 61)
        Me.chkMemsWithContr.Name = "chkMemsWithContr"
        Me.chkMemsWithContr.Size = New System.Drawing.Size(206, 17)
        Me.chkMemsWithContr.TabIndex = 20
        Me.chkMemsWithContr.Text = "Μόνο μέλη με υποχρέωση εισφορών"
        Me.chkMemsWithContr.UseVisualStyleBackColor = True
        '
        'rdoOrderByName
        '
        Me.rdoOrderByName.AutoSize = True
        Me.rdoOrderByName.Location = New System.Drawing.Point(65, 107)
        Me.rdoOrderByName.Name = "rdoOrderByName"
        Me.rdoOrderByName.Size = New System.Drawing.Size(145, 17)
        Me.rdoOrderByName.TabIndex = 19
        Me.rdoOrderByName.TabStop = True
        Me.rdoOrderByName.Text = "Αλφαβητική ταξινόμηση"
        Me.rdoOrderByName.UseVisualStyleBackColor = True
        '
        'rdoOrderByID
        '
        Me.rdoOrderByID.AutoSize = True
        Me.rdoOrderByID.Location = New System.Drawing.Point(65, 84)
        Me.rdoOrderByID.Name = "rdoOrderByID"
        Me.rdoOrderByID.Size = New System.Drawing.Size(196, 17)
        Me.rdoOrderByID.TabIndex = 18
        Me.rdoOrderByID.TabStop = True
        Me.rdoOrderByID.Text = "Ταξινόμηση κατά αύξωντα αριθμό"
        Me.rdoOrderByID.UseVisualStyleBackColor = True
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(405, 13)
        Me.txtFirstName.MaxLength = 30
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(275, 20)
        Me.txtFirstName.TabIndex = 17
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(65, 12)
        Me.txtLastName.MaxLength = 30
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(275, 20)
        Me.txtLastName.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(355, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Όνομα:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Επώνυμο:"
        '
        'chkMemsNotOK
        '
        Me.chkMemsNotOK.AutoSize = True
        Me.chkMemsNotOK.Location = New System.Drawing.Point(65, 38)
        Me.chkMemsNotOK.Name = "chkMemsNotOK"
        Me.chkMemsNotOK.Size = New System.Drawing.Size(221, 17)
        Me.chkMemsNotOK.TabIndex = 13
        Me.chkMemsNotOK.Text = "Μόνο μέλη με ταμειακές εκκρεμότητες"
        Me.chkMemsNotOK.UseVisualStyleBackColor = True
        '
        'rptReset
        '
        Me.rptReset.Location = New System.Drawing.Point(547, 101)
        Me.rptReset.Name = "rptReset"
        Me.rptReset.Size = New System.Drawing.Size(133, 23)
        Me.rptReset.TabIndex = 11
        Me.rptReset.Text = "Επαναφορά"
        Me.rptReset.UseVisualStyleBackColor = True
        '
        'btnRunReport
        '
        Me.btnRunReport.Location = New System.Drawing.Point(394, 101)
        Me.btnRunReport.Name = "btnRunReport"
        Me.btnRunReport.Size = New System.Drawing.Size(133, 23)
        Me.btnRunReport.TabIndex = 5
        Me.btnRunReport.Text = "Εκτέλεση αναφοράς"
        Me.btnRunReport.UseVisualStyleBackColor = True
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
        Me.VW1.Location = New System.Drawing.Point(0, 139)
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
        Me.VW1.Size = New System.Drawing.Size(934, 475)
        Me.VW1.TabIndex = 5
        Me.VW1.ThumbsPanelEnabled = False
        '
        'frmCashReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 614)
        Me.Controls.Add(Me.VW1)
        Me.Controls.Add(Me.pnlTop)
        Me.KeyPreview = True
        Me.Name = "frmCashReport"
        Me.Text = "frmCashReport"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents btnRunReport As System.Windows.Forms.Button
    Friend WithEvents rptReset As System.Windows.Forms.Button
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents chkMemsNotOK As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents rdoOrderByName As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOrderByID As System.Windows.Forms.RadioButton
    Friend WithEvents chkMemsWithContr As System.Windows.Forms.CheckBox
    Friend WithEvents VW1 As Stimulsoft.Report.Viewer.StiViewerControl
End Class
