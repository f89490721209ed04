<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMovementsAnalisys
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
        Me.tbAnalisys = New System.Windows.Forms.TabControl()
        Me.tbIncomes = New System.Windows.Forms.TabPage()
        Me.pnlIncBottom = New System.Windows.Forms.Panel()
        Me.pnlINCMain = New System.Windows.Forms.Panel()
        Me.trIncomeGroups = New System.Windows.Forms.TreeView()
        Me.MNU = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SPL1 = New System.Windows.Forms.Splitter()
        Me.pnlINCLeft = New System.Windows.Forms.Panel()
        Me.lstIncomeCodes = New System.Windows.Forms.ListView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlINCTop = New System.Windows.Forms.Panel()
        Me.btnRunRepInc = New System.Windows.Forms.Button()
        Me.DateToInc = New System.Windows.Forms.DateTimePicker()
        Me.DateFromInc = New System.Windows.Forms.DateTimePicker()
        Me.btnClearInc = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbOutcomes = New System.Windows.Forms.TabPage()
        Me.pnlOUTBottom = New System.Windows.Forms.Panel()
        Me.pnlOUTMain = New System.Windows.Forms.Panel()
        Me.trOutcomeGroups = New System.Windows.Forms.TreeView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.pnlOUTLeft = New System.Windows.Forms.Panel()
        Me.lstOutcomeCodes = New System.Windows.Forms.ListView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlOUTTop = New System.Windows.Forms.Panel()
        Me.btnRunRepOut = New System.Windows.Forms.Button()
        Me.DatToOut = New System.Windows.Forms.DateTimePicker()
        Me.DateFromOut = New System.Windows.Forms.DateTimePicker()
        Me.btnClearOut = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbAnalisys.SuspendLayout()
        Me.tbIncomes.SuspendLayout()
        Me.pnlIncBottom.SuspendLayout()
        Me.pnlINCMain.SuspendLayout()
        Me.MNU.SuspendLayout()
        Me.pnlINCLeft.SuspendLayout()
        Me.pnlINCTop.SuspendLayout()
        Me.tbOutcomes.SuspendLayout()
        Me.pnlOUTBottom.SuspendLayout()
        Me.pnlOUTMain.SuspendLayout()
        Me.pnlOUTLeft.SuspendLayout()
        Me.pnlOUTTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbAnalisys
        '
        Me.tbAnalisys.Controls.Add(Me.tbIncomes)
        Me.tbAnalisys.Controls.Add(Me.tbOutcomes)
        Me.tbAnalisys.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbAnalisys.Location = New System.Drawing.Point(0, 0)
        Me.tbAnalisys.Name = "tbAnalisys"
        Me.tbAnalisys.SelectedIndex = 0
        Me.tbAnalisys.Size = New System.Drawing.Size(904, 564)
        Me.tbAnalisys.TabIndex = 8
        '
        'tbIncomes
        '
        Me.tbIncomes.BackColor = System.Drawing.Color.LightSteelBlue
        Me.tbIncomes.Controls.Add(Me.pnlIncBottom)
        Me.tbIncomes.Controls.Add(Me.pnlINCTop)
        Me.tbIncomes.Location = New System.Drawing.Point(4, 22)
        Me.tbIncomes.Name = "tbIncomes"
        Me.tbIncomes.Padding = New System.Windows.Forms.Padding(3)
        Me.tbIncomes.Size = New System.Drawing.Size(896, 538)
        Me.tbIncomes.TabIndex = 0
        Me.tbIncomes.Text = "Έσοδα"
        Me.tbIncomes.UseVisualStyleBackColor = True
        '
        'pnlIncBottom
        '
        Me.pnlIncBottom.Controls.Add(Me.pnlINCMain)
        Me.pnlIncBottom.Controls.Add(Me.SPL1)
        Me.pnlIncBottom.Controls.Add(Me.pnlINCLeft)
        Me.pnlIncBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlIncBottom.Location = New System.Drawing.Point(3, 72)
        Me.pnlIncBottom.Name = "pnlIncBottom"
        Me.pnlIncBottom.Size = New System.Drawing.Size(890, 463)
        Me.pnlIncBottom.TabIndex = 4
        '
        'pnlINCMain
        '
        Me.pnlINCMain.Controls.Add(Me.trIncomeGroups)
        Me.pnlINCMain.Controls.Add(Me.Label2)
        Me.pnlINCMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlINCMain.Location = New System.Drawing.Point(436, 0)
        Me.pnlINCMain.Name = "pnlINCMain"
        Me.pnlINCMain.Size = New System.Drawing.Size(454, 463)
        Me.pnlINCMain.TabIndex = 4
        '
        'trIncomeGroups
        '
        Me.trIncomeGroups.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.trIncomeGroups.ContextMenuStrip = Me.MNU
        Me.trIncomeGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trIncomeGroups.Location = New System.Drawing.Point(0, 26)
        Me.trIncomeGroups.Name = "trIncomeGroups"
        Me.trIncomeGroups.Size = New System.Drawing.Size(454, 437)
        Me.trIncomeGroups.TabIndex = 2
        '
        'MNU
        '
        Me.MNU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuEdit, Me.ToolStripSeparator1, Me.mnuCopy, Me.mnuPaste, Me.ToolStripSeparator3, Me.mnuMoveUp, Me.mnuMoveDown, Me.ToolStripSeparator2, Me.mnuDelete})
        Me.MNU.Name = "MNU"
        Me.MNU.Size = New System.Drawing.Size(222, 176)
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(221, 22)
        Me.mnuNew.Text = "Νέο..."
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(221, 22)
        Me.mnuEdit.Text = "Επεξεργασία"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(218, 6)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(221, 22)
        Me.mnuCopy.Text = "Αντιγραφή"
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.Size = New System.Drawing.Size(221, 22)
        Me.mnuPaste.Text = "Επικόλληση"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(218, 6)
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(218, 6)
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(221, 22)
        Me.mnuDelete.Text = "Διαγραφή"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Gainsboro
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(454, 26)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Ομαδοποίηση εσόδων"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SPL1
        '
        Me.SPL1.Location = New System.Drawing.Point(433, 0)
        Me.SPL1.Name = "SPL1"
        Me.SPL1.Size = New System.Drawing.Size(3, 463)
        Me.SPL1.TabIndex = 3
        Me.SPL1.TabStop = False
        '
        'pnlINCLeft
        '
        Me.pnlINCLeft.Controls.Add(Me.lstIncomeCodes)
        Me.pnlINCLeft.Controls.Add(Me.Label1)
        Me.pnlINCLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlINCLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlINCLeft.Name = "pnlINCLeft"
        Me.pnlINCLeft.Size = New System.Drawing.Size(433, 463)
        Me.pnlINCLeft.TabIndex = 2
        '
        'lstIncomeCodes
        '
        Me.lstIncomeCodes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstIncomeCodes.ContextMenuStrip = Me.MNU
        Me.lstIncomeCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstIncomeCodes.Location = New System.Drawing.Point(0, 26)
        Me.lstIncomeCodes.Name = "lstIncomeCodes"
        Me.lstIncomeCodes.Size = New System.Drawing.Size(433, 437)
        Me.lstIncomeCodes.TabIndex = 1
        Me.lstIncomeCodes.UseCompatibleStateImageBehavior = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Gainsboro
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(433, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Κεφάλαια προϋπολογισμού εσόδων"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlINCTop
        '
        Me.pnlINCTop.BackColor = System.Drawing.Color.White
        Me.pnlINCTop.Controls.Add(Me.btnRunRepInc)
        Me.pnlINCTop.Controls.Add(Me.DateToInc)
        Me.pnlINCTop.Controls.Add(Me.DateFromInc)
        Me.pnlINCTop.Controls.Add(Me.btnClearInc)
        Me.pnlINCTop.Controls.Add(Me.Label6)
        Me.pnlINCTop.Controls.Add(Me.Label5)
        Me.pnlINCTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlINCTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlINCTop.Name = "pnlINCTop"
        Me.pnlINCTop.Size = New System.Drawing.Size(890, 69)
        Me.pnlINCTop.TabIndex = 3
        '
        'btnRunRepInc
        '
        Me.btnRunRepInc.Location = New System.Drawing.Point(396, 33)
        Me.btnRunRepInc.Name = "btnRunRepInc"
        Me.btnRunRepInc.Size = New System.Drawing.Size(222, 27)
        Me.btnRunRepInc.TabIndex = 5
        Me.btnRunRepInc.Text = "Εκτέλεση αναφοράς"
        Me.btnRunRepInc.UseVisualStyleBackColor = True
        '
        'DateToInc
        '
        Me.DateToInc.Location = New System.Drawing.Point(396, 7)
        Me.DateToInc.Name = "DateToInc"
        Me.DateToInc.Size = New System.Drawing.Size(222, 20)
        Me.DateToInc.TabIndex = 4
        '
        'DateFromInc
        '
        Me.DateFromInc.Location = New System.Drawing.Point(132, 7)
        Me.DateFromInc.Name = "DateFromInc"
        Me.DateFromInc.Size = New System.Drawing.Size(222, 20)
        Me.DateFromInc.TabIndex = 3
        '
        'btnClearInc
        '
        Me.btnClearInc.Location = New System.Drawing.Point(132, 33)
        Me.btnClearInc.Name = "btnClearInc"
        Me.btnClearInc.Size = New System.Drawing.Size(222, 27)
        Me.btnClearInc.TabIndex = 2
        Me.btnClearInc.Text = "Καθάρισμα"
        Me.btnClearInc.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(360, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "έως:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Χρονική περίοδος από:"
        '
        'tbOutcomes
        '
        Me.tbOutcomes.Controls.Add(Me.pnlOUTBottom)
        Me.tbOutcomes.Controls.Add(Me.pnlOUTTop)
        Me.tbOutcomes.Location = New System.Drawing.Point(4, 22)
        Me.tbOutcomes.Name = "tbOutcomes"
        Me.tbOutcomes.Padding = New System.Windows.Forms.Padding(3)
        Me.tbOutcomes.Size = New System.Drawing.Size(896, 538)
        Me.tbOutcomes.TabIndex = 1
        Me.tbOutcomes.Text = "Έξοδα"
        Me.tbOutcomes.UseVisualStyleBackColor = True
        '
        'pnlOUTBottom
        '
        Me.pnlOUTBottom.BackColor = System.Drawing.Color.LightSteelBlue
        Me.pnlOUTBottom.Controls.Add(Me.pnlOUTMain)
        Me.pnlOUTBottom.Controls.Add(Me.Splitter1)
        Me.pnlOUTBottom.Controls.Add(Me.pnlOUTLeft)
        Me.pnlOUTBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOUTBottom.Location = New System.Drawing.Point(3, 72)
        Me.pnlOUTBottom.Name = "pnlOUTBottom"
        Me.pnlOUTBottom.Size = New System.Drawing.Size(890, 463)
        Me.pnlOUTBottom.TabIndex = 5
        '
        'pnlOUTMain
        '
        Me.pnlOUTMain.Controls.Add(Me.trOutcomeGroups)
        Me.pnlOUTMain.Controls.Add(Me.Label7)
        Me.pnlOUTMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOUTMain.Location = New System.Drawing.Point(436, 0)
        Me.pnlOUTMain.Name = "pnlOUTMain"
        Me.pnlOUTMain.Size = New System.Drawing.Size(454, 463)
        Me.pnlOUTMain.TabIndex = 4
        '
        'trOutcomeGroups
        '
        Me.trOutcomeGroups.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.trOutcomeGroups.ContextMenuStrip = Me.MNU
        Me.trOutcomeGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trOutcomeGroups.Location = New System.Drawing.Point(0, 26)
        Me.trOutcomeGroups.Name = "trOutcomeGroups"
        Me.trOutcomeGroups.Size = New System.Drawing.Size(454, 437)
        Me.trOutcomeGroups.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Gainsboro
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(454, 26)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Ομαδοποίηση εξόδων"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(433, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 463)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        '
        'pnlOUTLeft
        '
        Me.pnlOUTLeft.Controls.Add(Me.lstOutcomeCodes)
        Me.pnlOUTLeft.Controls.Add(Me.Label8)
        Me.pnlOUTLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlOUTLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlOUTLeft.Name = "pnlOUTLeft"
        Me.pnlOUTLeft.Size = New System.Drawing.Size(433, 463)
        Me.pnlOUTLeft.TabIndex = 2
        '
        'lstOutcomeCodes
        '
        Me.lstOutcomeCodes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstOutcomeCodes.ContextMenuStrip = Me.MNU
        Me.lstOutcomeCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstOutcomeCodes.Location = New System.Drawing.Point(0, 26)
        Me.lstOutcomeCodes.Name = "lstOutcomeCodes"
        Me.lstOutcomeCodes.Size = New System.Drawing.Size(433, 437)
        Me.lstOutcomeCodes.TabIndex = 1
        Me.lstOutcomeCodes.UseCompatibleStateImageBehavior = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Gainsboro
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(433, 26)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Κεφάλαια προϋπολογισμού εξόδων"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlOUTTop
        '
        Me.pnlOUTTop.BackColor = System.Drawing.Color.White
        Me.pnlOUTTop.Controls.Add(Me.btnRunRepOut)
        Me.pnlOUTTop.Controls.Add(Me.DatToOut)
        Me.pnlOUTTop.Controls.Add(Me.DateFromOut)
        Me.pnlOUTTop.Controls.Add(Me.btnClearOut)
        Me.pnlOUTTop.Controls.Add(Me.Label3)
        Me.pnlOUTTop.Controls.Add(Me.Label4)
        Me.pnlOUTTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOUTTop.Location = New System.Drawing.Point(3, 3)
        Me.pnlOUTTop.Name = "pnlOUTTop"
        Me.pnlOUTTop.Size = New System.Drawing.Size(890, 69)
        Me.pnlOUTTop.TabIndex = 4
        '
        'btnRunRepOut
        '
        Me.btnRunRepOut.Location = New System.Drawing.Point(396, 33)
        Me.btnRunRepOut.Name = "btnRunRepOut"
        Me.btnRunRepOut.Size = New System.Drawing.Size(222, 27)
        Me.btnRunRepOut.TabIndex = 5
        Me.btnRunRepOut.Text = "Εκτέλεση αναφοράς"
        Me.btnRunRepOut.UseVisualStyleBackColor = True
        '
        'DatToOut
        '
        Me.DatToOut.Location = New System.Drawing.Point(396, 7)
        Me.DatToOut.Name = "DatToOut"
        Me.DatToOut.Size = New System.Drawing.Size(222, 20)
        Me.DatToOut.TabIndex = 4
        '
        'DateFromOut
        '
        Me.DateFromOut.Location = New System.Drawing.Point(132, 7)
        Me.DateFromOut.Name = "DateFromOut"
        Me.DateFromOut.Size = New System.Drawing.Size(222, 20)
        Me.DateFromOut.TabIndex = 3
        '
        'btnClearOut
        '
        Me.btnClearOut.Location = New System.Drawing.Point(132, 33)
        Me.btnClearOut.Name = "btnClearOut"
        Me.btnClearOut.Size = New System.Drawing.Size(222, 27)
        Me.btnClearOut.TabIndex = 2
        Me.btnClearOut.Text = "Καθάρισμα"
        Me.btnClearOut.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(360, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "έως:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(119, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Χρονική περίοδος από:"
        '
        'frmMovementsAnalisys
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(904, 564)
        Me.Controls.Add(Me.tbAnalisys)
        Me.Name = "frmMovementsAnalisys"
        Me.Text = "frmMovementsAnalisys"
        Me.tbAnalisys.ResumeLayout(False)
        Me.tbIncomes.ResumeLayout(False)
        Me.pnlIncBottom.ResumeLayout(False)
        Me.pnlINCMain.ResumeLayout(False)
        Me.MNU.ResumeLayout(False)
        Me.pnlINCLeft.ResumeLayout(False)
        Me.pnlINCTop.ResumeLayout(False)
        Me.pnlINCTop.PerformLayout()
        Me.tbOutcomes.ResumeLayout(False)
        Me.pnlOUTBottom.ResumeLayout(False)
        Me.pnlOUTMain.ResumeLayout(False)
        Me.pnlOUTLeft.ResumeLayout(False)
        Me.pnlOUTTop.ResumeLayout(False)
        Me.pnlOUTTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbAnalisys As System.Windows.Forms.TabControl
    Friend WithEvents tbIncomes As System.Windows.Forms.TabPage
    Friend WithEvents tbOutcomes As System.Windows.Forms.TabPage
    Friend WithEvents pnlINCTop As System.Windows.Forms.Panel
    Friend WithEvents pnlIncBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlINCMain As System.Windows.Forms.Panel
    Friend WithEvents trIncomeGroups As System.Windows.Forms.TreeView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SPL1 As System.Windows.Forms.Splitter
    Friend WithEvents pnlINCLeft As System.Windows.Forms.Panel
    Friend WithEvents lstIncomeCodes As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRunRepInc As System.Windows.Forms.Button
    Friend WithEvents DateToInc As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFromInc As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnClearInc As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlOUTBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlOUTMain As System.Windows.Forms.Panel
    Friend WithEvents trOutcomeGroups As System.Windows.Forms.TreeView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents pnlOUTLeft As System.Windows.Forms.Panel
    Friend WithEvents lstOutcomeCodes As System.Windows.Forms.ListView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlOUTTop As System.Windows.Forms.Panel
    Friend WithEvents btnRunRepOut As System.Windows.Forms.Button
    Friend WithEvents DatToOut As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFromOut As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnClearOut As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MNU As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
End Class
