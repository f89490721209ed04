<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSupplier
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
        Me.tbSupplier = New System.Windows.Forms.TabControl
        Me.tbGeneral = New System.Windows.Forms.TabPage
        Me.lblAPDSales = New System.Windows.Forms.Label
        Me.lblAPDServices = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cboCompanyType = New System.Windows.Forms.ComboBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboCategory = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkIsActive = New System.Windows.Forms.CheckBox
        Me.txtDOY = New System.Windows.Forms.TextBox
        Me.txtAFM = New System.Windows.Forms.TextBox
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbCommunication = New System.Windows.Forms.TabPage
        Me.txtWebSite = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtMobile = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtFax = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtRepresentative = New System.Windows.Forms.TextBox
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.tbSupplier.SuspendLayout()
        Me.tbGeneral.SuspendLayout()
        Me.tbCommunication.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbSupplier
        '
        Me.tbSupplier.Controls.Add(Me.tbGeneral)
        Me.tbSupplier.Controls.Add(Me.tbCommunication)
        Me.tbSupplier.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbSupplier.Location = New System.Drawing.Point(0, 0)
        Me.tbSupplier.Name = "tbSupplier"
        Me.tbSupplier.SelectedIndex = 0
        Me.tbSupplier.Size = New System.Drawing.Size(654, 359)
        Me.tbSupplier.TabIndex = 56
        '
        'tbGeneral
        '
        Me.tbGeneral.Controls.Add(Me.lblAPDSales)
        Me.tbGeneral.Controls.Add(Me.lblAPDServices)
        Me.tbGeneral.Controls.Add(Me.Label8)
        Me.tbGeneral.Controls.Add(Me.cboCompanyType)
        Me.tbGeneral.Controls.Add(Me.txtAddress)
        Me.tbGeneral.Controls.Add(Me.Label5)
        Me.tbGeneral.Controls.Add(Me.cboCategory)
        Me.tbGeneral.Controls.Add(Me.Label1)
        Me.tbGeneral.Controls.Add(Me.chkIsActive)
        Me.tbGeneral.Controls.Add(Me.txtDOY)
        Me.tbGeneral.Controls.Add(Me.txtAFM)
        Me.tbGeneral.Controls.Add(Me.txtTitle)
        Me.tbGeneral.Controls.Add(Me.Label4)
        Me.tbGeneral.Controls.Add(Me.Label3)
        Me.tbGeneral.Controls.Add(Me.Label2)
        Me.tbGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tbGeneral.Name = "tbGeneral"
        Me.tbGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tbGeneral.Size = New System.Drawing.Size(646, 333)
        Me.tbGeneral.TabIndex = 0
        Me.tbGeneral.Text = "Στοιχεία προμηθευτή / πελάτη"
        Me.tbGeneral.UseVisualStyleBackColor = True
        '
        'lblAPDSales
        '
        Me.lblAPDSales.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAPDSales.Location = New System.Drawing.Point(78, 155)
        Me.lblAPDSales.Name = "lblAPDSales"
        Me.lblAPDSales.Size = New System.Drawing.Size(524, 23)
        Me.lblAPDSales.TabIndex = 58
        Me.lblAPDSales.Text = "..."
        Me.lblAPDSales.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAPDServices
        '
        Me.lblAPDServices.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAPDServices.Location = New System.Drawing.Point(78, 126)
        Me.lblAPDServices.Name = "lblAPDServices"
        Me.lblAPDServices.Size = New System.Drawing.Size(524, 23)
        Me.lblAPDServices.TabIndex = 57
        Me.lblAPDServices.Text = "..."
        Me.lblAPDServices.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 33)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 13)
        Me.Label8.TabIndex = 56
        Me.Label8.Text = "Νομ. μορφή:"
        '
        'cboCompanyType
        '
        Me.cboCompanyType.FormattingEnabled = True
        Me.cboCompanyType.Location = New System.Drawing.Point(78, 29)
        Me.cboCompanyType.MaxLength = 50
        Me.cboCompanyType.Name = "cboCompanyType"
        Me.cboCompanyType.Size = New System.Drawing.Size(524, 21)
        Me.cboCompanyType.TabIndex = 1
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(78, 101)
        Me.txtAddress.MaxLength = 150
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(524, 20)
        Me.txtAddress.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "Διεύθυνση:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboCategory
        '
        Me.cboCategory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboCategory.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCategory.FormattingEnabled = True
        Me.cboCategory.Location = New System.Drawing.Point(78, 53)
        Me.cboCategory.MaxLength = 100
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(523, 21)
        Me.cboCategory.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "Επάγγελμα:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkIsActive
        '
        Me.chkIsActive.AutoSize = True
        Me.chkIsActive.Checked = True
        Me.chkIsActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIsActive.Location = New System.Drawing.Point(540, 79)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(62, 17)
        Me.chkIsActive.TabIndex = 49
        Me.chkIsActive.Text = "Ενεργό"
        Me.chkIsActive.UseVisualStyleBackColor = True
        '
        'txtDOY
        '
        Me.txtDOY.Location = New System.Drawing.Point(274, 77)
        Me.txtDOY.MaxLength = 50
        Me.txtDOY.Name = "txtDOY"
        Me.txtDOY.Size = New System.Drawing.Size(259, 20)
        Me.txtDOY.TabIndex = 4
        '
        'txtAFM
        '
        Me.txtAFM.Location = New System.Drawing.Point(78, 77)
        Me.txtAFM.MaxLength = 9
        Me.txtAFM.Name = "txtAFM"
        Me.txtAFM.Size = New System.Drawing.Size(145, 20)
        Me.txtAFM.TabIndex = 3
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(78, 6)
        Me.txtTitle.MaxLength = 100
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(524, 20)
        Me.txtTitle.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(227, 81)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "Δ.Ο.Υ.:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(33, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "Α.Φ.Μ.:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Επωνυμία:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbCommunication
        '
        Me.tbCommunication.Controls.Add(Me.txtWebSite)
        Me.tbCommunication.Controls.Add(Me.Label12)
        Me.tbCommunication.Controls.Add(Me.txtEmail)
        Me.tbCommunication.Controls.Add(Me.Label11)
        Me.tbCommunication.Controls.Add(Me.txtMobile)
        Me.tbCommunication.Controls.Add(Me.Label10)
        Me.tbCommunication.Controls.Add(Me.txtFax)
        Me.tbCommunication.Controls.Add(Me.Label9)
        Me.tbCommunication.Controls.Add(Me.txtRepresentative)
        Me.tbCommunication.Controls.Add(Me.txtPhone)
        Me.tbCommunication.Controls.Add(Me.Label7)
        Me.tbCommunication.Controls.Add(Me.Label6)
        Me.tbCommunication.Location = New System.Drawing.Point(4, 22)
        Me.tbCommunication.Name = "tbCommunication"
        Me.tbCommunication.Padding = New System.Windows.Forms.Padding(3)
        Me.tbCommunication.Size = New System.Drawing.Size(646, 333)
        Me.tbCommunication.TabIndex = 1
        Me.tbCommunication.Text = "Στοιχεία επικοινωνίας"
        Me.tbCommunication.UseVisualStyleBackColor = True
        '
        'txtWebSite
        '
        Me.txtWebSite.Location = New System.Drawing.Point(80, 123)
        Me.txtWebSite.MaxLength = 100
        Me.txtWebSite.Name = "txtWebSite"
        Me.txtWebSite.Size = New System.Drawing.Size(467, 20)
        Me.txtWebSite.TabIndex = 5
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(25, 127)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 66
        Me.Label12.Text = "Web site:"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(80, 99)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(467, 20)
        Me.txtEmail.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(42, 103)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 64
        Me.Label11.Text = "Email:"
        '
        'txtMobile
        '
        Me.txtMobile.Location = New System.Drawing.Point(80, 75)
        Me.txtMobile.MaxLength = 50
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.Size = New System.Drawing.Size(467, 20)
        Me.txtMobile.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(34, 79)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 13)
        Me.Label10.TabIndex = 62
        Me.Label10.Text = "Κινητό:"
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(80, 52)
        Me.txtFax.MaxLength = 50
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(467, 20)
        Me.txtFax.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(50, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(27, 13)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "Fax:"
        '
        'txtRepresentative
        '
        Me.txtRepresentative.Location = New System.Drawing.Point(80, 7)
        Me.txtRepresentative.MaxLength = 100
        Me.txtRepresentative.Name = "txtRepresentative"
        Me.txtRepresentative.Size = New System.Drawing.Size(467, 20)
        Me.txtRepresentative.TabIndex = 0
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(80, 29)
        Me.txtPhone.MaxLength = 50
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(467, 20)
        Me.txtPhone.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "Εκπρόσωπος:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 56
        Me.Label6.Text = "Τηλέφωνο:"
        '
        'frmSupplier
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(654, 359)
        Me.Controls.Add(Me.tbSupplier)
        Me.KeyPreview = True
        Me.Name = "frmSupplier"
        Me.Text = "frmSupplier"
        Me.tbSupplier.ResumeLayout(False)
        Me.tbGeneral.ResumeLayout(False)
        Me.tbGeneral.PerformLayout()
        Me.tbCommunication.ResumeLayout(False)
        Me.tbCommunication.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbSupplier As System.Windows.Forms.TabControl
    Friend WithEvents tbGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tbCommunication As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboCompanyType As System.Windows.Forms.ComboBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkIsActive As System.Windows.Forms.CheckBox
    Friend WithEvents txtDOY As System.Windows.Forms.TextBox
    Friend WithEvents txtAFM As System.Windows.Forms.TextBox
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtWebSite As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtMobile As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtRepresentative As System.Windows.Forms.TextBox
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblAPDSales As System.Windows.Forms.Label
    Friend WithEvents lblAPDServices As System.Windows.Forms.Label
End Class
