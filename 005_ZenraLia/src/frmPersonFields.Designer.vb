Partial Class frmPersonFields
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tbFields = New System.Windows.Forms.TabControl
        Me.tbTextFields = New System.Windows.Forms.TabPage
        Me.VAS020 = New System.Windows.Forms.ComboBox
        Me.REQTXT020 = New System.Windows.Forms.CheckBox
        Me.FL020 = New System.Windows.Forms.NumericUpDown
        Me.TXT020 = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.VAS019 = New System.Windows.Forms.ComboBox
        Me.REQTXT019 = New System.Windows.Forms.CheckBox
        Me.FL019 = New System.Windows.Forms.NumericUpDown
        Me.TXT019 = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.VAS018 = New System.Windows.Forms.ComboBox
        Me.REQTXT018 = New System.Windows.Forms.CheckBox
        Me.FL018 = New System.Windows.Forms.NumericUpDown
        Me.TXT018 = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.VAS017 = New System.Windows.Forms.ComboBox
        Me.REQTXT017 = New System.Windows.Forms.CheckBox
        Me.FL017 = New System.Windows.Forms.NumericUpDown
        Me.TXT017 = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.VAS016 = New System.Windows.Forms.ComboBox
        Me.REQTXT016 = New System.Windows.Forms.CheckBox
        Me.FL016 = New System.Windows.Forms.NumericUpDown
        Me.TXT016 = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.VAS015 = New System.Windows.Forms.ComboBox
        Me.VAS014 = New System.Windows.Forms.ComboBox
        Me.VAS013 = New System.Windows.Forms.ComboBox
        Me.VAS012 = New System.Windows.Forms.ComboBox
        Me.VAS011 = New System.Windows.Forms.ComboBox
        Me.REQTXT015 = New System.Windows.Forms.CheckBox
        Me.REQTXT014 = New System.Windows.Forms.CheckBox
        Me.REQTXT013 = New System.Windows.Forms.CheckBox
        Me.REQTXT012 = New System.Windows.Forms.CheckBox
        Me.REQTXT011 = New System.Windows.Forms.CheckBox
        Me.FL015 = New System.Windows.Forms.NumericUpDown
        Me.FL014 = New System.Windows.Forms.NumericUpDown
        Me.FL013 = New System.Windows.Forms.NumericUpDown
        Me.FL012 = New System.Windows.Forms.NumericUpDown
        Me.FL011 = New System.Windows.Forms.NumericUpDown
        Me.TXT015 = New System.Windows.Forms.TextBox
        Me.TXT014 = New System.Windows.Forms.TextBox
        Me.TXT013 = New System.Windows.Forms.TextBox
        Me.TXT012 = New System.Windows.Forms.TextBox
        Me.TXT011 = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.cboUniqueField = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.VAS010 = New System.Windows.Forms.ComboBox
        Me.REQTXT010 = New System.Windows.Forms.CheckBox
        Me.FL010 = New System.Windows.Forms.NumericUpDown
        Me.TXT010 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.VAS009 = New System.Windows.Forms.ComboBox
        Me.REQTXT009 = New System.Windows.Forms.CheckBox
        Me.FL009 = New System.Windows.Forms.NumericUpDown
        Me.TXT009 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.VAS008 = New System.Windows.Forms.ComboBox
        Me.REQTXT008 = New System.Windows.Forms.CheckBox
        Me.FL008 = New System.Windows.Forms.NumericUpDown
        Me.TXT008 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.VAS007 = New System.Windows.Forms.ComboBox
        Me.REQTXT007 = New System.Windows.Forms.CheckBox
        Me.FL007 = New System.Windows.Forms.NumericUpDown
        Me.TXT007 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.VAS006 = New System.Windows.Forms.ComboBox
        Me.REQTXT006 = New System.Windows.Forms.CheckBox
        Me.FL006 = New System.Windows.Forms.NumericUpDown
        Me.TXT006 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.VAS005 = New System.Windows.Forms.ComboBox
        Me.VAS004 = New System.Windows.Forms.ComboBox
        Me.VAS003 = New System.Windows.Forms.ComboBox
        Me.VAS002 = New System.Windows.Forms.ComboBox
        Me.VAS001 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.REQTXT005 = New System.Windows.Forms.CheckBox
        Me.REQTXT004 = New System.Windows.Forms.CheckBox
        Me.REQTXT003 = New System.Windows.Forms.CheckBox
        Me.REQTXT002 = New System.Windows.Forms.CheckBox
        Me.REQTXT001 = New System.Windows.Forms.CheckBox
        Me.FL005 = New System.Windows.Forms.NumericUpDown
        Me.FL004 = New System.Windows.Forms.NumericUpDown
        Me.FL003 = New System.Windows.Forms.NumericUpDown
        Me.FL002 = New System.Windows.Forms.NumericUpDown
        Me.FL001 = New System.Windows.Forms.NumericUpDown
        Me.TXT005 = New System.Windows.Forms.TextBox
        Me.TXT004 = New System.Windows.Forms.TextBox
        Me.TXT003 = New System.Windows.Forms.TextBox
        Me.TXT002 = New System.Windows.Forms.TextBox
        Me.TXT001 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblTextFields = New System.Windows.Forms.Label
        Me.tbDateFields = New System.Windows.Forms.TabPage
        Me.DAT003 = New System.Windows.Forms.TextBox
        Me.DAT002 = New System.Windows.Forms.TextBox
        Me.DAT001 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.lblDateFields = New System.Windows.Forms.Label
        Me.tbIntFields = New System.Windows.Forms.TabPage
        Me.Label13 = New System.Windows.Forms.Label
        Me.INT003 = New System.Windows.Forms.TextBox
        Me.INT002 = New System.Windows.Forms.TextBox
        Me.INT001 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblCatalogFields = New System.Windows.Forms.Label
        Me.tbBoolFields = New System.Windows.Forms.TabPage
        Me.BOL010 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.BOL009 = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.BOL008 = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.BOL007 = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.BOL006 = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.BOL005 = New System.Windows.Forms.TextBox
        Me.BOL004 = New System.Windows.Forms.TextBox
        Me.BOL003 = New System.Windows.Forms.TextBox
        Me.BOL002 = New System.Windows.Forms.TextBox
        Me.BOL001 = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.lblBoolFields = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.tbFieldsOrder = New System.Windows.Forms.TabPage
        Me.lstFieldsOrder = New System.Windows.Forms.ListView
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuMoveUp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMoveDown = New System.Windows.Forms.ToolStripMenuItem
        Me.lblFieldOrder = New System.Windows.Forms.Label
        Me.tbFields.SuspendLayout()
        Me.tbTextFields.SuspendLayout()
        CType(Me.FL020, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL019, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL018, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL017, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL016, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL015, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL014, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL013, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL012, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL011, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL010, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL009, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL008, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL007, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL006, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL005, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL004, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL003, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FL001, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbDateFields.SuspendLayout()
        Me.tbIntFields.SuspendLayout()
        Me.tbBoolFields.SuspendLayout()
        Me.tbFieldsOrder.SuspendLayout()
        Me.MNU.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbFields
        '
        Me.tbFields.Controls.Add(Me.tbTextFields)
        Me.tbFields.Controls.Add(Me.tbDateFields)
        Me.tbFields.Controls.Add(Me.tbIntFields)
        Me.tbFields.Controls.Add(Me.tbBoolFields)
        Me.tbFields.Controls.Add(Me.tbFieldsOrder)
        Me.tbFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbFields.Location = New System.Drawing.Point(0, 0)
        Me.tbFields.Name = "tbFields"
        Me.tbFields.SelectedIndex = 0
        Me.tbFields.Size = New System.Drawing.Size(824, 584)
        Me.tbFields.TabIndex = 0
        '
        'tbTextFields
        '
        Me.tbTextFields.AutoScroll = True
        Me.tbTextFields.Controls.Add(Me.VAS020)
        Me.tbTextFields.Controls.Add(Me.REQTXT020)
        Me.tbTextFields.Controls.Add(Me.FL020)
        Me.tbTextFields.Controls.Add(Me.TXT020)
        Me.tbTextFields.Controls.Add(Me.Label39)
        Me.tbTextFields.Controls.Add(Me.VAS019)
        Me.tbTextFields.Controls.Add(Me.REQTXT019)
        Me.tbTextFields.Controls.Add(Me.FL019)
        Me.tbTextFields.Controls.Add(Me.TXT019)
        Me.tbTextFields.Controls.Add(Me.Label40)
        Me.tbTextFields.Controls.Add(Me.VAS018)
        Me.tbTextFields.Controls.Add(Me.REQTXT018)
        Me.tbTextFields.Controls.Add(Me.FL018)
        Me.tbTextFields.Controls.Add(Me.TXT018)
        Me.tbTextFields.Controls.Add(Me.Label41)
        Me.tbTextFields.Controls.Add(Me.VAS017)
        Me.tbTextFields.Controls.Add(Me.REQTXT017)
        Me.tbTextFields.Controls.Add(Me.FL017)
        Me.tbTextFields.Controls.Add(Me.TXT017)
        Me.tbTextFields.Controls.Add(Me.Label42)
        Me.tbTextFields.Controls.Add(Me.VAS016)
        Me.tbTextFields.Controls.Add(Me.REQTXT016)
        Me.tbTextFields.Controls.Add(Me.FL016)
        Me.tbTextFields.Controls.Add(Me.TXT016)
        Me.tbTextFields.Controls.Add(Me.Label43)
        Me.tbTextFields.Controls.Add(Me.VAS015)
        Me.tbTextFields.Controls.Add(Me.VAS014)
        Me.tbTextFields.Controls.Add(Me.VAS013)
        Me.tbTextFields.Controls.Add(Me.VAS012)
        Me.tbTextFields.Controls.Add(Me.VAS011)
        Me.tbTextFields.Controls.Add(Me.REQTXT015)
        Me.tbTextFields.Controls.Add(Me.REQTXT014)
        Me.tbTextFields.Controls.Add(Me.REQTXT013)
        Me.tbTextFields.Controls.Add(Me.REQTXT012)
        Me.tbTextFields.Controls.Add(Me.REQTXT011)
        Me.tbTextFields.Controls.Add(Me.FL015)
        Me.tbTextFields.Controls.Add(Me.FL014)
        Me.tbTextFields.Controls.Add(Me.FL013)
        Me.tbTextFields.Controls.Add(Me.FL012)
        Me.tbTextFields.Controls.Add(Me.FL011)
        Me.tbTextFields.Controls.Add(Me.TXT015)
        Me.tbTextFields.Controls.Add(Me.TXT014)
        Me.tbTextFields.Controls.Add(Me.TXT013)
        Me.tbTextFields.Controls.Add(Me.TXT012)
        Me.tbTextFields.Controls.Add(Me.TXT011)
        Me.tbTextFields.Controls.Add(Me.Label44)
        Me.tbTextFields.Controls.Add(Me.Label45)
        Me.tbTextFields.Controls.Add(Me.Label46)
        Me.tbTextFields.Controls.Add(Me.Label47)
        Me.tbTextFields.Controls.Add(Me.Label48)
        Me.tbTextFields.Controls.Add(Me.cboUniqueField)
        Me.tbTextFields.Controls.Add(Me.Label12)
        Me.tbTextFields.Controls.Add(Me.VAS010)
        Me.tbTextFields.Controls.Add(Me.REQTXT010)
        Me.tbTextFields.Controls.Add(Me.FL010)
        Me.tbTextFields.Controls.Add(Me.TXT010)
        Me.tbTextFields.Controls.Add(Me.Label6)
        Me.tbTextFields.Controls.Add(Me.VAS009)
        Me.tbTextFields.Controls.Add(Me.REQTXT009)
        Me.tbTextFields.Controls.Add(Me.FL009)
        Me.tbTextFields.Controls.Add(Me.TXT009)
        Me.tbTextFields.Controls.Add(Me.Label5)
        Me.tbTextFields.Controls.Add(Me.VAS008)
        Me.tbTextFields.Controls.Add(Me.REQTXT008)
        Me.tbTextFields.Controls.Add(Me.FL008)
        Me.tbTextFields.Controls.Add(Me.TXT008)
        Me.tbTextFields.Controls.Add(Me.Label4)
        Me.tbTextFields.Controls.Add(Me.VAS007)
        Me.tbTextFields.Controls.Add(Me.REQTXT007)
        Me.tbTextFields.Controls.Add(Me.FL007)
        Me.tbTextFields.Controls.Add(Me.TXT007)
        Me.tbTextFields.Controls.Add(Me.Label3)
        Me.tbTextFields.Controls.Add(Me.VAS006)
        Me.tbTextFields.Controls.Add(Me.REQTXT006)
        Me.tbTextFields.Controls.Add(Me.FL006)
        Me.tbTextFields.Controls.Add(Me.TXT006)
        Me.tbTextFields.Controls.Add(Me.Label2)
        Me.tbTextFields.Controls.Add(Me.VAS005)
        Me.tbTextFields.Controls.Add(Me.VAS004)
        Me.tbTextFields.Controls.Add(Me.VAS003)
        Me.tbTextFields.Controls.Add(Me.VAS002)
        Me.tbTextFields.Controls.Add(Me.VAS001)
        Me.tbTextFields.Controls.Add(Me.Label1)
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
        Me.tbTextFields.Padding = New System.Windows.Forms.Padding(3)
        Me.tbTextFields.Size = New System.Drawing.Size(816, 558)
        Me.tbTextFields.TabIndex = 0
        Me.tbTextFields.Text = "Ελεύθερα πεδία κειμένου"
        Me.tbTextFields.UseVisualStyleBackColor = True
        '
        'VAS020
        '
        Me.VAS020.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS020.FormattingEnabled = True
        Me.VAS020.Location = New System.Drawing.Point(558, 605)
        Me.VAS020.Name = "VAS020"
        Me.VAS020.Size = New System.Drawing.Size(194, 21)
        Me.VAS020.TabIndex = 134
        '
        'REQTXT020
        '
        Me.REQTXT020.AutoSize = True
        Me.REQTXT020.Location = New System.Drawing.Point(458, 607)
        Me.REQTXT020.Name = "REQTXT020"
        Me.REQTXT020.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT020.TabIndex = 133
        Me.REQTXT020.Text = "Υποχρεωτικό"
        Me.REQTXT020.UseVisualStyleBackColor = True
        '
        'FL020
        '
        Me.FL020.Location = New System.Drawing.Point(389, 605)
        Me.FL020.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL020.Name = "FL020"
        Me.FL020.Size = New System.Drawing.Size(63, 20)
        Me.FL020.TabIndex = 132
        Me.FL020.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT020
        '
        Me.TXT020.Location = New System.Drawing.Point(54, 605)
        Me.TXT020.MaxLength = 50
        Me.TXT020.Name = "TXT020"
        Me.TXT020.Size = New System.Drawing.Size(330, 20)
        Me.TXT020.TabIndex = 131
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(31, 609)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(22, 13)
        Me.Label39.TabIndex = 130
        Me.Label39.Text = "20:"
        '
        'VAS019
        '
        Me.VAS019.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS019.FormattingEnabled = True
        Me.VAS019.Location = New System.Drawing.Point(558, 579)
        Me.VAS019.Name = "VAS019"
        Me.VAS019.Size = New System.Drawing.Size(194, 21)
        Me.VAS019.TabIndex = 129
        '
        'REQTXT019
        '
        Me.REQTXT019.AutoSize = True
        Me.REQTXT019.Location = New System.Drawing.Point(458, 581)
        Me.REQTXT019.Name = "REQTXT019"
        Me.REQTXT019.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT019.TabIndex = 128
        Me.REQTXT019.Text = "Υποχρεωτικό"
        Me.REQTXT019.UseVisualStyleBackColor = True
        '
        'FL019
        '
        Me.FL019.Location = New System.Drawing.Point(389, 579)
        Me.FL019.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL019.Name = "FL019"
        Me.FL019.Size = New System.Drawing.Size(63, 20)
        Me.FL019.TabIndex = 127
        Me.FL019.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT019
        '
        Me.TXT019.Location = New System.Drawing.Point(54, 579)
        Me.TXT019.MaxLength = 50
        Me.TXT019.Name = "TXT019"
        Me.TXT019.Size = New System.Drawing.Size(330, 20)
        Me.TXT019.TabIndex = 126
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(31, 583)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(22, 13)
        Me.Label40.TabIndex = 125
        Me.Label40.Text = "19:"
        '
        'VAS018
        '
        Me.VAS018.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS018.FormattingEnabled = True
        Me.VAS018.Location = New System.Drawing.Point(558, 553)
        Me.VAS018.Name = "VAS018"
        Me.VAS018.Size = New System.Drawing.Size(194, 21)
        Me.VAS018.TabIndex = 124
        '
        'REQTXT018
        '
        Me.REQTXT018.AutoSize = True
        Me.REQTXT018.Location = New System.Drawing.Point(458, 555)
        Me.REQTXT018.Name = "REQTXT018"
        Me.REQTXT018.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT018.TabIndex = 123
        Me.REQTXT018.Text = "Υποχρεωτικό"
        Me.REQTXT018.UseVisualStyleBackColor = True
        '
        'FL018
        '
        Me.FL018.Location = New System.Drawing.Point(389, 553)
        Me.FL018.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL018.Name = "FL018"
        Me.FL018.Size = New System.Drawing.Size(63, 20)
        Me.FL018.TabIndex = 122
        Me.FL018.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT018
        '
        Me.TXT018.Location = New System.Drawing.Point(54, 553)
        Me.TXT018.MaxLength = 50
        Me.TXT018.Name = "TXT018"
        Me.TXT018.Size = New System.Drawing.Size(330, 20)
        Me.TXT018.TabIndex = 121
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(31, 557)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(22, 13)
        Me.Label41.TabIndex = 120
        Me.Label41.Text = "18:"
        '
        'VAS017
        '
        Me.VAS017.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS017.FormattingEnabled = True
        Me.VAS017.Location = New System.Drawing.Point(558, 527)
        Me.VAS017.Name = "VAS017"
        Me.VAS017.Size = New System.Drawing.Size(194, 21)
        Me.VAS017.TabIndex = 119
        '
        'REQTXT017
        '
        Me.REQTXT017.AutoSize = True
        Me.REQTXT017.Location = New System.Drawing.Point(458, 529)
        Me.REQTXT017.Name = "REQTXT017"
        Me.REQTXT017.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT017.TabIndex = 118
        Me.REQTXT017.Text = "Υποχρεωτικό"
        Me.REQTXT017.UseVisualStyleBackColor = True
        '
        'FL017
        '
        Me.FL017.Location = New System.Drawing.Point(389, 527)
        Me.FL017.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL017.Name = "FL017"
        Me.FL017.Size = New System.Drawing.Size(63, 20)
        Me.FL017.TabIndex = 117
        Me.FL017.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT017
        '
        Me.TXT017.Location = New System.Drawing.Point(54, 527)
        Me.TXT017.MaxLength = 50
        Me.TXT017.Name = "TXT017"
        Me.TXT017.Size = New System.Drawing.Size(330, 20)
        Me.TXT017.TabIndex = 116
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(31, 531)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(22, 13)
        Me.Label42.TabIndex = 115
        Me.Label42.Text = "17:"
        '
        'VAS016
        '
        Me.VAS016.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS016.FormattingEnabled = True
        Me.VAS016.Location = New System.Drawing.Point(558, 501)
        Me.VAS016.Name = "VAS016"
        Me.VAS016.Size = New System.Drawing.Size(194, 21)
        Me.VAS016.TabIndex = 114
        '
        'REQTXT016
        '
        Me.REQTXT016.AutoSize = True
        Me.REQTXT016.Location = New System.Drawing.Point(458, 503)
        Me.REQTXT016.Name = "REQTXT016"
        Me.REQTXT016.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT016.TabIndex = 113
        Me.REQTXT016.Text = "Υποχρεωτικό"
        Me.REQTXT016.UseVisualStyleBackColor = True
        '
        'FL016
        '
        Me.FL016.Location = New System.Drawing.Point(389, 501)
        Me.FL016.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL016.Name = "FL016"
        Me.FL016.Size = New System.Drawing.Size(63, 20)
        Me.FL016.TabIndex = 112
        Me.FL016.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT016
        '
        Me.TXT016.Location = New System.Drawing.Point(54, 501)
        Me.TXT016.MaxLength = 50
        Me.TXT016.Name = "TXT016"
        Me.TXT016.Size = New System.Drawing.Size(330, 20)
        Me.TXT016.TabIndex = 111
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(31, 505)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(22, 13)
        Me.Label43.TabIndex = 110
        Me.Label43.Text = "16:"
        '
        'VAS015
        '
        Me.VAS015.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS015.FormattingEnabled = True
        Me.VAS015.Location = New System.Drawing.Point(558, 475)
        Me.VAS015.Name = "VAS015"
        Me.VAS015.Size = New System.Drawing.Size(194, 21)
        Me.VAS015.TabIndex = 109
        '
        'VAS014
        '
        Me.VAS014.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS014.FormattingEnabled = True
        Me.VAS014.Location = New System.Drawing.Point(558, 449)
        Me.VAS014.Name = "VAS014"
        Me.VAS014.Size = New System.Drawing.Size(194, 21)
        Me.VAS014.TabIndex = 108
        '
        'VAS013
        '
        Me.VAS013.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS013.FormattingEnabled = True
        Me.VAS013.Location = New System.Drawing.Point(558, 423)
        Me.VAS013.Name = "VAS013"
        Me.VAS013.Size = New System.Drawing.Size(194, 21)
        Me.VAS013.TabIndex = 107
        '
        'VAS012
        '
        Me.VAS012.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS012.FormattingEnabled = True
        Me.VAS012.Location = New System.Drawing.Point(558, 397)
        Me.VAS012.Name = "VAS012"
        Me.VAS012.Size = New System.Drawing.Size(194, 21)
        Me.VAS012.TabIndex = 106
        '
        'VAS011
        '
        Me.VAS011.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS011.FormattingEnabled = True
        Me.VAS011.Location = New System.Drawing.Point(558, 371)
        Me.VAS011.Name = "VAS011"
        Me.VAS011.Size = New System.Drawing.Size(194, 21)
        Me.VAS011.TabIndex = 105
        '
        'REQTXT015
        '
        Me.REQTXT015.AutoSize = True
        Me.REQTXT015.Location = New System.Drawing.Point(458, 477)
        Me.REQTXT015.Name = "REQTXT015"
        Me.REQTXT015.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT015.TabIndex = 104
        Me.REQTXT015.Text = "Υποχρεωτικό"
        Me.REQTXT015.UseVisualStyleBackColor = True
        '
        'REQTXT014
        '
        Me.REQTXT014.AutoSize = True
        Me.REQTXT014.Location = New System.Drawing.Point(458, 451)
        Me.REQTXT014.Name = "REQTXT014"
        Me.REQTXT014.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT014.TabIndex = 103
        Me.REQTXT014.Text = "Υποχρεωτικό"
        Me.REQTXT014.UseVisualStyleBackColor = True
        '
        'REQTXT013
        '
        Me.REQTXT013.AutoSize = True
        Me.REQTXT013.Location = New System.Drawing.Point(458, 425)
        Me.REQTXT013.Name = "REQTXT013"
        Me.REQTXT013.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT013.TabIndex = 102
        Me.REQTXT013.Text = "Υποχρεωτικό"
        Me.REQTXT013.UseVisualStyleBackColor = True
        '
        'REQTXT012
        '
        Me.REQTXT012.AutoSize = True
        Me.REQTXT012.Location = New System.Drawing.Point(458, 399)
        Me.REQTXT012.Name = "REQTXT012"
        Me.REQTXT012.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT012.TabIndex = 101
        Me.REQTXT012.Text = "Υποχρεωτικό"
        Me.REQTXT012.UseVisualStyleBackColor = True
        '
        'REQTXT011
        '
        Me.REQTXT011.AutoSize = True
        Me.REQTXT011.Location = New System.Drawing.Point(458, 373)
        Me.REQTXT011.Name = "REQTXT011"
        Me.REQTXT011.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT011.TabIndex = 100
        Me.REQTXT011.Text = "Υποχρεωτικό"
        Me.REQTXT011.UseVisualStyleBackColor = True
        '
        'FL015
        '
        Me.FL015.Location = New System.Drawing.Point(389, 475)
        Me.FL015.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL015.Name = "FL015"
        Me.FL015.Size = New System.Drawing.Size(63, 20)
        Me.FL015.TabIndex = 99
        Me.FL015.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FL014
        '
        Me.FL014.Location = New System.Drawing.Point(389, 449)
        Me.FL014.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL014.Name = "FL014"
        Me.FL014.Size = New System.Drawing.Size(63, 20)
        Me.FL014.TabIndex = 98
        Me.FL014.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FL013
        '
        Me.FL013.Location = New System.Drawing.Point(389, 423)
        Me.FL013.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL013.Name = "FL013"
        Me.FL013.Size = New System.Drawing.Size(63, 20)
        Me.FL013.TabIndex = 97
        Me.FL013.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FL012
        '
        Me.FL012.Location = New System.Drawing.Point(389, 397)
        Me.FL012.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL012.Name = "FL012"
        Me.FL012.Size = New System.Drawing.Size(63, 20)
        Me.FL012.TabIndex = 96
        Me.FL012.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FL011
        '
        Me.FL011.Location = New System.Drawing.Point(389, 371)
        Me.FL011.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL011.Name = "FL011"
        Me.FL011.Size = New System.Drawing.Size(63, 20)
        Me.FL011.TabIndex = 95
        Me.FL011.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT015
        '
        Me.TXT015.Location = New System.Drawing.Point(54, 475)
        Me.TXT015.MaxLength = 50
        Me.TXT015.Name = "TXT015"
        Me.TXT015.Size = New System.Drawing.Size(330, 20)
        Me.TXT015.TabIndex = 94
        '
        'TXT014
        '
        Me.TXT014.Location = New System.Drawing.Point(54, 449)
        Me.TXT014.MaxLength = 50
        Me.TXT014.Name = "TXT014"
        Me.TXT014.Size = New System.Drawing.Size(330, 20)
        Me.TXT014.TabIndex = 93
        '
        'TXT013
        '
        Me.TXT013.Location = New System.Drawing.Point(54, 423)
        Me.TXT013.MaxLength = 50
        Me.TXT013.Name = "TXT013"
        Me.TXT013.Size = New System.Drawing.Size(330, 20)
        Me.TXT013.TabIndex = 92
        '
        'TXT012
        '
        Me.TXT012.Location = New System.Drawing.Point(54, 397)
        Me.TXT012.MaxLength = 50
        Me.TXT012.Name = "TXT012"
        Me.TXT012.Size = New System.Drawing.Size(330, 20)
        Me.TXT012.TabIndex = 91
        '
        'TXT011
        '
        Me.TXT011.Location = New System.Drawing.Point(54, 371)
        Me.TXT011.MaxLength = 50
        Me.TXT011.Name = "TXT011"
        Me.TXT011.Size = New System.Drawing.Size(330, 20)
        Me.TXT011.TabIndex = 90
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(31, 479)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(22, 13)
        Me.Label44.TabIndex = 89
        Me.Label44.Text = "15:"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(31, 453)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(22, 13)
        Me.Label45.TabIndex = 88
        Me.Label45.Text = "14:"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(31, 427)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(22, 13)
        Me.Label46.TabIndex = 87
        Me.Label46.Text = "13:"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(31, 401)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(22, 13)
        Me.Label47.TabIndex = 86
        Me.Label47.Text = "12:"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(31, 375)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(22, 13)
        Me.Label48.TabIndex = 85
        Me.Label48.Text = "11:"
        '
        'cboUniqueField
        '
        Me.cboUniqueField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUniqueField.FormattingEnabled = True
        Me.cboUniqueField.Location = New System.Drawing.Point(187, 62)
        Me.cboUniqueField.Name = "cboUniqueField"
        Me.cboUniqueField.Size = New System.Drawing.Size(565, 21)
        Me.cboUniqueField.TabIndex = 84
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(48, 66)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(133, 13)
        Me.Label12.TabIndex = 83
        Me.Label12.Text = "Έλεγχος διπλοεγγραφής:"
        '
        'VAS010
        '
        Me.VAS010.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS010.FormattingEnabled = True
        Me.VAS010.Location = New System.Drawing.Point(558, 345)
        Me.VAS010.Name = "VAS010"
        Me.VAS010.Size = New System.Drawing.Size(194, 21)
        Me.VAS010.TabIndex = 82
        '
        'REQTXT010
        '
        Me.REQTXT010.AutoSize = True
        Me.REQTXT010.Location = New System.Drawing.Point(458, 347)
        Me.REQTXT010.Name = "REQTXT010"
        Me.REQTXT010.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT010.TabIndex = 81
        Me.REQTXT010.Text = "Υποχρεωτικό"
        Me.REQTXT010.UseVisualStyleBackColor = True
        '
        'FL010
        '
        Me.FL010.Location = New System.Drawing.Point(389, 345)
        Me.FL010.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL010.Name = "FL010"
        Me.FL010.Size = New System.Drawing.Size(63, 20)
        Me.FL010.TabIndex = 80
        Me.FL010.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT010
        '
        Me.TXT010.Location = New System.Drawing.Point(54, 345)
        Me.TXT010.MaxLength = 50
        Me.TXT010.Name = "TXT010"
        Me.TXT010.Size = New System.Drawing.Size(330, 20)
        Me.TXT010.TabIndex = 79
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(31, 349)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(22, 13)
        Me.Label6.TabIndex = 78
        Me.Label6.Text = "10:"
        '
        'VAS009
        '
        Me.VAS009.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS009.FormattingEnabled = True
        Me.VAS009.Location = New System.Drawing.Point(558, 319)
        Me.VAS009.Name = "VAS009"
        Me.VAS009.Size = New System.Drawing.Size(194, 21)
        Me.VAS009.TabIndex = 77
        '
        'REQTXT009
        '
        Me.REQTXT009.AutoSize = True
        Me.REQTXT009.Location = New System.Drawing.Point(458, 321)
        Me.REQTXT009.Name = "REQTXT009"
        Me.REQTXT009.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT009.TabIndex = 76
        Me.REQTXT009.Text = "Υποχρεωτικό"
        Me.REQTXT009.UseVisualStyleBackColor = True
        '
        'FL009
        '
        Me.FL009.Location = New System.Drawing.Point(389, 319)
        Me.FL009.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL009.Name = "FL009"
        Me.FL009.Size = New System.Drawing.Size(63, 20)
        Me.FL009.TabIndex = 75
        Me.FL009.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT009
        '
        Me.TXT009.Location = New System.Drawing.Point(54, 319)
        Me.TXT009.MaxLength = 50
        Me.TXT009.Name = "TXT009"
        Me.TXT009.Size = New System.Drawing.Size(330, 20)
        Me.TXT009.TabIndex = 74
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(31, 323)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 13)
        Me.Label5.TabIndex = 73
        Me.Label5.Text = "9:"
        '
        'VAS008
        '
        Me.VAS008.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS008.FormattingEnabled = True
        Me.VAS008.Location = New System.Drawing.Point(558, 293)
        Me.VAS008.Name = "VAS008"
        Me.VAS008.Size = New System.Drawing.Size(194, 21)
        Me.VAS008.TabIndex = 72
        '
        'REQTXT008
        '
        Me.REQTXT008.AutoSize = True
        Me.REQTXT008.Location = New System.Drawing.Point(458, 295)
        Me.REQTXT008.Name = "REQTXT008"
        Me.REQTXT008.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT008.TabIndex = 71
        Me.REQTXT008.Text = "Υποχρεωτικό"
        Me.REQTXT008.UseVisualStyleBackColor = True
        '
        'FL008
        '
        Me.FL008.Location = New System.Drawing.Point(389, 293)
        Me.FL008.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL008.Name = "FL008"
        Me.FL008.Size = New System.Drawing.Size(63, 20)
        Me.FL008.TabIndex = 70
        Me.FL008.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT008
        '
        Me.TXT008.Location = New System.Drawing.Point(54, 293)
        Me.TXT008.MaxLength = 50
        Me.TXT008.Name = "TXT008"
        Me.TXT008.Size = New System.Drawing.Size(330, 20)
        Me.TXT008.TabIndex = 69
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(31, 297)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 13)
        Me.Label4.TabIndex = 68
        Me.Label4.Text = "8:"
        '
        'VAS007
        '
        Me.VAS007.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS007.FormattingEnabled = True
        Me.VAS007.Location = New System.Drawing.Point(558, 267)
        Me.VAS007.Name = "VAS007"
        Me.VAS007.Size = New System.Drawing.Size(194, 21)
        Me.VAS007.TabIndex = 67
        '
        'REQTXT007
        '
        Me.REQTXT007.AutoSize = True
        Me.REQTXT007.Location = New System.Drawing.Point(458, 269)
        Me.REQTXT007.Name = "REQTXT007"
        Me.REQTXT007.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT007.TabIndex = 66
        Me.REQTXT007.Text = "Υποχρεωτικό"
        Me.REQTXT007.UseVisualStyleBackColor = True
        '
        'FL007
        '
        Me.FL007.Location = New System.Drawing.Point(389, 267)
        Me.FL007.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL007.Name = "FL007"
        Me.FL007.Size = New System.Drawing.Size(63, 20)
        Me.FL007.TabIndex = 65
        Me.FL007.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT007
        '
        Me.TXT007.Location = New System.Drawing.Point(54, 267)
        Me.TXT007.MaxLength = 50
        Me.TXT007.Name = "TXT007"
        Me.TXT007.Size = New System.Drawing.Size(330, 20)
        Me.TXT007.TabIndex = 64
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(31, 271)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 13)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "7:"
        '
        'VAS006
        '
        Me.VAS006.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS006.FormattingEnabled = True
        Me.VAS006.Location = New System.Drawing.Point(558, 241)
        Me.VAS006.Name = "VAS006"
        Me.VAS006.Size = New System.Drawing.Size(194, 21)
        Me.VAS006.TabIndex = 62
        '
        'REQTXT006
        '
        Me.REQTXT006.AutoSize = True
        Me.REQTXT006.Location = New System.Drawing.Point(458, 243)
        Me.REQTXT006.Name = "REQTXT006"
        Me.REQTXT006.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT006.TabIndex = 61
        Me.REQTXT006.Text = "Υποχρεωτικό"
        Me.REQTXT006.UseVisualStyleBackColor = True
        '
        'FL006
        '
        Me.FL006.Location = New System.Drawing.Point(389, 241)
        Me.FL006.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL006.Name = "FL006"
        Me.FL006.Size = New System.Drawing.Size(63, 20)
        Me.FL006.TabIndex = 60
        Me.FL006.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT006
        '
        Me.TXT006.Location = New System.Drawing.Point(54, 241)
        Me.TXT006.MaxLength = 50
        Me.TXT006.Name = "TXT006"
        Me.TXT006.Size = New System.Drawing.Size(330, 20)
        Me.TXT006.TabIndex = 59
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 245)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 13)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "6:"
        '
        'VAS005
        '
        Me.VAS005.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS005.FormattingEnabled = True
        Me.VAS005.Location = New System.Drawing.Point(558, 215)
        Me.VAS005.Name = "VAS005"
        Me.VAS005.Size = New System.Drawing.Size(194, 21)
        Me.VAS005.TabIndex = 57
        '
        'VAS004
        '
        Me.VAS004.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS004.FormattingEnabled = True
        Me.VAS004.Location = New System.Drawing.Point(558, 189)
        Me.VAS004.Name = "VAS004"
        Me.VAS004.Size = New System.Drawing.Size(194, 21)
        Me.VAS004.TabIndex = 56
        '
        'VAS003
        '
        Me.VAS003.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS003.FormattingEnabled = True
        Me.VAS003.Location = New System.Drawing.Point(558, 163)
        Me.VAS003.Name = "VAS003"
        Me.VAS003.Size = New System.Drawing.Size(194, 21)
        Me.VAS003.TabIndex = 55
        '
        'VAS002
        '
        Me.VAS002.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS002.FormattingEnabled = True
        Me.VAS002.Location = New System.Drawing.Point(558, 137)
        Me.VAS002.Name = "VAS002"
        Me.VAS002.Size = New System.Drawing.Size(194, 21)
        Me.VAS002.TabIndex = 54
        '
        'VAS001
        '
        Me.VAS001.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VAS001.FormattingEnabled = True
        Me.VAS001.Location = New System.Drawing.Point(558, 111)
        Me.VAS001.Name = "VAS001"
        Me.VAS001.Size = New System.Drawing.Size(194, 21)
        Me.VAS001.TabIndex = 53
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(558, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 13)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Με έλεγχο εγκυρότητας"
        '
        'REQTXT005
        '
        Me.REQTXT005.AutoSize = True
        Me.REQTXT005.Location = New System.Drawing.Point(458, 217)
        Me.REQTXT005.Name = "REQTXT005"
        Me.REQTXT005.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT005.TabIndex = 51
        Me.REQTXT005.Text = "Υποχρεωτικό"
        Me.REQTXT005.UseVisualStyleBackColor = True
        '
        'REQTXT004
        '
        Me.REQTXT004.AutoSize = True
        Me.REQTXT004.Location = New System.Drawing.Point(458, 191)
        Me.REQTXT004.Name = "REQTXT004"
        Me.REQTXT004.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT004.TabIndex = 50
        Me.REQTXT004.Text = "Υποχρεωτικό"
        Me.REQTXT004.UseVisualStyleBackColor = True
        '
        'REQTXT003
        '
        Me.REQTXT003.AutoSize = True
        Me.REQTXT003.Location = New System.Drawing.Point(458, 165)
        Me.REQTXT003.Name = "REQTXT003"
        Me.REQTXT003.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT003.TabIndex = 49
        Me.REQTXT003.Text = "Υποχρεωτικό"
        Me.REQTXT003.UseVisualStyleBackColor = True
        '
        'REQTXT002
        '
        Me.REQTXT002.AutoSize = True
        Me.REQTXT002.Location = New System.Drawing.Point(458, 139)
        Me.REQTXT002.Name = "REQTXT002"
        Me.REQTXT002.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT002.TabIndex = 48
        Me.REQTXT002.Text = "Υποχρεωτικό"
        Me.REQTXT002.UseVisualStyleBackColor = True
        '
        'REQTXT001
        '
        Me.REQTXT001.AutoSize = True
        Me.REQTXT001.Location = New System.Drawing.Point(458, 113)
        Me.REQTXT001.Name = "REQTXT001"
        Me.REQTXT001.Size = New System.Drawing.Size(92, 17)
        Me.REQTXT001.TabIndex = 47
        Me.REQTXT001.Text = "Υποχρεωτικό"
        Me.REQTXT001.UseVisualStyleBackColor = True
        '
        'FL005
        '
        Me.FL005.Location = New System.Drawing.Point(389, 215)
        Me.FL005.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL005.Name = "FL005"
        Me.FL005.Size = New System.Drawing.Size(63, 20)
        Me.FL005.TabIndex = 46
        Me.FL005.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FL004
        '
        Me.FL004.Location = New System.Drawing.Point(389, 189)
        Me.FL004.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL004.Name = "FL004"
        Me.FL004.Size = New System.Drawing.Size(63, 20)
        Me.FL004.TabIndex = 45
        Me.FL004.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FL003
        '
        Me.FL003.Location = New System.Drawing.Point(389, 163)
        Me.FL003.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL003.Name = "FL003"
        Me.FL003.Size = New System.Drawing.Size(63, 20)
        Me.FL003.TabIndex = 44
        Me.FL003.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FL002
        '
        Me.FL002.Location = New System.Drawing.Point(389, 137)
        Me.FL002.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL002.Name = "FL002"
        Me.FL002.Size = New System.Drawing.Size(63, 20)
        Me.FL002.TabIndex = 43
        Me.FL002.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'FL001
        '
        Me.FL001.Location = New System.Drawing.Point(389, 111)
        Me.FL001.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FL001.Name = "FL001"
        Me.FL001.Size = New System.Drawing.Size(63, 20)
        Me.FL001.TabIndex = 42
        Me.FL001.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TXT005
        '
        Me.TXT005.Location = New System.Drawing.Point(54, 215)
        Me.TXT005.MaxLength = 50
        Me.TXT005.Name = "TXT005"
        Me.TXT005.Size = New System.Drawing.Size(330, 20)
        Me.TXT005.TabIndex = 41
        '
        'TXT004
        '
        Me.TXT004.Location = New System.Drawing.Point(54, 189)
        Me.TXT004.MaxLength = 50
        Me.TXT004.Name = "TXT004"
        Me.TXT004.Size = New System.Drawing.Size(330, 20)
        Me.TXT004.TabIndex = 40
        '
        'TXT003
        '
        Me.TXT003.Location = New System.Drawing.Point(54, 163)
        Me.TXT003.MaxLength = 50
        Me.TXT003.Name = "TXT003"
        Me.TXT003.Size = New System.Drawing.Size(330, 20)
        Me.TXT003.TabIndex = 39
        '
        'TXT002
        '
        Me.TXT002.Location = New System.Drawing.Point(54, 137)
        Me.TXT002.MaxLength = 50
        Me.TXT002.Name = "TXT002"
        Me.TXT002.Size = New System.Drawing.Size(330, 20)
        Me.TXT002.TabIndex = 38
        '
        'TXT001
        '
        Me.TXT001.Location = New System.Drawing.Point(54, 111)
        Me.TXT001.MaxLength = 50
        Me.TXT001.Name = "TXT001"
        Me.TXT001.Size = New System.Drawing.Size(330, 20)
        Me.TXT001.TabIndex = 37
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(31, 219)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(16, 13)
        Me.Label21.TabIndex = 36
        Me.Label21.Text = "5:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(31, 193)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(16, 13)
        Me.Label20.TabIndex = 35
        Me.Label20.Text = "4:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(31, 167)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(16, 13)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "3:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(31, 141)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(16, 13)
        Me.Label18.TabIndex = 33
        Me.Label18.Text = "2:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(31, 115)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 13)
        Me.Label17.TabIndex = 32
        Me.Label17.Text = "1:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(386, 94)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(109, 13)
        Me.Label16.TabIndex = 31
        Me.Label16.Text = "Πλήθος χαρακτήρων"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(54, 94)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(46, 13)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "Ετικέτα"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 94)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 29
        Me.Label14.Text = "Πεδίο"
        '
        'lblTextFields
        '
        Me.lblTextFields.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTextFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTextFields.Location = New System.Drawing.Point(3, 3)
        Me.lblTextFields.Name = "lblTextFields"
        Me.lblTextFields.Size = New System.Drawing.Size(793, 52)
        Me.lblTextFields.TabIndex = 28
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
        Me.tbDateFields.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDateFields.Size = New System.Drawing.Size(816, 658)
        Me.tbDateFields.TabIndex = 1
        Me.tbDateFields.Text = "Ελεύθερα πεδία ημερομηνίας"
        Me.tbDateFields.UseVisualStyleBackColor = True
        '
        'DAT003
        '
        Me.DAT003.Location = New System.Drawing.Point(52, 132)
        Me.DAT003.MaxLength = 50
        Me.DAT003.Name = "DAT003"
        Me.DAT003.Size = New System.Drawing.Size(330, 20)
        Me.DAT003.TabIndex = 40
        '
        'DAT002
        '
        Me.DAT002.Location = New System.Drawing.Point(52, 106)
        Me.DAT002.MaxLength = 50
        Me.DAT002.Name = "DAT002"
        Me.DAT002.Size = New System.Drawing.Size(330, 20)
        Me.DAT002.TabIndex = 39
        '
        'DAT001
        '
        Me.DAT001.Location = New System.Drawing.Point(52, 80)
        Me.DAT001.MaxLength = 50
        Me.DAT001.Name = "DAT001"
        Me.DAT001.Size = New System.Drawing.Size(330, 20)
        Me.DAT001.TabIndex = 38
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(29, 136)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(16, 13)
        Me.Label23.TabIndex = 37
        Me.Label23.Text = "3:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(29, 110)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(16, 13)
        Me.Label24.TabIndex = 36
        Me.Label24.Text = "2:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(29, 84)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(16, 13)
        Me.Label25.TabIndex = 35
        Me.Label25.Text = "1:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(52, 63)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(46, 13)
        Me.Label26.TabIndex = 34
        Me.Label26.Text = "Ετικέτα"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(10, 63)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(35, 13)
        Me.Label27.TabIndex = 33
        Me.Label27.Text = "Πεδίο"
        '
        'lblDateFields
        '
        Me.lblDateFields.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblDateFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDateFields.Location = New System.Drawing.Point(3, 3)
        Me.lblDateFields.Name = "lblDateFields"
        Me.lblDateFields.Size = New System.Drawing.Size(810, 52)
        Me.lblDateFields.TabIndex = 32
        '
        'tbIntFields
        '
        Me.tbIntFields.Controls.Add(Me.Label13)
        Me.tbIntFields.Controls.Add(Me.INT003)
        Me.tbIntFields.Controls.Add(Me.INT002)
        Me.tbIntFields.Controls.Add(Me.INT001)
        Me.tbIntFields.Controls.Add(Me.Label7)
        Me.tbIntFields.Controls.Add(Me.Label8)
        Me.tbIntFields.Controls.Add(Me.Label9)
        Me.tbIntFields.Controls.Add(Me.Label10)
        Me.tbIntFields.Controls.Add(Me.Label11)
        Me.tbIntFields.Controls.Add(Me.lblCatalogFields)
        Me.tbIntFields.Location = New System.Drawing.Point(4, 22)
        Me.tbIntFields.Name = "tbIntFields"
        Me.tbIntFields.Size = New System.Drawing.Size(816, 658)
        Me.tbIntFields.TabIndex = 2
        Me.tbIntFields.Text = "Ελεύθερα πεδία καταλόγων"
        Me.tbIntFields.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DimGray
        Me.Label13.Location = New System.Drawing.Point(97, 140)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(236, 13)
        Me.Label13.TabIndex = 50
        Me.Label13.Text = "Τα πιο κάτω πεδία είναι για μελλοντική χρήση"
        '
        'INT003
        '
        Me.INT003.Enabled = False
        Me.INT003.Location = New System.Drawing.Point(97, 182)
        Me.INT003.MaxLength = 50
        Me.INT003.Name = "INT003"
        Me.INT003.Size = New System.Drawing.Size(330, 20)
        Me.INT003.TabIndex = 49
        '
        'INT002
        '
        Me.INT002.Enabled = False
        Me.INT002.Location = New System.Drawing.Point(97, 156)
        Me.INT002.MaxLength = 50
        Me.INT002.Name = "INT002"
        Me.INT002.Size = New System.Drawing.Size(330, 20)
        Me.INT002.TabIndex = 48
        '
        'INT001
        '
        Me.INT001.Location = New System.Drawing.Point(97, 80)
        Me.INT001.MaxLength = 50
        Me.INT001.Name = "INT001"
        Me.INT001.Size = New System.Drawing.Size(330, 20)
        Me.INT001.TabIndex = 47
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(78, 186)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 13)
        Me.Label7.TabIndex = 46
        Me.Label7.Text = "3:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(78, 160)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(16, 13)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "2:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(29, 84)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 13)
        Me.Label9.TabIndex = 44
        Me.Label9.Text = "Επάγγελμα:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(97, 63)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 13)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = "Ετικέτα"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(59, 63)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "Πεδίο"
        '
        'lblCatalogFields
        '
        Me.lblCatalogFields.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblCatalogFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCatalogFields.Location = New System.Drawing.Point(0, 0)
        Me.lblCatalogFields.Name = "lblCatalogFields"
        Me.lblCatalogFields.Size = New System.Drawing.Size(816, 52)
        Me.lblCatalogFields.TabIndex = 41
        '
        'tbBoolFields
        '
        Me.tbBoolFields.Controls.Add(Me.BOL010)
        Me.tbBoolFields.Controls.Add(Me.Label22)
        Me.tbBoolFields.Controls.Add(Me.BOL009)
        Me.tbBoolFields.Controls.Add(Me.Label28)
        Me.tbBoolFields.Controls.Add(Me.BOL008)
        Me.tbBoolFields.Controls.Add(Me.Label29)
        Me.tbBoolFields.Controls.Add(Me.BOL007)
        Me.tbBoolFields.Controls.Add(Me.Label30)
        Me.tbBoolFields.Controls.Add(Me.BOL006)
        Me.tbBoolFields.Controls.Add(Me.Label33)
        Me.tbBoolFields.Controls.Add(Me.BOL005)
        Me.tbBoolFields.Controls.Add(Me.BOL004)
        Me.tbBoolFields.Controls.Add(Me.BOL003)
        Me.tbBoolFields.Controls.Add(Me.BOL002)
        Me.tbBoolFields.Controls.Add(Me.BOL001)
        Me.tbBoolFields.Controls.Add(Me.Label34)
        Me.tbBoolFields.Controls.Add(Me.Label35)
        Me.tbBoolFields.Controls.Add(Me.Label36)
        Me.tbBoolFields.Controls.Add(Me.Label37)
        Me.tbBoolFields.Controls.Add(Me.Label38)
        Me.tbBoolFields.Controls.Add(Me.lblBoolFields)
        Me.tbBoolFields.Controls.Add(Me.Label31)
        Me.tbBoolFields.Controls.Add(Me.Label32)
        Me.tbBoolFields.Location = New System.Drawing.Point(4, 22)
        Me.tbBoolFields.Name = "tbBoolFields"
        Me.tbBoolFields.Size = New System.Drawing.Size(816, 658)
        Me.tbBoolFields.TabIndex = 3
        Me.tbBoolFields.Text = "Ελεύθερα πεδία ΝΑΙ/ΟΧΙ"
        Me.tbBoolFields.UseVisualStyleBackColor = True
        '
        'BOL010
        '
        Me.BOL010.Location = New System.Drawing.Point(52, 318)
        Me.BOL010.MaxLength = 50
        Me.BOL010.Name = "BOL010"
        Me.BOL010.Size = New System.Drawing.Size(330, 20)
        Me.BOL010.TabIndex = 99
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(29, 322)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(22, 13)
        Me.Label22.TabIndex = 98
        Me.Label22.Text = "10:"
        '
        'BOL009
        '
        Me.BOL009.Location = New System.Drawing.Point(52, 292)
        Me.BOL009.MaxLength = 50
        Me.BOL009.Name = "BOL009"
        Me.BOL009.Size = New System.Drawing.Size(330, 20)
        Me.BOL009.TabIndex = 97
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(29, 296)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(16, 13)
        Me.Label28.TabIndex = 96
        Me.Label28.Text = "9:"
        '
        'BOL008
        '
        Me.BOL008.Location = New System.Drawing.Point(52, 266)
        Me.BOL008.MaxLength = 50
        Me.BOL008.Name = "BOL008"
        Me.BOL008.Size = New System.Drawing.Size(330, 20)
        Me.BOL008.TabIndex = 95
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(29, 270)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(16, 13)
        Me.Label29.TabIndex = 94
        Me.Label29.Text = "8:"
        '
        'BOL007
        '
        Me.BOL007.Location = New System.Drawing.Point(52, 240)
        Me.BOL007.MaxLength = 50
        Me.BOL007.Name = "BOL007"
        Me.BOL007.Size = New System.Drawing.Size(330, 20)
        Me.BOL007.TabIndex = 93
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(29, 244)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(16, 13)
        Me.Label30.TabIndex = 92
        Me.Label30.Text = "7:"
        '
        'BOL006
        '
        Me.BOL006.Location = New System.Drawing.Point(52, 214)
        Me.BOL006.MaxLength = 50
        Me.BOL006.Name = "BOL006"
        Me.BOL006.Size = New System.Drawing.Size(330, 20)
        Me.BOL006.TabIndex = 91
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(29, 218)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(16, 13)
        Me.Label33.TabIndex = 90
        Me.Label33.Text = "6:"
        '
        'BOL005
        '
        Me.BOL005.Location = New System.Drawing.Point(52, 188)
        Me.BOL005.MaxLength = 50
        Me.BOL005.Name = "BOL005"
        Me.BOL005.Size = New System.Drawing.Size(330, 20)
        Me.BOL005.TabIndex = 89
        '
        'BOL004
        '
        Me.BOL004.Location = New System.Drawing.Point(52, 161)
        Me.BOL004.MaxLength = 50
        Me.BOL004.Name = "BOL004"
        Me.BOL004.Size = New System.Drawing.Size(330, 20)
        Me.BOL004.TabIndex = 88
        '
        'BOL003
        '
        Me.BOL003.Location = New System.Drawing.Point(52, 132)
        Me.BOL003.MaxLength = 50
        Me.BOL003.Name = "BOL003"
        Me.BOL003.Size = New System.Drawing.Size(330, 20)
        Me.BOL003.TabIndex = 87
        '
        'BOL002
        '
        Me.BOL002.Location = New System.Drawing.Point(52, 106)
        Me.BOL002.MaxLength = 50
        Me.BOL002.Name = "BOL002"
        Me.BOL002.Size = New System.Drawing.Size(330, 20)
        Me.BOL002.TabIndex = 86
        '
        'BOL001
        '
        Me.BOL001.Location = New System.Drawing.Point(52, 80)
        Me.BOL001.MaxLength = 50
        Me.BOL001.Name = "BOL001"
        Me.BOL001.Size = New System.Drawing.Size(330, 20)
        Me.BOL001.TabIndex = 85
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(29, 192)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(16, 13)
        Me.Label34.TabIndex = 84
        Me.Label34.Text = "5:"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(29, 165)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(16, 13)
        Me.Label35.TabIndex = 83
        Me.Label35.Text = "4:"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(29, 136)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(16, 13)
        Me.Label36.TabIndex = 82
        Me.Label36.Text = "3:"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(29, 110)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(16, 13)
        Me.Label37.TabIndex = 81
        Me.Label37.Text = "2:"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(29, 84)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(16, 13)
        Me.Label38.TabIndex = 80
        Me.Label38.Text = "1:"
        '
        'lblBoolFields
        '
        Me.lblBoolFields.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblBoolFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBoolFields.Location = New System.Drawing.Point(0, 0)
        Me.lblBoolFields.Name = "lblBoolFields"
        Me.lblBoolFields.Size = New System.Drawing.Size(816, 52)
        Me.lblBoolFields.TabIndex = 49
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(52, 63)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(46, 13)
        Me.Label31.TabIndex = 42
        Me.Label31.Text = "Ετικέτα"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(10, 63)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(35, 13)
        Me.Label32.TabIndex = 41
        Me.Label32.Text = "Πεδίο"
        '
        'tbFieldsOrder
        '
        Me.tbFieldsOrder.Controls.Add(Me.lstFieldsOrder)
        Me.tbFieldsOrder.Controls.Add(Me.lblFieldOrder)
        Me.tbFieldsOrder.Location = New System.Drawing.Point(4, 22)
        Me.tbFieldsOrder.Name = "tbFieldsOrder"
        Me.tbFieldsOrder.Size = New System.Drawing.Size(816, 658)
        Me.tbFieldsOrder.TabIndex = 4
        Me.tbFieldsOrder.Text = "Σειρά εμφάνισης πεδίων"
        Me.tbFieldsOrder.UseVisualStyleBackColor = True
        '
        'lstFieldsOrder
        '
        Me.lstFieldsOrder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstFieldsOrder.ContextMenuStrip = Me.MNU
        Me.lstFieldsOrder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFieldsOrder.Location = New System.Drawing.Point(0, 52)
        Me.lstFieldsOrder.Name = "lstFieldsOrder"
        Me.lstFieldsOrder.Size = New System.Drawing.Size(816, 606)
        Me.lstFieldsOrder.TabIndex = 30
        Me.lstFieldsOrder.UseCompatibleStateImageBehavior = False
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMoveUp, Me.mnuMoveDown})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(222, 48)
        '
        'mnuMoveUp
        '
        Me.mnuMoveUp.Name = "mnuMoveUp"
        Me.mnuMoveUp.Size = New System.Drawing.Size(221, 22)
        Me.mnuMoveUp.Text = "Μετακίνηση προς τα πάνω"
        '
        'mnuMoveDown
        '
        Me.mnuMoveDown.Name = "mnuMoveDown"
        Me.mnuMoveDown.Size = New System.Drawing.Size(221, 22)
        Me.mnuMoveDown.Text = "Μετακίνηση προς τα κάτω"
        '
        'lblFieldOrder
        '
        Me.lblFieldOrder.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblFieldOrder.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFieldOrder.Location = New System.Drawing.Point(0, 0)
        Me.lblFieldOrder.Name = "lblFieldOrder"
        Me.lblFieldOrder.Size = New System.Drawing.Size(816, 52)
        Me.lblFieldOrder.TabIndex = 29
        '
        'frmPersonFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(824, 584)
        Me.Controls.Add(Me.tbFields)
        Me.KeyPreview = True
        Me.Name = "frmPersonFields"
        Me.Text = "frmPersonFields"
        Me.tbFields.ResumeLayout(False)
        Me.tbTextFields.ResumeLayout(False)
        Me.tbTextFields.PerformLayout()
        CType(Me.FL020, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL019, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL018, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL017, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL016, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL015, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL014, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL013, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL012, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL011, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL010, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL009, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL008, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL007, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL006, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL005, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL004, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL003, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FL001, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbDateFields.ResumeLayout(False)
        Me.tbDateFields.PerformLayout()
        Me.tbIntFields.ResumeLayout(False)
        Me.tbIntFields.PerformLayout()
        Me.tbBoolFields.ResumeLayout(False)
        Me.tbBoolFields.PerformLayout()
        Me.tbFieldsOrder.ResumeLayout(False)
        Me.MNU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
