<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTempTaxStatement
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
        Me.pnlTopRight = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtAccLicType = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtAccName = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtAccAddress = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtAccAFM = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtAccDOY = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtAccLicense = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlTopLeft = New System.Windows.Forms.Panel()
        Me.DateStatement = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtObjective = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grdCategories = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlTopRight.SuspendLayout()
        Me.pnlTopLeft.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grdCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTopRight
        '
        Me.pnlTopRight.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTopRight.Controls.Add(Me.Label13)
        Me.pnlTopRight.Controls.Add(Me.txtAccLicType)
        Me.pnlTopRight.Controls.Add(Me.Label11)
        Me.pnlTopRight.Controls.Add(Me.txtAccName)
        Me.pnlTopRight.Controls.Add(Me.Label10)
        Me.pnlTopRight.Controls.Add(Me.txtAccAddress)
        Me.pnlTopRight.Controls.Add(Me.Label9)
        Me.pnlTopRight.Controls.Add(Me.txtAccAFM)
        Me.pnlTopRight.Controls.Add(Me.Label8)
        Me.pnlTopRight.Controls.Add(Me.txtAccDOY)
        Me.pnlTopRight.Controls.Add(Me.Label7)
        Me.pnlTopRight.Controls.Add(Me.txtAccLicense)
        Me.pnlTopRight.Controls.Add(Me.Label6)
        Me.pnlTopRight.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopRight.Location = New System.Drawing.Point(0, 79)
        Me.pnlTopRight.Name = "pnlTopRight"
        Me.pnlTopRight.Size = New System.Drawing.Size(554, 155)
        Me.pnlTopRight.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Gainsboro
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(554, 23)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Στοιχεία λογιστή"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAccLicType
        '
        Me.txtAccLicType.Location = New System.Drawing.Point(106, 124)
        Me.txtAccLicType.MaxLength = 50
        Me.txtAccLicType.Name = "txtAccLicType"
        Me.txtAccLicType.Size = New System.Drawing.Size(345, 20)
        Me.txtAccLicType.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(21, 128)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Κατηγ. αδείας:"
        '
        'txtAccName
        '
        Me.txtAccName.Location = New System.Drawing.Point(106, 32)
        Me.txtAccName.MaxLength = 50
        Me.txtAccName.Name = "txtAccName"
        Me.txtAccName.Size = New System.Drawing.Size(345, 20)
        Me.txtAccName.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(220, 82)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Α.Μ. αδείας:"
        '
        'txtAccAddress
        '
        Me.txtAccAddress.Location = New System.Drawing.Point(106, 55)
        Me.txtAccAddress.MaxLength = 50
        Me.txtAccAddress.Name = "txtAccAddress"
        Me.txtAccAddress.Size = New System.Drawing.Size(345, 20)
        Me.txtAccAddress.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(62, 105)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Δ.Ο.Υ.:"
        '
        'txtAccAFM
        '
        Me.txtAccAFM.Location = New System.Drawing.Point(106, 78)
        Me.txtAccAFM.MaxLength = 9
        Me.txtAccAFM.Name = "txtAccAFM"
        Me.txtAccAFM.Size = New System.Drawing.Size(107, 20)
        Me.txtAccAFM.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(62, 82)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Α.Φ.Μ."
        '
        'txtAccDOY
        '
        Me.txtAccDOY.Location = New System.Drawing.Point(106, 101)
        Me.txtAccDOY.MaxLength = 50
        Me.txtAccDOY.Name = "txtAccDOY"
        Me.txtAccDOY.Size = New System.Drawing.Size(345, 20)
        Me.txtAccDOY.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(40, 59)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Διεύθυνση:"
        '
        'txtAccLicense
        '
        Me.txtAccLicense.Location = New System.Drawing.Point(294, 78)
        Me.txtAccLicense.MaxLength = 30
        Me.txtAccLicense.Name = "txtAccLicense"
        Me.txtAccLicense.Size = New System.Drawing.Size(157, 20)
        Me.txtAccLicense.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Ονοματεπώνυμο:"
        '
        'pnlTopLeft
        '
        Me.pnlTopLeft.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTopLeft.Controls.Add(Me.DateStatement)
        Me.pnlTopLeft.Controls.Add(Me.Label4)
        Me.pnlTopLeft.Controls.Add(Me.txtObjective)
        Me.pnlTopLeft.Controls.Add(Me.Label3)
        Me.pnlTopLeft.Controls.Add(Me.Label12)
        Me.pnlTopLeft.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopLeft.Name = "pnlTopLeft"
        Me.pnlTopLeft.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.pnlTopLeft.Size = New System.Drawing.Size(554, 79)
        Me.pnlTopLeft.TabIndex = 0
        '
        'DateStatement
        '
        Me.DateStatement.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateStatement.Location = New System.Drawing.Point(106, 49)
        Me.DateStatement.Name = "DateStatement"
        Me.DateStatement.Size = New System.Drawing.Size(134, 20)
        Me.DateStatement.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Ημ/νία υποβολής:"
        '
        'txtObjective
        '
        Me.txtObjective.Location = New System.Drawing.Point(106, 26)
        Me.txtObjective.MaxLength = 50
        Me.txtObjective.Name = "txtObjective"
        Me.txtObjective.Size = New System.Drawing.Size(345, 20)
        Me.txtObjective.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(33, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Αντικείμενο:"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Gainsboro
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(553, 23)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Στοιχεία προσωρινής δήλωσης"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.grdCategories)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 234)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(554, 310)
        Me.Panel1.TabIndex = 3
        '
        'grdCategories
        '
        Me.grdCategories.AllowUserToAddRows = False
        Me.grdCategories.AllowUserToDeleteRows = False
        Me.grdCategories.BackgroundColor = System.Drawing.Color.White
        Me.grdCategories.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdCategories.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCategories.Location = New System.Drawing.Point(0, 23)
        Me.grdCategories.MultiSelect = False
        Me.grdCategories.Name = "grdCategories"
        Me.grdCategories.Size = New System.Drawing.Size(554, 287)
        Me.grdCategories.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Gainsboro
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(554, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "ΚΑΤΗΓΟΡΙΕΣ ΕΙΣΟΔΗΜΑΤΩΝ - ΠΙΝΑΚΑΣ ΑΠΟΔΟΣΗΣ ΦΟΡΟΥ ΚΑΙ ΤΕΛΩΝ ΧΑΡΤΟΣΗΜΟΥ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmTempTaxStatement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 544)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlTopRight)
        Me.Controls.Add(Me.pnlTopLeft)
        Me.Name = "frmTempTaxStatement"
        Me.Text = "frmTempTaxStatement"
        Me.pnlTopRight.ResumeLayout(False)
        Me.pnlTopRight.PerformLayout()
        Me.pnlTopLeft.ResumeLayout(False)
        Me.pnlTopLeft.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.grdCategories, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTopRight As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtAccLicType As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtAccName As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtAccAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtAccAFM As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtAccDOY As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtAccLicense As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlTopLeft As System.Windows.Forms.Panel
    Friend WithEvents DateStatement As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtObjective As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grdCategories As System.Windows.Forms.DataGridView
End Class
