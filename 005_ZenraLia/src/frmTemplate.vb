''' <summary>
''' Lets the user name and describe a template to be built from the client row given at
''' construction. Save is enabled only while both text boxes hold non-blank text. After a Yes/No
''' confirmation, the work is passed to fClientsList.CreateTemplate.
''' </summary>
Public Class frmTemplate

    ''' <summary>
    ''' Read only to show the Title and AFM columns in the confirmation prompt.
    ''' </summary>
    Private mClient As DataRow

    Public Sub New(ByVal SelClient As DataRow)

        mClient = SelClient

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmTemplate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs on every close, so fTemplate stops referring to this form.
        fTemplate = Nothing
    End Sub

    Private Sub frmTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Δημιουργία υποδείγματος"
        ' Save starts disabled; the two TextChanged handlers below keep it in step with the
        ' inputs.
        btnSave.Enabled = False
    End Sub

    Private Sub txtTemplate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTemplate.TextChanged
        ' Both fields must be non-blank after trimming, so a value like "  " trims to length 0 and
        ' keeps Save disabled.
        btnSave.Enabled = Trim(txtTemplate.Text).Length > 0 And Trim(txtDescription.Text).Length > 0
    End Sub

    Private Sub txtDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
        btnSave.Enabled = Trim(txtTemplate.Text).Length > 0 And Trim(txtDescription.Text).Length > 0
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If MsgBox("Πρόκειται να δημιουργθεί υπόδειγμα από το επιλεγμένο αρχείο δεδομένων με την επωνυμία " & mClient.Item("Title") & " και Α.Φ.Μ. " & mClient.Item("AFM") & vbNewLine & _
                  "Το υπόδειγμα θα καταχωρηθεί στον κατάλογο υποδειγμάτων αρχείων δεδομένων." & vbNewLine & MSGSure, MsgBoxStyle.YesNo, MSGActConfirm) = MsgBoxResult.Yes Then
            ' Runs only on Yes, and passes the same trimmed values that the Save check used.
            fClientsList.CreateTemplate(Trim(txtTemplate.Text), Trim(txtDescription.Text), chkKeepSuppliers.Checked)
        End If
    End Sub

End Class
