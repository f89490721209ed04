<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBorrowReturn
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
        Me.Label2 = New System.Windows.Forms.Label
        Me.DateBorrow = New System.Windows.Forms.DateTimePicker
        Me.DateReturn = New System.Windows.Forms.DateTimePicker
        Me.rdoForMember = New System.Windows.Forms.RadioButton
        Me.rdoForFriend = New System.Windows.Forms.RadioButton
        Me.btnAccept = New System.Windows.Forms.Button
        Me.lblInfo = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnPerson = New System.Windows.Forms.Button
        Me.lblPerson = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Δανεισμού"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(312, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Επιστροφής"
        '
        'DateBorrow
        '
        Me.DateBorrow.Location = New System.Drawing.Point(5, 76)
        Me.DateBorrow.Name = "DateBorrow"
        Me.DateBorrow.Size = New System.Drawing.Size(238, 20)
        Me.DateBorrow.TabIndex = 2
        '
        'DateReturn
        '
        Me.DateReturn.Location = New System.Drawing.Point(312, 76)
        Me.DateReturn.Name = "DateReturn"
        Me.DateReturn.Size = New System.Drawing.Size(238, 20)
        Me.DateReturn.TabIndex = 3
        '
        'rdoForMember
        '
        Me.rdoForMember.AutoSize = True
        Me.rdoForMember.Location = New System.Drawing.Point(5, 102)
        Me.rdoForMember.Name = "rdoForMember"
        Me.rdoForMember.Size = New System.Drawing.Size(127, 17)
        Me.rdoForMember.TabIndex = 4
        Me.rdoForMember.TabStop = True
        Me.rdoForMember.Text = "Δανεισμός σε μέλος"
        Me.rdoForMember.UseVisualStyleBackColor = True
        '
        'rdoForFriend
        '
        Me.rdoForFriend.AutoSize = True
        Me.rdoForFriend.Location = New System.Drawing.Point(195, 102)
        Me.rdoForFriend.Name = "rdoForFriend"
        Me.rdoForFriend.Size = New System.Drawing.Size(120, 17)
        Me.rdoForFriend.TabIndex = 5
        Me.rdoForFriend.TabStop = True
        Me.rdoForFriend.Text = "Δανεισμός σε φίλο"
        Me.rdoForFriend.UseVisualStyleBackColor = True
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(5, 205)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(545, 30)
        Me.btnAccept.TabIndex = 8
        Me.btnAccept.Text = "Αποδοχή"
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(554, 30)
        Me.lblInfo.TabIndex = 9
        Me.lblInfo.Text = "...."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 163)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Παρατηρήσεις:"
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(5, 179)
        Me.txtComment.MaxLength = 100
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(545, 20)
        Me.txtComment.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Gainsboro
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Location = New System.Drawing.Point(0, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Label4.Size = New System.Drawing.Size(554, 26)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Ημερομηνία"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPerson
        '
        Me.btnPerson.Location = New System.Drawing.Point(5, 127)
        Me.btnPerson.Name = "btnPerson"
        Me.btnPerson.Size = New System.Drawing.Size(545, 30)
        Me.btnPerson.TabIndex = 13
        Me.btnPerson.Text = "...."
        Me.btnPerson.UseVisualStyleBackColor = True
        '
        'lblPerson
        '
        Me.lblPerson.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPerson.Location = New System.Drawing.Point(5, 127)
        Me.lblPerson.Name = "lblPerson"
        Me.lblPerson.Size = New System.Drawing.Size(545, 30)
        Me.lblPerson.TabIndex = 14
        Me.lblPerson.Text = "Person ....."
        '
        'frmBorrowReturn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 238)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.rdoForFriend)
        Me.Controls.Add(Me.rdoForMember)
        Me.Controls.Add(Me.DateReturn)
        Me.Controls.Add(Me.DateBorrow)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnPerson)
        Me.Controls.Add(Me.lblPerson)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBorrowReturn"
        Me.Text = "frmBorrowReturn"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateBorrow As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateReturn As System.Windows.Forms.DateTimePicker
    Friend WithEvents rdoForMember As System.Windows.Forms.RadioButton
    Friend WithEvents rdoForFriend As System.Windows.Forms.RadioButton
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnPerson As System.Windows.Forms.Button
    Friend WithEvents lblPerson As System.Windows.Forms.Label
End Class
