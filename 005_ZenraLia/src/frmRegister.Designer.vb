<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegister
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
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtSN = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lnkRegister = New System.Windows.Forms.LinkLabel()
        Me.lnkTrial = New System.Windows.Forms.LinkLabel()
        Me.lblREM = New System.Windows.Forms.Label()
        Me.BGW = New System.ComponentModel.BackgroundWorker()
        Me.lnkBuyNow = New System.Windows.Forms.LinkLabel()
        Me.txtMachineID = New System.Windows.Forms.TextBox()
        Me.lblMachineID = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Padding = New System.Windows.Forms.Padding(8)
        Me.lblInfo.Size = New System.Drawing.Size(337, 202)
        Me.lblInfo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 241)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Email"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 305)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Κωδικός ενεργοποίησης"
        '
        'txtEmail
        '
        Me.txtEmail.Enabled = False
        Me.txtEmail.Location = New System.Drawing.Point(11, 255)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(310, 20)
        Me.txtEmail.TabIndex = 3
        '
        'txtSN
        '
        Me.txtSN.Enabled = False
        Me.txtSN.Location = New System.Drawing.Point(11, 321)
        Me.txtSN.MaxLength = 32
        Me.txtSN.Name = "txtSN"
        Me.txtSN.Size = New System.Drawing.Size(310, 20)
        Me.txtSN.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label3.Location = New System.Drawing.Point(8, 278)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(283, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "γράψτε το email που δηλώσατε κατά την εγγραφή σας"
        '
        'lnkRegister
        '
        Me.lnkRegister.AutoSize = True
        Me.lnkRegister.Enabled = False
        Me.lnkRegister.Location = New System.Drawing.Point(13, 354)
        Me.lnkRegister.Name = "lnkRegister"
        Me.lnkRegister.Size = New System.Drawing.Size(77, 13)
        Me.lnkRegister.TabIndex = 6
        Me.lnkRegister.TabStop = True
        Me.lnkRegister.Text = "Ενεργοποίηση"
        '
        'lnkTrial
        '
        Me.lnkTrial.AutoSize = True
        Me.lnkTrial.Enabled = False
        Me.lnkTrial.Location = New System.Drawing.Point(112, 354)
        Me.lnkTrial.Name = "lnkTrial"
        Me.lnkTrial.Size = New System.Drawing.Size(209, 13)
        Me.lnkTrial.TabIndex = 7
        Me.lnkTrial.TabStop = True
        Me.lnkTrial.Text = "Να συνεχιστεί η δοκιμαστική λειτουργία"
        '
        'lblREM
        '
        Me.lblREM.BackColor = System.Drawing.Color.Ivory
        Me.lblREM.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblREM.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblREM.ForeColor = System.Drawing.Color.Maroon
        Me.lblREM.Location = New System.Drawing.Point(0, 202)
        Me.lblREM.Name = "lblREM"
        Me.lblREM.Size = New System.Drawing.Size(337, 23)
        Me.lblREM.TabIndex = 8
        Me.lblREM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BGW
        '
        Me.BGW.WorkerReportsProgress = True
        Me.BGW.WorkerSupportsCancellation = True
        '
        'lnkBuyNow
        '
        Me.lnkBuyNow.AutoSize = True
        Me.lnkBuyNow.Location = New System.Drawing.Point(13, 391)
        Me.lnkBuyNow.Name = "lnkBuyNow"
        Me.lnkBuyNow.Size = New System.Drawing.Size(117, 13)
        Me.lnkBuyNow.TabIndex = 9
        Me.lnkBuyNow.TabStop = True
        Me.lnkBuyNow.Text = "Αγορά άδειας χρήσης"
        Me.lnkBuyNow.Visible = False
        '
        'txtMachineID
        '
        Me.txtMachineID.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtMachineID.Location = New System.Drawing.Point(11, 436)
        Me.txtMachineID.MaxLength = 150
        Me.txtMachineID.Name = "txtMachineID"
        Me.txtMachineID.ReadOnly = True
        Me.txtMachineID.Size = New System.Drawing.Size(310, 20)
        Me.txtMachineID.TabIndex = 14
        Me.txtMachineID.Visible = False
        '
        'lblMachineID
        '
        Me.lblMachineID.AutoSize = True
        Me.lblMachineID.Location = New System.Drawing.Point(11, 420)
        Me.lblMachineID.Name = "lblMachineID"
        Me.lblMachineID.Size = New System.Drawing.Size(154, 13)
        Me.lblMachineID.TabIndex = 13
        Me.lblMachineID.Text = "Αναγνωριστικό μηχανήματος"
        Me.lblMachineID.Visible = False
        '
        'frmRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(337, 468)
        Me.Controls.Add(Me.txtMachineID)
        Me.Controls.Add(Me.lblMachineID)
        Me.Controls.Add(Me.lnkBuyNow)
        Me.Controls.Add(Me.lblREM)
        Me.Controls.Add(Me.lnkTrial)
        Me.Controls.Add(Me.lnkRegister)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSN)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmRegister"
        Me.Text = "frmRegister"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtSN As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lnkRegister As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkTrial As System.Windows.Forms.LinkLabel
    Friend WithEvents lblREM As System.Windows.Forms.Label
    Friend WithEvents BGW As System.ComponentModel.BackgroundWorker
    Friend WithEvents lnkBuyNow As System.Windows.Forms.LinkLabel
    Friend WithEvents txtMachineID As System.Windows.Forms.TextBox
    Friend WithEvents lblMachineID As System.Windows.Forms.Label
End Class
