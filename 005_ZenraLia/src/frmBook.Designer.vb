<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBook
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboPublisher = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.DatePublished = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtISBN = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.chkIsActive = New System.Windows.Forms.CheckBox
        Me.lblBorrowed = New System.Windows.Forms.Label
        Me.metAuthors = New ZenraLia.uBookMeta
        Me.metTags = New ZenraLia.uBookMeta
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Τίτλος:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(80, 12)
        Me.txtTitle.MaxLength = 200
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(550, 20)
        Me.txtTitle.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Εκδότης:"
        '
        'cboPublisher
        '
        Me.cboPublisher.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboPublisher.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPublisher.FormattingEnabled = True
        Me.cboPublisher.Location = New System.Drawing.Point(80, 38)
        Me.cboPublisher.MaxLength = 100
        Me.cboPublisher.Name = "cboPublisher"
        Me.cboPublisher.Size = New System.Drawing.Size(300, 21)
        Me.cboPublisher.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(400, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Εκδόθηκε:"
        '
        'DatePublished
        '
        Me.DatePublished.CustomFormat = "MM/yyyy"
        Me.DatePublished.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DatePublished.Location = New System.Drawing.Point(464, 38)
        Me.DatePublished.Name = "DatePublished"
        Me.DatePublished.ShowUpDown = True
        Me.DatePublished.Size = New System.Drawing.Size(90, 20)
        Me.DatePublished.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "ISBN:"
        '
        'txtISBN
        '
        Me.txtISBN.Location = New System.Drawing.Point(80, 65)
        Me.txtISBN.MaxLength = 20
        Me.txtISBN.Name = "txtISBN"
        Me.txtISBN.Size = New System.Drawing.Size(150, 20)
        Me.txtISBN.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 94)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Σχόλια:"
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(80, 91)
        Me.txtComments.MaxLength = 255
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(550, 50)
        Me.txtComments.TabIndex = 9
        '
        'chkIsActive
        '
        Me.chkIsActive.AutoSize = True
        Me.chkIsActive.Location = New System.Drawing.Point(80, 150)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(61, 17)
        Me.chkIsActive.TabIndex = 10
        Me.chkIsActive.Text = "Ενεργό"
        Me.chkIsActive.UseVisualStyleBackColor = True
        '
        'lblBorrowed
        '
        Me.lblBorrowed.ForeColor = System.Drawing.Color.DarkRed
        Me.lblBorrowed.Location = New System.Drawing.Point(200, 150)
        Me.lblBorrowed.Name = "lblBorrowed"
        Me.lblBorrowed.Size = New System.Drawing.Size(430, 17)
        Me.lblBorrowed.TabIndex = 11
        '
        'metAuthors
        '
        Me.metAuthors.BackColor = System.Drawing.Color.Silver
        Me.metAuthors.Location = New System.Drawing.Point(12, 176)
        Me.metAuthors.Name = "metAuthors"
        Me.metAuthors.Size = New System.Drawing.Size(305, 220)
        Me.metAuthors.TabIndex = 12
        Me.metAuthors.Title = "Συγγραφείς"
        '
        'metTags
        '
        Me.metTags.BackColor = System.Drawing.Color.Silver
        Me.metTags.Location = New System.Drawing.Point(325, 176)
        Me.metTags.Name = "metTags"
        Me.metTags.Size = New System.Drawing.Size(305, 220)
        Me.metTags.TabIndex = 13
        Me.metTags.Title = "Λέξεις κλειδιά, ετικέτες (tags)"
        '
        'frmBook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(644, 408)
        Me.Controls.Add(Me.metTags)
        Me.Controls.Add(Me.metAuthors)
        Me.Controls.Add(Me.lblBorrowed)
        Me.Controls.Add(Me.chkIsActive)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtISBN)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DatePublished)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboPublisher)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.Label1)
        Me.KeyPreview = True
        Me.Name = "frmBook"
        Me.Text = "frmBook"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboPublisher As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DatePublished As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtISBN As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents chkIsActive As System.Windows.Forms.CheckBox
    Friend WithEvents lblBorrowed As System.Windows.Forms.Label
    Friend WithEvents metAuthors As ZenraLia.uBookMeta
    Friend WithEvents metTags As ZenraLia.uBookMeta
End Class
