Partial Class frmMember
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tbMember = New System.Windows.Forms.TabControl
        Me.tbGen = New System.Windows.Forms.TabPage
        Me.chkIsHonMember = New System.Windows.Forms.CheckBox
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtMotherName = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lnkPhoto = New System.Windows.Forms.LinkLabel
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.DateInsert = New System.Windows.Forms.DateTimePicker
        Me.lblRegDate = New System.Windows.Forms.Label
        Me.grpDeactivateReason = New System.Windows.Forms.GroupBox
        Me.txtDateDeactivate = New System.Windows.Forms.Label
        Me.txtDeactivateReason = New System.Windows.Forms.TextBox
        Me.chkIsActive = New System.Windows.Forms.CheckBox
        Me.txtFatherName = New System.Windows.Forms.TextBox
        Me.txtLastName = New System.Windows.Forms.TextBox
        Me.txtFirstName = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblPhone = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbSup = New System.Windows.Forms.TabPage
        Me.TXT020 = New System.Windows.Forms.TextBox
        Me.LBL026 = New System.Windows.Forms.Label
        Me.TXT019 = New System.Windows.Forms.TextBox
        Me.LBL025 = New System.Windows.Forms.Label
        Me.TXT018 = New System.Windows.Forms.TextBox
        Me.TXT017 = New System.Windows.Forms.TextBox
        Me.TXT016 = New System.Windows.Forms.TextBox
        Me.TXT015 = New System.Windows.Forms.TextBox
        Me.TXT014 = New System.Windows.Forms.TextBox
        Me.TXT013 = New System.Windows.Forms.TextBox
        Me.TXT012 = New System.Windows.Forms.TextBox
        Me.TXT011 = New System.Windows.Forms.TextBox
        Me.LBL024 = New System.Windows.Forms.Label
        Me.LBL023 = New System.Windows.Forms.Label
        Me.LBL022 = New System.Windows.Forms.Label
        Me.LBL021 = New System.Windows.Forms.Label
        Me.LBL020 = New System.Windows.Forms.Label
        Me.LBL019 = New System.Windows.Forms.Label
        Me.LBL018 = New System.Windows.Forms.Label
        Me.LBL017 = New System.Windows.Forms.Label
        Me.TXT010 = New System.Windows.Forms.TextBox
        Me.LBL016 = New System.Windows.Forms.Label
        Me.TXT009 = New System.Windows.Forms.TextBox
        Me.LBL015 = New System.Windows.Forms.Label
        Me.BOL010 = New System.Windows.Forms.CheckBox
        Me.BOL009 = New System.Windows.Forms.CheckBox
        Me.BOL008 = New System.Windows.Forms.CheckBox
        Me.BOL007 = New System.Windows.Forms.CheckBox
        Me.BOL006 = New System.Windows.Forms.CheckBox
        Me.BOL005 = New System.Windows.Forms.CheckBox
        Me.BOL004 = New System.Windows.Forms.CheckBox
        Me.BOL003 = New System.Windows.Forms.CheckBox
        Me.BOL002 = New System.Windows.Forms.CheckBox
        Me.BOL001 = New System.Windows.Forms.CheckBox
        Me.DAT003 = New System.Windows.Forms.DateTimePicker
        Me.DAT002 = New System.Windows.Forms.DateTimePicker
        Me.DAT001 = New System.Windows.Forms.DateTimePicker
        Me.INT003 = New System.Windows.Forms.ComboBox
        Me.INT002 = New System.Windows.Forms.ComboBox
        Me.INT001 = New System.Windows.Forms.ComboBox
        Me.TXT008 = New System.Windows.Forms.TextBox
        Me.TXT007 = New System.Windows.Forms.TextBox
        Me.TXT006 = New System.Windows.Forms.TextBox
        Me.TXT005 = New System.Windows.Forms.TextBox
        Me.TXT004 = New System.Windows.Forms.TextBox
        Me.TXT003 = New System.Windows.Forms.TextBox
        Me.TXT002 = New System.Windows.Forms.TextBox
        Me.TXT001 = New System.Windows.Forms.TextBox
        Me.LBL014 = New System.Windows.Forms.Label
        Me.LBL013 = New System.Windows.Forms.Label
        Me.LBL012 = New System.Windows.Forms.Label
        Me.LBL011 = New System.Windows.Forms.Label
        Me.LBL010 = New System.Windows.Forms.Label
        Me.LBL009 = New System.Windows.Forms.Label
        Me.LBL008 = New System.Windows.Forms.Label
        Me.LBL007 = New System.Windows.Forms.Label
        Me.LBL006 = New System.Windows.Forms.Label
        Me.LBL005 = New System.Windows.Forms.Label
        Me.LBL004 = New System.Windows.Forms.Label
        Me.LBL003 = New System.Windows.Forms.Label
        Me.LBL002 = New System.Windows.Forms.Label
        Me.LBL001 = New System.Windows.Forms.Label
        Me.tbDocuments = New System.Windows.Forms.TabPage
        Me.lstDocuments = New System.Windows.Forms.ListView
        Me.MNUDocs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditDoc = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDeleteDoc = New System.Windows.Forms.ToolStripMenuItem
        Me.DocImages = New System.Windows.Forms.ImageList(Me.components)
        Me.tbIncomes = New System.Windows.Forms.TabPage
        Me.lstIncomes = New System.Windows.Forms.ListView
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.lblInfo = New System.Windows.Forms.Label
        Me.tbMember.SuspendLayout()
        Me.tbGen.SuspendLayout()
        Me.grpDeactivateReason.SuspendLayout()
        Me.tbSup.SuspendLayout()
        Me.tbDocuments.SuspendLayout()
        Me.MNUDocs.SuspendLayout()
        Me.tbIncomes.SuspendLayout()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbMember
        '
        Me.tbMember.Controls.Add(Me.tbGen)
        Me.tbMember.Controls.Add(Me.tbSup)
        Me.tbMember.Controls.Add(Me.tbDocuments)
        Me.tbMember.Controls.Add(Me.tbIncomes)
        Me.tbMember.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbMember.Location = New System.Drawing.Point(0, 0)
        Me.tbMember.Name = "tbMember"
        Me.tbMember.SelectedIndex = 0
        Me.tbMember.Size = New System.Drawing.Size(884, 614)
        Me.tbMember.TabIndex = 0
        '
        'tbGen
        '
        Me.tbGen.Controls.Add(Me.chkIsHonMember)
        Me.tbGen.Controls.Add(Me.txtComments)
        Me.tbGen.Controls.Add(Me.Label9)
        Me.tbGen.Controls.Add(Me.txtMotherName)
        Me.tbGen.Controls.Add(Me.Label5)
        Me.tbGen.Controls.Add(Me.lnkPhoto)
        Me.tbGen.Controls.Add(Me.txtEmail)
        Me.tbGen.Controls.Add(Me.txtAddress)
        Me.tbGen.Controls.Add(Me.txtPhone)
        Me.tbGen.Controls.Add(Me.DateInsert)
        Me.tbGen.Controls.Add(Me.lblRegDate)
        Me.tbGen.Controls.Add(Me.grpDeactivateReason)
        Me.tbGen.Controls.Add(Me.chkIsActive)
        Me.tbGen.Controls.Add(Me.txtFatherName)
        Me.tbGen.Controls.Add(Me.txtLastName)
        Me.tbGen.Controls.Add(Me.txtFirstName)
        Me.tbGen.Controls.Add(Me.Label7)
        Me.tbGen.Controls.Add(Me.Label6)
        Me.tbGen.Controls.Add(Me.lblPhone)
        Me.tbGen.Controls.Add(Me.Label4)
        Me.tbGen.Controls.Add(Me.Label3)
        Me.tbGen.Controls.Add(Me.Label2)
        Me.tbGen.Location = New System.Drawing.Point(4, 22)
        Me.tbGen.Name = "tbGen"
        Me.tbGen.Padding = New System.Windows.Forms.Padding(3)
        Me.tbGen.Size = New System.Drawing.Size(876, 588)
        Me.tbGen.TabIndex = 0
        Me.tbGen.Text = "Βασικά στοιχεία μέλους"
        Me.tbGen.UseVisualStyleBackColor = True
        '
        'chkIsHonMember
        '
        Me.chkIsHonMember.AutoSize = True
        Me.chkIsHonMember.Location = New System.Drawing.Point(96, 40)
        Me.chkIsHonMember.Name = "chkIsHonMember"
        Me.chkIsHonMember.Size = New System.Drawing.Size(94, 17)
        Me.chkIsHonMember.TabIndex = 1
        Me.chkIsHonMember.Tag = "BOL001"
        Me.chkIsHonMember.Text = "Επίτιμο μέλος"
        Me.chkIsHonMember.UseVisualStyleBackColor = True
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(95, 215)
        Me.txtComments.MaxLength = 100
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(596, 20)
        Me.txtComments.TabIndex = 9
        Me.txtComments.Tag = ""
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 219)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 13)
        Me.Label9.TabIndex = 113
        Me.Label9.Tag = ""
        Me.Label9.Text = "Παρατηρήσεις:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMotherName
        '
        Me.txtMotherName.Location = New System.Drawing.Point(448, 86)
        Me.txtMotherName.MaxLength = 50
        Me.txtMotherName.Name = "txtMotherName"
        Me.txtMotherName.Size = New System.Drawing.Size(243, 20)
        Me.txtMotherName.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(354, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 13)
        Me.Label5.TabIndex = 111
        Me.Label5.Text = "Όνομα μητέρας:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lnkPhoto
        '
        Me.lnkPhoto.AutoSize = True
        Me.lnkPhoto.Location = New System.Drawing.Point(444, 17)
        Me.lnkPhoto.Name = "lnkPhoto"
        Me.lnkPhoto.Size = New System.Drawing.Size(130, 13)
        Me.lnkPhoto.TabIndex = 11
        Me.lnkPhoto.TabStop = True
        Me.lnkPhoto.Text = "Εμφάνιση φωτογραφίας"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(95, 189)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(596, 20)
        Me.txtEmail.TabIndex = 8
        Me.txtEmail.Tag = ""
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(95, 163)
        Me.txtAddress.MaxLength = 100
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(596, 20)
        Me.txtAddress.TabIndex = 7
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(95, 137)
        Me.txtPhone.MaxLength = 50
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(243, 20)
        Me.txtPhone.TabIndex = 6
        '
        'DateInsert
        '
        Me.DateInsert.Location = New System.Drawing.Point(96, 111)
        Me.DateInsert.Name = "DateInsert"
        Me.DateInsert.Size = New System.Drawing.Size(243, 20)
        Me.DateInsert.TabIndex = 5
        '
        'lblRegDate
        '
        Me.lblRegDate.AutoSize = True
        Me.lblRegDate.Location = New System.Drawing.Point(11, 115)
        Me.lblRegDate.Name = "lblRegDate"
        Me.lblRegDate.Size = New System.Drawing.Size(80, 13)
        Me.lblRegDate.TabIndex = 105
        Me.lblRegDate.Text = "Ημ. εγγραφής:"
        Me.lblRegDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpDeactivateReason
        '
        Me.grpDeactivateReason.Controls.Add(Me.txtDateDeactivate)
        Me.grpDeactivateReason.Controls.Add(Me.txtDeactivateReason)
        Me.grpDeactivateReason.Location = New System.Drawing.Point(96, 241)
        Me.grpDeactivateReason.Name = "grpDeactivateReason"
        Me.grpDeactivateReason.Size = New System.Drawing.Size(595, 67)
        Me.grpDeactivateReason.TabIndex = 10
        Me.grpDeactivateReason.TabStop = False
        Me.grpDeactivateReason.Text = "Αιτιολογία απενεργοποίησης"
        '
        'txtDateDeactivate
        '
        Me.txtDateDeactivate.Location = New System.Drawing.Point(6, 46)
        Me.txtDateDeactivate.Name = "txtDateDeactivate"
        Me.txtDateDeactivate.Size = New System.Drawing.Size(583, 20)
        Me.txtDateDeactivate.TabIndex = 22
        Me.txtDateDeactivate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDeactivateReason
        '
        Me.txtDeactivateReason.Location = New System.Drawing.Point(6, 23)
        Me.txtDeactivateReason.MaxLength = 50
        Me.txtDeactivateReason.Name = "txtDeactivateReason"
        Me.txtDeactivateReason.Size = New System.Drawing.Size(583, 20)
        Me.txtDeactivateReason.TabIndex = 0
        '
        'chkIsActive
        '
        Me.chkIsActive.AutoSize = True
        Me.chkIsActive.Checked = True
        Me.chkIsActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIsActive.Location = New System.Drawing.Point(95, 17)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(62, 17)
        Me.chkIsActive.TabIndex = 0
        Me.chkIsActive.Text = "Ενεργό"
        Me.chkIsActive.UseVisualStyleBackColor = True
        '
        'txtFatherName
        '
        Me.txtFatherName.Location = New System.Drawing.Point(96, 86)
        Me.txtFatherName.MaxLength = 50
        Me.txtFatherName.Name = "txtFatherName"
        Me.txtFatherName.Size = New System.Drawing.Size(243, 20)
        Me.txtFatherName.TabIndex = 3
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(447, 59)
        Me.txtLastName.MaxLength = 50
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(243, 20)
        Me.txtLastName.TabIndex = 2
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(95, 59)
        Me.txtFirstName.MaxLength = 50
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(244, 20)
        Me.txtFirstName.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(56, 193)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 108
        Me.Label7.Tag = ""
        Me.Label7.Text = "Email:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(28, 167)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 107
        Me.Label6.Text = "Διεύθυνση:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPhone
        '
        Me.lblPhone.AutoSize = True
        Me.lblPhone.Location = New System.Drawing.Point(30, 141)
        Me.lblPhone.Name = "lblPhone"
        Me.lblPhone.Size = New System.Drawing.Size(61, 13)
        Me.lblPhone.TabIndex = 106
        Me.lblPhone.Text = "Τηλέφωνο:"
        Me.lblPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 103
        Me.Label4.Text = "Όνομα πατέρα:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(388, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 102
        Me.Label3.Text = "Επώνυμο:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(48, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 101
        Me.Label2.Text = "Όνομα:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbSup
        '
        Me.tbSup.AutoScroll = True
        Me.tbSup.Controls.Add(Me.TXT020)
        Me.tbSup.Controls.Add(Me.LBL026)
        Me.tbSup.Controls.Add(Me.TXT019)
        Me.tbSup.Controls.Add(Me.LBL025)
        Me.tbSup.Controls.Add(Me.TXT018)
        Me.tbSup.Controls.Add(Me.TXT017)
        Me.tbSup.Controls.Add(Me.TXT016)
        Me.tbSup.Controls.Add(Me.TXT015)
        Me.tbSup.Controls.Add(Me.TXT014)
        Me.tbSup.Controls.Add(Me.TXT013)
        Me.tbSup.Controls.Add(Me.TXT012)
        Me.tbSup.Controls.Add(Me.TXT011)
        Me.tbSup.Controls.Add(Me.LBL024)
        Me.tbSup.Controls.Add(Me.LBL023)
        Me.tbSup.Controls.Add(Me.LBL022)
        Me.tbSup.Controls.Add(Me.LBL021)
        Me.tbSup.Controls.Add(Me.LBL020)
        Me.tbSup.Controls.Add(Me.LBL019)
        Me.tbSup.Controls.Add(Me.LBL018)
        Me.tbSup.Controls.Add(Me.LBL017)
        Me.tbSup.Controls.Add(Me.TXT010)
        Me.tbSup.Controls.Add(Me.LBL016)
        Me.tbSup.Controls.Add(Me.TXT009)
        Me.tbSup.Controls.Add(Me.LBL015)
        Me.tbSup.Controls.Add(Me.BOL010)
        Me.tbSup.Controls.Add(Me.BOL009)
        Me.tbSup.Controls.Add(Me.BOL008)
        Me.tbSup.Controls.Add(Me.BOL007)
        Me.tbSup.Controls.Add(Me.BOL006)
        Me.tbSup.Controls.Add(Me.BOL005)
        Me.tbSup.Controls.Add(Me.BOL004)
        Me.tbSup.Controls.Add(Me.BOL003)
        Me.tbSup.Controls.Add(Me.BOL002)
        Me.tbSup.Controls.Add(Me.BOL001)
        Me.tbSup.Controls.Add(Me.DAT003)
        Me.tbSup.Controls.Add(Me.DAT002)
        Me.tbSup.Controls.Add(Me.DAT001)
        Me.tbSup.Controls.Add(Me.INT003)
        Me.tbSup.Controls.Add(Me.INT002)
        Me.tbSup.Controls.Add(Me.INT001)
        Me.tbSup.Controls.Add(Me.TXT008)
        Me.tbSup.Controls.Add(Me.TXT007)
        Me.tbSup.Controls.Add(Me.TXT006)
        Me.tbSup.Controls.Add(Me.TXT005)
        Me.tbSup.Controls.Add(Me.TXT004)
        Me.tbSup.Controls.Add(Me.TXT003)
        Me.tbSup.Controls.Add(Me.TXT002)
        Me.tbSup.Controls.Add(Me.TXT001)
        Me.tbSup.Controls.Add(Me.LBL014)
        Me.tbSup.Controls.Add(Me.LBL013)
        Me.tbSup.Controls.Add(Me.LBL012)
        Me.tbSup.Controls.Add(Me.LBL011)
        Me.tbSup.Controls.Add(Me.LBL010)
        Me.tbSup.Controls.Add(Me.LBL009)
        Me.tbSup.Controls.Add(Me.LBL008)
        Me.tbSup.Controls.Add(Me.LBL007)
        Me.tbSup.Controls.Add(Me.LBL006)
        Me.tbSup.Controls.Add(Me.LBL005)
        Me.tbSup.Controls.Add(Me.LBL004)
        Me.tbSup.Controls.Add(Me.LBL003)
        Me.tbSup.Controls.Add(Me.LBL002)
        Me.tbSup.Controls.Add(Me.LBL001)
        Me.tbSup.Location = New System.Drawing.Point(4, 22)
        Me.tbSup.Name = "tbSup"
        Me.tbSup.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSup.Size = New System.Drawing.Size(876, 588)
        Me.tbSup.TabIndex = 1
        Me.tbSup.Text = "Λοιπά στοιχεία μέλους"
        Me.tbSup.UseVisualStyleBackColor = True
        '
        'TXT020
        '
        Me.TXT020.Location = New System.Drawing.Point(210, 495)
        Me.TXT020.MaxLength = 100
        Me.TXT020.Name = "TXT020"
        Me.TXT020.Size = New System.Drawing.Size(487, 20)
        Me.TXT020.TabIndex = 139
        Me.TXT020.Tag = "TXT020"
        Me.TXT020.Visible = False
        '
        'LBL026
        '
        Me.LBL026.AutoSize = True
        Me.LBL026.Location = New System.Drawing.Point(168, 498)
        Me.LBL026.Name = "LBL026"
        Me.LBL026.Size = New System.Drawing.Size(35, 13)
        Me.LBL026.TabIndex = 149
        Me.LBL026.Tag = "TXT020"
        Me.LBL026.Text = "Email:"
        Me.LBL026.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL026.Visible = False
        '
        'TXT019
        '
        Me.TXT019.Location = New System.Drawing.Point(210, 470)
        Me.TXT019.MaxLength = 100
        Me.TXT019.Name = "TXT019"
        Me.TXT019.Size = New System.Drawing.Size(487, 20)
        Me.TXT019.TabIndex = 138
        Me.TXT019.Tag = "TXT019"
        Me.TXT019.Visible = False
        '
        'LBL025
        '
        Me.LBL025.AutoSize = True
        Me.LBL025.Location = New System.Drawing.Point(168, 473)
        Me.LBL025.Name = "LBL025"
        Me.LBL025.Size = New System.Drawing.Size(35, 13)
        Me.LBL025.TabIndex = 148
        Me.LBL025.Tag = "TXT019"
        Me.LBL025.Text = "Email:"
        Me.LBL025.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL025.Visible = False
        '
        'TXT018
        '
        Me.TXT018.Location = New System.Drawing.Point(210, 444)
        Me.TXT018.MaxLength = 100
        Me.TXT018.Name = "TXT018"
        Me.TXT018.Size = New System.Drawing.Size(487, 20)
        Me.TXT018.TabIndex = 137
        Me.TXT018.Tag = "TXT018"
        Me.TXT018.Visible = False
        '
        'TXT017
        '
        Me.TXT017.Location = New System.Drawing.Point(210, 418)
        Me.TXT017.MaxLength = 100
        Me.TXT017.Name = "TXT017"
        Me.TXT017.Size = New System.Drawing.Size(487, 20)
        Me.TXT017.TabIndex = 136
        Me.TXT017.Tag = "TXT017"
        Me.TXT017.Visible = False
        '
        'TXT016
        '
        Me.TXT016.Location = New System.Drawing.Point(210, 392)
        Me.TXT016.MaxLength = 100
        Me.TXT016.Name = "TXT016"
        Me.TXT016.Size = New System.Drawing.Size(487, 20)
        Me.TXT016.TabIndex = 135
        Me.TXT016.Tag = "TXT016"
        Me.TXT016.Visible = False
        '
        'TXT015
        '
        Me.TXT015.Location = New System.Drawing.Point(210, 366)
        Me.TXT015.MaxLength = 100
        Me.TXT015.Name = "TXT015"
        Me.TXT015.Size = New System.Drawing.Size(487, 20)
        Me.TXT015.TabIndex = 134
        Me.TXT015.Tag = "TXT015"
        Me.TXT015.Visible = False
        '
        'TXT014
        '
        Me.TXT014.Location = New System.Drawing.Point(210, 340)
        Me.TXT014.MaxLength = 100
        Me.TXT014.Name = "TXT014"
        Me.TXT014.Size = New System.Drawing.Size(487, 20)
        Me.TXT014.TabIndex = 133
        Me.TXT014.Tag = "TXT014"
        Me.TXT014.Visible = False
        '
        'TXT013
        '
        Me.TXT013.Location = New System.Drawing.Point(210, 314)
        Me.TXT013.MaxLength = 100
        Me.TXT013.Name = "TXT013"
        Me.TXT013.Size = New System.Drawing.Size(487, 20)
        Me.TXT013.TabIndex = 132
        Me.TXT013.Tag = "TXT013"
        Me.TXT013.Visible = False
        '
        'TXT012
        '
        Me.TXT012.Location = New System.Drawing.Point(210, 288)
        Me.TXT012.MaxLength = 100
        Me.TXT012.Name = "TXT012"
        Me.TXT012.Size = New System.Drawing.Size(487, 20)
        Me.TXT012.TabIndex = 131
        Me.TXT012.Tag = "TXT012"
        Me.TXT012.Visible = False
        '
        'TXT011
        '
        Me.TXT011.Location = New System.Drawing.Point(210, 263)
        Me.TXT011.MaxLength = 100
        Me.TXT011.Name = "TXT011"
        Me.TXT011.Size = New System.Drawing.Size(487, 20)
        Me.TXT011.TabIndex = 130
        Me.TXT011.Tag = "TXT011"
        Me.TXT011.Visible = False
        '
        'LBL024
        '
        Me.LBL024.AutoSize = True
        Me.LBL024.Location = New System.Drawing.Point(168, 447)
        Me.LBL024.Name = "LBL024"
        Me.LBL024.Size = New System.Drawing.Size(35, 13)
        Me.LBL024.TabIndex = 147
        Me.LBL024.Tag = "TXT018"
        Me.LBL024.Text = "Email:"
        Me.LBL024.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL024.Visible = False
        '
        'LBL023
        '
        Me.LBL023.AutoSize = True
        Me.LBL023.Location = New System.Drawing.Point(168, 421)
        Me.LBL023.Name = "LBL023"
        Me.LBL023.Size = New System.Drawing.Size(35, 13)
        Me.LBL023.TabIndex = 146
        Me.LBL023.Tag = "TXT017"
        Me.LBL023.Text = "Email:"
        Me.LBL023.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL023.Visible = False
        '
        'LBL022
        '
        Me.LBL022.AutoSize = True
        Me.LBL022.Location = New System.Drawing.Point(168, 395)
        Me.LBL022.Name = "LBL022"
        Me.LBL022.Size = New System.Drawing.Size(35, 13)
        Me.LBL022.TabIndex = 145
        Me.LBL022.Tag = "TXT016"
        Me.LBL022.Text = "Email:"
        Me.LBL022.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL022.Visible = False
        '
        'LBL021
        '
        Me.LBL021.AutoSize = True
        Me.LBL021.Location = New System.Drawing.Point(168, 369)
        Me.LBL021.Name = "LBL021"
        Me.LBL021.Size = New System.Drawing.Size(35, 13)
        Me.LBL021.TabIndex = 144
        Me.LBL021.Tag = "TXT015"
        Me.LBL021.Text = "Email:"
        Me.LBL021.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL021.Visible = False
        '
        'LBL020
        '
        Me.LBL020.AutoSize = True
        Me.LBL020.Location = New System.Drawing.Point(168, 343)
        Me.LBL020.Name = "LBL020"
        Me.LBL020.Size = New System.Drawing.Size(35, 13)
        Me.LBL020.TabIndex = 143
        Me.LBL020.Tag = "TXT014"
        Me.LBL020.Text = "Email:"
        Me.LBL020.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL020.Visible = False
        '
        'LBL019
        '
        Me.LBL019.AutoSize = True
        Me.LBL019.Location = New System.Drawing.Point(168, 317)
        Me.LBL019.Name = "LBL019"
        Me.LBL019.Size = New System.Drawing.Size(35, 13)
        Me.LBL019.TabIndex = 142
        Me.LBL019.Tag = "TXT013"
        Me.LBL019.Text = "Email:"
        Me.LBL019.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL019.Visible = False
        '
        'LBL018
        '
        Me.LBL018.AutoSize = True
        Me.LBL018.Location = New System.Drawing.Point(168, 291)
        Me.LBL018.Name = "LBL018"
        Me.LBL018.Size = New System.Drawing.Size(35, 13)
        Me.LBL018.TabIndex = 141
        Me.LBL018.Tag = "TXT012"
        Me.LBL018.Text = "Email:"
        Me.LBL018.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL018.Visible = False
        '
        'LBL017
        '
        Me.LBL017.AutoSize = True
        Me.LBL017.Location = New System.Drawing.Point(168, 266)
        Me.LBL017.Name = "LBL017"
        Me.LBL017.Size = New System.Drawing.Size(35, 13)
        Me.LBL017.TabIndex = 140
        Me.LBL017.Tag = "TXT011"
        Me.LBL017.Text = "Email:"
        Me.LBL017.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL017.Visible = False
        '
        'TXT010
        '
        Me.TXT010.Location = New System.Drawing.Point(210, 239)
        Me.TXT010.MaxLength = 100
        Me.TXT010.Name = "TXT010"
        Me.TXT010.Size = New System.Drawing.Size(487, 20)
        Me.TXT010.TabIndex = 9
        Me.TXT010.Tag = "TXT010"
        Me.TXT010.Visible = False
        '
        'LBL016
        '
        Me.LBL016.AutoSize = True
        Me.LBL016.Location = New System.Drawing.Point(168, 242)
        Me.LBL016.Name = "LBL016"
        Me.LBL016.Size = New System.Drawing.Size(35, 13)
        Me.LBL016.TabIndex = 129
        Me.LBL016.Tag = "TXT010"
        Me.LBL016.Text = "Email:"
        Me.LBL016.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL016.Visible = False
        '
        'TXT009
        '
        Me.TXT009.Location = New System.Drawing.Point(210, 214)
        Me.TXT009.MaxLength = 100
        Me.TXT009.Name = "TXT009"
        Me.TXT009.Size = New System.Drawing.Size(487, 20)
        Me.TXT009.TabIndex = 8
        Me.TXT009.Tag = "TXT009"
        Me.TXT009.Visible = False
        '
        'LBL015
        '
        Me.LBL015.AutoSize = True
        Me.LBL015.Location = New System.Drawing.Point(168, 217)
        Me.LBL015.Name = "LBL015"
        Me.LBL015.Size = New System.Drawing.Size(35, 13)
        Me.LBL015.TabIndex = 127
        Me.LBL015.Tag = "TXT009"
        Me.LBL015.Text = "Email:"
        Me.LBL015.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL015.Visible = False
        '
        'BOL010
        '
        Me.BOL010.AutoSize = True
        Me.BOL010.Checked = True
        Me.BOL010.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BOL010.Location = New System.Drawing.Point(210, 878)
        Me.BOL010.Name = "BOL010"
        Me.BOL010.Size = New System.Drawing.Size(62, 17)
        Me.BOL010.TabIndex = 25
        Me.BOL010.Tag = "BOL010"
        Me.BOL010.Text = "Ενεργό"
        Me.BOL010.UseVisualStyleBackColor = True
        Me.BOL010.Visible = False
        '
        'BOL009
        '
        Me.BOL009.AutoSize = True
        Me.BOL009.Checked = True
        Me.BOL009.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BOL009.Location = New System.Drawing.Point(210, 855)
        Me.BOL009.Name = "BOL009"
        Me.BOL009.Size = New System.Drawing.Size(62, 17)
        Me.BOL009.TabIndex = 24
        Me.BOL009.Tag = "BOL009"
        Me.BOL009.Text = "Ενεργό"
        Me.BOL009.UseVisualStyleBackColor = True
        Me.BOL009.Visible = False
        '
        'BOL008
        '
        Me.BOL008.AutoSize = True
        Me.BOL008.Checked = True
        Me.BOL008.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BOL008.Location = New System.Drawing.Point(210, 832)
        Me.BOL008.Name = "BOL008"
        Me.BOL008.Size = New System.Drawing.Size(62, 17)
        Me.BOL008.TabIndex = 23
        Me.BOL008.Tag = "BOL008"
        Me.BOL008.Text = "Ενεργό"
        Me.BOL008.UseVisualStyleBackColor = True
        Me.BOL008.Visible = False
        '
        'BOL007
        '
        Me.BOL007.AutoSize = True
        Me.BOL007.Checked = True
        Me.BOL007.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BOL007.Location = New System.Drawing.Point(210, 809)
        Me.BOL007.Name = "BOL007"
        Me.BOL007.Size = New System.Drawing.Size(62, 17)
        Me.BOL007.TabIndex = 22
        Me.BOL007.Tag = "BOL007"
        Me.BOL007.Text = "Ενεργό"
        Me.BOL007.UseVisualStyleBackColor = True
        Me.BOL007.Visible = False
        '
        'BOL006
        '
        Me.BOL006.AutoSize = True
        Me.BOL006.Checked = True
        Me.BOL006.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BOL006.Location = New System.Drawing.Point(210, 786)
        Me.BOL006.Name = "BOL006"
        Me.BOL006.Size = New System.Drawing.Size(62, 17)
        Me.BOL006.TabIndex = 21
        Me.BOL006.Tag = "BOL006"
        Me.BOL006.Text = "Ενεργό"
        Me.BOL006.UseVisualStyleBackColor = True
        Me.BOL006.Visible = False
        '
        'BOL005
        '
        Me.BOL005.AutoSize = True
        Me.BOL005.Checked = True
        Me.BOL005.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BOL005.Location = New System.Drawing.Point(210, 763)
        Me.BOL005.Name = "BOL005"
        Me.BOL005.Size = New System.Drawing.Size(62, 17)
        Me.BOL005.TabIndex = 20
        Me.BOL005.Tag = "BOL005"
        Me.BOL005.Text = "Ενεργό"
        Me.BOL005.UseVisualStyleBackColor = True
        Me.BOL005.Visible = False
        '
        'BOL004
        '
        Me.BOL004.AutoSize = True
        Me.BOL004.Checked = True
        Me.BOL004.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BOL004.Location = New System.Drawing.Point(210, 740)
        Me.BOL004.Name = "BOL004"
        Me.BOL004.Size = New System.Drawing.Size(62, 17)
        Me.BOL004.TabIndex = 19
        Me.BOL004.Tag = "BOL004"
        Me.BOL004.Text = "Ενεργό"
        Me.BOL004.UseVisualStyleBackColor = True
        Me.BOL004.Visible = False
        '
        'BOL003
        '
        Me.BOL003.AutoSize = True
        Me.BOL003.Checked = True
        Me.BOL003.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BOL003.Location = New System.Drawing.Point(210, 717)
        Me.BOL003.Name = "BOL003"
        Me.BOL003.Size = New System.Drawing.Size(62, 17)
        Me.BOL003.TabIndex = 18
        Me.BOL003.Tag = "BOL003"
        Me.BOL003.Text = "Ενεργό"
        Me.BOL003.UseVisualStyleBackColor = True
        Me.BOL003.Visible = False
        '
        'BOL002
        '
        Me.BOL002.AutoSize = True
        Me.BOL002.Checked = True
        Me.BOL002.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BOL002.Location = New System.Drawing.Point(210, 694)
        Me.BOL002.Name = "BOL002"
        Me.BOL002.Size = New System.Drawing.Size(62, 17)
        Me.BOL002.TabIndex = 17
        Me.BOL002.Tag = "BOL002"
        Me.BOL002.Text = "Ενεργό"
        Me.BOL002.UseVisualStyleBackColor = True
        Me.BOL002.Visible = False
        '
        'BOL001
        '
        Me.BOL001.AutoSize = True
        Me.BOL001.Checked = True
        Me.BOL001.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BOL001.Location = New System.Drawing.Point(210, 671)
        Me.BOL001.Name = "BOL001"
        Me.BOL001.Size = New System.Drawing.Size(62, 17)
        Me.BOL001.TabIndex = 16
        Me.BOL001.Tag = "BOL001"
        Me.BOL001.Text = "Ενεργό"
        Me.BOL001.UseVisualStyleBackColor = True
        Me.BOL001.Visible = False
        '
        'DAT003
        '
        Me.DAT003.Location = New System.Drawing.Point(210, 645)
        Me.DAT003.Name = "DAT003"
        Me.DAT003.Size = New System.Drawing.Size(215, 20)
        Me.DAT003.TabIndex = 15
        Me.DAT003.Tag = "DAT003"
        Me.DAT003.Visible = False
        '
        'DAT002
        '
        Me.DAT002.Location = New System.Drawing.Point(210, 621)
        Me.DAT002.Name = "DAT002"
        Me.DAT002.Size = New System.Drawing.Size(215, 20)
        Me.DAT002.TabIndex = 14
        Me.DAT002.Tag = "DAT002"
        Me.DAT002.Visible = False
        '
        'DAT001
        '
        Me.DAT001.Location = New System.Drawing.Point(210, 597)
        Me.DAT001.Name = "DAT001"
        Me.DAT001.Size = New System.Drawing.Size(215, 20)
        Me.DAT001.TabIndex = 13
        Me.DAT001.Tag = "DAT001"
        Me.DAT001.Visible = False
        '
        'INT003
        '
        Me.INT003.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.INT003.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.INT003.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.INT003.FormattingEnabled = True
        Me.INT003.Location = New System.Drawing.Point(210, 573)
        Me.INT003.Name = "INT003"
        Me.INT003.Size = New System.Drawing.Size(487, 21)
        Me.INT003.TabIndex = 12
        Me.INT003.Tag = "INT003"
        Me.INT003.Visible = False
        '
        'INT002
        '
        Me.INT002.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.INT002.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.INT002.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.INT002.FormattingEnabled = True
        Me.INT002.Location = New System.Drawing.Point(210, 546)
        Me.INT002.Name = "INT002"
        Me.INT002.Size = New System.Drawing.Size(487, 21)
        Me.INT002.TabIndex = 11
        Me.INT002.Tag = "INT002"
        Me.INT002.Visible = False
        '
        'INT001
        '
        Me.INT001.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.INT001.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.INT001.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.INT001.FormattingEnabled = True
        Me.INT001.Location = New System.Drawing.Point(210, 519)
        Me.INT001.Name = "INT001"
        Me.INT001.Size = New System.Drawing.Size(487, 21)
        Me.INT001.TabIndex = 10
        Me.INT001.Tag = "INT001"
        Me.INT001.Visible = False
        '
        'TXT008
        '
        Me.TXT008.Location = New System.Drawing.Point(210, 188)
        Me.TXT008.MaxLength = 100
        Me.TXT008.Name = "TXT008"
        Me.TXT008.Size = New System.Drawing.Size(487, 20)
        Me.TXT008.TabIndex = 7
        Me.TXT008.Tag = "TXT008"
        Me.TXT008.Visible = False
        '
        'TXT007
        '
        Me.TXT007.Location = New System.Drawing.Point(210, 162)
        Me.TXT007.MaxLength = 100
        Me.TXT007.Name = "TXT007"
        Me.TXT007.Size = New System.Drawing.Size(487, 20)
        Me.TXT007.TabIndex = 6
        Me.TXT007.Tag = "TXT007"
        Me.TXT007.Visible = False
        '
        'TXT006
        '
        Me.TXT006.Location = New System.Drawing.Point(210, 136)
        Me.TXT006.MaxLength = 100
        Me.TXT006.Name = "TXT006"
        Me.TXT006.Size = New System.Drawing.Size(487, 20)
        Me.TXT006.TabIndex = 5
        Me.TXT006.Tag = "TXT006"
        Me.TXT006.Visible = False
        '
        'TXT005
        '
        Me.TXT005.Location = New System.Drawing.Point(210, 110)
        Me.TXT005.MaxLength = 100
        Me.TXT005.Name = "TXT005"
        Me.TXT005.Size = New System.Drawing.Size(487, 20)
        Me.TXT005.TabIndex = 4
        Me.TXT005.Tag = "TXT005"
        Me.TXT005.Visible = False
        '
        'TXT004
        '
        Me.TXT004.Location = New System.Drawing.Point(210, 84)
        Me.TXT004.MaxLength = 100
        Me.TXT004.Name = "TXT004"
        Me.TXT004.Size = New System.Drawing.Size(487, 20)
        Me.TXT004.TabIndex = 3
        Me.TXT004.Tag = "TXT004"
        Me.TXT004.Visible = False
        '
        'TXT003
        '
        Me.TXT003.Location = New System.Drawing.Point(210, 58)
        Me.TXT003.MaxLength = 100
        Me.TXT003.Name = "TXT003"
        Me.TXT003.Size = New System.Drawing.Size(487, 20)
        Me.TXT003.TabIndex = 2
        Me.TXT003.Tag = "TXT003"
        Me.TXT003.Visible = False
        '
        'TXT002
        '
        Me.TXT002.Location = New System.Drawing.Point(210, 32)
        Me.TXT002.MaxLength = 100
        Me.TXT002.Name = "TXT002"
        Me.TXT002.Size = New System.Drawing.Size(487, 20)
        Me.TXT002.TabIndex = 1
        Me.TXT002.Tag = "TXT002"
        Me.TXT002.Visible = False
        '
        'TXT001
        '
        Me.TXT001.Location = New System.Drawing.Point(210, 7)
        Me.TXT001.MaxLength = 100
        Me.TXT001.Name = "TXT001"
        Me.TXT001.Size = New System.Drawing.Size(487, 20)
        Me.TXT001.TabIndex = 0
        Me.TXT001.Tag = "TXT001"
        Me.TXT001.Visible = False
        '
        'LBL014
        '
        Me.LBL014.AutoSize = True
        Me.LBL014.Location = New System.Drawing.Point(168, 649)
        Me.LBL014.Name = "LBL014"
        Me.LBL014.Size = New System.Drawing.Size(35, 13)
        Me.LBL014.TabIndex = 118
        Me.LBL014.Tag = "DAT003"
        Me.LBL014.Text = "Email:"
        Me.LBL014.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL014.Visible = False
        '
        'LBL013
        '
        Me.LBL013.AutoSize = True
        Me.LBL013.Location = New System.Drawing.Point(168, 625)
        Me.LBL013.Name = "LBL013"
        Me.LBL013.Size = New System.Drawing.Size(35, 13)
        Me.LBL013.TabIndex = 117
        Me.LBL013.Tag = "DAT002"
        Me.LBL013.Text = "Email:"
        Me.LBL013.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL013.Visible = False
        '
        'LBL012
        '
        Me.LBL012.AutoSize = True
        Me.LBL012.Location = New System.Drawing.Point(168, 601)
        Me.LBL012.Name = "LBL012"
        Me.LBL012.Size = New System.Drawing.Size(35, 13)
        Me.LBL012.TabIndex = 116
        Me.LBL012.Tag = "DAT001"
        Me.LBL012.Text = "Email:"
        Me.LBL012.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL012.Visible = False
        '
        'LBL011
        '
        Me.LBL011.AutoSize = True
        Me.LBL011.Location = New System.Drawing.Point(168, 576)
        Me.LBL011.Name = "LBL011"
        Me.LBL011.Size = New System.Drawing.Size(35, 13)
        Me.LBL011.TabIndex = 115
        Me.LBL011.Tag = "INT003"
        Me.LBL011.Text = "Email:"
        Me.LBL011.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL011.Visible = False
        '
        'LBL010
        '
        Me.LBL010.AutoSize = True
        Me.LBL010.Location = New System.Drawing.Point(168, 549)
        Me.LBL010.Name = "LBL010"
        Me.LBL010.Size = New System.Drawing.Size(35, 13)
        Me.LBL010.TabIndex = 114
        Me.LBL010.Tag = "INT002"
        Me.LBL010.Text = "Email:"
        Me.LBL010.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL010.Visible = False
        '
        'LBL009
        '
        Me.LBL009.AutoSize = True
        Me.LBL009.Location = New System.Drawing.Point(168, 522)
        Me.LBL009.Name = "LBL009"
        Me.LBL009.Size = New System.Drawing.Size(35, 13)
        Me.LBL009.TabIndex = 113
        Me.LBL009.Tag = "INT001"
        Me.LBL009.Text = "Email:"
        Me.LBL009.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL009.Visible = False
        '
        'LBL008
        '
        Me.LBL008.AutoSize = True
        Me.LBL008.Location = New System.Drawing.Point(168, 191)
        Me.LBL008.Name = "LBL008"
        Me.LBL008.Size = New System.Drawing.Size(35, 13)
        Me.LBL008.TabIndex = 112
        Me.LBL008.Tag = "TXT008"
        Me.LBL008.Text = "Email:"
        Me.LBL008.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL008.Visible = False
        '
        'LBL007
        '
        Me.LBL007.AutoSize = True
        Me.LBL007.Location = New System.Drawing.Point(168, 165)
        Me.LBL007.Name = "LBL007"
        Me.LBL007.Size = New System.Drawing.Size(35, 13)
        Me.LBL007.TabIndex = 111
        Me.LBL007.Tag = "TXT007"
        Me.LBL007.Text = "Email:"
        Me.LBL007.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL007.Visible = False
        '
        'LBL006
        '
        Me.LBL006.AutoSize = True
        Me.LBL006.Location = New System.Drawing.Point(168, 139)
        Me.LBL006.Name = "LBL006"
        Me.LBL006.Size = New System.Drawing.Size(35, 13)
        Me.LBL006.TabIndex = 110
        Me.LBL006.Tag = "TXT006"
        Me.LBL006.Text = "Email:"
        Me.LBL006.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL006.Visible = False
        '
        'LBL005
        '
        Me.LBL005.AutoSize = True
        Me.LBL005.Location = New System.Drawing.Point(168, 113)
        Me.LBL005.Name = "LBL005"
        Me.LBL005.Size = New System.Drawing.Size(35, 13)
        Me.LBL005.TabIndex = 109
        Me.LBL005.Tag = "TXT005"
        Me.LBL005.Text = "Email:"
        Me.LBL005.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL005.Visible = False
        '
        'LBL004
        '
        Me.LBL004.AutoSize = True
        Me.LBL004.Location = New System.Drawing.Point(168, 87)
        Me.LBL004.Name = "LBL004"
        Me.LBL004.Size = New System.Drawing.Size(35, 13)
        Me.LBL004.TabIndex = 108
        Me.LBL004.Tag = "TXT004"
        Me.LBL004.Text = "Email:"
        Me.LBL004.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL004.Visible = False
        '
        'LBL003
        '
        Me.LBL003.AutoSize = True
        Me.LBL003.Location = New System.Drawing.Point(168, 61)
        Me.LBL003.Name = "LBL003"
        Me.LBL003.Size = New System.Drawing.Size(35, 13)
        Me.LBL003.TabIndex = 107
        Me.LBL003.Tag = "TXT003"
        Me.LBL003.Text = "Email:"
        Me.LBL003.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL003.Visible = False
        '
        'LBL002
        '
        Me.LBL002.AutoSize = True
        Me.LBL002.Location = New System.Drawing.Point(168, 35)
        Me.LBL002.Name = "LBL002"
        Me.LBL002.Size = New System.Drawing.Size(35, 13)
        Me.LBL002.TabIndex = 106
        Me.LBL002.Tag = "TXT002"
        Me.LBL002.Text = "Email:"
        Me.LBL002.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL002.Visible = False
        '
        'LBL001
        '
        Me.LBL001.AutoSize = True
        Me.LBL001.Location = New System.Drawing.Point(168, 10)
        Me.LBL001.Name = "LBL001"
        Me.LBL001.Size = New System.Drawing.Size(35, 13)
        Me.LBL001.TabIndex = 105
        Me.LBL001.Tag = "TXT001"
        Me.LBL001.Text = "Email:"
        Me.LBL001.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL001.Visible = False
        '
        'tbDocuments
        '
        Me.tbDocuments.Controls.Add(Me.lstDocuments)
        Me.tbDocuments.Location = New System.Drawing.Point(4, 22)
        Me.tbDocuments.Name = "tbDocuments"
        Me.tbDocuments.Size = New System.Drawing.Size(876, 588)
        Me.tbDocuments.TabIndex = 3
        Me.tbDocuments.Text = "Έγγραφα και ψηφιακά αρχεία"
        Me.tbDocuments.UseVisualStyleBackColor = True
        '
        'lstDocuments
        '
        Me.lstDocuments.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstDocuments.ContextMenuStrip = Me.MNUDocs
        Me.lstDocuments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDocuments.LargeImageList = Me.DocImages
        Me.lstDocuments.Location = New System.Drawing.Point(0, 0)
        Me.lstDocuments.Name = "lstDocuments"
        Me.lstDocuments.Size = New System.Drawing.Size(876, 588)
        Me.lstDocuments.SmallImageList = Me.DocImages
        Me.lstDocuments.TabIndex = 0
        Me.lstDocuments.UseCompatibleStateImageBehavior = False
        '
        'MNUDocs
        '
        Me.MNUDocs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuEditDoc, Me.mnuOpen, Me.ToolStripSeparator1, Me.mnuDeleteDoc})
        Me.MNUDocs.Name = "MNUDocs"
        Me.MNUDocs.Size = New System.Drawing.Size(141, 98)
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(140, 22)
        Me.mnuNew.Text = "Νέο..."
        '
        'mnuEditDoc
        '
        Me.mnuEditDoc.Name = "mnuEditDoc"
        Me.mnuEditDoc.Size = New System.Drawing.Size(140, 22)
        Me.mnuEditDoc.Text = "Επεξεργασία"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(140, 22)
        Me.mnuOpen.Text = "Άνοιγμα"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(137, 6)
        '
        'mnuDeleteDoc
        '
        Me.mnuDeleteDoc.Name = "mnuDeleteDoc"
        Me.mnuDeleteDoc.Size = New System.Drawing.Size(140, 22)
        Me.mnuDeleteDoc.Text = "Διαγραφή"
        '
        'DocImages
        '
        Me.DocImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.DocImages.ImageSize = New System.Drawing.Size(24, 24)
        Me.DocImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'tbIncomes
        '
        Me.tbIncomes.Controls.Add(Me.lstIncomes)
        Me.tbIncomes.Controls.Add(Me.lblInfo)
        Me.tbIncomes.Location = New System.Drawing.Point(4, 22)
        Me.tbIncomes.Name = "tbIncomes"
        Me.tbIncomes.Size = New System.Drawing.Size(876, 588)
        Me.tbIncomes.TabIndex = 2
        Me.tbIncomes.Text = "Εισφορές"
        Me.tbIncomes.UseVisualStyleBackColor = True
        '
        'lstIncomes
        '
        Me.lstIncomes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstIncomes.ContextMenuStrip = Me.MNU
        Me.lstIncomes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstIncomes.Location = New System.Drawing.Point(0, 32)
        Me.lstIncomes.Name = "lstIncomes"
        Me.lstIncomes.Size = New System.Drawing.Size(876, 556)
        Me.lstIncomes.TabIndex = 1
        Me.lstIncomes.UseCompatibleStateImageBehavior = False
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdit})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(127, 26)
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(126, 22)
        Me.mnuEdit.Text = "Ρυθμίσεις"
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(876, 32)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "..."
        '
        'frmMember
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 614)
        Me.Controls.Add(Me.tbMember)
        Me.KeyPreview = True
        Me.Name = "frmMember"
        Me.Text = "frmMember"
        Me.tbMember.ResumeLayout(False)
        Me.tbGen.ResumeLayout(False)
        Me.tbGen.PerformLayout()
        Me.grpDeactivateReason.ResumeLayout(False)
        Me.grpDeactivateReason.PerformLayout()
        Me.tbSup.ResumeLayout(False)
        Me.tbSup.PerformLayout()
        Me.tbDocuments.ResumeLayout(False)
        Me.MNUDocs.ResumeLayout(False)
        Me.tbIncomes.ResumeLayout(False)
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
