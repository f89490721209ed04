<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrganization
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
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.txtAFM = New System.Windows.Forms.TextBox()
        Me.txtDOY = New System.Windows.Forms.TextBox()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtWebSite = New System.Windows.Forms.TextBox()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.grpEconomics = New System.Windows.Forms.GroupBox()
        Me.txtAggregateAmount = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtAPDTotLimit = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtAPDSalesLimit = New System.Windows.Forms.TextBox()
        Me.txtAPDServicesLimit = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.grpInits = New System.Windows.Forms.GroupBox()
        Me.IdAsset = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.IdMember = New System.Windows.Forms.NumericUpDown()
        Me.IdAPD = New System.Windows.Forms.NumericUpDown()
        Me.IdIncome = New System.Windows.Forms.NumericUpDown()
        Me.IdOutcome = New System.Windows.Forms.NumericUpDown()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.grpRepresentor = New System.Windows.Forms.GroupBox()
        Me.txtRepPhones = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtRepAddress = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtRepAFM = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtRepProfession = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtFName = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtRepName = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRemoveLogo = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblLogoHint = New System.Windows.Forms.Label()
        Me.OFL = New System.Windows.Forms.OpenFileDialog()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtWFAccessCode = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.grpEconomics.SuspendLayout()
        Me.grpInits.SuspendLayout()
        CType(Me.IdAsset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IdMember, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IdAPD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IdIncome, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IdOutcome, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRepresentor.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 20)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Τίτλος:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Διεύθυνση:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Πόλη:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 20)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Α.Φ.Μ.:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(28, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 20)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Δ.Ο.Υ.:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 136)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 20)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Τηλέφωνο:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 180)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 20)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Email:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 202)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 20)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Web site:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTitle
        '
        Me.txtTitle.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtTitle.Enabled = False
        Me.txtTitle.Location = New System.Drawing.Point(74, 3)
        Me.txtTitle.MaxLength = 100
        Me.txtTitle.Multiline = True
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(345, 40)
        Me.txtTitle.TabIndex = 0
        '
        'txtAddress
        '
        Me.txtAddress.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtAddress.Enabled = False
        Me.txtAddress.Location = New System.Drawing.Point(74, 46)
        Me.txtAddress.MaxLength = 100
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(345, 20)
        Me.txtAddress.TabIndex = 1
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(74, 70)
        Me.txtCity.MaxLength = 50
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(345, 20)
        Me.txtCity.TabIndex = 2
        '
        'txtAFM
        '
        Me.txtAFM.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtAFM.Location = New System.Drawing.Point(74, 114)
        Me.txtAFM.MaxLength = 9
        Me.txtAFM.Name = "txtAFM"
        Me.txtAFM.ReadOnly = True
        Me.txtAFM.Size = New System.Drawing.Size(345, 20)
        Me.txtAFM.TabIndex = 4
        '
        'txtDOY
        '
        Me.txtDOY.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDOY.Enabled = False
        Me.txtDOY.Location = New System.Drawing.Point(74, 92)
        Me.txtDOY.MaxLength = 50
        Me.txtDOY.Name = "txtDOY"
        Me.txtDOY.Size = New System.Drawing.Size(345, 20)
        Me.txtDOY.TabIndex = 3
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(74, 136)
        Me.txtPhone.MaxLength = 50
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(345, 20)
        Me.txtPhone.TabIndex = 5
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(74, 180)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(521, 20)
        Me.txtEmail.TabIndex = 7
        '
        'txtWebSite
        '
        Me.txtWebSite.Location = New System.Drawing.Point(74, 202)
        Me.txtWebSite.MaxLength = 100
        Me.txtWebSite.Name = "txtWebSite"
        Me.txtWebSite.Size = New System.Drawing.Size(521, 20)
        Me.txtWebSite.TabIndex = 8
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(74, 158)
        Me.txtFax.MaxLength = 50
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(345, 20)
        Me.txtFax.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(33, 158)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 20)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Fax:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpEconomics
        '
        Me.grpEconomics.Controls.Add(Me.txtAggregateAmount)
        Me.grpEconomics.Controls.Add(Me.Label25)
        Me.grpEconomics.Controls.Add(Me.txtAPDTotLimit)
        Me.grpEconomics.Controls.Add(Me.Label14)
        Me.grpEconomics.Controls.Add(Me.txtAPDSalesLimit)
        Me.grpEconomics.Controls.Add(Me.txtAPDServicesLimit)
        Me.grpEconomics.Controls.Add(Me.Label13)
        Me.grpEconomics.Controls.Add(Me.Label12)
        Me.grpEconomics.Location = New System.Drawing.Point(5, 383)
        Me.grpEconomics.Name = "grpEconomics"
        Me.grpEconomics.Size = New System.Drawing.Size(593, 90)
        Me.grpEconomics.TabIndex = 10
        Me.grpEconomics.TabStop = False
        Me.grpEconomics.Text = "Οικονομικά στοιχεία"
        '
        'txtAggregateAmount
        '
        Me.txtAggregateAmount.Location = New System.Drawing.Point(424, 51)
        Me.txtAggregateAmount.MaxLength = 8
        Me.txtAggregateAmount.Name = "txtAggregateAmount"
        Me.txtAggregateAmount.Size = New System.Drawing.Size(114, 20)
        Me.txtAggregateAmount.TabIndex = 3
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label25.Location = New System.Drawing.Point(378, 17)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(206, 64)
        Me.Label25.TabIndex = 17
        Me.Label25.Text = "Ελάχιστο ποσό για την κατάσταση προμηθευτών / πελατών"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtAPDTotLimit
        '
        Me.txtAPDTotLimit.Location = New System.Drawing.Point(225, 61)
        Me.txtAPDTotLimit.MaxLength = 8
        Me.txtAPDTotLimit.Name = "txtAPDTotLimit"
        Me.txtAPDTotLimit.Size = New System.Drawing.Size(114, 20)
        Me.txtAPDTotLimit.TabIndex = 2
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(30, 65)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(189, 13)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "Συνολικό όριο αποδείξεων δαπανών:"
        '
        'txtAPDSalesLimit
        '
        Me.txtAPDSalesLimit.Location = New System.Drawing.Point(225, 39)
        Me.txtAPDSalesLimit.MaxLength = 8
        Me.txtAPDSalesLimit.Name = "txtAPDSalesLimit"
        Me.txtAPDSalesLimit.Size = New System.Drawing.Size(114, 20)
        Me.txtAPDSalesLimit.TabIndex = 1
        '
        'txtAPDServicesLimit
        '
        Me.txtAPDServicesLimit.Location = New System.Drawing.Point(225, 17)
        Me.txtAPDServicesLimit.MaxLength = 8
        Me.txtAPDServicesLimit.Name = "txtAPDServicesLimit"
        Me.txtAPDServicesLimit.Size = New System.Drawing.Size(114, 20)
        Me.txtAPDServicesLimit.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(27, 43)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(192, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Όριο απόδειξης δαπανών για αγαθά:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(211, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Όριο απόδειξης δαπανών για υπηρεσίες:"
        '
        'grpInits
        '
        Me.grpInits.Controls.Add(Me.IdAsset)
        Me.grpInits.Controls.Add(Me.Label11)
        Me.grpInits.Controls.Add(Me.IdMember)
        Me.grpInits.Controls.Add(Me.IdAPD)
        Me.grpInits.Controls.Add(Me.IdIncome)
        Me.grpInits.Controls.Add(Me.IdOutcome)
        Me.grpInits.Controls.Add(Me.Label18)
        Me.grpInits.Controls.Add(Me.Label17)
        Me.grpInits.Controls.Add(Me.Label16)
        Me.grpInits.Controls.Add(Me.Label15)
        Me.grpInits.Location = New System.Drawing.Point(5, 476)
        Me.grpInits.Name = "grpInits"
        Me.grpInits.Size = New System.Drawing.Size(593, 92)
        Me.grpInits.TabIndex = 11
        Me.grpInits.TabStop = False
        Me.grpInits.Text = "Παράμετροι αρίθμησης"
        '
        'IdAsset
        '
        Me.IdAsset.Location = New System.Drawing.Point(408, 41)
        Me.IdAsset.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.IdAsset.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.IdAsset.Name = "IdAsset"
        Me.IdAsset.Size = New System.Drawing.Size(60, 20)
        Me.IdAsset.TabIndex = 4
        Me.IdAsset.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(301, 45)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(104, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Αρ. πρώτου παγίου:"
        '
        'IdMember
        '
        Me.IdMember.Location = New System.Drawing.Point(408, 18)
        Me.IdMember.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.IdMember.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.IdMember.Name = "IdMember"
        Me.IdMember.Size = New System.Drawing.Size(60, 20)
        Me.IdMember.TabIndex = 3
        Me.IdMember.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'IdAPD
        '
        Me.IdAPD.Location = New System.Drawing.Point(226, 64)
        Me.IdAPD.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.IdAPD.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.IdAPD.Name = "IdAPD"
        Me.IdAPD.Size = New System.Drawing.Size(60, 20)
        Me.IdAPD.TabIndex = 2
        Me.IdAPD.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'IdIncome
        '
        Me.IdIncome.Location = New System.Drawing.Point(226, 41)
        Me.IdIncome.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.IdIncome.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.IdIncome.Name = "IdIncome"
        Me.IdIncome.Size = New System.Drawing.Size(60, 20)
        Me.IdIncome.TabIndex = 1
        Me.IdIncome.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'IdOutcome
        '
        Me.IdOutcome.Location = New System.Drawing.Point(226, 18)
        Me.IdOutcome.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.IdOutcome.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.IdOutcome.Name = "IdOutcome"
        Me.IdOutcome.Size = New System.Drawing.Size(60, 20)
        Me.IdOutcome.TabIndex = 0
        Me.IdOutcome.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(300, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(105, 13)
        Me.Label18.TabIndex = 20
        Me.Label18.Text = "Αρ. πρώτου μέλους:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(54, 68)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(170, 13)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "Αρ. πρώτης απόδειξης δαπανών:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(38, 45)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(186, 13)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "Αρ. πρώτου εντάλματος είσπραξης:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(41, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(183, 13)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "Αρ. πρώτου εντάλματος πληρωμής:"
        '
        'grpRepresentor
        '
        Me.grpRepresentor.Controls.Add(Me.txtRepPhones)
        Me.grpRepresentor.Controls.Add(Me.Label24)
        Me.grpRepresentor.Controls.Add(Me.txtRepAddress)
        Me.grpRepresentor.Controls.Add(Me.Label23)
        Me.grpRepresentor.Controls.Add(Me.txtRepAFM)
        Me.grpRepresentor.Controls.Add(Me.Label22)
        Me.grpRepresentor.Controls.Add(Me.txtRepProfession)
        Me.grpRepresentor.Controls.Add(Me.Label21)
        Me.grpRepresentor.Controls.Add(Me.txtFName)
        Me.grpRepresentor.Controls.Add(Me.Label20)
        Me.grpRepresentor.Controls.Add(Me.txtRepName)
        Me.grpRepresentor.Controls.Add(Me.Label19)
        Me.grpRepresentor.Location = New System.Drawing.Point(5, 250)
        Me.grpRepresentor.Name = "grpRepresentor"
        Me.grpRepresentor.Size = New System.Drawing.Size(593, 130)
        Me.grpRepresentor.TabIndex = 9
        Me.grpRepresentor.TabStop = False
        Me.grpRepresentor.Text = "Στοιχεία νόμιμου εκπροσώπου"
        '
        'txtRepPhones
        '
        Me.txtRepPhones.Location = New System.Drawing.Point(101, 103)
        Me.txtRepPhones.MaxLength = 50
        Me.txtRepPhones.Name = "txtRepPhones"
        Me.txtRepPhones.Size = New System.Drawing.Size(285, 20)
        Me.txtRepPhones.TabIndex = 4
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(37, 107)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(61, 13)
        Me.Label24.TabIndex = 19
        Me.Label24.Text = "Τηλέφωνο:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRepAddress
        '
        Me.txtRepAddress.Location = New System.Drawing.Point(101, 82)
        Me.txtRepAddress.MaxLength = 100
        Me.txtRepAddress.Name = "txtRepAddress"
        Me.txtRepAddress.Size = New System.Drawing.Size(483, 20)
        Me.txtRepAddress.TabIndex = 3
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(35, 86)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(63, 13)
        Me.Label23.TabIndex = 17
        Me.Label23.Text = "Διεύθυνση:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRepAFM
        '
        Me.txtRepAFM.Location = New System.Drawing.Point(442, 103)
        Me.txtRepAFM.MaxLength = 9
        Me.txtRepAFM.Name = "txtRepAFM"
        Me.txtRepAFM.Size = New System.Drawing.Size(142, 20)
        Me.txtRepAFM.TabIndex = 5
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(392, 107)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(44, 13)
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "Α.Φ.Μ.:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRepProfession
        '
        Me.txtRepProfession.Location = New System.Drawing.Point(101, 61)
        Me.txtRepProfession.MaxLength = 50
        Me.txtRepProfession.Name = "txtRepProfession"
        Me.txtRepProfession.Size = New System.Drawing.Size(483, 20)
        Me.txtRepProfession.TabIndex = 2
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(33, 65)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(65, 13)
        Me.Label21.TabIndex = 13
        Me.Label21.Text = "Επάγγελμα:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFName
        '
        Me.txtFName.Location = New System.Drawing.Point(101, 40)
        Me.txtFName.MaxLength = 50
        Me.txtFName.Name = "txtFName"
        Me.txtFName.Size = New System.Drawing.Size(483, 20)
        Me.txtFName.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(13, 44)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(85, 13)
        Me.Label20.TabIndex = 11
        Me.Label20.Text = "Όνομα πατέρα:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRepName
        '
        Me.txtRepName.Location = New System.Drawing.Point(101, 19)
        Me.txtRepName.MaxLength = 100
        Me.txtRepName.Name = "txtRepName"
        Me.txtRepName.Size = New System.Drawing.Size(483, 20)
        Me.txtRepName.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 23)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(92, 13)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "Ονοματεπώνυμο:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PicLogo
        '
        Me.PicLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicLogo.ContextMenuStrip = Me.MNU
        Me.PicLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicLogo.Location = New System.Drawing.Point(435, 3)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(160, 160)
        Me.PicLogo.TabIndex = 17
        Me.PicLogo.TabStop = False
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRemoveLogo})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(200, 26)
        '
        'mnuRemoveLogo
        '
        Me.mnuRemoveLogo.Name = "mnuRemoveLogo"
        Me.mnuRemoveLogo.Size = New System.Drawing.Size(199, 22)
        Me.mnuRemoveLogo.Text = "Κατάργηση λογότυπου"
        '
        'lblLogoHint
        '
        Me.lblLogoHint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLogoHint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLogoHint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblLogoHint.Location = New System.Drawing.Point(435, 3)
        Me.lblLogoHint.Name = "lblLogoHint"
        Me.lblLogoHint.Size = New System.Drawing.Size(160, 160)
        Me.lblLogoHint.TabIndex = 18
        Me.lblLogoHint.Text = "Label10"
        Me.lblLogoHint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.DimGray
        Me.Label10.Location = New System.Drawing.Point(434, 160)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(160, 20)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "jpg/png/gif 160 X 160 pixel"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtWFAccessCode
        '
        Me.txtWFAccessCode.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtWFAccessCode.Location = New System.Drawing.Point(74, 225)
        Me.txtWFAccessCode.MaxLength = 50
        Me.txtWFAccessCode.Name = "txtWFAccessCode"
        Me.txtWFAccessCode.ReadOnly = True
        Me.txtWFAccessCode.Size = New System.Drawing.Size(521, 20)
        Me.txtWFAccessCode.TabIndex = 21
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(8, 225)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(66, 20)
        Me.Label26.TabIndex = 20
        Me.Label26.Text = "Κωδικός:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmOrganization
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(604, 570)
        Me.Controls.Add(Me.txtWFAccessCode)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.lblLogoHint)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.grpRepresentor)
        Me.Controls.Add(Me.grpInits)
        Me.Controls.Add(Me.grpEconomics)
        Me.Controls.Add(Me.txtFax)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtWebSite)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.txtDOY)
        Me.Controls.Add(Me.txtAFM)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOrganization"
        Me.Text = "frmOrganization"
        Me.grpEconomics.ResumeLayout(False)
        Me.grpEconomics.PerformLayout()
        Me.grpInits.ResumeLayout(False)
        Me.grpInits.PerformLayout()
        CType(Me.IdAsset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IdMember, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IdAPD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IdIncome, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IdOutcome, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRepresentor.ResumeLayout(False)
        Me.grpRepresentor.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents txtAFM As System.Windows.Forms.TextBox
    Friend WithEvents txtDOY As System.Windows.Forms.TextBox
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtWebSite As System.Windows.Forms.TextBox
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents grpEconomics As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtAPDSalesLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtAPDServicesLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtAPDTotLimit As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents grpInits As System.Windows.Forms.GroupBox
    Friend WithEvents IdMember As System.Windows.Forms.NumericUpDown
    Friend WithEvents IdAPD As System.Windows.Forms.NumericUpDown
    Friend WithEvents IdIncome As System.Windows.Forms.NumericUpDown
    Friend WithEvents IdOutcome As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents grpRepresentor As System.Windows.Forms.GroupBox
    Friend WithEvents txtRepAFM As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtRepProfession As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFName As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtRepName As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtRepPhones As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtRepAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblLogoHint As System.Windows.Forms.Label
    Friend WithEvents OFL As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRemoveLogo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IdAsset As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtAggregateAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtWFAccessCode As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
End Class
