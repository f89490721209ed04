<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReceptDesigner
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
        Me.tbDesigner = New System.Windows.Forms.TabControl()
        Me.tbGen = New System.Windows.Forms.TabPage()
        Me.grpTarget = New System.Windows.Forms.GroupBox()
        Me.rdoFriends = New System.Windows.Forms.RadioButton()
        Me.rdoMembers = New System.Windows.Forms.RadioButton()
        Me.chkResetNumbering = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.StartNumber = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lnkReset = New System.Windows.Forms.LinkLabel()
        Me.lnkChange = New System.Windows.Forms.LinkLabel()
        Me.chkIsActive = New System.Windows.Forms.CheckBox()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.txtDescr = New System.Windows.Forms.TextBox()
        Me.txtSumLabel = New System.Windows.Forms.TextBox()
        Me.txtDateLabel = New System.Windows.Forms.TextBox()
        Me.txtSubTitle = New System.Windows.Forms.TextBox()
        Me.txtMainTitle = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbMember = New System.Windows.Forms.TabPage()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lstUsedFields = New System.Windows.Forms.ListView()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.lstMemberFields = New System.Windows.Forms.ListView()
        Me.lblMembersInfo = New System.Windows.Forms.Label()
        Me.tbMoneyFields = New System.Windows.Forms.TabPage()
        Me.grdMoneyFields = New System.Windows.Forms.DataGridView()
        Me.lblAmountFields = New System.Windows.Forms.Label()
        Me.tbTextFields = New System.Windows.Forms.TabPage()
        Me.REQTXT005 = New System.Windows.Forms.CheckBox()
        Me.REQTXT004 = New System.Windows.Forms.CheckBox()
        Me.REQTXT003 = New System.Windows.Forms.CheckBox()
        Me.REQTXT002 = New System.Windows.Forms.CheckBox()
        Me.REQTXT001 = New System.Windows.Forms.CheckBox()
        Me.FL005 = New System.Windows.Forms.NumericUpDown()
        Me.FL004 = New System.Windows.Forms.NumericUpDown()
        Me.FL003 = New System.Windows.Forms.NumericUpDown()
        Me.FL002 = New System.Windows.Forms.NumericUpDown()
        Me.FL001 = New System.Windows.Forms.NumericUpDown()
        Me.TXT005 = New System.Windows.Forms.TextBox()
        Me.TXT004 = New System.Windows.Forms.TextBox()
        Me.TXT003 = New System.Windows.Forms.TextBox()
        Me.TXT002 = New System.Windows.Forms.TextBox()
        Me.TXT001 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblTextFields = New System.Windows.Forms.Label()
        Me.tbDateFields = New System.Windows.Forms.TabPage()
        Me.DAT003 = New System.Windows.Forms.TextBox()
        Me.DAT002 = New System.Windows.Forms.TextBox()
        Me.DAT001 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblDateFields = New System.Windows.Forms.Label()
        Me.tbBoolFields = New System.Windows.Forms.TabPage()
        Me.lblBoolFields = New System.Windows.Forms.Label()
        Me.BOL003 = New System.Windows.Forms.TextBox()
        Me.BOL002 = New System.Windows.Forms.TextBox()
        Me.BOL001 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.tbDesigner.SuspendLayout()
        Me.tbGen.SuspendLayout()
        Me.grpTarget.SuspendLayout()
        CType(Me.StartNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbMember.SuspendLayout()
        Me.MNU.SuspendLayout()
        Me.tbMoneyFields.SuspendLayout()
        CType(Me.grdMoneyFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbTextFields.SuspendLayout()
        CType(Me.FL005, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL004, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL003, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL001, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbDateFields.SuspendLayout()
        Me.tbBoolFields.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbDesigner
        '
        Me.tbDesigner.Controls.Add(Me.tbGen)
        Me.tbDesigner.Controls.Add(Me.tbMember)
        Me.tbDesigner.Controls.Add(Me.tbMoneyFields)
        Me.tbDesigner.Controls.Add(Me.tbTextFields)
        Me.tbDesigner.Controls.Add(Me.tbDateFields)
        Me.tbDesigner.Controls.Add(Me.tbBoolFields)
        Me.tbDesigner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbDesigner.Location = New System.Drawing.Point(0, 0)
        Me.tbDesigner.Name = "tbDesigner"
        Me.tbDesigner.SelectedIndex = 0
        Me.tbDesigner.Size = New System.Drawing.Size(834, 514)
        Me.tbDesigner.TabIndex = 0
        '
        'tbGen
        '
        Me.tbGen.Controls.Add(Me.grpTarget)
        Me.tbGen.Controls.Add(Me.chkResetNumbering)
        Me.tbGen.Controls.Add(Me.Label12)
        Me.tbGen.Controls.Add(Me.StartNumber)
        Me.tbGen.Controls.Add(Me.Label9)
        Me.tbGen.Controls.Add(Me.Label8)
        Me.tbGen.Controls.Add(Me.lnkReset)
        Me.tbGen.Controls.Add(Me.lnkChange)
        Me.tbGen.Controls.Add(Me.chkIsActive)
        Me.tbGen.Controls.Add(Me.lblGroup)
        Me.tbGen.Controls.Add(Me.txtDescr)
        Me.tbGen.Controls.Add(Me.txtSumLabel)
        Me.tbGen.Controls.Add(Me.txtDateLabel)
        Me.tbGen.Controls.Add(Me.txtSubTitle)
        Me.tbGen.Controls.Add(Me.txtMainTitle)
        Me.tbGen.Controls.Add(Me.Label7)
        Me.tbGen.Controls.Add(Me.Label6)
        Me.tbGen.Controls.Add(Me.Label5)
        Me.tbGen.Controls.Add(Me.Label4)
        Me.tbGen.Controls.Add(Me.Label3)
        Me.tbGen.Controls.Add(Me.Label2)
        Me.tbGen.Controls.Add(Me.Label1)
        Me.tbGen.Location = New System.Drawing.Point(4, 22)
        Me.tbGen.Name = "tbGen"
        Me.tbGen.Padding = New System.Windows.Forms.Padding(3)
        Me.tbGen.Size = New System.Drawing.Size(826, 488)
        Me.tbGen.TabIndex = 0
        Me.tbGen.Text = "1. Γενικά"
        Me.tbGen.UseVisualStyleBackColor = True
        '
        'grpTarget
        '
        Me.grpTarget.Controls.Add(Me.rdoFriends)
        Me.grpTarget.Controls.Add(Me.rdoMembers)
        Me.grpTarget.Location = New System.Drawing.Point(222, 68)
        Me.grpTarget.Name = "grpTarget"
        Me.grpTarget.Size = New System.Drawing.Size(534, 100)
        Me.grpTarget.TabIndex = 21
        Me.grpTarget.TabStop = False
        Me.grpTarget.Text = "Προορισμός"
        '
        'rdoFriends
        '
        Me.rdoFriends.AutoSize = True
        Me.rdoFriends.Location = New System.Drawing.Point(21, 59)
        Me.rdoFriends.Name = "rdoFriends"
        Me.rdoFriends.Size = New System.Drawing.Size(228, 17)
        Me.rdoFriends.TabIndex = 1
        Me.rdoFriends.TabStop = True
        Me.rdoFriends.Text = "Απόδειξη είσπραξης για μη μέλη (φίλους)"
        Me.rdoFriends.UseVisualStyleBackColor = True
        '
        'rdoMembers
        '
        Me.rdoMembers.AutoSize = True
        Me.rdoMembers.Location = New System.Drawing.Point(21, 30)
        Me.rdoMembers.Name = "rdoMembers"
        Me.rdoMembers.Size = New System.Drawing.Size(333, 17)
        Me.rdoMembers.TabIndex = 0
        Me.rdoMembers.TabStop = True
        Me.rdoMembers.Text = "Η απόδειξη είσπραξης θα εκδίδεται μόνο για εισφορές μελών"
        Me.rdoMembers.UseVisualStyleBackColor = True
        '
        'chkResetNumbering
        '
        Me.chkResetNumbering.AutoSize = True
        Me.chkResetNumbering.Location = New System.Drawing.Point(104, 194)
        Me.chkResetNumbering.Name = "chkResetNumbering"
        Me.chkResetNumbering.Size = New System.Drawing.Size(283, 17)
        Me.chkResetNumbering.TabIndex = 20
        Me.chkResetNumbering.Text = "Επανεκκίνηση αρίθμησης σε κάθε οικονομική χρήση"
        Me.chkResetNumbering.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DimGray
        Me.Label12.Location = New System.Drawing.Point(104, 171)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(345, 13)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "Η αρίθμηση από την οπία θα ξεκινήσει η πρώτη απόδειξη είσπραξης"
        '
        'StartNumber
        '
        Me.StartNumber.Location = New System.Drawing.Point(104, 148)
        Me.StartNumber.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.StartNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.StartNumber.Name = "StartNumber"
        Me.StartNumber.Size = New System.Drawing.Size(93, 20)
        Me.StartNumber.TabIndex = 18
        Me.StartNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(43, 152)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Αρίθμηση:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.DimGray
        Me.Label8.Location = New System.Drawing.Point(104, 270)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(263, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Αρχικά θα εμφανίζει την πόλη του οργανισμού σας"
        '
        'lnkReset
        '
        Me.lnkReset.AutoSize = True
        Me.lnkReset.Location = New System.Drawing.Point(510, 251)
        Me.lnkReset.Name = "lnkReset"
        Me.lnkReset.Size = New System.Drawing.Size(66, 13)
        Me.lnkReset.TabIndex = 15
        Me.lnkReset.TabStop = True
        Me.lnkReset.Text = "Επαναφορά"
        '
        'lnkChange
        '
        Me.lnkChange.AutoSize = True
        Me.lnkChange.Location = New System.Drawing.Point(440, 251)
        Me.lnkChange.Name = "lnkChange"
        Me.lnkChange.Size = New System.Drawing.Size(43, 13)
        Me.lnkChange.TabIndex = 14
        Me.lnkChange.TabStop = True
        Me.lnkChange.Text = "Αλλαγή"
        '
        'chkIsActive
        '
        Me.chkIsActive.AutoSize = True
        Me.chkIsActive.Location = New System.Drawing.Point(104, 95)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(15, 14)
        Me.chkIsActive.TabIndex = 13
        Me.chkIsActive.UseVisualStyleBackColor = True
        '
        'lblGroup
        '
        Me.lblGroup.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblGroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGroup.Location = New System.Drawing.Point(104, 66)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(43, 20)
        Me.lblGroup.TabIndex = 12
        Me.lblGroup.Text = "..."
        Me.lblGroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDescr
        '
        Me.txtDescr.Location = New System.Drawing.Point(104, 356)
        Me.txtDescr.MaxLength = 400
        Me.txtDescr.Multiline = True
        Me.txtDescr.Name = "txtDescr"
        Me.txtDescr.Size = New System.Drawing.Size(652, 117)
        Me.txtDescr.TabIndex = 11
        '
        'txtSumLabel
        '
        Me.txtSumLabel.Location = New System.Drawing.Point(104, 311)
        Me.txtSumLabel.MaxLength = 50
        Me.txtSumLabel.Name = "txtSumLabel"
        Me.txtSumLabel.Size = New System.Drawing.Size(324, 20)
        Me.txtSumLabel.TabIndex = 10
        '
        'txtDateLabel
        '
        Me.txtDateLabel.Location = New System.Drawing.Point(104, 247)
        Me.txtDateLabel.MaxLength = 50
        Me.txtDateLabel.Name = "txtDateLabel"
        Me.txtDateLabel.Size = New System.Drawing.Size(324, 20)
        Me.txtDateLabel.TabIndex = 9
        '
        'txtSubTitle
        '
        Me.txtSubTitle.Location = New System.Drawing.Point(104, 40)
        Me.txtSubTitle.MaxLength = 100
        Me.txtSubTitle.Name = "txtSubTitle"
        Me.txtSubTitle.Size = New System.Drawing.Size(652, 20)
        Me.txtSubTitle.TabIndex = 8
        '
        'txtMainTitle
        '
        Me.txtMainTitle.Location = New System.Drawing.Point(104, 16)
        Me.txtMainTitle.MaxLength = 100
        Me.txtMainTitle.Name = "txtMainTitle"
        Me.txtMainTitle.Size = New System.Drawing.Size(652, 20)
        Me.txtMainTitle.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(104, 340)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Παρατηρήσεις"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(104, 295)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(205, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Ετικέτα χρηματικού συνόλου απόδειξης"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(104, 229)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(167, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Ετικέτα ημερομηνίας απόδειξης"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(54, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Ενεργό:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(57, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Ομάδα:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Υποκατηγορία:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(58, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Τίτλος:"
        '
        'tbMember
        '
        Me.tbMember.Controls.Add(Me.Label11)
        Me.tbMember.Controls.Add(Me.Label10)
        Me.tbMember.Controls.Add(Me.lstUsedFields)
        Me.tbMember.Controls.Add(Me.lstMemberFields)
        Me.tbMember.Controls.Add(Me.lblMembersInfo)
        Me.tbMember.Location = New System.Drawing.Point(4, 22)
        Me.tbMember.Name = "tbMember"
        Me.tbMember.Padding = New System.Windows.Forms.Padding(3)
        Me.tbMember.Size = New System.Drawing.Size(826, 488)
        Me.tbMember.TabIndex = 1
        Me.tbMember.Text = "2. Στοιχεία μέλους"
        Me.tbMember.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(414, 65)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(187, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Πεδία εμφανιζόμενα στην απόδειξη"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(8, 65)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Διαθέσιμα πεδία"
        '
        'lstUsedFields
        '
        Me.lstUsedFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstUsedFields.ContextMenuStrip = Me.MNU
        Me.lstUsedFields.Location = New System.Drawing.Point(414, 83)
        Me.lstUsedFields.Name = "lstUsedFields"
        Me.lstUsedFields.Size = New System.Drawing.Size(384, 397)
        Me.lstUsedFields.TabIndex = 4
        Me.lstUsedFields.UseCompatibleStateImageBehavior = False
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAdd, Me.mnuRemove, Me.ToolStripSeparator1, Me.mnuMoveUp, Me.mnuMoveDown})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(251, 98)
        '
        'mnuAdd
        '
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.Size = New System.Drawing.Size(250, 22)
        Me.mnuAdd.Text = "Προσθήκη στην απόδειξη"
        '
        'mnuRemove
        '
        Me.mnuRemove.Name = "mnuRemove"
        Me.mnuRemove.Size = New System.Drawing.Size(250, 22)
        Me.mnuRemove.Text = "Απομάκρυνση από την απόδειξη"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(247, 6)
        '
        'mnuMoveUp
        '
        Me.mnuMoveUp.Name = "mnuMoveUp"
        Me.mnuMoveUp.Size = New System.Drawing.Size(250, 22)
        Me.mnuMoveUp.Text = "Μετακίνηση προς τα πάνω"
        '
        'mnuMoveDown
        '
        Me.mnuMoveDown.Name = "mnuMoveDown"
        Me.mnuMoveDown.Size = New System.Drawing.Size(250, 22)
        Me.mnuMoveDown.Text = "Μετακίνηση προς τα κάτω"
        '
        'lstMemberFields
        '
        Me.lstMemberFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstMemberFields.ContextMenuStrip = Me.MNU
        Me.lstMemberFields.Location = New System.Drawing.Point(8, 83)
        Me.lstMemberFields.Name = "lstMemberFields"
        Me.lstMemberFields.Size = New System.Drawing.Size(384, 397)
        Me.lstMemberFields.TabIndex = 3
        Me.lstMemberFields.UseCompatibleStateImageBehavior = False
        '
        'lblMembersInfo
        '
        Me.lblMembersInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblMembersInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMembersInfo.Location = New System.Drawing.Point(3, 3)
        Me.lblMembersInfo.Name = "lblMembersInfo"
        Me.lblMembersInfo.Size = New System.Drawing.Size(820, 52)
        Me.lblMembersInfo.TabIndex = 2
        Me.lblMembersInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbMoneyFields
        '
        Me.tbMoneyFields.Controls.Add(Me.grdMoneyFields)
        Me.tbMoneyFields.Controls.Add(Me.lblAmountFields)
        Me.tbMoneyFields.Location = New System.Drawing.Point(4, 22)
        Me.tbMoneyFields.Name = "tbMoneyFields"
        Me.tbMoneyFields.Size = New System.Drawing.Size(826, 488)
        Me.tbMoneyFields.TabIndex = 5
        Me.tbMoneyFields.Text = "3. Πεδία χρηματικών ποσών"
        Me.tbMoneyFields.UseVisualStyleBackColor = True
        '
        'grdMoneyFields
        '
        Me.grdMoneyFields.AllowUserToAddRows = False
        Me.grdMoneyFields.AllowUserToDeleteRows = False
        Me.grdMoneyFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMoneyFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMoneyFields.Location = New System.Drawing.Point(0, 46)
        Me.grdMoneyFields.MultiSelect = False
        Me.grdMoneyFields.Name = "grdMoneyFields"
        Me.grdMoneyFields.Size = New System.Drawing.Size(826, 442)
        Me.grdMoneyFields.TabIndex = 4
        '
        'lblAmountFields
        '
        Me.lblAmountFields.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAmountFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAmountFields.Location = New System.Drawing.Point(0, 0)
        Me.lblAmountFields.Name = "lblAmountFields"
        Me.lblAmountFields.Size = New System.Drawing.Size(826, 46)
        Me.lblAmountFields.TabIndex = 3
        Me.lblAmountFields.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbTextFields
        '
        Me.tbTextFields.Controls.Add(Me.REQTXT005)
        Me.tbTextFields.Controls.Add(Me.REQTXT004)
        Me.tbTextFields.Controls.Add(Me.REQTXT003)
        Me.tbTextFields.Controls.Add(Me.REQTXT002)
        Me.tbTextFields.Controls.Add(Me.REQTXT001)
        Me.tbTextFields.Controls.Add(Me.FL005)
        Me.tbTextFields.Controls.Add(Me.FL004)
        Me.tbTextFields.Controls.Add(Me.FL003)
        Me.tbTextFields.Controls.Add(Me.FL002)
        Me.tbTextFields.Controls.Add(Me.FL001)
        Me.tbTextFields.Controls.Add(Me.TXT005)
        Me.tbTextFields.Controls.Add(Me.TXT004)
        Me.tbTextFields.Controls.Add(Me.TXT003)
        Me.tbTextFields.Controls.Add(Me.TXT002)
        Me.tbTextFields.Controls.Add(Me.TXT001)
        Me.tbTextFields.Controls.Add(Me.Label21)
        Me.tbTextFields.Controls.Add(Me.Label20)
        Me.tbTextFields.Controls.Add(Me.Label19)
        Me.tbTextFields.Controls.Add(Me.Label18)
        Me.tbTextFields.Controls.Add(Me.Label17)
        Me.tbTextFields.Controls.Add(Me.Label16)
        Me.tbTextFields.Controls.Add(Me.Label15)
        Me.tbTextFields.Controls.Add(Me.Label14)
        Me.tbTextFields.Controls.Add(Me.lblTextFields)
        Me.tbTextFields.Location = New System.Drawing.Point(4, 22)
        Me.tbTextFields.Name = "tbTextFields"
        Me.tbTextFields.Size = New System.Drawing.Size(826, 488)
        Me.tbTextFields.TabIndex = 2
        Me.tbTextFields.Text = "4. Ελεύθερα πεδία κειμένου"
        Me.tbTextFields.UseVisualStyleBackColor = True
        '
        'REQTXT005
        '
        Me.REQTXT005.AutoSize = True
        Me.REQTXT005.Location = New System.Drawing.Point(575, 194)
        Me.REQTXT005.Name = "REQTXT005"
        Me.REQTXT005.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT005.TabIndex = 27
        Me.REQTXT005.Text = "Υποχρεωτικό"
        Me.REQTXT005.UseVisualStyleBackColor = True
        '
        'REQTXT004
        '
        Me.REQTXT004.AutoSize = True
        Me.REQTXT004.Location = New System.Drawing.Point(575, 168)
        Me.REQTXT004.Name = "REQTXT004"
        Me.REQTXT004.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT004.TabIndex = 26
        Me.REQTXT004.Text = "Υποχρεωτικό"
        Me.REQTXT004.UseVisualStyleBackColor = True
        '
        'REQTXT003
        '
        Me.REQTXT003.AutoSize = True
        Me.REQTXT003.Location = New System.Drawing.Point(575, 141)
        Me.REQTXT003.Name = "REQTXT003"
        Me.REQTXT003.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT003.TabIndex = 25
        Me.REQTXT003.Text = "Υποχρεωτικό"
        Me.REQTXT003.UseVisualStyleBackColor = True
        '
        'REQTXT002
        '
        Me.REQTXT002.AutoSize = True
        Me.REQTXT002.Location = New System.Drawing.Point(575, 116)
        Me.REQTXT002.Name = "REQTXT002"
        Me.REQTXT002.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT002.TabIndex = 24
        Me.REQTXT002.Text = "Υποχρεωτικό"
        Me.REQTXT002.UseVisualStyleBackColor = True
        '
        'REQTXT001
        '
        Me.REQTXT001.AutoSize = True
        Me.REQTXT001.Location = New System.Drawing.Point(575, 90)
        Me.REQTXT001.Name = "REQTXT001"
        Me.REQTXT001.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT001.TabIndex = 23
        Me.REQTXT001.Text = "Υποχρεωτικό"
        Me.REQTXT001.UseVisualStyleBackColor = True
        '
        'FL005
        '
        Me.FL005.Location = New System.Drawing.Point(452, 192)
        Me.FL005.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL005.Name = "FL005"
        Me.FL005.Size = New System.Drawing.Size(109, 20)
        Me.FL005.TabIndex = 21
        Me.FL005.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FL004
        '
        Me.FL004.Location = New System.Drawing.Point(452, 166)
        Me.FL004.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL004.Name = "FL004"
        Me.FL004.Size = New System.Drawing.Size(109, 20)
        Me.FL004.TabIndex = 20
        Me.FL004.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FL003
        '
        Me.FL003.Location = New System.Drawing.Point(452, 139)
        Me.FL003.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL003.Name = "FL003"
        Me.FL003.Size = New System.Drawing.Size(109, 20)
        Me.FL003.TabIndex = 19
        Me.FL003.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FL002
        '
        Me.FL002.Location = New System.Drawing.Point(452, 114)
        Me.FL002.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL002.Name = "FL002"
        Me.FL002.Size = New System.Drawing.Size(109, 20)
        Me.FL002.TabIndex = 18
        Me.FL002.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FL001
        '
        Me.FL001.Location = New System.Drawing.Point(452, 88)
        Me.FL001.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL001.Name = "FL001"
        Me.FL001.Size = New System.Drawing.Size(109, 20)
        Me.FL001.TabIndex = 17
        Me.FL001.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT005
        '
        Me.TXT005.Location = New System.Drawing.Point(55, 192)
        Me.TXT005.MaxLength = 50
        Me.TXT005.Name = "TXT005"
        Me.TXT005.Size = New System.Drawing.Size(391, 20)
        Me.TXT005.TabIndex = 16
        '
        'TXT004
        '
        Me.TXT004.Location = New System.Drawing.Point(55, 166)
        Me.TXT004.MaxLength = 50
        Me.TXT004.Name = "TXT004"
        Me.TXT004.Size = New System.Drawing.Size(391, 20)
        Me.TXT004.TabIndex = 15
        '
        'TXT003
        '
        Me.TXT003.Location = New System.Drawing.Point(55, 139)
        Me.TXT003.MaxLength = 50
        Me.TXT003.Name = "TXT003"
        Me.TXT003.Size = New System.Drawing.Size(391, 20)
        Me.TXT003.TabIndex = 14
        '
        'TXT002
        '
        Me.TXT002.Location = New System.Drawing.Point(55, 114)
        Me.TXT002.MaxLength = 50
        Me.TXT002.Name = "TXT002"
        Me.TXT002.Size = New System.Drawing.Size(391, 20)
        Me.TXT002.TabIndex = 13
        '
        'TXT001
        '
        Me.TXT001.Location = New System.Drawing.Point(55, 88)
        Me.TXT001.MaxLength = 50
        Me.TXT001.Name = "TXT001"
        Me.TXT001.Size = New System.Drawing.Size(391, 20)
        Me.TXT001.TabIndex = 12
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(32, 196)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(16, 13)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "5:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(32, 170)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(16, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "4:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(32, 143)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(16, 13)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "3:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(32, 118)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(16, 13)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "2:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(32, 92)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 13)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "1:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(452, 70)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(109, 13)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Πλήθος χαρακτήρων"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(55, 70)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(46, 13)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Ετικέτα"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(13, 70)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Πεδίο"
        '
        'lblTextFields
        '
        Me.lblTextFields.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTextFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTextFields.Location = New System.Drawing.Point(0, 0)
        Me.lblTextFields.Name = "lblTextFields"
        Me.lblTextFields.Size = New System.Drawing.Size(826, 52)
        Me.lblTextFields.TabIndex = 3
        Me.lblTextFields.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbDateFields
        '
        Me.tbDateFields.Controls.Add(Me.DAT003)
        Me.tbDateFields.Controls.Add(Me.DAT002)
        Me.tbDateFields.Controls.Add(Me.DAT001)
        Me.tbDateFields.Controls.Add(Me.Label23)
        Me.tbDateFields.Controls.Add(Me.Label24)
        Me.tbDateFields.Controls.Add(Me.Label25)
        Me.tbDateFields.Controls.Add(Me.Label26)
        Me.tbDateFields.Controls.Add(Me.Label27)
        Me.tbDateFields.Controls.Add(Me.lblDateFields)
        Me.tbDateFields.Location = New System.Drawing.Point(4, 22)
        Me.tbDateFields.Name = "tbDateFields"
        Me.tbDateFields.Size = New System.Drawing.Size(826, 488)
        Me.tbDateFields.TabIndex = 4
        Me.tbDateFields.Text = "5. Ελεύθερα πεδία ημερομηνίας"
        Me.tbDateFields.UseVisualStyleBackColor = True
        '
        'DAT003
        '
        Me.DAT003.Location = New System.Drawing.Point(55, 139)
        Me.DAT003.MaxLength = 50
        Me.DAT003.Name = "DAT003"
        Me.DAT003.Size = New System.Drawing.Size(391, 20)
        Me.DAT003.TabIndex = 31
        '
        'DAT002
        '
        Me.DAT002.Location = New System.Drawing.Point(55, 114)
        Me.DAT002.MaxLength = 50
        Me.DAT002.Name = "DAT002"
        Me.DAT002.Size = New System.Drawing.Size(391, 20)
        Me.DAT002.TabIndex = 30
        '
        'DAT001
        '
        Me.DAT001.Location = New System.Drawing.Point(55, 88)
        Me.DAT001.MaxLength = 50
        Me.DAT001.Name = "DAT001"
        Me.DAT001.Size = New System.Drawing.Size(391, 20)
        Me.DAT001.TabIndex = 29
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(32, 143)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(16, 13)
        Me.Label23.TabIndex = 28
        Me.Label23.Text = "3:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(32, 118)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(16, 13)
        Me.Label24.TabIndex = 27
        Me.Label24.Text = "2:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(32, 92)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(16, 13)
        Me.Label25.TabIndex = 26
        Me.Label25.Text = "1:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(55, 70)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(46, 13)
        Me.Label26.TabIndex = 25
        Me.Label26.Text = "Ετικέτα"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(13, 70)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(35, 13)
        Me.Label27.TabIndex = 24
        Me.Label27.Text = "Πεδίο"
        '
        'lblDateFields
        '
        Me.lblDateFields.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblDateFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDateFields.Location = New System.Drawing.Point(0, 0)
        Me.lblDateFields.Name = "lblDateFields"
        Me.lblDateFields.Size = New System.Drawing.Size(826, 52)
        Me.lblDateFields.TabIndex = 4
        Me.lblDateFields.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbBoolFields
        '
        Me.tbBoolFields.Controls.Add(Me.lblBoolFields)
        Me.tbBoolFields.Controls.Add(Me.BOL003)
        Me.tbBoolFields.Controls.Add(Me.BOL002)
        Me.tbBoolFields.Controls.Add(Me.BOL001)
        Me.tbBoolFields.Controls.Add(Me.Label28)
        Me.tbBoolFields.Controls.Add(Me.Label29)
        Me.tbBoolFields.Controls.Add(Me.Label30)
        Me.tbBoolFields.Controls.Add(Me.Label31)
        Me.tbBoolFields.Controls.Add(Me.Label32)
        Me.tbBoolFields.Location = New System.Drawing.Point(4, 22)
        Me.tbBoolFields.Name = "tbBoolFields"
        Me.tbBoolFields.Size = New System.Drawing.Size(826, 488)
        Me.tbBoolFields.TabIndex = 3
        Me.tbBoolFields.Text = "6. Ελεύθερα πεδία ΝΑΙ/ΟΧΙ"
        Me.tbBoolFields.UseVisualStyleBackColor = True
        '
        'lblBoolFields
        '
        Me.lblBoolFields.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblBoolFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBoolFields.Location = New System.Drawing.Point(0, 0)
        Me.lblBoolFields.Name = "lblBoolFields"
        Me.lblBoolFields.Size = New System.Drawing.Size(826, 52)
        Me.lblBoolFields.TabIndex = 40
        Me.lblBoolFields.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BOL003
        '
        Me.BOL003.Location = New System.Drawing.Point(55, 139)
        Me.BOL003.MaxLength = 50
        Me.BOL003.Name = "BOL003"
        Me.BOL003.Size = New System.Drawing.Size(391, 20)
        Me.BOL003.TabIndex = 39
        '
        'BOL002
        '
        Me.BOL002.Location = New System.Drawing.Point(55, 114)
        Me.BOL002.MaxLength = 50
        Me.BOL002.Name = "BOL002"
        Me.BOL002.Size = New System.Drawing.Size(391, 20)
        Me.BOL002.TabIndex = 38
        '
        'BOL001
        '
        Me.BOL001.Location = New System.Drawing.Point(55, 88)
        Me.BOL001.MaxLength = 50
        Me.BOL001.Name = "BOL001"
        Me.BOL001.Size = New System.Drawing.Size(391, 20)
        Me.BOL001.TabIndex = 37
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(32, 143)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(16, 13)
        Me.Label28.TabIndex = 36
        Me.Label28.Text = "3:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(32, 118)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(16, 13)
        Me.Label29.TabIndex = 35
        Me.Label29.Text = "2:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(32, 92)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(16, 13)
        Me.Label30.TabIndex = 34
        Me.Label30.Text = "1:"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(55, 70)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(46, 13)
        Me.Label31.TabIndex = 33
        Me.Label31.Text = "Ετικέτα"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(13, 70)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(35, 13)
        Me.Label32.TabIndex = 32
        Me.Label32.Text = "Πεδίο"
        '
        'frmReceptDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 514)
        Me.Controls.Add(Me.tbDesigner)
        Me.KeyPreview = True
        Me.Name = "frmReceptDesigner"
        Me.Text = "frmReceptDesigner"
        Me.tbDesigner.ResumeLayout(False)
        Me.tbGen.ResumeLayout(False)
        Me.tbGen.PerformLayout()
        Me.grpTarget.ResumeLayout(False)
        Me.grpTarget.PerformLayout()
        CType(Me.StartNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbMember.ResumeLayout(False)
        Me.tbMember.PerformLayout()
        Me.MNU.ResumeLayout(False)
        Me.tbMoneyFields.ResumeLayout(False)
        CType(Me.grdMoneyFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbTextFields.ResumeLayout(False)
        Me.tbTextFields.PerformLayout()
        CType(Me.FL005, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL004, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL003, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL001, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbDateFields.ResumeLayout(False)
        Me.tbDateFields.PerformLayout()
        Me.tbBoolFields.ResumeLayout(False)
        Me.tbBoolFields.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbDesigner As System.Windows.Forms.TabControl
    Friend WithEvents tbGen As System.Windows.Forms.TabPage
    Friend WithEvents tbMember As System.Windows.Forms.TabPage
    Friend WithEvents tbTextFields As System.Windows.Forms.TabPage
    Friend WithEvents tbBoolFields As System.Windows.Forms.TabPage
    Friend WithEvents tbDateFields As System.Windows.Forms.TabPage
    Friend WithEvents tbMoneyFields As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDescr As System.Windows.Forms.TextBox
    Friend WithEvents txtSumLabel As System.Windows.Forms.TextBox
    Friend WithEvents txtDateLabel As System.Windows.Forms.TextBox
    Friend WithEvents txtSubTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtMainTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkIsActive As System.Windows.Forms.CheckBox
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents lnkChange As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkReset As System.Windows.Forms.LinkLabel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblMembersInfo As System.Windows.Forms.Label
    Friend WithEvents lstUsedFields As System.Windows.Forms.ListView
    Friend WithEvents lstMemberFields As System.Windows.Forms.ListView
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblAmountFields As System.Windows.Forms.Label
    Friend WithEvents grdMoneyFields As System.Windows.Forms.DataGridView
    Friend WithEvents lblTextFields As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TXT005 As System.Windows.Forms.TextBox
    Friend WithEvents TXT004 As System.Windows.Forms.TextBox
    Friend WithEvents TXT003 As System.Windows.Forms.TextBox
    Friend WithEvents TXT002 As System.Windows.Forms.TextBox
    Friend WithEvents TXT001 As System.Windows.Forms.TextBox
    Friend WithEvents FL005 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FL004 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FL003 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FL002 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FL001 As System.Windows.Forms.NumericUpDown
    Friend WithEvents REQTXT001 As System.Windows.Forms.CheckBox
    Friend WithEvents REQTXT005 As System.Windows.Forms.CheckBox
    Friend WithEvents REQTXT004 As System.Windows.Forms.CheckBox
    Friend WithEvents REQTXT003 As System.Windows.Forms.CheckBox
    Friend WithEvents REQTXT002 As System.Windows.Forms.CheckBox
    Friend WithEvents DAT003 As System.Windows.Forms.TextBox
    Friend WithEvents DAT002 As System.Windows.Forms.TextBox
    Friend WithEvents DAT001 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lblDateFields As System.Windows.Forms.Label
    Friend WithEvents lblBoolFields As System.Windows.Forms.Label
    Friend WithEvents BOL003 As System.Windows.Forms.TextBox
    Friend WithEvents BOL002 As System.Windows.Forms.TextBox
    Friend WithEvents BOL001 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMoveUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkResetNumbering As System.Windows.Forms.CheckBox
    Friend WithEvents grpTarget As System.Windows.Forms.GroupBox
    Friend WithEvents rdoFriends As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMembers As System.Windows.Forms.RadioButton
End Class
